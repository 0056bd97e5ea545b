Imports HOAIx64

' honorartafel as its caller fills it: the rows of an edition, the zones and the phases.
Public Class HonorartafelTests

    Private Function Tafel(ByVal ausgabe As Short) As honorartafel
        Dim t As New honorartafel("§ 34", "Gebäude", "Anrechenbare Kosten", "Waehrung")
        t.AusgabeGewaehlt = ausgabe
        t.Tafelindex = 10
        For Each zone In {"I", "II", "III", "IV", "V"}
            t.Zonen.Add(New honorarzone(zone))
        Next
        Dim zeilen As New List(Of honorarzeile) From {
            New honorarzeile(25000, 3000, 3500, 4000, 4500, 5000, 5500),
            New honorarzeile(35000, 4000, 4700, 5400, 6100, 6800, 7500),
            New honorarzeile(50000, 5500, 6400, 7300, 8200, 9100, 10000)}
        Select Case ausgabe
            Case 8 : t.Honorarzeilen2013 = zeilen
            Case 7 : t.Honorarzeilen2009 = zeilen
            Case 6 : t.Honorarzeilen2002 = zeilen
            Case 5 : t.Honorarzeilen1996 = zeilen
            Case 4 : t.Honorarzeilen1991 = zeilen
        End Select
        Return t
    End Function

    <Fact>
    Public Sub InterpolatesTheFeeSpanInsideASegment()
        Dim t = Tafel(8)
        t.Eingangsangabe = 30000
        t.ZoneXLA = "II"
        t.HonorarsatzIndex = 3
        Assert.Equal(4100, t.HonorarMindestsatz, 6)
        Assert.Equal(4700, t.HonorarHoechstsatz, 6)
        Assert.Equal(4400, t.Grundhonorar, 6)
    End Sub
End Class
