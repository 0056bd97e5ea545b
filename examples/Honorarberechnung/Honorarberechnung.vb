' Does the caller's part, as the Excel add-in does: checks the licence, fills a fee table with the
' rows of one edition read from a CSV file (per line the input value, then the boundary values, one
' column more than the table has zones; separated by ";"), sets the inputs and prints the results.
Module Honorarberechnung

    Function Main(ByVal args() As String) As Integer
        If args.Length <> 5 Then
            Console.Error.WriteLine("Usage: Honorarberechnung TAFEL.csv AUSGABE EINGANGSANGABE ZONE HONORARSATZINDEX")
            Return 2
        End If
        Dim lizenz As New protection
        If Not lizenz.PassRegistration Then
            Console.Error.WriteLine(lizenz.TrialInfo)
            Return 1
        End If

        Dim zeilen As New List(Of honorarzeile)
        Dim zonen As Integer
        For Each zeile In File.ReadAllLines(args(0)).Where(Function(z) z.Trim() <> "")
            Dim werte = zeile.Split(";"c).Select(Function(w) Double.Parse(w, CultureInfo.InvariantCulture)).ToArray()
            zonen = werte.Length - 2
            ReDim Preserve werte(6)
            zeilen.Add(New honorarzeile(werte(0), werte(1), werte(2), werte(3), werte(4), werte(5), werte(6)))
        Next

        Dim tafel As New honorartafel("", "", "", "Waehrung")
        tafel.AusgabeGewaehlt = CShort(args(1))
        For zone = 1 To zonen
            tafel.Zonen.Add(New honorarzone(CStr(zone)))
        Next
        Select Case tafel.AusgabeGewaehlt
            Case 8 : tafel.Honorarzeilen2013 = zeilen
            Case 7 : tafel.Honorarzeilen2009 = zeilen
            Case 6 : tafel.Honorarzeilen2002 = zeilen
            Case 5 : tafel.Honorarzeilen1996 = zeilen
            Case 4 : tafel.Honorarzeilen1991 = zeilen
        End Select
        tafel.Eingangsangabe = Double.Parse(args(2), CultureInfo.InvariantCulture)
        tafel.ZoneXLA = args(3)
        tafel.HonorarsatzIndex = CShort(args(4))

        Console.WriteLine("HonorarMindestsatz: " & Format(tafel.HonorarMindestsatz, "#,##0.00") & tafel.Waehrung)
        Console.WriteLine("HonorarHoechstsatz: " & Format(tafel.HonorarHoechstsatz, "#,##0.00") & tafel.Waehrung)
        Console.WriteLine("Grundhonorar:       " & Format(tafel.Grundhonorar, "#,##0.00") & tafel.Waehrung)
        Return 0
    End Function

End Module
