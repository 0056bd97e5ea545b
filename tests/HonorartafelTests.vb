' honorartafel as its caller fills it: the rows of an edition, the zones and the phases.
Public Class HonorartafelTests

    ''' <summary>
    ''' Three rows at inputs 25,000, 35,000 and 50,000, six fee values each; faktor scales only the
    ''' fees, so a list built with faktor 3 gives three times every fee of the plain one at the same
    ''' input.
    ''' </summary>
    Private Shared Function Zeilen(Optional ByVal faktor As Double = 1) As List(Of honorarzeile)
        Return New List(Of honorarzeile) From {
            New honorarzeile(25000, 3000 * faktor, 3500 * faktor, 4000 * faktor, 4500 * faktor, 5000 * faktor, 5500 * faktor),
            New honorarzeile(35000, 4000 * faktor, 4700 * faktor, 5400 * faktor, 6100 * faktor, 6800 * faktor, 7500 * faktor),
            New honorarzeile(50000, 5500 * faktor, 6400 * faktor, 7300 * faktor, 8200 * faktor, 9100 * faktor, 10000 * faktor)}
    End Function

    ''' <summary>
    ''' Builds a table of the chosen edition (8 = 2013, 7 = 2009, 6 = 2002, 5 = 1996, 4 = 1991) with
    ''' the first zonen roman zones; only that edition's row list is filled, and Tafelindex defaults
    ''' to 10.
    ''' </summary>
    Private Shared Function Tafel(ByVal ausgabe As Short, Optional ByVal tafelindex As Integer = 10, Optional ByVal zonen As Integer = 5) As honorartafel
        Dim t As New honorartafel("§ 34", "Gebäude", "Anrechenbare Kosten", "Waehrung")
        t.AusgabeGewaehlt = ausgabe
        t.Tafelindex = tafelindex
        For Each zone In {"I", "II", "III", "IV", "V"}.Take(zonen)
            t.Zonen.Add(New honorarzone(zone))
        Next
        Select Case ausgabe
            Case 8 : t.Honorarzeilen2013 = Zeilen()
            Case 7 : t.Honorarzeilen2009 = Zeilen()
            Case 6 : t.Honorarzeilen2002 = Zeilen()
            Case 5 : t.Honorarzeilen1996 = Zeilen()
            Case 4 : t.Honorarzeilen1991 = Zeilen()
        End Select
        Return t
    End Function

    Private Shared Sub Phasen(ByVal t As honorartafel, ByVal ParamArray bewertungen() As Double)
        For Each bewertung In bewertungen
            ' Each weight goes in as both of leistungsphase's numeric arguments.
            t.Leistungsphasen.Add(New leistungsphase("LPH", bewertung, bewertung))
        Next
    End Sub

    ' Input 30,000 in zone II at half the span: a Grundhonorar of 4,400.
    Private Shared Function Berechnet(ByVal ausgabe As Short, ByVal ParamArray bewertungen() As Double) As honorartafel
        ' Zone 1 is the second zone, II, and Honorarsatz is set directly instead of through
        ' HonorarsatzIndex.
        Dim t = Tafel(ausgabe)
        Phasen(t, bewertungen)
        t.Eingangsangabe = 30000
        t.Zone = 1
        t.Honorarsatz = 0.5
        Return t
    End Function

    <Fact>
    Public Sub InterpolatesTheFeeSpanInsideASegment()
        ' At 30,000, halfway from 25,000 to 35,000, zone II spans the second and third fee
        ' columns: (3500+4700)/2 = 4100 and (4000+5400)/2 = 4700, with Grundhonorar 4400 in the
        ' middle, so index 3 must give the rate 0.5.
        Dim t = Tafel(8)
        t.Eingangsangabe = 30000
        t.ZoneXLA = "II"
        t.HonorarsatzIndex = 3
        Assert.Equal(4100, t.HonorarMindestsatz, 6)
        Assert.Equal(4700, t.HonorarHoechstsatz, 6)
        Assert.Equal(4400, t.Grundhonorar, 6)
    End Sub

    <Fact>
    Public Sub ExtendsBelowTheFirstAndAboveTheLastRow()
        Dim t = Tafel(7)
        ' ShowMessages False keeps the inputs outside the rows from opening a box.
        t.ShowMessages = False
        t.Zone = 0
        ' 10,000 lies below the first row; with InterPolAufNull the first row is scaled toward
        ' zero: 3000 × 10,000/25,000 = 1200 and 3500 × 0.4 = 1400.
        t.Eingangsangabe = 10000
        t.InterPolAufNull = True
        Assert.Equal(1200, t.HonorarMindestsatz, 6)
        Assert.Equal(1400, t.HonorarHoechstsatz, 6)
        t.FortschreibungGewaehlt = 1
        Assert.Equal(1200, t.HonorarMindestsatz, 6)
        ' Without it the first segment's slope is extended: 3000 − 15,000 × 0.1 = 1500 and 3500 −
        ' 15,000 × 0.12 = 1700.
        t.InterPolAufNull = False
        Assert.Equal(1500, t.HonorarMindestsatz, 6)
        Assert.Equal(1700, t.HonorarHoechstsatz, 6)
        ' Above the last row the last segment is extended: 5500 + 10,000 × 0.1 = 6500; the
        ' expected maximum equals 6400 + 1700/15,000 × 10,000.
        t.Eingangsangabe = 60000
        Assert.Equal(6500, t.HonorarMindestsatz, 6)
        Assert.Equal(4700 + 1700 / 15000 * 25000, t.HonorarHoechstsatz, 6)
    End Sub

    <Fact>
    Public Sub Table3ShiftsTheZonesUpToEdition2002()
        Dim t = Tafel(6, tafelindex:=3)
        ' In table 3 of edition 2002 zone 0 keeps the first two columns (3500 and 4100 at 30,000),
        ' while zone 1 skips to the third and fourth (4700 and 5300) instead of 4100 and 4700.
        t.Eingangsangabe = 30000
        t.Zone = 1
        Assert.Equal(4700, t.HonorarMindestsatz, 6)
        Assert.Equal(5300, t.HonorarHoechstsatz, 6)
        t.Zone = 0
        Assert.Equal(3500, t.HonorarMindestsatz, 6)
        Assert.Equal(4100, t.HonorarHoechstsatz, 6)
    End Sub

    <Fact>
    Public Sub EuroStattDMConvertsTheInputOfTablesOutside3To9()
        For Each tafelindex In {1, 3, 9, 10}
            Dim t = Tafel(5, tafelindex)
            t.ShowMessages = False
            ' 19558.3 DM is 10,000 € at 1.95583 DM per €; only indexes below 3 or above 9 convert,
            ' and 3 and 9 keep the value.
            t.Eingangsangabe = 19558.3
            t.EuroStattDM = True
            Assert.Equal(If(tafelindex < 3 Or tafelindex > 9, 10000, 19558.3), t.Eingangsangabe, 6)
        Next
    End Sub

    <Fact>
    Public Sub Edition1996InEuroComputesInDMAndDividesTheFee()
        Dim t = Tafel(5)
        t.ShowMessages = False
        Assert.Equal(" DM", t.Eingangseinheit)
        t.EuroStattDM = True
        ' The input is 30,000 DM given in €; the fee is computed on 30,000 DM as 4400 and then
        ' divided by the same rate.
        t.Eingangsangabe = 30000 / 1.95583
        t.Zone = 1
        t.Honorarsatz = 0.5
        Assert.Equal(4400 / 1.95583, t.Grundhonorar, 6)
        Assert.Equal(" €", t.Waehrung)
        Assert.Equal(" €", t.Eingangseinheit)
        ' The range check compares the input converted to DM: 20,000 € inside, 30,000 € above.
        t.ShowMessages = True
        Using answerer As New DialogAnswerer
            ' 20,000 € is about 39,117 DM, inside 25,000–50,000; 30,000 € is about 58,675 DM,
            ' above it.
            t.Eingangsangabe = 20000
            Assert.Empty(answerer.Messages)
            t.Eingangsangabe = 30000
            Assert.Single(answerer.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub PhasesWeightTheFee()
        ' Weights 3+7+11+6+25 = 52, so the weighted fee is 4400 × 52/100 = 2288.
        Dim t = Berechnet(8, 3, 7, 11, 6, 25)
        Assert.Equal(52, t.Gesamtbewertung)
        Assert.Equal(52, t.LeistungsphasenGesamtbewertung)
        Assert.Equal(2288, t.GrundhonorarBewertet)
    End Sub

    <Fact>
    Public Sub LeistungsbildSubAddsAndRemovesTheFifthPhaseOf2009Table3()
        Dim t = Tafel(7, tafelindex:=3)
        Phasen(t, 3, 37, 50, 10)
        t.LeistungsbildSub = True
        ' With the sub-profile the weights 37 and 50 become 22, 25 and 40, adding a phase; both
        ' lists total 100, and switching back restores the original four.
        Assert.Equal({3.0, 22, 25, 40, 10}, t.Leistungsphasen.Select(Function(p) p.Bewertung))
        t.LeistungsbildSub = False
        Assert.Equal({3.0, 37, 50, 10}, t.Leistungsphasen.Select(Function(p) p.Bewertung))
    End Sub

    <Fact>
    Public Sub NKvHRoundsTheWeightsPresentNow()
        Dim t = Tafel(8)
        Phasen(t, 2.44, 3.46, 2.5)
        t.NKvH = 1
        ' One decimal for NKvH 1 and whole numbers for 0, applied to the already rounded 2.4, 3.5
        ' and 2.5; 3.5 → 4 and 2.5 → 2 follow round-half-to-even.
        Assert.Equal({2.4, 3.5, 2.5}, t.Leistungsphasen.Select(Function(p) p.Bewertung))
        t.NKvH = 0
        Assert.Equal({2.0, 4, 2}, t.Leistungsphasen.Select(Function(p) p.Bewertung))
    End Sub

    <Fact>
    Public Sub APhaseAboveItsMaximumAsksFirst()
        Dim t = Tafel(8)
        Phasen(t, 10)
        t.ShowMessages = True
        ' Cancel refuses the 12, which is above the 10 the phase was built with; the OK answerer
        ' below accepts it.
        Using answerer As New DialogAnswerer(DialogResult.Cancel)
            t.Leistungsphasen(0).Bewertung = 12
            Assert.Equal("Ihre Angabe ist größer als nach HOAI vorgesehen!", answerer.Messages.Single())
        End Using
        Assert.Equal(10, t.Leistungsphasen(0).Bewertung)
        Using answerer As New DialogAnswerer(DialogResult.OK)
            t.Leistungsphasen(0).Bewertung = 12
        End Using
        Assert.Equal(12, t.Leistungsphasen(0).Bewertung)
    End Sub

    <Fact>
    Public Sub SurchargesAndReductionsAddUp()
        ' The nine weights total 100, so GrundhonorarBewertet stays 4400; Umbau adds 4400 × 0.2 =
        ' 880.
        Dim t = Berechnet(8, 2, 7, 15, 3, 25, 10, 4, 32, 2)
        t.Umbau = True
        t.UmbauUser = 0.2
        t.WiederholungUser = -0.5
        Assert.Equal(4400, t.GrundhonorarBewertet)
        Assert.Equal(880, t.UmbauHonorar, 6)
        ' For edition 2013 only the first six weights count, 62: 4400 × 62/100 × −0.5 = −1364, so
        ' the increase is 880 − 1364 = −484 and the reduced fee is 3916.
        Assert.Equal(-4400 * 62 / 200, t.WiederholungHonorar, 6)
        Assert.Equal(880 - 1364, t.Erhoehung, 6)
        Assert.Equal(4400 + 880 - 1364, t.GrundhonorarGemindert, 6)
    End Sub

    <Fact>
    Public Sub WiederholungenSumPhases0To6BeforeEdition2013AndWarnOnlyWhereNotProvided()
        Dim t = Berechnet(7, 2, 7, 15, 3, 25, 10, 4, 32, 2)
        t.WiederholungUser = -0.5
        ' Before 2013 the first seven weights count, 66: −4400 × 66/200 = −1452.
        Assert.Equal(-4400 * 66 / 200, t.WiederholungHonorar, 6)
        Using answerer As New DialogAnswerer
            ' There are three settings: the 2009 table, then 2013 with index 10, then 2013 with
            ' index 1; across all three exactly one box appears, and it cites § 11(3) HOAI 2013.
            t.Wiederholungen = True
            t.AusgabeGewaehlt = 8
            t.Wiederholungen = True
            t.Tafelindex = 1
            t.Wiederholungen = True
            Assert.Equal(1, answerer.Messages.Count)
            Assert.Contains("§ 11(3) HOAI 2013", answerer.Messages(0))
        End Using
    End Sub

    <Fact>
    Public Sub UmbauUserAboveTheMaximumAnsweredCancelKeepsTheMaximum()
        Dim t = Tafel(7)
        t.Umbau = True
        Using answerer As New DialogAnswerer(DialogResult.Cancel)
            ' Cancel leaves the maximum, 0.8, in place; this prompt reads "Ihr Angabe", unlike the
            ' phase prompt's "Ihre", and each assertion matches its own text.
            t.UmbauUser = 0.9
            Assert.Equal("Ihr Angabe ist größer als nach HOAI vorgesehen!", answerer.Messages.Single())
        End Using
        Assert.Equal(0.8, t.UmbauUser)
    End Sub

    <Fact>
    Public Sub EachFortschreibungReadsItsOwnTable()
        ' Fortschreibung n reads the list built with faktor n, so the zone-0 minimum at 30,000 is
        ' 3500 × n; n = 2, 3, 4 and 5 select RifT, AHOi, AHOh and HIVKom in turn.
        Dim t = Tafel(6)
        t.HonorarzeilenRifT = Zeilen(2)
        t.HonorarzeilenAHOi = Zeilen(3)
        t.HonorarzeilenAHOh = Zeilen(4)
        t.HonorarzeilenHIVKom = Zeilen(5)
        t.Eingangsangabe = 30000
        t.Zone = 0
        For fortschreibung As Short = 2 To 5
            t.FortschreibungGewaehlt = fortschreibung
            Assert.Equal(3500 * fortschreibung, t.HonorarMindestsatz, 6)
        Next
        Dim t2009 = Tafel(7)
        t2009.Honorarzeilen2009RifT = Zeilen(2)
        t2009.Eingangsangabe = 30000
        ' Edition 2009 reads its own RifT list, giving 3500 × 2 = 7000.
        t2009.FortschreibungGewaehlt = 2
        Assert.Equal(7000, t2009.HonorarMindestsatz, 6)
    End Sub

    <Fact>
    Public Sub AHOHIVAndRifTFlagsFollowTheirTables()
        Dim t = Tafel(6)
        ' The flags stay off until their tables are assigned, and switching to edition 2013 turns
        ' them off again even though the lists stay set.
        Assert.False(t.AHO Or t.HIV Or t.RifT)
        t.HonorarzeilenAHOi = Zeilen()
        t.HonorarzeilenHIVKom = Zeilen()
        t.HonorarzeilenRifT = Zeilen()
        t.ShowMessages = False
        ' 60,000 lies above every table's last row at 50,000, so each exceeded flag is set; 40,000
        ' lies inside and clears them.
        t.Eingangsangabe = 60000
        Assert.True(t.AHO And t.HIV And t.RifT)
        Assert.True(t.AHOUeberschritten And t.HIVUeberschritten And t.RifTUeberschritten)
        t.Eingangsangabe = 40000
        Assert.False(t.AHOUeberschritten Or t.HIVUeberschritten Or t.RifTUeberschritten)
        t.AusgabeGewaehlt = 8
        Assert.False(t.AHO Or t.HIV Or t.RifT)
    End Sub

    <Fact>
    Public Sub AnInputOutsideTheTableIsRefused()
        Dim t = Tafel(8)
        Using answerer As New DialogAnswerer
            ' The default OK answer acknowledges the box; the refused input leaves Eingangsangabe
            ' and Grundhonorar at 0.
            t.Eingangsangabe = 60000
            Assert.StartsWith("Der Eingangswert liegt außerhalb der Honorartafel.", answerer.Messages.Single())
        End Using
        Assert.Equal(0, t.Eingangsangabe)
        Assert.Equal(0, t.Grundhonorar)
    End Sub

    <Fact>
    Public Sub ZoneXLAAcceptsTheZonesOfTheEdition()
        Dim t = Tafel(6, zonen:=2)
        ' Edition 2002 with two zones accepts the letter "S" as zone 1; edition 2013 with three
        ' zones maps "III" to index 2.
        t.ZoneXLA = "S"
        Assert.Equal(1, t.Zone)
        Dim t2013 = Tafel(8, zonen:=3)
        t2013.ZoneXLA = "III"
        Assert.Equal(2, t2013.Zone)
        Using answerer As New DialogAnswerer
            ' Values beyond the zones present raise one message each, the 2002 one naming the
            ' letter zones, and both reset Zone to 0 and ZoneXLA to "".
            t.ZoneXLA = "III"
            t2013.ZoneXLA = "IV"
            Assert.Contains("N für Normalstufe", answerer.Messages(0))
            Assert.Contains("Honorarzonen 1-3 möglich", answerer.Messages(1))
        End Using
        Assert.True(t.Zone = 0 And t.ZoneXLA = "" And t2013.Zone = 0 And t2013.ZoneXLA = "")
    End Sub

    <Fact>
    Public Sub HonorarsatzIsCutTo1AndSetByItsIndex()
        Dim t = Tafel(8)
        Using answerer As New DialogAnswerer
            ' A rate above 1 is cut to 1 with a notice.
            t.Honorarsatz = 1.5
            Assert.Equal("Der Höchstsatz entspricht 100 %", answerer.Messages.Single())
        End Using
        Assert.Equal(1, t.Honorarsatz)
        t.HonorarsatzIndex = 2
        Assert.Equal(0.3333, t.Honorarsatz)
        ' Index 9 gives the same 0.3333 as index 2, and index 7 gives 0.
        t.HonorarsatzIndex = 9
        Assert.Equal(0.3333, t.Honorarsatz)
        t.HonorarsatzIndex = 7
        Assert.Equal(0, t.Honorarsatz)
    End Sub

    <Fact>
    Public Sub DataChangedFollowsThePhases()
        Dim t = Tafel(8)
        Phasen(t, 3, 7)
        t.DataChanged = False
        Assert.False(t.DataChanged)
        ' Changing a phase weight marks the table as changed, and clearing the table's flag clears
        ' the phase's flag too.
        t.Leistungsphasen(1).Bewertung = 5
        Assert.True(t.DataChanged)
        t.DataChanged = False
        Assert.False(t.Leistungsphasen(1).DataChanged)
        Assert.False(t.DataChanged)
    End Sub
End Class
