' Models one HOAI fee table as a COM-creatable class: it holds row lists for each table version,
' the fee zone, the numeric input value and the list of service phases with their percentage
' weights, and derives the fee from them. The intended order is to fill the row lists and phases,
' set AusgabeGewaehlt, Tafelindex and the zone, and then set Eingangsangabe. That setter
' range-checks the value and resets FortschreibungGewaehlt to 0, so a non-default row list must be
' chosen afterwards. Reading Grundhonorar finds the bracketing rows through ObererZeilenIndex,
' interpolates minimum and maximum rates in the zone's columns and blends them with Honorarsatz.
' Nothing is cached, and each input setter raises DataChanged, which is mirrored into every phase.
Imports System.Runtime.InteropServices
''' <summary>
''' ComClass uses the three GUID constants below as the class, interface and events identities;
''' public members without ComVisible(False) become part of the generated COM interface.
''' </summary>
<ComClass(honorartafel.ClassId, honorartafel.InterfaceId, honorartafel.EventsId)> _
Public Class honorartafel

#Region "COM-GUIDs"
    'These  GUIDs provide the COM identity for this class 
    'and its COM interfaces. If you change them, existing 
    'clients will no longer be able to access the class.
    Public Const ClassId As String = "36bf5cd5-4eaf-4f1a-8099-eeeb0a0a4659"
    Public Const InterfaceId As String = "2d21e63b-ccc6-4ab7-b0c9-c84560f7fcfd"
    Public Const EventsId As String = "5c0fbb2a-8efa-4aef-a029-ac5285857d1b"
#End Region

    ' A creatable COM class must have a Public Sub New() 
    ' with no parameters, otherwise, the class will not be 
    ' registered in the COM registry and cannot be created 
    ' via CreateObject.
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Stores the descriptive texts and then resets Umbau and Wiederholungen through their setters,
    ''' so both run their side effects. Because AusgabeGewaehlt is still 0 here, Wiederholungen
    ''' shows no message, and both setters raise DataChanged. Row lists, phases, zone and Tafelindex
    ''' are not set by any constructor; callers fill them before reading any computed fee.
    ''' </summary>
    Public Sub New(ByVal kParagraph As String, ByVal kLeistungsbild As String, ByVal kEingangswert As String, ByVal kEingangseinheit As String, Optional ByVal kLeistungsbildSub1 As String = "", Optional ByVal kLeistungsbildSub2 As String = "")
        MyBase.New()
        Paragraph = kParagraph
        Leistungsbild = kLeistungsbild
        LeistungsbildSub1 = kLeistungsbildSub1
        LeistungsbildSub2 = kLeistungsbildSub2

        Eingangswert = kEingangswert
        Eingangseinheit = kEingangseinheit

        ' Going through the Umbau setter rather than the field raises DataChanged, so a freshly
        ' built table already reports itself as changed.
        Umbau = False
        Wiederholungen = False

        ' At this point Leistungsphasen is still empty, so only the table's own flag is set.
        ' Phases added later do not inherit it from this call and must be synchronised by setting
        ' ShowMessages again.
        ShowMessages = True
    End Sub

#Region "honorartafel Eigenschaften"
    '' Paragraph
    ' Gibt den Paragraphen/Absatz a/HOAI an der der Honorartafel zu grunde liegt
    Private mParagraph As String
    Public Property Paragraph() As String
        Get
            Return mParagraph
        End Get
        Set(ByVal kParagraph As String)
            mParagraph = kParagraph
        End Set
    End Property

    '' zonen
    ' Array mit Houonorarzonen
    Private mZonen As New List(Of honorarzone)
    ''' <summary>
    ''' Generic lists cannot be exposed through COM, so this and the other List properties are
    ''' hidden from COM clients and reachable only from .NET code. ZoneXLA uses Zonen.Count to
    ''' decide which zone labels are accepted and how many zones are valid.
    ''' </summary>
    <ComVisible(False)> _
    Public Property Zonen() As List(Of honorarzone)
        Get
            Return mZonen
        End Get
        Set(ByVal kZonen As List(Of honorarzone))
            mZonen = kZonen
        End Set
    End Property

    '' leistungsbild
    ' Gibt das Leistungsbild an dem der Honorartafel zugrunde liegt
    Private mLeistungsbild As String
    Public Property Leistungsbild() As String
        Get
            Return mLeistungsbild
        End Get
        Set(ByVal kLeistungsbild As String)
            mLeistungsbild = kLeistungsbild
        End Set
    End Property

    '' LeistungsbildSub
    ' Gibt den Kontext des Leistungsbildes Innenräame an
    Private mLeistungsbildSub As Boolean
    ''' <summary>
    ''' Switches the phase weights between two variants of the current table. The remapping depends
    ''' on AusgabeGewaehlt, Tafelindex and the current phase list, so all three must be set and the
    ''' phases loaded before this property is changed. Every branch writes both BewertungMax and
    ''' Bewertung, which discards any weights the user had adjusted.
    ''' </summary>
    Public Property LeistungsbildSub() As Boolean
        Get
            Return mLeistungsbildSub
        End Get
        Set(ByVal kLeistungsbildSub As Boolean)
            ' The remapping runs only on a real change. Setting the same value again does not
            ' restore default weights, and DataChanged is not raised in that case.
            If kLeistungsbildSub <> mLeistungsbildSub Then
                mLeistungsbildSub = kLeistungsbildSub
                ' Only the listed combinations of table version and Tafelindex are remapped. Any
                ' other combination just stores the flag and raises DataChanged, leaving the phase
                ' list untouched.
                Select Case AusgabeGewaehlt
                    Case 8
                        ' HOAI 2013
                        Select Case Tafelindex
                            ' This branch indexes phases 0 to 8, so the list must already hold at
                            ' least nine phases; a shorter list raises ArgumentOutOfRangeException
                            ' from List(Of T).
                            Case 8
                                ' 8.	Verkehrs­anlagen (ohne Fahrzeugverkehrs­anlagen und ohne Bahnanlagen) 
                                Select Case LeistungsbildSub
                                    Case False
                                        Leistungsphasen(0).BewertungMax = 2
                                        Leistungsphasen(1).BewertungMax = 7
                                        Leistungsphasen(2).BewertungMax = 15
                                        Leistungsphasen(3).BewertungMax = 3
                                        Leistungsphasen(4).BewertungMax = 25
                                        Leistungsphasen(5).BewertungMax = 10
                                        Leistungsphasen(6).BewertungMax = 4
                                        Leistungsphasen(7).BewertungMax = 32
                                        Leistungsphasen(8).BewertungMax = 2
                                        Leistungsphasen(0).Bewertung = 2
                                        Leistungsphasen(1).Bewertung = 7
                                        Leistungsphasen(2).Bewertung = 15
                                        Leistungsphasen(3).Bewertung = 3
                                        Leistungsphasen(4).Bewertung = 25
                                        Leistungsphasen(5).Bewertung = 10
                                        Leistungsphasen(6).Bewertung = 4
                                        Leistungsphasen(7).Bewertung = 32
                                        Leistungsphasen(8).Bewertung = 2
                                    ' Only phases 3 to 6 differ from the False branch, and the sum
                                    ' stays 100 (2+7+15+2+30+7+3+32+2), so GrundhonorarBewertet
                                    ' still covers the full fee when all phases are kept.
                                    Case True
                                        Leistungsphasen(0).BewertungMax = 2
                                        Leistungsphasen(1).BewertungMax = 7
                                        Leistungsphasen(2).BewertungMax = 15
                                        Leistungsphasen(3).BewertungMax = 2
                                        Leistungsphasen(4).BewertungMax = 30
                                        Leistungsphasen(5).BewertungMax = 7
                                        Leistungsphasen(6).BewertungMax = 3
                                        Leistungsphasen(7).BewertungMax = 32
                                        Leistungsphasen(8).BewertungMax = 2
                                        Leistungsphasen(0).Bewertung = 2
                                        Leistungsphasen(1).Bewertung = 7
                                        Leistungsphasen(2).Bewertung = 15
                                        Leistungsphasen(3).Bewertung = 2
                                        Leistungsphasen(4).Bewertung = 30
                                        Leistungsphasen(5).Bewertung = 7
                                        Leistungsphasen(6).Bewertung = 3
                                        Leistungsphasen(7).Bewertung = 32
                                        Leistungsphasen(8).Bewertung = 2
                                End Select
                        End Select
                    ' For this table version, the branches below may add or remove phases, so the
                    ' phase count itself depends on LeistungsbildSub for some values of
                    ' Tafelindex.
                    Case 7
                        ' HOAI 2009
                        If Tafelindex = 3 Then ' B.1 Gebäude und Innenräume
                            ' The False variant uses four phases weighted 3+37+50+10 = 100. The
                            ' True variant uses five phases weighted 3+22+25+40+10 = 100.
                            Select Case LeistungsbildSub
                                Case False ' B.1 Neubau
                                    Leistungsphasen(0).Bezeichnung = "Klären der Aufgabenstellung (...)"
                                    Leistungsphasen(1).Bezeichnung = "Ermitteln der Planungsgrundlagen"
                                    Leistungsphasen(2).Bezeichnung = "Vorläufige Planfassung (Vorentwurf)"
                                    Leistungsphasen(3).Bezeichnung = "Entwurf"
                                    ' Removing the fifth phase keeps the list at four entries so
                                    ' that GrundhonorarBewertet sums only the four weights set
                                    ' below. The Count check makes the step safe to repeat.
                                    If Leistungsphasen.Count > 4 Then _
                                        Leistungsphasen.Remove(Leistungsphasen(4))
                                    Leistungsphasen(0).BewertungMax = 3
                                    Leistungsphasen(1).BewertungMax = 37
                                    Leistungsphasen(2).BewertungMax = 50
                                    Leistungsphasen(3).BewertungMax = 10
                                    Leistungsphasen(0).Bewertung = 3
                                    Leistungsphasen(1).Bewertung = 37
                                    Leistungsphasen(2).Bewertung = 50
                                    Leistungsphasen(3).Bewertung = 10
                                Case True   ' B.2 "Umbau" :
                                    Leistungsphasen(0).Bezeichnung = "Klären der Aufgabenstellung (...)"
                                    Leistungsphasen(1).Bezeichnung = "Ermitteln und Bewerten der Planungsgrundlagen"
                                    Leistungsphasen(2).Bezeichnung = "Ermitteln und Bewerten des Eingriffs"
                                    Leistungsphasen(3).Bezeichnung = "Vorläufige Planfassung"
                                    ' A fifth phase is created only if missing, with weight and
                                    ' maximum 10. Its weights are then overwritten below anyway,
                                    ' so an existing fifth phase ends up with the same values.
                                    If Leistungsphasen.Count < 5 Then
                                        Leistungsphasen.Add(New leistungsphase("Endgültige Planfassung", 10, 10))
                                    End If
                                    Leistungsphasen(0).BewertungMax = 3
                                    Leistungsphasen(1).BewertungMax = 22
                                    Leistungsphasen(2).BewertungMax = 25
                                    Leistungsphasen(3).BewertungMax = 40
                                    Leistungsphasen(4).BewertungMax = 10
                                    Leistungsphasen(0).Bewertung = 3
                                    Leistungsphasen(1).Bewertung = 22
                                    Leistungsphasen(2).Bewertung = 25
                                    Leistungsphasen(3).Bewertung = 40
                                    Leistungsphasen(4).Bewertung = 10
                            End Select
                        End If
                        ' Same four-phase and five-phase pattern as the branch for Tafelindex 3,
                        ' with identical weights and nearly identical phase names.
                        If Tafelindex = 4 Then '' Freianlagen
                            Select Case LeistungsbildSub
                                Case False ' C.1 Neuanlage
                                    Leistungsphasen(0).Bezeichnung = "Klären der Aufgabenstellung (...)"
                                    Leistungsphasen(1).Bezeichnung = "Ermitteln der Planungsgrundlage"
                                    Leistungsphasen(2).Bezeichnung = "Vorläufige Planfassung (Vorentwurf)"
                                    Leistungsphasen(3).Bezeichnung = "Entwurf"
                                    ' The line continuation makes this a single-line If, so only
                                    ' the Remove call is conditional.
                                    If Leistungsphasen.Count > 4 Then _
                                        Leistungsphasen.Remove(Leistungsphasen(4))
                                    Leistungsphasen(0).BewertungMax = 3
                                    Leistungsphasen(1).BewertungMax = 37
                                    Leistungsphasen(2).BewertungMax = 50
                                    Leistungsphasen(3).BewertungMax = 10
                                    Leistungsphasen(0).Bewertung = 3
                                    Leistungsphasen(1).Bewertung = 37
                                    Leistungsphasen(2).Bewertung = 50
                                    Leistungsphasen(3).Bewertung = 10
                                Case True '  "Umbau" :
                                    Leistungsphasen(0).Bezeichnung = "Klären der Aufgabenstellung (...)"
                                    Leistungsphasen(1).Bezeichnung = "Ermitteln und Bewerten der Planungsgrundlagen"
                                    Leistungsphasen(2).Bezeichnung = "Ermitteln und Bewerten des Eingriffs"
                                    Leistungsphasen(3).Bezeichnung = "Vorläufige Planfassung"
                                    If Leistungsphasen.Count < 5 Then
                                        Leistungsphasen.Add(New leistungsphase("Endgültige Planfassung", 10, 10))
                                    End If
                                    Leistungsphasen(0).BewertungMax = 3
                                    Leistungsphasen(1).BewertungMax = 22
                                    Leistungsphasen(2).BewertungMax = 25
                                    Leistungsphasen(3).BewertungMax = 40
                                    Leistungsphasen(4).BewertungMax = 10
                                    Leistungsphasen(0).Bewertung = 3
                                    Leistungsphasen(1).Bewertung = 22
                                    Leistungsphasen(2).Bewertung = 25
                                    Leistungsphasen(3).Bewertung = 40
                                    Leistungsphasen(4).Bewertung = 10
                            End Select
                        End If
                        ' Both variants index nine phases and add up to 100. The True variant
                        ' moves weight from phases 3, 5 and 6 to phases 2 and 4:
                        ' 3+7+14+2+30+7+3+31+3.
                        If Tafelindex = 7 Then ' F Tragwerksplanung
                            Select Case LeistungsbildSub
                                Case False '   Neubau und Wiederaufbau von Gebäuden
                                    Leistungsphasen(0).BewertungMax = 3
                                    Leistungsphasen(1).BewertungMax = 7
                                    Leistungsphasen(2).BewertungMax = 11
                                    Leistungsphasen(3).BewertungMax = 6
                                    Leistungsphasen(4).BewertungMax = 25
                                    Leistungsphasen(5).BewertungMax = 10
                                    Leistungsphasen(6).BewertungMax = 4
                                    Leistungsphasen(7).BewertungMax = 31
                                    Leistungsphasen(8).BewertungMax = 3
                                    Leistungsphasen(0).Bewertung = 3
                                    Leistungsphasen(1).Bewertung = 7
                                    Leistungsphasen(2).Bewertung = 11
                                    Leistungsphasen(3).Bewertung = 6
                                    Leistungsphasen(4).Bewertung = 25
                                    Leistungsphasen(5).Bewertung = 10
                                    Leistungsphasen(6).Bewertung = 4
                                    Leistungsphasen(7).Bewertung = 31
                                    Leistungsphasen(8).Bewertung = 3
                                Case True '  "Instandsetzung und Instandhaltung von Gebäuden" :
                                    Leistungsphasen(0).BewertungMax = 3
                                    Leistungsphasen(1).BewertungMax = 7
                                    Leistungsphasen(2).BewertungMax = 14
                                    Leistungsphasen(3).BewertungMax = 2
                                    Leistungsphasen(4).BewertungMax = 30
                                    Leistungsphasen(5).BewertungMax = 7
                                    Leistungsphasen(6).BewertungMax = 3
                                    Leistungsphasen(7).BewertungMax = 31
                                    Leistungsphasen(8).BewertungMax = 3
                                    Leistungsphasen(0).Bewertung = 3
                                    Leistungsphasen(1).Bewertung = 7
                                    Leistungsphasen(2).Bewertung = 14
                                    Leistungsphasen(3).Bewertung = 2
                                    Leistungsphasen(4).Bewertung = 30
                                    Leistungsphasen(5).Bewertung = 7
                                    Leistungsphasen(6).Bewertung = 3
                                    Leistungsphasen(7).Bewertung = 31
                                    Leistungsphasen(8).Bewertung = 3
                            End Select
                        End If
                        ' For Tafelindex 18 the False variant uses six phases and the True variant
                        ' uses four.
                        If Tafelindex = 18 Then
                            Select Case LeistungsbildSub
                                Case False '  H.1 Vermessungs- und Ingenieurtechnik, Honorartafel mit Absteckung für die Bauausführung :
                                    Leistungsphasen(0).Bezeichnung = "Grundlagenermittlung"
                                    Leistungsphasen(1).Bezeichnung = "Geodätisches Festpunktfeld"
                                    Leistungsphasen(2).Bezeichnung = "Vermessungstechnische Lage- und Höhenpläne"
                                    Leistungsphasen(3).Bezeichnung = "Absteckungsunterlagen"
                                    ' The four reassigned phases total 3+15+52+15 = 85; the two
                                    ' appended phases add 5+10 = 15, giving 100. When the list
                                    ' already has six phases, the existing fifth and sixth phases
                                    ' keep whatever weights they had.
                                    If Leistungsphasen.Count < 6 Then
                                        Leistungsphasen.Add(New leistungsphase("Absteckung für Entwurf", 5, 5))
                                        Leistungsphasen.Add(New leistungsphase("Geländeschnitte", 10, 10))
                                    End If
                                    Leistungsphasen(0).BewertungMax = 3
                                    Leistungsphasen(1).BewertungMax = 15
                                    Leistungsphasen(2).BewertungMax = 52
                                    Leistungsphasen(3).BewertungMax = 15
                                    Leistungsphasen(0).Bewertung = 3
                                    Leistungsphasen(1).Bewertung = 15
                                    Leistungsphasen(2).Bewertung = 52
                                    Leistungsphasen(3).Bewertung = 15
                                Case True '    H.2 Vermessungs- und Ingenieurtechnik, Honorartafel ohne Absteckung für die Bauausführung
                                    Leistungsphasen(0).Bezeichnung = "Baugeometrische Beratung"
                                    Leistungsphasen(1).Bezeichnung = "Absteckung für die Bauausführung"
                                    Leistungsphasen(2).Bezeichnung = "Bauausführungsvermessung"
                                    Leistungsphasen(3).Bezeichnung = "Vermessungstechn. Überwachung der Bauausf."
                                    ' Count > 4 assumes the six-phase layout built by the False
                                    ' branch, so exactly two phases are dropped.
                                    If Leistungsphasen.Count > 4 Then
                                        ' After the first Remove the former sixth phase moves to
                                        ' index 4, so the same index is removed twice to delete
                                        ' both trailing phases. The remaining four weights total
                                        ' 2+14+66+18 = 100.
                                        Leistungsphasen.Remove(Leistungsphasen(4))
                                        Leistungsphasen.Remove(Leistungsphasen(4))
                                    End If
                                    Leistungsphasen(0).BewertungMax = 2
                                    Leistungsphasen(1).BewertungMax = 14
                                    Leistungsphasen(2).BewertungMax = 66
                                    Leistungsphasen(3).BewertungMax = 18
                                    Leistungsphasen(0).Bewertung = 2
                                    Leistungsphasen(1).Bewertung = 14
                                    Leistungsphasen(2).Bewertung = 66
                                    Leistungsphasen(3).Bewertung = 18
                            End Select
                        End If
                    ' This block serves the three older table versions 4, 5 and 6 together; they
                    ' share the same Tafelindex numbering for these cases.
                    Case 4, 5, 6
                        ' HOAI 2002
                        If Tafelindex = 1 Then '' Gebäude
                            Select Case LeistungsbildSub
                                Case False '  : Gebäude (B.1)
                                    ' Only phases 2 to 6 are rewritten, and both variants total 56
                                    ' (11+6+25+10+4 and 14+2+30+7+3). Phases 0, 1, 7 and 8 keep
                                    ' their weights, so the overall sum does not change when the
                                    ' flag is toggled.
                                    Leistungsphasen(2).BewertungMax = 11
                                    Leistungsphasen(3).BewertungMax = 6
                                    Leistungsphasen(4).BewertungMax = 25
                                    Leistungsphasen(5).BewertungMax = 10
                                    Leistungsphasen(6).BewertungMax = 4
                                    Leistungsphasen(2).Bewertung = 11
                                    Leistungsphasen(3).Bewertung = 6
                                    Leistungsphasen(4).Bewertung = 25
                                    Leistungsphasen(5).Bewertung = 10
                                    Leistungsphasen(6).Bewertung = 4
                                Case True ' : Ausbau von vorhandenen Gebäuden und leichte Umbauten
                                    Leistungsphasen(2).BewertungMax = 14
                                    Leistungsphasen(3).BewertungMax = 2
                                    Leistungsphasen(4).BewertungMax = 30
                                    Leistungsphasen(5).BewertungMax = 7
                                    Leistungsphasen(6).BewertungMax = 3
                                    Leistungsphasen(2).Bewertung = 14
                                    Leistungsphasen(3).Bewertung = 2
                                    Leistungsphasen(4).Bewertung = 30
                                    Leistungsphasen(5).Bewertung = 7
                                    Leistungsphasen(6).Bewertung = 3
                            End Select
                        End If
                        ' Both variants write phases 0 to 4 without adding any phase, so the list
                        ' must already contain five phases. Nothing in this block adds or removes
                        ' phases.
                        If Tafelindex = 6 Then
                            '' Umweltverträglichkeitsstudie
                            Select Case LeistungsbildSub
                                Case False
                                    Leistungsphasen(0).Bezeichnung = "Klären der Aufgabenstellung"
                                    Leistungsphasen(1).Bezeichnung = "Ermitteln der Planungsvorgaben"
                                    Leistungsphasen(2).Bezeichnung = "Vorläufige Planfassung (Vorentwurf)"
                                    Leistungsphasen(3).Bezeichnung = "Entwurf"
                                    Leistungsphasen(4).Bezeichnung = "Genehmigungsfähige Planfassung"
                                    Leistungsphasen(0).BewertungMax = 3
                                    Leistungsphasen(1).BewertungMax = 37
                                    Leistungsphasen(2).BewertungMax = 50
                                    Leistungsphasen(3).BewertungMax = 10
                                    ' In the False variant the fifth phase stays in the list with
                                    ' weight 0, so the sum is 3+37+50+10+0 = 100 while the phase
                                    ' count stays at five.
                                    Leistungsphasen(4).BewertungMax = 0
                                    Leistungsphasen(0).Bewertung = 3
                                    Leistungsphasen(1).Bewertung = 37
                                    Leistungsphasen(2).Bewertung = 50
                                    Leistungsphasen(3).Bewertung = 10
                                    Leistungsphasen(4).Bewertung = 0
                                Case True
                                    Leistungsphasen(0).Bezeichnung = "Klären der Aufgabenstellung"
                                    Leistungsphasen(1).Bezeichnung = "Ermitteln und Bewerten der Planungsgrundlagen"
                                    Leistungsphasen(2).Bezeichnung = "Ermitteln und Bewerten des Eingriffs"
                                    Leistungsphasen(3).Bezeichnung = "Vorläufige Planfassung"
                                    Leistungsphasen(4).Bezeichnung = "Endgültige Planfassung"
                                    Leistungsphasen(0).BewertungMax = 3
                                    Leistungsphasen(1).BewertungMax = 22
                                    Leistungsphasen(2).BewertungMax = 25
                                    Leistungsphasen(3).BewertungMax = 40
                                    Leistungsphasen(4).BewertungMax = 10
                                    Leistungsphasen(0).Bewertung = 3
                                    Leistungsphasen(1).Bewertung = 22
                                    Leistungsphasen(2).Bewertung = 25
                                    Leistungsphasen(3).Bewertung = 40
                                    Leistungsphasen(4).Bewertung = 10
                            End Select
                        End If
                        ' Five phases in both variants. The False variant is weighted 3+20+40+30+7
                        ' and the True variant 3+22+25+40+10, both totalling 100.
                        If Tafelindex = 7 Then
                            '' Landschaftspflegerischer Begleitplan
                            Select Case LeistungsbildSub
                                Case False
                                    Leistungsphasen(0).Bezeichnung = "Klären der Aufgabenstellung"
                                    Leistungsphasen(1).Bezeichnung = "Ermitteln der Planungsvorgaben"
                                    Leistungsphasen(2).Bezeichnung = "Vorentwurf"
                                    Leistungsphasen(3).Bezeichnung = "Entwurf"
                                    Leistungsphasen(4).Bezeichnung = "Planfassung für die Anzeige oder Genehmigung"
                                    Leistungsphasen(0).BewertungMax = 3
                                    Leistungsphasen(1).BewertungMax = 20
                                    Leistungsphasen(2).BewertungMax = 40
                                    Leistungsphasen(3).BewertungMax = 30
                                    Leistungsphasen(4).BewertungMax = 7
                                    Leistungsphasen(0).Bewertung = 3
                                    Leistungsphasen(1).Bewertung = 20
                                    Leistungsphasen(2).Bewertung = 40
                                    Leistungsphasen(3).Bewertung = 30
                                    Leistungsphasen(4).Bewertung = 7
                                Case True '  Landschaftstechnischer Begleitplan
                                    Leistungsphasen(0).Bezeichnung = "Klären der Aufgabenstellung"
                                    Leistungsphasen(1).Bezeichnung = "Ermitteln und Bewerten der Planungsgrundlagen"
                                    Leistungsphasen(2).Bezeichnung = "Ermitteln und Bewerten des Eingriffs"
                                    Leistungsphasen(3).Bezeichnung = "Vorläufige Planfassung"
                                    Leistungsphasen(4).Bezeichnung = "Endgültige Planfassung"
                                    Leistungsphasen(0).BewertungMax = 3
                                    Leistungsphasen(1).BewertungMax = 22
                                    Leistungsphasen(2).BewertungMax = 25
                                    Leistungsphasen(3).BewertungMax = 40
                                    Leistungsphasen(4).BewertungMax = 10
                                    Leistungsphasen(0).Bewertung = 3
                                    Leistungsphasen(1).Bewertung = 22
                                    Leistungsphasen(2).Bewertung = 25
                                    Leistungsphasen(3).Bewertung = 40
                                    Leistungsphasen(4).Bewertung = 10
                            End Select
                        End If
                        ' Repeats the Tafelindex 18 logic of the newer table version for
                        ' Tafelindex 19, including the append of two phases and the double removal
                        ' at index 4.
                        If Tafelindex = 19 Then
                            Select Case LeistungsbildSub
                                Case False '  H.1 Vermessungs- und Ingenieurtechnik, Honorartafel mit Absteckung für die Bauausführung :
                                    Leistungsphasen(0).Bezeichnung = "Grundlagenermittlung"
                                    Leistungsphasen(1).Bezeichnung = "Geodätisches Festpunktfeld"
                                    Leistungsphasen(2).Bezeichnung = "Vermessungstechnische Lage- und Höhenpläne"
                                    Leistungsphasen(3).Bezeichnung = "Absteckungsunterlagen"
                                    If Leistungsphasen.Count < 6 Then
                                        Leistungsphasen.Add(New leistungsphase("Absteckung für Entwurf", 5, 5))
                                        Leistungsphasen.Add(New leistungsphase("Geländeschnitte", 10, 10))
                                    End If
                                    Leistungsphasen(0).BewertungMax = 3
                                    Leistungsphasen(1).BewertungMax = 15
                                    Leistungsphasen(2).BewertungMax = 52
                                    Leistungsphasen(3).BewertungMax = 15
                                    Leistungsphasen(0).Bewertung = 3
                                    Leistungsphasen(1).Bewertung = 15
                                    Leistungsphasen(2).Bewertung = 52
                                    Leistungsphasen(3).Bewertung = 15
                                Case True '    H.2 Vermessungs- und Ingenieurtechnik, Honorartafel ohne Absteckung für die Bauausführung
                                    Leistungsphasen(0).Bezeichnung = "Baugeometrische Beratung"
                                    Leistungsphasen(1).Bezeichnung = "Absteckung für die Bauausführung"
                                    Leistungsphasen(2).Bezeichnung = "Bauausführungsvermessung"
                                    Leistungsphasen(3).Bezeichnung = "Vermessungstechn. Überwachung der Bauausf."
                                    If Leistungsphasen.Count > 4 Then
                                        Leistungsphasen.Remove(Leistungsphasen(4))
                                        Leistungsphasen.Remove(Leistungsphasen(4))
                                    End If
                                    Leistungsphasen(0).BewertungMax = 2
                                    Leistungsphasen(1).BewertungMax = 14
                                    Leistungsphasen(2).BewertungMax = 66
                                    Leistungsphasen(3).BewertungMax = 18
                                    Leistungsphasen(0).Bewertung = 2
                                    Leistungsphasen(1).Bewertung = 14
                                    Leistungsphasen(2).Bewertung = 66
                                    Leistungsphasen(3).Bewertung = 18
                            End Select
                        End If
                End Select
                ' DataChanged is set only inside the change check, and its setter pushes True into
                ' every phase, including phases just appended or rewritten.
                DataChanged = True
            End If
        End Set

    End Property

    '' LeistungsbildSub1
    ' Gibt den Kontext des Leistungsbildes an; wird als Text an übergeordnetes Prozess weiter gegeben
    Private mLeistungsbildSub1 As String
    ''' <summary>
    ''' Stored as plain text and not used by any calculation shown here. It is independent of the
    ''' Boolean LeistungsbildSub.
    ''' </summary>
    Public Property LeistungsbildSub1() As String
        Get
            Return mLeistungsbildSub1
        End Get
        Set(ByVal kLeistungsbildSub1 As String)

            mLeistungsbildSub1 = kLeistungsbildSub1
        End Set
    End Property
    '' LeistungsbildSub2
    ' Gibt den Kontext des Leistungsbildes an; wird als Text an übergeordnetes Prozess weiter gegeben
    Private mLeistungsbildSub2 As String
    Public Property LeistungsbildSub2() As String
        Get
            Return mLeistungsbildSub2
        End Get
        Set(ByVal kLeistungsbildSub2 As String)

            mLeistungsbildSub2 = kLeistungsbildSub2
        End Set
    End Property
    '' Leistungsphasen
    ' Gibt dei unterschiedlichen Leistungsphasen an
    ' gezählt ab der dritten
    Private mLeistungsphasen As New List(Of leistungsphase)
    ''' <summary>
    ''' The getter returns the live list, so callers that add, remove or edit phases change this
    ''' table directly. LeistungsbildSub, NKvH, ShowMessages and DataChanged all iterate this same
    ''' list.
    ''' </summary>
    <ComVisible(False)> _
    Public Property Leistungsphasen() As List(Of leistungsphase)
        Get
            Return mLeistungsphasen
        End Get
        Set(ByVal kLeistungsphasen As List(Of leistungsphase))
            mLeistungsphasen = kLeistungsphasen
        End Set
    End Property

    ' Ermiitelt die Summe der Bewertung der Teilleistungen
    Public ReadOnly Property LeistungsphasenGesamtbewertung() As Double
        Get
            ' The result is the plain sum of Bewertung over all phases, e.g. 100 after any
            ' full-weight branch of LeistungsbildSub. It matches Gesamtbewertung except that it
            ' goes through the property rather than the field.
            Dim summe As Double = 0
            For Each tmpPhase As leistungsphase In Leistungsphasen
                summe += tmpPhase.Bewertung
            Next tmpPhase
            LeistungsphasenGesamtbewertung = summe
        End Get
    End Property


    ''' <summary>
    ''' Each honorarzeile row is read through Spalte0, the table's input value, and Spalte1 to
    ''' Spalte6, one fee value per zone boundary. ObererZeilenIndex expects the rows sorted
    ''' ascending by Spalte0 and the list to hold at least two rows.
    ''' </summary>
    Private mHonorarzeilen2013 As New List(Of honorarzeile)
    <ComVisible(False)> _
    Public Property Honorarzeilen2013() As List(Of honorarzeile)
        Get
            Return mHonorarzeilen2013
        End Get
        Set(ByVal kHonorarzeilen2013 As List(Of honorarzeile))
            mHonorarzeilen2013 = kHonorarzeilen2013
        End Set
    End Property

    ''' <summary>
    ''' Used for table version 7 when FortschreibungGewaehlt is 0 or 1; Honorarzeilen2009RifT below
    ''' replaces it when FortschreibungGewaehlt is 2.
    ''' </summary>
    Private mHonorarzeilen2009 As New List(Of honorarzeile)
    <ComVisible(False)> _
    Public Property Honorarzeilen2009() As List(Of honorarzeile)
        Get
            Return mHonorarzeilen2009
        End Get
        Set(ByVal kHonorarzeilen2009 As List(Of honorarzeile))
            mHonorarzeilen2009 = kHonorarzeilen2009
        End Set
    End Property


    ''' <summary>
    ''' Read only for table version 7 with FortschreibungGewaehlt 2. Lookups in this list never take
    ''' the InterPolAufNull path.
    ''' </summary>
    Private mHonorarzeilen2009RifT As New List(Of honorarzeile)
    <ComVisible(False)> _
    Public Property Honorarzeilen2009RifT() As List(Of honorarzeile)
        Get
            Return mHonorarzeilen2009RifT
        End Get
        Set(ByVal kHonorarzeilen2009RifT As List(Of honorarzeile))
            mHonorarzeilen2009RifT = kHonorarzeilen2009RifT
        End Set
    End Property

    ''' <summary>
    ''' Base rows for table version 6 when FortschreibungGewaehlt is 0 or 1. HOAIUnterschritten and
    ''' HOAIUeberschritten always compare against this list for version 6, whichever row list is
    ''' selected.
    ''' </summary>
    Private mHonorarzeilen2002 As New List(Of honorarzeile)
    <ComVisible(False)> _
    Public Property Honorarzeilen2002() As List(Of honorarzeile)
        Get
            Return mHonorarzeilen2002
        End Get
        Set(ByVal kHonorarzeilen2002 As List(Of honorarzeile))
            mHonorarzeilen2002 = kHonorarzeilen2002
        End Set
    End Property

    Private mHonorarzeilen1996 As New List(Of honorarzeile)
    <ComVisible(False)> _
    Public Property Honorarzeilen1996() As List(Of honorarzeile)
        Get
            Return mHonorarzeilen1996
        End Get
        Set(ByVal kHonorarzeilen1996 As List(Of honorarzeile))
            mHonorarzeilen1996 = kHonorarzeilen1996
        End Set
    End Property

    Private mHonorarzeilen1991 As New List(Of honorarzeile)
    <ComVisible(False)> _
    Public Property Honorarzeilen1991() As List(Of honorarzeile)
        Get
            Return mHonorarzeilen1991
        End Get
        Set(ByVal kHonorarzeilen1991 As List(Of honorarzeile))
            mHonorarzeilen1991 = kHonorarzeilen1991
        End Set
    End Property

    ''' <summary>
    ''' Rows for table version 6 with FortschreibungGewaehlt 2. Its non-empty state is what makes
    ''' RifT report True for that version.
    ''' </summary>
    Private mHonorarzeilenRifT As New List(Of honorarzeile)
    <ComVisible(False)> _
    Public Property HonorarzeilenRifT() As List(Of honorarzeile)
        Get
            Return mHonorarzeilenRifT
        End Get
        Set(ByVal value As List(Of honorarzeile))
            mHonorarzeilenRifT = value
        End Set
    End Property
    ''' <summary>
    ''' HonorarzeilenAHOi (FortschreibungGewaehlt 3), HonorarzeilenAHOh (4) and HonorarzeilenHIVKom
    ''' (5) are consulted only for table version 6. AHO and HIV report True only when the AHOi and
    ''' HIVKom lists are non-empty.
    ''' </summary>
    Private mHonorarzeilenAHOi As New List(Of honorarzeile)
    <ComVisible(False)> _
    Public Property HonorarzeilenAHOi() As List(Of honorarzeile)
        Get
            Return mHonorarzeilenAHOi
        End Get
        Set(ByVal value As List(Of honorarzeile))
            mHonorarzeilenAHOi = value
        End Set
    End Property
    Private mHonorarzeilenAHOh As New List(Of honorarzeile)
    <ComVisible(False)> _
    Public Property HonorarzeilenAHOh() As List(Of honorarzeile)
        Get
            Return mHonorarzeilenAHOh
        End Get
        Set(ByVal value As List(Of honorarzeile))
            mHonorarzeilenAHOh = value
        End Set
    End Property
    ''' <summary>
    ''' Only AusgabeGewaehlt 6 with FortschreibungGewaehlt 5 reads this list; HIVUeberschritten
    ''' compares against its last row.
    ''' </summary>
    Private mHonorarzeilenHIVKom As New List(Of honorarzeile)
    <ComVisible(False)> _
    Public Property HonorarzeilenHIVKom() As List(Of honorarzeile)
        Get
            Return mHonorarzeilenHIVKom
        End Get
        Set(ByVal value As List(Of honorarzeile))
            mHonorarzeilenHIVKom = value
        End Set
    End Property

    ' Honorarsatz
    ' gibt den gewählten Honorarsatz innerhalb der Honorarspanne an
    ' Wertebereich 0 bis 1
    Private mHonorarsatz As Double
    ''' <summary>
    ''' Fraction of the span between minimum and maximum rate used by Grundhonorar: 0 gives the
    ''' minimum, 1 the maximum and 0.5 the midpoint.
    ''' </summary>
    Public Property Honorarsatz() As Double
        Get
            Return mHonorarsatz
        End Get
        Set(ByVal kHonorarsatz As Double)
            ' Only values above 1 are clamped, after a message. Negative values are stored as
            ' given.
            If kHonorarsatz > 1 Then
                MsgBox("Der Höchstsatz entspricht 100 %", MsgBoxStyle.Critical, "HOAI-Honorarrechner")
                kHonorarsatz = 1
            End If
            mHonorarsatz = kHonorarsatz
            DataChanged = True
        End Set
    End Property

    '' HonorarsatzIndex
    ' Gibt den index des Honorarsatzes ( <<, <,0, >,>>,
    '                                        # 1/4, # 1/3, # Mitte, #2/3, #3/4 , # Max) oder 0= Empfehlung
    ' der Form=HS1.5
    Private mHonorarsatzIndex As Short
    ''' <summary>
    ''' Maps a preset index to a fraction and writes it through Honorarsatz, so the clamp and
    ''' DataChanged of that setter also apply. Index 7 gives 0 just like index 0. Indices outside 0
    ''' to 7 store the index but leave Honorarsatz unchanged.
    ''' </summary>
    Public Property HonorarsatzIndex() As Short
        Get
            Return mHonorarsatzIndex
        End Get
        Set(ByVal kHonorarsatzIndex As Short)
            mHonorarsatzIndex = kHonorarsatzIndex
            Select Case kHonorarsatzIndex
                Case 0
                    Honorarsatz = 0
                Case 1
                    Honorarsatz = 0.25
                Case 2
                    ' The thirds are truncated to four decimals, so index 2 yields 0.3333 of the
                    ' span rather than an exact third, and index 4 yields 0.6666.
                    Honorarsatz = 0.3333
                Case 3
                    Honorarsatz = 0.5
                Case 4
                    Honorarsatz = 0.6666
                Case 5
                    Honorarsatz = 0.75
                Case 6
                    Honorarsatz = 1
                Case 7
                    Honorarsatz = 0
            End Select
            DataChanged = True
        End Set
    End Property

    '' Eingangswert
    'Enthält die Angabe zum Eingangswert einschl. Eingangswert
    Private mEingangswert As String
    ''' <summary>
    ''' Holds only the label text of the input value; all calculations use the numeric
    ''' Eingangsangabe.
    ''' </summary>
    Public Property Eingangswert() As String
        Get
            Return mEingangswert
        End Get
        Set(ByVal kEingangswert As String)
            mEingangswert = kEingangswert
        End Set
    End Property


    '' Eingangseinheit
    'Enthält die Bezeichnung der Eingangseinheit ( Vhe, m², Euro)
    Private mEingangseinheit As String
    Public Property Eingangseinheit() As String
        Get
            ' The placeholder "Waehrung" is resolved on every read to the current currency text,
            ' so the unit follows EuroStattDM and AusgabeGewaehlt. For example, it reads " DM" for
            ' table version 5 with EuroStattDM False.
            Select Case mEingangseinheit
                Case "Waehrung"
                    Return Waehrung
                Case Else
                    Return mEingangseinheit
            End Select
        End Get
        Set(ByVal kEingangseinheit As String)
            mEingangseinheit = kEingangseinheit
        End Set
    End Property

    ' Grundhonorar
    ' Ermittelt das Grundhinorar als Ergebnis der Berechnung
    Public ReadOnly Property Grundhonorar() As Double
        Get
            ' An input of 0 short-circuits to a fee of 0 without touching any row list, which also
            ' covers the value written back when Eingangsangabe rejects an out-of-range input.
            If mEingangsangabe = 0 Then
                Grundhonorar = 0
            Else
                ' Blends the interpolated bounds with Honorarsatz. With a minimum of 3500, a
                ' maximum of 4300 and Honorarsatz 0.5, the result is 3500 + 800 * 0.5 = 3900.
                Grundhonorar = HonorarMindestsatz + (HonorarHoechstsatz - HonorarMindestsatz) * Honorarsatz
                ' For table versions below 6 in euro mode, the bounds are interpolated in the
                ' table's DM values, so the result is divided by the fixed DM-per-euro factor. For
                ' example, 19558.30 becomes 10000.00.
                If AusgabeGewaehlt < 6 And EuroStattDM = True Then
                    Grundhonorar = Grundhonorar / 1.95583
                End If
            End If
        End Get
    End Property

    '' NKvH
    ' Anzahle der Nachkommastelen
    Private mNKvH As Integer
    ''' <summary>
    ''' Setting the decimal count immediately rounds every phase's Bewertung to that many places.
    ''' Math.Round(Double, Integer) accepts only 0 to 15 digits and throws
    ''' ArgumentOutOfRangeException otherwise, and it rounds midpoints to even by default.
    ''' </summary>
    Property NKvH() As Integer
        Get
            Return mNKvH
        End Get
        Set(ByVal kNachkommastellen As Integer)
            mNKvH = kNachkommastellen
            For Each tmpPhase As leistungsphase In Leistungsphasen
                tmpPhase.Bewertung = Math.Round(tmpPhase.Bewertung, mNKvH)
            Next tmpPhase
        End Set
    End Property
    '' Gesamtbewertung
    'Ermittelt die Gesamtbewertung der Leistungsphasen
    Public ReadOnly Property Gesamtbewertung() As Double
        Get
            Dim summe As Double = 0
            ' Same sum as LeistungsphasenGesamtbewertung but read from the backing field.
            ' GrundhonorarBewertet, UmbauHonorar and GrundhonorarGemindert depend on it.
            For Each tmpPhase As leistungsphase In mLeistungsphasen
                summe += tmpPhase.Bewertung
            Next tmpPhase
            Gesamtbewertung = summe
        End Get
    End Property


    '' GrundhonorarBewertet
    'Ermittelt das Grundhonorar Bewertunhg
    Public ReadOnly Property GrundhonorarBewertet() As Double
        Get
            ' Weights the fee by the phase total and rounds to cents. With phases totalling 56 and
            ' Grundhonorar 10000, the result is 56 / 100 * 10000 = 5600.00.
            GrundhonorarBewertet = System.Math.Round(Gesamtbewertung / 100 * Grundhonorar, 2)
        End Get
    End Property

    ' HonorarMindestsatz
    ' Gibt des Mindestsatz des Honorars des Honorar-Spanne an;
    Public ReadOnly Property HonorarMindestsatz() As Double
        Get
            ' Linear interpolation between the two bracketing rows in the zone's column:
            ' (lower-row value - upper-row value) / (lower-row input - upper-row input) * (input -
            ' upper-row input) + upper-row value. Table versions 7 and 8 always use column Zone.
            Select Case AusgabeGewaehlt
                Case 7, 8
                    ' Example: rows at inputs 25000 and 35000 with zone values 3000 and 4000, and
                    ' an input of 30000, give (4000 - 3000) / (35000 - 25000) * (30000 - 25000) +
                    ' 3000 = 3500.
                    HonorarMindestsatz = (UntererTafelwert(Zone) - ObererTafelwert(Zone)) / (UntererEingangswert - ObererEingangswert) * (Eingangsangabe - ObererEingangswert) + ObererTafelwert(Zone)
                Case 6
                    ' For Tafelindex 3 with a zone other than 0, the older versions read the
                    ' minimum one column further right. Zone 1 therefore uses column index 2
                    ' instead of 1, and HonorarHoechstsatz shifts its column in the same way.
                    If Tafelindex = 3 And Zone <> 0 Then
                        HonorarMindestsatz = (UntererTafelwert(Zone + 1) - ObererTafelwert(Zone + 1)) / (UntererEingangswert - ObererEingangswert) * (Eingangsangabe - ObererEingangswert) + ObererTafelwert(Zone + 1)
                    Else
                        HonorarMindestsatz = (UntererTafelwert(Zone) - ObererTafelwert(Zone)) / (UntererEingangswert - ObererEingangswert) * (Eingangsangabe - ObererEingangswert) + ObererTafelwert(Zone)
                    End If
                Case Is < 6 '' bis 5
                    If EuroStattDM = True Then
                        ' die Angabe der Eingangsgröße, der Tafelgrenzen und der  Tafelwerte in Euro
                        If Tafelindex = 3 And Zone <> 0 Then
                            ' In euro mode the input is first converted by EingangsAngabeWaehrung,
                            ' so it is compared with rows stored in the table's original currency
                            ' units.
                            HonorarMindestsatz = (UntererTafelwert(Zone + 1) - ObererTafelwert(Zone + 1)) / (UntererEingangswert - ObererEingangswert) * (EingangsAngabeWaehrung - ObererEingangswert) + ObererTafelwert(Zone + 1)
                        Else
                            HonorarMindestsatz = (UntererTafelwert(Zone) - ObererTafelwert(Zone)) / (UntererEingangswert - ObererEingangswert) * (EingangsAngabeWaehrung - ObererEingangswert) + ObererTafelwert(Zone)
                        End If
                    Else
                        ' Honoratafel und Eingabewerte in DM
                        If Tafelindex = 3 And Zone <> 0 Then
                            HonorarMindestsatz = (UntererTafelwert(Zone + 1) - ObererTafelwert(Zone + 1)) / (UntererEingangswert - ObererEingangswert) * (Eingangsangabe - ObererEingangswert) + ObererTafelwert(Zone + 1)
                        Else
                            HonorarMindestsatz = (UntererTafelwert(Zone) - ObererTafelwert(Zone)) / (UntererEingangswert - ObererEingangswert) * (Eingangsangabe - ObererEingangswert) + ObererTafelwert(Zone)
                        End If
                    End If
            End Select
        End Get
    End Property

    Private ReadOnly Property EingangsAngabeWaehrung As Double
        Get
            ' Tafelindex values below 3 or above 9 are treated as currency inputs and multiplied
            ' by the DM-per-euro factor. For indices 3 to 9 the input is returned unchanged, e.g.
            ' an area value stays as entered.
            If Tafelindex < 3 Or Tafelindex > 9 Then
                EingangsAngabeWaehrung = Eingangsangabe * 1.95583
            Else
                EingangsAngabeWaehrung = Eingangsangabe
            End If
        End Get
    End Property

    ' HonorarHoechstsatz
    ' Gibt des Höchstsatz des Honorars des Honorar-Spanne an;
    Public ReadOnly Property HonorarHoechstsatz() As Double
        Get
            ' Uses the same interpolation as HonorarMindestsatz, one column to the right. Zone 0
            ' reads its minimum from Spalte1 and its maximum from Spalte2, so a table with n zones
            ' needs n+1 columns.
            Select Case AusgabeGewaehlt
                Case 7, 8
                    HonorarHoechstsatz = (UntererTafelwert(Zone + 1) - ObererTafelwert(Zone + 1)) / (UntererEingangswert - ObererEingangswert) * (Eingangsangabe - ObererEingangswert) + ObererTafelwert(Zone + 1)
                Case 6
                    ' With the Tafelindex 3 shift, the maximum for Zone 1 comes from column index
                    ' 3 (Spalte4) while the minimum comes from Spalte3.
                    If Tafelindex = 3 And Zone <> 0 Then
                        HonorarHoechstsatz = (UntererTafelwert(Zone + 2) - ObererTafelwert(Zone + 2)) / (UntererEingangswert - ObererEingangswert) * (Eingangsangabe - ObererEingangswert) + ObererTafelwert(Zone + 2)
                    Else
                        HonorarHoechstsatz = (UntererTafelwert(Zone + 1) - ObererTafelwert(Zone + 1)) / (UntererEingangswert - ObererEingangswert) * (Eingangsangabe - ObererEingangswert) + ObererTafelwert(Zone + 1)
                    End If
                Case Is < 6 '' bis 5
                    If EuroStattDM = True Then
                        ' die Angabe der Eingangsgröße, der Tafelgrenzen und der  Tafelwerte in Euro
                        If Tafelindex = 3 And Zone <> 0 Then
                            HonorarHoechstsatz = (UntererTafelwert(Zone + 2) - ObererTafelwert(Zone + 2)) / (UntererEingangswert - ObererEingangswert) * (EingangsAngabeWaehrung - ObererEingangswert) + ObererTafelwert(Zone + 2)
                        Else
                            HonorarHoechstsatz = (UntererTafelwert(Zone + 1) - ObererTafelwert(Zone + 1)) / (UntererEingangswert - ObererEingangswert) * (EingangsAngabeWaehrung - ObererEingangswert) + ObererTafelwert(Zone + 1)
                        End If
                    Else
                        ' Honoratafel und Eingabewerte in DM
                        If Tafelindex = 3 And Zone <> 0 Then
                            HonorarHoechstsatz = (UntererTafelwert(Zone + 2) - ObererTafelwert(Zone + 2)) / (UntererEingangswert - ObererEingangswert) * (Eingangsangabe - ObererEingangswert) + ObererTafelwert(Zone + 2)
                        Else
                            HonorarHoechstsatz = (UntererTafelwert(Zone + 1) - ObererTafelwert(Zone + 1)) / (UntererEingangswert - ObererEingangswert) * (Eingangsangabe - ObererEingangswert) + ObererTafelwert(Zone + 1)
                        End If
                    End If
            End Select
        End Get
    End Property

    '' TAFELINDEX
    ' Gibt denTafelindex ( Bezug zu den mc of Objekte) an
    Private mTafelindex As Short
    ''' <summary>
    ''' The value is kept as Short while the property exposes Integer. CShort throws
    ''' OverflowException for values outside the Short range.
    ''' </summary>
    Public Property Tafelindex() As Integer
        Get
            Return mTafelindex
        End Get
        Set(ByVal kTafelindex As Integer)
            mTafelindex = CShort(kTafelindex)
            DataChanged = True
        End Set
    End Property

    '' Honorarzone
    'Enthält die Bezeichnung der Honorarzone 1-x oder I-V
    Private mZone As Short
    ''' <summary>
    ''' Zero-based zone number used directly as column offset by both rate properties. ZoneXLA
    ''' writes it from text input.
    ''' </summary>
    Public Property Zone() As Short
        Get
            Return mZone
        End Get
        Set(ByVal kZone As Short)
            mZone = kZone
            DataChanged = True
        End Set
    End Property

    ' ZonenXLA
    ' Zoneneigabe I bis V für HOAI XLA
    Private mZoneXLA As String
    ''' <summary>
    ''' Parses a zone label from outside input into Zone. Invalid labels clear the stored text, fall
    ''' back to zone 0 and show a message.
    ''' </summary>
    Public Property ZoneXLA() As String
        Get
            Return mZoneXLA
        End Get
        Set(ByVal kZone As String)
            ' Surrounding spaces are stripped before both the stored value and the comparison, so
            ' " II " is accepted as "II".
            kZone = Trim(kZone)
            mZoneXLA = kZone
            ' Rückübernahme XLA-Zone to Zone
            If AusgabeGewaehlt < 7 And Zonen.Count < 3 Then
                ' HOAI < 2013
                Select Case kZone
                    ' This branch applies only to table versions below 7 whose Zonen list has
                    ' fewer than three entries. Only N or n map to zone 0 and S or s to zone 1;
                    ' roman or numeric labels are rejected here.
                    Case "N"
                        Zone = 0
                    Case "n"
                        Zone = 0
                    Case "S"
                        Zone = 1
                    Case "s"
                        Zone = 1
                    Case Else
                        MsgBox("Die Angegebene Honorarzone ist ungültig." & vbNewLine & _
                               "Geben Sie bitte N für Normalstufe oder S für Schwierigkeitsstufe an", _
                               MsgBoxStyle.Exclamation, "HOAI-HonorarXLA")
                        ' Clearing the text before forcing Zone to 0 lets a caller detect
                        ' rejection by reading an empty ZoneXLA.
                        mZoneXLA = ""
                        Zone = 0
                        Exit Property
                End Select

            Else
                ' HOAI 2013
                ' andere Rechnungszonen zufasssen
                Select Case kZone
                    ' Roman numerals in upper or lower case and digits 1 to 5 map to zero-based
                    ' zones 0 to 4. Mixed case such as "Ii" matches no case and is rejected.
                    Case "I", "i", "1"
                        Zone = 0
                    Case "II", "ii", "2"
                        Zone = 1
                    Case "III", "iii", "3"
                        Zone = 2
                    Case "IV", "iv", "4"
                        Zone = 3
                    Case "V", "v", "5"
                        Zone = 4
                    Case Else
                        MsgBox("Die Angegebene Honorarzone ist ungültig." & vbNewLine & _
                           "Für die angegebene Honorartafel sind die Honorarzonen 1-" & Zonen.Count & " möglich", _
                           MsgBoxStyle.Exclamation, "HOAI-HonorarXLA")
                        mZoneXLA = ""
                        Zone = 0
                        Exit Property
                End Select
                ' A parsed zone beyond the table's zone count is rejected after the fact. For
                ' example, "IV" with three zones gives Zone 3, which exceeds Zonen.Count - 1 = 2
                ' and triggers the message.
                If Zone > Zonen.Count - 1 Then
                    MsgBox("Die Angegebene Honorarzone ist ungültig." & vbNewLine & _
                           "Für die angegebene Honorartafel sind die Honorarzonen 1-" & Zonen.Count & " möglich", _
                           MsgBoxStyle.Exclamation, "HOAI-HonorarXLA")
                    mZoneXLA = ""
                    Zone = 0
                    Exit Property
                End If

            End If

        End Set
    End Property

    ''UntererTafelwert
    ' Stellt den dem Eingangswert bezogenen unteren Tafelwert dar
    Public ReadOnly Property UntererTafelwert(ByVal ZoneX As Short) As Double
        Get
            ' Returns the zone value from the row after ObererZeilenIndex, the row with the larger
            ' input. ZoneX 0 to 5 maps to Spalte1 to Spalte6; any other ZoneX, or a version and
            ' FortschreibungGewaehlt pair not listed, leaves the default 0.
            Select Case AusgabeGewaehlt
                Case 8
                    Select Case FortschreibungGewaehlt
                        Case 0, 1
                            ' When the input lies below the first row and InterPolAufNull is set,
                            ' row 0 becomes the far end of the interpolation while ObererTafelwert
                            ' and ObererEingangswert return 0. The fee therefore becomes
                            ' proportional: first-row value * input / first-row input, e.g. 3000 *
                            ' 12500 / 25000 = 1500.
                            If HOAIUnterschritten And InterPolAufNull Then   ' Wert für Interpolation 
                                Select Case ZoneX
                                    Case 0
                                        UntererTafelwert = Honorarzeilen2013(0).Spalte1
                                    Case 1
                                        UntererTafelwert = Honorarzeilen2013(0).Spalte2
                                    Case 2
                                        UntererTafelwert = Honorarzeilen2013(0).Spalte3
                                    Case 3
                                        UntererTafelwert = Honorarzeilen2013(0).Spalte4
                                    Case 4
                                        UntererTafelwert = Honorarzeilen2013(0).Spalte5
                                    Case 5
                                        UntererTafelwert = Honorarzeilen2013(0).Spalte6
                                End Select
                            Else
                                Select Case ZoneX
                                    Case 0
                                        ' Without the underflow case, ObererZeilenIndex + 1 always
                                        ' exists, because ObererZeilenIndex never exceeds Count -
                                        ' 2. An input below the first row therefore extrapolates
                                        ' along the segment between rows 0 and 1.
                                        UntererTafelwert = Honorarzeilen2013(ObererZeilenIndex + 1).Spalte1
                                    Case 1
                                        UntererTafelwert = Honorarzeilen2013(ObererZeilenIndex + 1).Spalte2
                                    Case 2
                                        UntererTafelwert = Honorarzeilen2013(ObererZeilenIndex + 1).Spalte3
                                    Case 3
                                        UntererTafelwert = Honorarzeilen2013(ObererZeilenIndex + 1).Spalte4
                                    Case 4
                                        UntererTafelwert = Honorarzeilen2013(ObererZeilenIndex + 1).Spalte5
                                    Case 5
                                        UntererTafelwert = Honorarzeilen2013(ObererZeilenIndex + 1).Spalte6
                                End Select
                            End If
                    End Select
                Case 7
                    ' Jahr2009
                    Select Case FortschreibungGewaehlt
                        Case 0, 1
                            If HOAIUnterschritten And InterPolAufNull Then   ' Wert für Interpolation 
                                Select Case ZoneX
                                    Case 0
                                        UntererTafelwert = Honorarzeilen2009(0).Spalte1
                                    Case 1
                                        UntererTafelwert = Honorarzeilen2009(0).Spalte2
                                    Case 2
                                        UntererTafelwert = Honorarzeilen2009(0).Spalte3
                                    Case 3
                                        UntererTafelwert = Honorarzeilen2009(0).Spalte4
                                    Case 4
                                        UntererTafelwert = Honorarzeilen2009(0).Spalte5
                                    Case 5
                                        UntererTafelwert = Honorarzeilen2009(0).Spalte6
                                End Select
                            Else
                                Select Case ZoneX
                                    Case 0
                                        UntererTafelwert = Honorarzeilen2009(ObererZeilenIndex + 1).Spalte1
                                    Case 1
                                        UntererTafelwert = Honorarzeilen2009(ObererZeilenIndex + 1).Spalte2
                                    Case 2
                                        UntererTafelwert = Honorarzeilen2009(ObererZeilenIndex + 1).Spalte3
                                    Case 3
                                        UntererTafelwert = Honorarzeilen2009(ObererZeilenIndex + 1).Spalte4
                                    Case 4
                                        UntererTafelwert = Honorarzeilen2009(ObererZeilenIndex + 1).Spalte5
                                    Case 5
                                        UntererTafelwert = Honorarzeilen2009(ObererZeilenIndex + 1).Spalte6
                                End Select
                            End If
                        ' The alternative row lists ignore InterPolAufNull and always use the
                        ' bracketing rows, so an input below their first row is extrapolated from
                        ' rows 0 and 1.
                        Case 2 ' RifT-Tafel
                            Select Case ZoneX
                                Case 0
                                    UntererTafelwert = Honorarzeilen2009RifT(ObererZeilenIndex + 1).Spalte1
                                Case 1
                                    UntererTafelwert = Honorarzeilen2009RifT(ObererZeilenIndex + 1).Spalte2
                                Case 2
                                    UntererTafelwert = Honorarzeilen2009RifT(ObererZeilenIndex + 1).Spalte3
                                Case 3
                                    UntererTafelwert = Honorarzeilen2009RifT(ObererZeilenIndex + 1).Spalte4
                                Case 4
                                    UntererTafelwert = Honorarzeilen2009RifT(ObererZeilenIndex + 1).Spalte5
                                Case 5
                                    UntererTafelwert = Honorarzeilen2009RifT(ObererZeilenIndex + 1).Spalte6
                            End Select
                    End Select
                Case 6
                    ' Jahr2002
                    Select Case FortschreibungGewaehlt
                        Case 0, 1
                            If HOAIUnterschritten And InterPolAufNull Then   ' Wert für Interpolation 
                                Select Case ZoneX
                                    Case 0
                                        UntererTafelwert = Honorarzeilen2002(0).Spalte1
                                    Case 1
                                        UntererTafelwert = Honorarzeilen2002(0).Spalte2
                                    Case 2
                                        UntererTafelwert = Honorarzeilen2002(0).Spalte3
                                    Case 3
                                        UntererTafelwert = Honorarzeilen2002(0).Spalte4
                                    Case 4
                                        UntererTafelwert = Honorarzeilen2002(0).Spalte5
                                    Case 5
                                        UntererTafelwert = Honorarzeilen2002(0).Spalte6
                                End Select
                            Else
                                Select Case ZoneX
                                    Case 0
                                        UntererTafelwert = Honorarzeilen2002(ObererZeilenIndex + 1).Spalte1
                                    Case 1
                                        UntererTafelwert = Honorarzeilen2002(ObererZeilenIndex + 1).Spalte2
                                    Case 2
                                        UntererTafelwert = Honorarzeilen2002(ObererZeilenIndex + 1).Spalte3
                                    Case 3
                                        UntererTafelwert = Honorarzeilen2002(ObererZeilenIndex + 1).Spalte4
                                    Case 4
                                        UntererTafelwert = Honorarzeilen2002(ObererZeilenIndex + 1).Spalte5
                                    Case 5
                                        UntererTafelwert = Honorarzeilen2002(ObererZeilenIndex + 1).Spalte6
                                End Select
                            End If
                        Case 2 ' RifT-Tafel
                            Select Case ZoneX
                                Case 0
                                    UntererTafelwert = HonorarzeilenRifT(ObererZeilenIndex + 1).Spalte1
                                Case 1
                                    UntererTafelwert = HonorarzeilenRifT(ObererZeilenIndex + 1).Spalte2
                                Case 2
                                    UntererTafelwert = HonorarzeilenRifT(ObererZeilenIndex + 1).Spalte3
                                Case 3
                                    UntererTafelwert = HonorarzeilenRifT(ObererZeilenIndex + 1).Spalte4
                                Case 4
                                    UntererTafelwert = HonorarzeilenRifT(ObererZeilenIndex + 1).Spalte5
                                Case 5
                                    UntererTafelwert = HonorarzeilenRifT(ObererZeilenIndex + 1).Spalte6
                            End Select
                        ' FortschreibungGewaehlt values 3, 4 and 5 exist only for table version 6.
                        ' For other versions they match no case and yield 0.
                        Case 3 ' Interne Tafel
                            Select Case ZoneX
                                Case 0
                                    UntererTafelwert = HonorarzeilenAHOi(ObererZeilenIndex + 1).Spalte1
                                Case 1
                                    UntererTafelwert = HonorarzeilenAHOi(ObererZeilenIndex + 1).Spalte2
                                Case 2
                                    UntererTafelwert = HonorarzeilenAHOi(ObererZeilenIndex + 1).Spalte3
                                Case 3
                                    UntererTafelwert = HonorarzeilenAHOi(ObererZeilenIndex + 1).Spalte4
                                Case 4
                                    UntererTafelwert = HonorarzeilenAHOi(ObererZeilenIndex + 1).Spalte5
                                Case 5
                                    UntererTafelwert = HonorarzeilenAHOi(ObererZeilenIndex + 1).Spalte6
                            End Select
                        Case 4 ' Hauptverwaltungstafel
                            Select Case ZoneX
                                Case 0
                                    UntererTafelwert = HonorarzeilenAHOh(ObererZeilenIndex + 1).Spalte1
                                Case 1
                                    UntererTafelwert = HonorarzeilenAHOh(ObererZeilenIndex + 1).Spalte2
                                Case 2
                                    UntererTafelwert = HonorarzeilenAHOh(ObererZeilenIndex + 1).Spalte3
                                Case 3
                                    UntererTafelwert = HonorarzeilenAHOh(ObererZeilenIndex + 1).Spalte4
                                Case 4
                                    UntererTafelwert = HonorarzeilenAHOh(ObererZeilenIndex + 1).Spalte5
                                Case 5
                                    UntererTafelwert = HonorarzeilenAHOh(ObererZeilenIndex + 1).Spalte6
                            End Select
                        Case 5 ' HIV Komfortanpassungstafel
                            Select Case ZoneX
                                Case 0
                                    UntererTafelwert = HonorarzeilenHIVKom(ObererZeilenIndex + 1).Spalte1
                                Case 1
                                    UntererTafelwert = HonorarzeilenHIVKom(ObererZeilenIndex + 1).Spalte2
                                Case 2
                                    UntererTafelwert = HonorarzeilenHIVKom(ObererZeilenIndex + 1).Spalte3
                                Case 3
                                    UntererTafelwert = HonorarzeilenHIVKom(ObererZeilenIndex + 1).Spalte4
                                Case 4
                                    UntererTafelwert = HonorarzeilenHIVKom(ObererZeilenIndex + 1).Spalte5
                                Case 5
                                    UntererTafelwert = HonorarzeilenHIVKom(ObererZeilenIndex + 1).Spalte6
                            End Select

                    End Select
                ' Versions 5 and 4 have a single row list each, so FortschreibungGewaehlt is not
                ' consulted. The input compared in ObererZeilenIndex is currency-converted in euro
                ' mode.
                Case 5
                    ' Jahr1996
                    If HOAIUnterschritten And InterPolAufNull Then   ' Wert für Interpolation 
                        Select Case ZoneX
                            Case 0
                                UntererTafelwert = Honorarzeilen1996(0).Spalte1
                            Case 1
                                UntererTafelwert = Honorarzeilen1996(0).Spalte2
                            Case 2
                                UntererTafelwert = Honorarzeilen1996(0).Spalte3
                            Case 3
                                UntererTafelwert = Honorarzeilen1996(0).Spalte4
                            Case 4
                                UntererTafelwert = Honorarzeilen1996(0).Spalte5
                            Case 5
                                UntererTafelwert = Honorarzeilen1996(0).Spalte6
                        End Select
                    Else
                        Select Case ZoneX
                            Case 0
                                UntererTafelwert = Honorarzeilen1996(ObererZeilenIndex + 1).Spalte1
                            Case 1
                                UntererTafelwert = Honorarzeilen1996(ObererZeilenIndex + 1).Spalte2
                            Case 2
                                UntererTafelwert = Honorarzeilen1996(ObererZeilenIndex + 1).Spalte3
                            Case 3
                                UntererTafelwert = Honorarzeilen1996(ObererZeilenIndex + 1).Spalte4
                            Case 4
                                UntererTafelwert = Honorarzeilen1996(ObererZeilenIndex + 1).Spalte5
                            Case 5
                                UntererTafelwert = Honorarzeilen1996(ObererZeilenIndex + 1).Spalte6
                        End Select
                    End If
                Case 4
                    ' Jahr1991
                    If HOAIUnterschritten And InterPolAufNull Then   ' Wert für Interpolation 
                        Select Case ZoneX
                            Case 0
                                UntererTafelwert = Honorarzeilen1991(0).Spalte1
                            Case 1
                                UntererTafelwert = Honorarzeilen1991(0).Spalte2
                            Case 2
                                UntererTafelwert = Honorarzeilen1991(0).Spalte3
                            Case 3
                                UntererTafelwert = Honorarzeilen1991(0).Spalte4
                            Case 4
                                UntererTafelwert = Honorarzeilen1991(0).Spalte5
                            Case 5
                                UntererTafelwert = Honorarzeilen1991(0).Spalte6
                        End Select
                    Else
                        Select Case ZoneX
                            Case 0
                                UntererTafelwert = Honorarzeilen1991(ObererZeilenIndex + 1).Spalte1
                            Case 1
                                UntererTafelwert = Honorarzeilen1991(ObererZeilenIndex + 1).Spalte2
                            Case 2
                                UntererTafelwert = Honorarzeilen1991(ObererZeilenIndex + 1).Spalte3
                            Case 3
                                UntererTafelwert = Honorarzeilen1991(ObererZeilenIndex + 1).Spalte4
                            Case 4
                                UntererTafelwert = Honorarzeilen1991(ObererZeilenIndex + 1).Spalte5
                            Case 5
                                UntererTafelwert = Honorarzeilen1991(ObererZeilenIndex + 1).Spalte6
                        End Select
                    End If
            End Select
        End Get
    End Property

    '' AusgabeGewaehlt
    'Gibt an welche Tafelversion genutzt wurde
    Private mAusgabeGewaehlt As Short
    ''' <summary>
    ''' The setter only stores the version. It neither raises DataChanged nor remaps phases, so
    ''' LeistungsbildSub and EuroStattDM must be set after it to take effect.
    ''' </summary>
    Public Property AusgabeGewaehlt() As Short
        Get
            Return mAusgabeGewaehlt
        End Get
        Set(ByVal kHonorarkennummer As Short)
            mAusgabeGewaehlt = kHonorarkennummer
        End Set
    End Property

    ' FortschreibungGewaehlt
    ' GIbt an welche Tafel der Fortschreibung genutzt wurde
    Private mFortschreibungGewaehlt As Short
    ''' <summary>
    ''' Selects which row list a table version reads. The Eingangsangabe setter resets this to 0
    ''' when ShowMessages is True.
    ''' </summary>
    Public Property FortschreibungGewaehlt() As Short
        Get
            Return mFortschreibungGewaehlt
        End Get
        Set(ByVal kHonorarKennNummernZusatz As Short)
            mFortschreibungGewaehlt = kHonorarKennNummernZusatz
            DataChanged = True
        End Set
    End Property

    '' ObererZeilenIndex
    ' Zeile unmittelbar unterhalb des anzugebenden Eingangswertes
    Public ReadOnly Property ObererZeilenIndex() As Short
        Get
            ' Returns the index of the last row whose input is not above the given value, capped
            ' at Count - 2 so that index + 1 is always a valid row. A table version without a
            ' matching case returns 0.
            Dim i As Short = 0
            Select Case AusgabeGewaehlt
                Case 8
                    ' Jahr 2013
                    Select Case FortschreibungGewaehlt
                        Case 0, 1
                            ' At or beyond the last row the index is pinned to the second-to-last
                            ' row. With rows at 25000, 35000, 50000 and 75000, an input of 80000
                            ' gives 2, so rows 2 and 3 are extrapolated.
                            If Eingangsangabe >= Honorarzeilen2013(Honorarzeilen2013.Count - 1).Spalte0 Then
                                i = CShort(Honorarzeilen2013.Count - 2)
                            Else
                                ' Linear scan in ascending order. For an input of 40000 on the
                                ' rows above, it stops at 50000 and leaves i = 1, so rows 1 and 2
                                ' bracket the input. An input below 25000 exits at once and keeps
                                ' i = 0.
                                For Each tmpHonorarzeile As honorarzeile In Honorarzeilen2013
                                    ' IndexOf performs a second search through the list for each
                                    ' row, and the rate properties read ObererZeilenIndex several
                                    ' times, so one fee read scans the list repeatedly.
                                    If tmpHonorarzeile.Spalte0 > Eingangsangabe Then Exit For
                                    i = CShort(Honorarzeilen2013.IndexOf(tmpHonorarzeile))
                                Next tmpHonorarzeile
                            End If
                    End Select
                Case 7
                    ' Jahr 2009
                    Select Case FortschreibungGewaehlt
                        Case 0, 1
                            If Eingangsangabe >= Honorarzeilen2009(Honorarzeilen2009.Count - 1).Spalte0 Then
                                i = CShort(Honorarzeilen2009.Count - 2)
                            Else
                                For Each tmpHonorarzeile As honorarzeile In Honorarzeilen2009
                                    If tmpHonorarzeile.Spalte0 > Eingangsangabe Then Exit For
                                    i = CShort(Honorarzeilen2009.IndexOf(tmpHonorarzeile))
                                Next tmpHonorarzeile
                            End If
                        Case 2
                            If Eingangsangabe >= Honorarzeilen2009RifT(Honorarzeilen2009RifT.Count - 1).Spalte0 Then
                                i = CShort(Honorarzeilen2009RifT.Count - 2)
                            Else
                                For Each tmpHonorarzeile As honorarzeile In Honorarzeilen2009RifT
                                    If tmpHonorarzeile.Spalte0 > Eingangsangabe Then Exit For
                                    i = CShort(Honorarzeilen2009RifT.IndexOf(tmpHonorarzeile))
                                Next tmpHonorarzeile
                            End If
                    End Select
                Case 6
                    ' Jahr 2002
                    Select Case FortschreibungGewaehlt
                        Case 0, 1
                            If Eingangsangabe >= Honorarzeilen2002(Honorarzeilen2002.Count - 1).Spalte0 Then
                                i = CShort(Honorarzeilen2002.Count - 2)
                            Else
                                For Each tmpHonorarzeile As honorarzeile In Honorarzeilen2002
                                    If tmpHonorarzeile.Spalte0 > Eingangsangabe Then Exit For
                                    i = CShort(Honorarzeilen2002.IndexOf(tmpHonorarzeile))
                                Next tmpHonorarzeile
                            End If
                        Case 2
                            If Eingangsangabe >= HonorarzeilenRifT(HonorarzeilenRifT.Count - 1).Spalte0 Then
                                i = CShort(HonorarzeilenRifT.Count - 2)
                            Else
                                For Each tmpHonorarzeile As honorarzeile In HonorarzeilenRifT
                                    If tmpHonorarzeile.Spalte0 > Eingangsangabe Then Exit For
                                    i = CShort(HonorarzeilenRifT.IndexOf(tmpHonorarzeile))
                                Next tmpHonorarzeile
                            End If
                        Case 3
                            If Eingangsangabe >= HonorarzeilenAHOi(HonorarzeilenAHOi.Count - 1).Spalte0 Then
                                i = CShort(HonorarzeilenAHOi.Count - 2)
                            Else
                                For Each tmpHonorarzeile As honorarzeile In HonorarzeilenAHOi
                                    If tmpHonorarzeile.Spalte0 > Eingangsangabe Then Exit For
                                    i = CShort(HonorarzeilenAHOi.IndexOf(tmpHonorarzeile))
                                Next tmpHonorarzeile
                            End If
                        Case 4
                            If Eingangsangabe >= HonorarzeilenAHOh(HonorarzeilenAHOh.Count - 1).Spalte0 Then
                                i = CShort(HonorarzeilenAHOh.Count - 2)
                            Else
                                For Each tmpHonorarzeile As honorarzeile In HonorarzeilenAHOh
                                    If tmpHonorarzeile.Spalte0 > Eingangsangabe Then Exit For
                                    i = CShort(HonorarzeilenAHOh.IndexOf(tmpHonorarzeile))
                                Next tmpHonorarzeile
                            End If
                        Case 5
                            If Eingangsangabe >= HonorarzeilenHIVKom(HonorarzeilenHIVKom.Count - 1).Spalte0 Then
                                i = CShort(HonorarzeilenHIVKom.Count - 2)
                            Else
                                For Each tmpHonorarzeile As honorarzeile In HonorarzeilenHIVKom
                                    If tmpHonorarzeile.Spalte0 > Eingangsangabe Then Exit For
                                    i = CShort(HonorarzeilenHIVKom.IndexOf(tmpHonorarzeile))
                                Next tmpHonorarzeile
                            End If
                    End Select
                Case 5
                    ' Jahr 1996
                    ' Prüfung, ob Wert od. Euro damit der Wert vereglichen werden kann
                    If AusgabeGewaehlt < 6 And EuroStattDM = True Then
                        ' In euro mode the scan compares the converted input with the DM rows,
                        ' keeping the index consistent with the converted value used by
                        ' HonorarMindestsatz.
                        If EingangsAngabeWaehrung >= Honorarzeilen1996(Honorarzeilen1996.Count - 1).Spalte0 Then
                            ' prüfung, ob Eingabewert >= Wert in letzter Honorarzeile ist, 
                            '@postion von Honorarzeilen1996.count wird obere Eingangswert ausgelesen
                            i = CShort(Honorarzeilen1996.Count - 2)
                        Else
                            For Each tmpHonorarzeile As honorarzeile In Honorarzeilen1996
                                If tmpHonorarzeile.Spalte0 > EingangsAngabeWaehrung Then Exit For
                                ' prüft wert 
                                i = CShort(Honorarzeilen1996.IndexOf(tmpHonorarzeile))
                            Next tmpHonorarzeile
                        End If
                    Else
                        If Eingangsangabe >= Honorarzeilen1996(Honorarzeilen1996.Count - 1).Spalte0 Then
                            i = CShort(Honorarzeilen1996.Count - 2)
                        Else
                            For Each tmpHonorarzeile As honorarzeile In Honorarzeilen1996
                                If tmpHonorarzeile.Spalte0 > Eingangsangabe Then Exit For
                                i = CShort(Honorarzeilen1996.IndexOf(tmpHonorarzeile))
                            Next tmpHonorarzeile
                        End If
                    End If

                Case 4
                    ' Jahr 1991
                    ' Prüfung, ob Wert od. Euro damit der Wert vereglichen werden kann
                    If AusgabeGewaehlt < 6 And EuroStattDM = True Then
                        If EingangsAngabeWaehrung >= Honorarzeilen1991(Honorarzeilen1991.Count - 1).Spalte0 Then
                            ' prüfung, ob Eingabewert >=Wert in letzter Honorarzeile ist, 
                            '@postion von Honorarzeilen1991.count wird obere Eingangswert ausgelesen
                            i = CShort(Honorarzeilen1991.Count - 2)
                        Else
                            For Each tmpHonorarzeile As honorarzeile In Honorarzeilen1991
                                If tmpHonorarzeile.Spalte0 > EingangsAngabeWaehrung Then Exit For
                                ' prüft wert 
                                i = CShort(Honorarzeilen1991.IndexOf(tmpHonorarzeile))
                            Next tmpHonorarzeile
                        End If
                    Else
                        If Eingangsangabe >= Honorarzeilen1991(Honorarzeilen1991.Count - 1).Spalte0 Then
                            ' prüfung, ob Eingabewert >= Wert in letzter Honorarzeile ist, 
                            '@postion von Honorarzeilen1991.count wird obere Eingangswert ausgelesen
                            i = CShort(Honorarzeilen1991.Count - 2)
                        Else
                            For Each tmpHonorarzeile As honorarzeile In Honorarzeilen1991
                                If tmpHonorarzeile.Spalte0 > Eingangsangabe Then Exit For
                                ' prüft wert 
                                i = CShort(Honorarzeilen1991.IndexOf(tmpHonorarzeile))
                            Next tmpHonorarzeile
                        End If
                    End If
            End Select
            ' Row count below two makes Count - 2 negative or the last-row lookup fail, so every
            ' row list in use must hold at least two rows.
            Return i
        End Get
    End Property


    ' Eingangsangabe,
    ' Eingangswert zur Berechnung der Mindest-/Höchstsätze der Honorartafel
    Private mEingangsangabe As Double
    ''' <summary>
    ''' Numeric input value for every lookup. HOAIUnterschritten and HOAIUeberschritten read it
    ''' back, so the new value must be stored before the range check runs.
    ''' </summary>
    Public Property Eingangsangabe() As Double
        Get
            Return mEingangsangabe
        End Get
        Set(ByVal kEingangsangabe As Double)
            ' Stored unconditionally first. With ShowMessages False, no range check or reset of
            ' FortschreibungGewaehlt follows, so out-of-range values remain and are extrapolated.
            mEingangsangabe = kEingangsangabe
            If ShowMessages = True Then
                ' Anpassung der Fortschreibung auf 0 (Last) 
                FortschreibungGewaehlt = 0
                ' FortschreibungGewaehlt was just reset to 0 through its setter, which also raises
                ' DataChanged. The checks below therefore always test the base row list of each
                ' version.
                Select Case AusgabeGewaehlt
                    Case 8
                        ' HOAI 2013
                        Dim lInfoText As String
                        ' The message text is built before the range is known and reads the first
                        ' and last rows. An empty row list for the current version throws
                        ' ArgumentOutOfRangeException even for valid inputs.
                        lInfoText = "Der Eingangswert liegt außerhalb der Honorartafel. Der Wert muss " & vbNewLine & _
                                    "zwischen " & Format(Honorarzeilen2013(0).Spalte0, "#,##0.00") & Eingangseinheit & " und " & Format(Honorarzeilen2013(Honorarzeilen2013.Count - 1).Spalte0, "#,##0.00") & Eingangseinheit & " liegen."
                        ' And binds tighter than Or, so an underflow alone is enough to trigger
                        ' the message. ShowMessages is already True inside this branch.
                        If HOAIUnterschritten Or HOAIUeberschritten And ShowMessages = True Then
                            MsgBox(lInfoText, MsgBoxStyle.Exclamation, "HOAI-HonorarXLA")
                            ' A rejected input is replaced by 0, which makes Grundhonorar return 0
                            ' until a valid value is set.
                            mEingangsangabe = 0
                            Exit Property
                        End If
                    Case 7
                        ' HOAI 2009
                        Dim lInfoText As String
                        lInfoText = "Der Eingangswert liegt außerhalb der Honorartafel. Der Wert muss " & vbNewLine & _
                                    "zwischen " & Format(Honorarzeilen2009(0).Spalte0, "#,##0.00") & Eingangseinheit & " und " & Format(Honorarzeilen2009(Honorarzeilen2009.Count - 1).Spalte0, "#,##0.00") & Eingangseinheit & " liegen."
                        If HOAIUnterschritten Or HOAIUeberschritten And ShowMessages = True Then
                            MsgBox(lInfoText, MsgBoxStyle.Exclamation, "HOAI-HonorarXLA")
                            mEingangsangabe = 0
                            Exit Property
                        End If
                    Case 6
                        ' HOAI 2002
                        Dim lInfoText As String
                        lInfoText = "Der Eingangswert liegt außerhalb der Honorartafel. Der Wert muss " & vbNewLine & _
                                     "zwischen " & Format(Honorarzeilen2002(0).Spalte0, "#,##0.00") & Eingangseinheit & " und " & Format(Honorarzeilen2002(Honorarzeilen2002.Count - 1).Spalte0, "#,##0.00") & Eingangseinheit & " liegen."
                        If HOAIUnterschritten Or HOAIUeberschritten And ShowMessages = True Then
                            MsgBox(lInfoText, MsgBoxStyle.Exclamation, "HOAI-HonorarXLA")
                            mEingangsangabe = 0
                            Exit Property
                        End If
                    Case 5
                        ' HOAI 1996
                        Dim lInfoText As String
                        lInfoText = "Der Eingangswert liegt außerhalb der Honorartafel. Der Wert muss " & vbNewLine & _
                                    "zwischen " & Format(Honorarzeilen1996(0).Spalte0, "#,##0.00") & Eingangseinheit & " und " & Format(Honorarzeilen1996(Honorarzeilen1996.Count - 1).Spalte0, "#,##0.00") & Eingangseinheit & " liegen."
                        If HOAIUnterschritten Or HOAIUeberschritten And ShowMessages = True Then
                            MsgBox(lInfoText, MsgBoxStyle.Exclamation, "HOAI-HonorarXLA")
                            mEingangsangabe = 0
                            Exit Property
                        End If
                    Case 4
                        ' HOAI 1991
                        Dim lInfoText As String
                        lInfoText = "Der Eingangswert liegt außerhalb der Honorartafel. Der Wert muss " & vbNewLine & _
                                    "zwischen " & Format(Honorarzeilen1991(0).Spalte0, "#,##0.00") & Eingangseinheit & " und " & Format(Honorarzeilen1991(Honorarzeilen1991.Count - 1).Spalte0, "#,##0.00") & Eingangseinheit & " liegen."
                        If HOAIUnterschritten Or HOAIUeberschritten And ShowMessages = True Then
                            MsgBox(lInfoText, MsgBoxStyle.Exclamation, "HOAI-HonorarXLA")
                            mEingangsangabe = 0
                            Exit Property
                        End If

                End Select
            End If
        End Set
    End Property

    '' ObererTafelwert
    ' Stellt den dem Eingangswert bezogenen oberen Tafelwert dar
    Public ReadOnly Property ObererTafelwert(ByVal ZoneX As Short) As Double
        Get
            ' Counterpart of UntererTafelwert for the row at ObererZeilenIndex itself, with the
            ' same column mapping and the same 0 default for unmatched cases.
            Select Case AusgabeGewaehlt
                Case 8
                    ' HOAI 2013
                    Select Case FortschreibungGewaehlt
                        Case 0, 1
                            ' Returning 0 here anchors the interpolation at the origin, matching
                            ' ObererEingangswert returning 0 in the same case.
                            If HOAIUnterschritten And InterPolAufNull Then   ' Wert für Interpolation 
                                ObererTafelwert = 0
                            Else
                                ' Zone columns are read from the smaller-input row of the
                                ' bracketing pair.
                                Select Case ZoneX
                                    Case 0
                                        ObererTafelwert = Honorarzeilen2013(ObererZeilenIndex).Spalte1
                                    Case 1
                                        ObererTafelwert = Honorarzeilen2013(ObererZeilenIndex).Spalte2
                                    Case 2
                                        ObererTafelwert = Honorarzeilen2013(ObererZeilenIndex).Spalte3
                                    Case 3
                                        ObererTafelwert = Honorarzeilen2013(ObererZeilenIndex).Spalte4
                                    Case 4
                                        ObererTafelwert = Honorarzeilen2013(ObererZeilenIndex).Spalte5
                                    Case 5
                                        ObererTafelwert = Honorarzeilen2013(ObererZeilenIndex).Spalte6
                                End Select
                            End If
                    End Select
                Case 7
                    ' HOAI 2009
                    Select Case FortschreibungGewaehlt
                        Case 0, 1
                            If HOAIUnterschritten And InterPolAufNull Then   ' Wert für Interpolation 
                                ObererTafelwert = 0
                            Else
                                Select Case ZoneX
                                    Case 0
                                        ObererTafelwert = Honorarzeilen2009(ObererZeilenIndex).Spalte1
                                    Case 1
                                        ObererTafelwert = Honorarzeilen2009(ObererZeilenIndex).Spalte2
                                    Case 2
                                        ObererTafelwert = Honorarzeilen2009(ObererZeilenIndex).Spalte3
                                    Case 3
                                        ObererTafelwert = Honorarzeilen2009(ObererZeilenIndex).Spalte4
                                    Case 4
                                        ObererTafelwert = Honorarzeilen2009(ObererZeilenIndex).Spalte5
                                    Case 5
                                        ObererTafelwert = Honorarzeilen2009(ObererZeilenIndex).Spalte6
                                End Select
                            End If
                        ' FortschreibungGewaehlt 2 for version 7 reads Honorarzeilen2009RifT,
                        ' while version 6 reads HonorarzeilenRifT below.
                        Case 2 '  Raifeisendosen Tafel
                            Select Case ZoneX
                                Case 0
                                    ObererTafelwert = Honorarzeilen2009RifT(ObererZeilenIndex).Spalte1
                                Case 1
                                    ObererTafelwert = Honorarzeilen2009RifT(ObererZeilenIndex).Spalte2
                                Case 2
                                    ObererTafelwert = Honorarzeilen2009RifT(ObererZeilenIndex).Spalte3
                                Case 3
                                    ObererTafelwert = Honorarzeilen2009RifT(ObererZeilenIndex).Spalte4
                                Case 4
                                    ObererTafelwert = Honorarzeilen2009RifT(ObererZeilenIndex).Spalte5
                                Case 5
                                    ObererTafelwert = Honorarzeilen2009RifT(ObererZeilenIndex).Spalte6
                            End Select
                    End Select
                Case 6
                    ' HOAI 2002
                    Select Case FortschreibungGewaehlt
                        Case 0, 1
                            If HOAIUnterschritten And InterPolAufNull Then   ' Wert für Interpolation 
                                ObererTafelwert = 0
                            Else
                                Select Case ZoneX
                                    Case 0
                                        ObererTafelwert = Honorarzeilen2002(ObererZeilenIndex).Spalte1
                                    Case 1
                                        ObererTafelwert = Honorarzeilen2002(ObererZeilenIndex).Spalte2
                                    Case 2
                                        ObererTafelwert = Honorarzeilen2002(ObererZeilenIndex).Spalte3
                                    Case 3
                                        ObererTafelwert = Honorarzeilen2002(ObererZeilenIndex).Spalte4
                                    Case 4
                                        ObererTafelwert = Honorarzeilen2002(ObererZeilenIndex).Spalte5
                                    Case 5
                                        ObererTafelwert = Honorarzeilen2002(ObererZeilenIndex).Spalte6
                                End Select
                            End If
                        Case 2 '  Raifeisendosen Tafel
                            Select Case ZoneX
                                Case 0
                                    ObererTafelwert = HonorarzeilenRifT(ObererZeilenIndex).Spalte1
                                Case 1
                                    ObererTafelwert = HonorarzeilenRifT(ObererZeilenIndex).Spalte2
                                Case 2
                                    ObererTafelwert = HonorarzeilenRifT(ObererZeilenIndex).Spalte3
                                Case 3
                                    ObererTafelwert = HonorarzeilenRifT(ObererZeilenIndex).Spalte4
                                Case 4
                                    ObererTafelwert = HonorarzeilenRifT(ObererZeilenIndex).Spalte5
                                Case 5
                                    ObererTafelwert = HonorarzeilenRifT(ObererZeilenIndex).Spalte6
                            End Select
                        Case 3 '  Interne Tafel
                            Select Case ZoneX
                                Case 0
                                    ObererTafelwert = HonorarzeilenAHOi(ObererZeilenIndex).Spalte1
                                Case 1
                                    ObererTafelwert = HonorarzeilenAHOi(ObererZeilenIndex).Spalte2
                                Case 2
                                    ObererTafelwert = HonorarzeilenAHOi(ObererZeilenIndex).Spalte3
                                Case 3
                                    ObererTafelwert = HonorarzeilenAHOi(ObererZeilenIndex).Spalte4
                                Case 4
                                    ObererTafelwert = HonorarzeilenAHOi(ObererZeilenIndex).Spalte5
                                Case 5
                                    ObererTafelwert = HonorarzeilenAHOi(ObererZeilenIndex).Spalte6
                            End Select
                        Case 4 ' Hauptverwaltungstafel
                            Select Case ZoneX
                                Case 0
                                    ObererTafelwert = HonorarzeilenAHOh(ObererZeilenIndex).Spalte1
                                Case 1
                                    ObererTafelwert = HonorarzeilenAHOh(ObererZeilenIndex).Spalte2
                                Case 2
                                    ObererTafelwert = HonorarzeilenAHOh(ObererZeilenIndex).Spalte3
                                Case 3
                                    ObererTafelwert = HonorarzeilenAHOh(ObererZeilenIndex).Spalte4
                                Case 4
                                    ObererTafelwert = HonorarzeilenAHOh(ObererZeilenIndex).Spalte5
                                Case 5
                                    ObererTafelwert = HonorarzeilenAHOh(ObererZeilenIndex).Spalte6
                            End Select
                        Case 5 ' HIV Komfortanpassungstafel
                            Select Case ZoneX
                                Case 0
                                    ObererTafelwert = HonorarzeilenHIVKom(ObererZeilenIndex).Spalte1
                                Case 1
                                    ObererTafelwert = HonorarzeilenHIVKom(ObererZeilenIndex).Spalte2
                                Case 2
                                    ObererTafelwert = HonorarzeilenHIVKom(ObererZeilenIndex).Spalte3
                                Case 3
                                    ObererTafelwert = HonorarzeilenHIVKom(ObererZeilenIndex).Spalte4
                                Case 4
                                    ObererTafelwert = HonorarzeilenHIVKom(ObererZeilenIndex).Spalte5
                                Case 5
                                    ObererTafelwert = HonorarzeilenHIVKom(ObererZeilenIndex).Spalte6
                            End Select

                    End Select
                ' Versions 5 and 4 are not split by FortschreibungGewaehlt, and only the base row
                ' list is consulted.
                Case 5
                    ' HOAI 1996
                    If HOAIUnterschritten And InterPolAufNull Then   ' Wert für Interpolation 
                        ObererTafelwert = 0
                    Else
                        Select Case ZoneX
                            Case 0
                                ObererTafelwert = Honorarzeilen1996(ObererZeilenIndex).Spalte1
                            Case 1
                                ObererTafelwert = Honorarzeilen1996(ObererZeilenIndex).Spalte2
                            Case 2
                                ObererTafelwert = Honorarzeilen1996(ObererZeilenIndex).Spalte3
                            Case 3
                                ObererTafelwert = Honorarzeilen1996(ObererZeilenIndex).Spalte4
                            Case 4
                                ObererTafelwert = Honorarzeilen1996(ObererZeilenIndex).Spalte5
                            Case 5
                                ObererTafelwert = Honorarzeilen1996(ObererZeilenIndex).Spalte6
                        End Select
                    End If
                Case 4
                    ' HOAI 1991
                    If HOAIUnterschritten And InterPolAufNull Then   ' Wert für Interpolation 
                        ObererTafelwert = 0
                    Else
                        Select Case ZoneX
                            Case 0
                                ObererTafelwert = Honorarzeilen1991(ObererZeilenIndex).Spalte1
                            Case 1
                                ObererTafelwert = Honorarzeilen1991(ObererZeilenIndex).Spalte2
                            Case 2
                                ObererTafelwert = Honorarzeilen1991(ObererZeilenIndex).Spalte3
                            Case 3
                                ObererTafelwert = Honorarzeilen1991(ObererZeilenIndex).Spalte4
                            Case 4
                                ObererTafelwert = Honorarzeilen1991(ObererZeilenIndex).Spalte5
                            Case 5
                                ObererTafelwert = Honorarzeilen1991(ObererZeilenIndex).Spalte6
                        End Select
                    End If

            End Select
        End Get
    End Property

    '' UntererEingangswert
    ' der untere Iingangswert der Honorartafel (nicht des Honirarrechners)
    Public ReadOnly Property UntererEingangswert() As Double
        Get
            ' Supplies the input value of the larger-input bracketing row, i.e. the denominator
            ' endpoint of the interpolation. Unmatched version and FortschreibungGewaehlt
            ' combinations return 0.
            Select Case AusgabeGewaehlt
                Case 8
                    Select Case FortschreibungGewaehlt
                        Case 0, 1
                            If HOAIUnterschritten And InterPolAufNull Then   ' Wert für Interpolation 
                                UntererEingangswert = Honorarzeilen2013(0).Spalte0
                            Else
                                ' Must use the same row index as UntererTafelwert; if the two
                                ' diverge, the slope is computed from mismatched rows.
                                UntererEingangswert = Honorarzeilen2013(ObererZeilenIndex + 1).Spalte0
                            End If
                    End Select
                Case 7
                    Select Case FortschreibungGewaehlt
                        Case 0, 1
                            If HOAIUnterschritten And InterPolAufNull Then   ' Wert für Interpolation 
                                UntererEingangswert = Honorarzeilen2009(0).Spalte0
                            Else
                                UntererEingangswert = Honorarzeilen2009(ObererZeilenIndex + 1).Spalte0
                            End If
                        ' The alternative row lists have no underflow special case, matching the
                        ' Tafelwert properties.
                        Case 2
                            UntererEingangswert = Honorarzeilen2009RifT(ObererZeilenIndex + 1).Spalte0
                    End Select
                Case 6
                    Select Case FortschreibungGewaehlt
                        Case 0, 1
                            If HOAIUnterschritten And InterPolAufNull Then   ' Wert für Interpolation 
                                UntererEingangswert = Honorarzeilen2002(0).Spalte0
                            Else
                                UntererEingangswert = Honorarzeilen2002(ObererZeilenIndex + 1).Spalte0
                            End If
                        Case 2
                            UntererEingangswert = HonorarzeilenRifT(ObererZeilenIndex + 1).Spalte0
                        Case 3
                            UntererEingangswert = HonorarzeilenAHOi(ObererZeilenIndex + 1).Spalte0
                        Case 4
                            UntererEingangswert = HonorarzeilenAHOh(ObererZeilenIndex + 1).Spalte0
                        Case 5
                            UntererEingangswert = HonorarzeilenHIVKom(ObererZeilenIndex + 1).Spalte0

                    End Select
                Case 5
                    If HOAIUnterschritten And InterPolAufNull Then   ' Wert für Interpolation 
                        UntererEingangswert = Honorarzeilen1996(0).Spalte0
                    Else
                        UntererEingangswert = Honorarzeilen1996(ObererZeilenIndex + 1).Spalte0
                    End If
                Case 4
                    If HOAIUnterschritten And InterPolAufNull Then   ' Wert für Interpolation 
                        UntererEingangswert = Honorarzeilen1991(0).Spalte0
                    Else
                        UntererEingangswert = Honorarzeilen1991(ObererZeilenIndex + 1).Spalte0
                    End If
            End Select
        End Get
    End Property

    '' ObererEingangswert
    ' der ober Eingangswert der Honorartafel (nicht des Honorarrechners)
    Public ReadOnly Property ObererEingangswert() As Double
        Get
            ' Supplies the input value of the smaller-input bracketing row, or 0 in the underflow
            ' case with InterPolAufNull. In the default case, its difference with
            ' UntererEingangswert is never zero as long as row inputs are strictly increasing.
            Select Case AusgabeGewaehlt
                Case 8
                    Select Case FortschreibungGewaehlt
                        Case 0, 1
                            If HOAIUnterschritten And InterPolAufNull Then   ' Wert für Interpolation 
                                ' Pairs with ObererTafelwert = 0, so the interpolation line starts
                                ' at input 0 and fee 0.
                                ObererEingangswert = 0
                            Else
                                ObererEingangswert = Honorarzeilen2013(ObererZeilenIndex).Spalte0
                            End If
                    End Select
                Case 7
                    Select Case FortschreibungGewaehlt
                        Case 0, 1
                            If HOAIUnterschritten And InterPolAufNull Then   ' Wert für Interpolation 
                                ObererEingangswert = 0
                            Else
                                ObererEingangswert = Honorarzeilen2009(ObererZeilenIndex).Spalte0
                            End If
                        Case 2
                            ObererEingangswert = Honorarzeilen2009RifT(ObererZeilenIndex).Spalte0
                    End Select
                Case 6
                    Select Case FortschreibungGewaehlt
                        Case 0, 1
                            If HOAIUnterschritten And InterPolAufNull Then   ' Wert für Interpolation 
                                ObererEingangswert = 0
                            Else
                                ObererEingangswert = Honorarzeilen2002(ObererZeilenIndex).Spalte0
                            End If
                        Case 2
                            ObererEingangswert = HonorarzeilenRifT(ObererZeilenIndex).Spalte0
                        Case 3
                            ObererEingangswert = HonorarzeilenAHOi(ObererZeilenIndex).Spalte0
                        Case 4
                            ObererEingangswert = HonorarzeilenAHOh(ObererZeilenIndex).Spalte0
                        Case 5
                            ObererEingangswert = HonorarzeilenHIVKom(ObererZeilenIndex).Spalte0
                    End Select
                Case 5
                    If HOAIUnterschritten And InterPolAufNull Then   ' Wert für Interpolation 
                        ObererEingangswert = 0
                    Else
                        ObererEingangswert = Honorarzeilen1996(ObererZeilenIndex).Spalte0
                    End If
                Case 4
                    If HOAIUnterschritten And InterPolAufNull Then   ' Wert für Interpolation 
                        ObererEingangswert = 0
                    Else
                        ObererEingangswert = Honorarzeilen1991(ObererZeilenIndex).Spalte0
                    End If

            End Select
        End Get
    End Property

    '' Umbau
    ' Gibt an, ob ein Umbau oder eine Umnutzung von Gebäuden vorliegt
    Private mUmbau As Boolean
    ''' <summary>
    ''' Enables the range prompts in UmbauUser. It does not itself change UmbauHonorar, which
    ''' depends only on UmbauUser.
    ''' </summary>
    Public Property Umbau() As Boolean
        Get
            Return mUmbau
        End Get
        Set(ByVal kUmbau As Boolean)
            mUmbau = kUmbau
            DataChanged = True
        End Set
    End Property

    '' UmbauUser
    ' Gibt den Umbausatz an
    Private mUmbauUser As Double
    ''' <summary>
    ''' Surcharge rate applied in UmbauHonorar, e.g. 0.2 for 20 percent. Range checks against
    ''' UmbausatzMin and UmbausatzMax run only while both Umbau and ShowMessages are True.
    ''' </summary>
    Public Property UmbauUser() As Double
        Get
            Return mUmbauUser
        End Get
        Set(ByVal kUmbausatz As Double)
            Dim Meldung As String = "Ihr Angabe ist größer als nach HOAI vorgesehen!"
            Dim Meldung1 As String = "Ihr Angabe ist kleiner als nach HOAI vorgesehen!"
            ' UmbausatzMin and UmbausatzMax are declared without a type and therefore return
            ' Object, so the comparisons below are resolved at run time.
            If Umbau = True And ShowMessages = True Then
                mUmbauUser = kUmbausatz
                ' Example: version 6, Tafelindex 1, LeistungsbildSub False gives a range of 0.2 to
                ' 0.33. An entry of 0.4 prompts, OK keeps 0.4 and Cancel stores 0.33.
                If kUmbausatz > Me.UmbausatzMax Then
                    Select Case MsgBox(Meldung, MsgBoxStyle.OkCancel + MsgBoxStyle.Question + MsgBoxStyle.Critical, "HOAI-Honorarrechner")
                        Case MsgBoxResult.Ok
                            mUmbauUser = kUmbausatz
                        Case MsgBoxResult.Cancel
                            mUmbauUser = UmbausatzMax
                    End Select
                End If
                ' Both checks test the entered value rather than the possibly clamped one, so with
                ' Min below Max at most one prompt appears.
                If kUmbausatz < UmbausatzMin Then
                    Select Case MsgBox(Meldung1, MsgBoxStyle.OkCancel + MsgBoxStyle.Question + MsgBoxStyle.Critical, "HOAI-Honorarrechner")
                        Case MsgBoxResult.Ok
                            mUmbauUser = kUmbausatz
                        Case MsgBoxResult.Cancel
                            mUmbauUser = UmbausatzMin
                    End Select
                End If
            Else
                ' Without Umbau or without messages, any value, including negative or oversized
                ' ones, is stored unchecked.
                mUmbauUser = kUmbausatz
            End If
            DataChanged = True
        End Set
    End Property
    '' UmbausatzMin
    Public ReadOnly Property UmbausatzMin()
        Get
            ' Table versions 7 and 8 have no lower bound. Older versions use 0.25 or 0.2 for
            ' Tafelindex 1 depending on LeistungsbildSub, 0.2 for Tafelindex 11 to 14, and 0
            ' otherwise.
            Select Case AusgabeGewaehlt
                Case 8
                    UmbausatzMin = 0
                Case 7
                    UmbausatzMin = 0
                Case Else
                    Select Case Tafelindex
                        Case 1      'Gebäude
                            If LeistungsbildSub = True Then
                                UmbausatzMin = 0.25 ' Min 25% HOAI 2002
                            Else
                                UmbausatzMin = 0.2  ' Min 20% HOAI 2002
                            End If
                        Case 11, 12, 13, 14 'Verkehrsanlagen
                            UmbausatzMin = 0.2 ' 20% Verkehrsanlagen HOAI 2002
                        Case Else
                            UmbausatzMin = 0
                    End Select
            End Select
        End Get
    End Property

    '' UmbausatzMax
    'Enthält den Umbausatz nach Paragraf/HOAI
    Public ReadOnly Property UmbausatzMax()
        Get
            ' For version 8 the result depends on Tafelindex: 0.5 or 0.33 for index 8 depending on
            ' LeistungsbildSub, 0.33 for 10 and 11, 0.5 for 12 and 13, and 100 for any other
            ' index, so UmbauUser only prompts above 100 there.
            Select Case AusgabeGewaehlt
                Case 8
                    ' HOAI 2013
                    UmbausatzMax = 0.8
                    Select Case Tafelindex
                        Case 8
                            ' Verkehrsanlagen
                            If LeistungsbildSub = True Then
                                UmbausatzMax = 0.5 ' 50% HOAI 2013
                            Else
                                UmbausatzMax = 0.33
                            End If
                        Case 10, 11
                            ' Technische Ausrüstung
                            UmbausatzMax = 0.33 ' 33% HOAI 2013
                        Case 12, 13
                            UmbausatzMax = 0.5 ' 50% HOAI 2013
                        Case Else
                            UmbausatzMax = 100
                    End Select

                ' Version 7 uses 0.8 for every Tafelindex.
                Case 7
                    ' HOAI 2009
                    UmbausatzMax = 0.8
                Case Else
                    ' Vor HOAI 2013 unterschiedliche Behandlung der VZSS
                    Select Case Tafelindex
                        ' Older versions cap Tafelindex 1 at 0.5 or 0.33 depending on
                        ' LeistungsbildSub, 11 and 12 at 0.33, 13 and 14 at 0.5, and any other
                        ' index at 100.
                        Case 1      'Gebäude
                            If LeistungsbildSub = True Then
                                UmbausatzMax = 0.5      'Max 50% HOAI 2002
                            Else
                                UmbausatzMax = 0.33    ' Max 33% HOAI 2002
                            End If

                        Case 11, 12 ' Verkehrsanlagen
                            UmbausatzMax = 0.33  ' Max 33% HOAI 2002
                        Case 13, 14
                            UmbausatzMax = 0.5
                        Case Else
                            UmbausatzMax = 100
                    End Select
            End Select
        End Get
    End Property

    '' UmbauHonorar
    ' Berechnung des Honorar-Zuschlages durch Umbau
    Public ReadOnly Property UmbauHonorar() As Double
        Get
            ' Surcharge on the phase-weighted fee: GrundhonorarBewertet 5600 with UmbauUser 0.2
            ' gives 1120.
            UmbauHonorar = Me.GrundhonorarBewertet * UmbauUser
        End Get
    End Property

    '' Wiederholungen
    'Gibt an ob Wierholungen genutzt werden sollen
    Private mWiederholungen As Boolean
    ''' <summary>
    ''' Only flags the repetition case and warns for tables where the version rules make no
    ''' allowance. WiederholungHonorar depends on WiederholungUser, not on this flag.
    ''' </summary>
    Public Property Wiederholungen() As Boolean
        Get
            Return mWiederholungen
        End Get
        Set(ByVal kWiederholungen As Boolean)
            mWiederholungen = kWiederholungen
            ' The value is stored before the checks and kept even after a warning. Setting False
            ' never shows a message.
            Select Case AusgabeGewaehlt
                Case 8
                    ' HOAI 2013
                    If kWiederholungen = True Then
                        Select Case Tafelindex
                            ' Version 8 with Tafelindex 8 or 10 to 12 is accepted silently by this
                            ' empty case; every other Tafelindex warns.
                            Case 8, 10 To 12
                            Case Else
                                MsgBox("Abminderungen bei Wiederholungen sind gem. § 11(3) HOAI 2013 " & _
                                       "nicht vorgesehen.", MsgBoxStyle.Exclamation, "HOAI-Honorarrechner")
                        End Select
                    End If

                Case 7
                    ' HOAI 2009
                    If kWiederholungen = True Then
                        ' Version 7 warns only for Tafelindex 1 to 6. Versions 4 to 6 never warn.
                        Select Case Tafelindex
                            Case 1, 2, 3, 4, 5, 6
                                MsgBox("Abminderungen bei Wiederholungen sind gem. § 11(4) HOAI 2009 für Flächenplanungen " & _
                                       "nicht vorgesehen.", MsgBoxStyle.Exclamation, "HOAI-Honorarrechner")
                        End Select
                    End If

            End Select
            ' DataChanged is raised on every assignment, even when the value did not change.
            DataChanged = True
        End Set
    End Property

    '' WiederholungUser
    Private mWiederholungUser As Double
    ''' <summary>
    ''' Signed rate applied per phase in WiederholungHonorar. The setter does not consult
    ''' WiederholungSatzMin or WiederholungSatzMax.
    ''' </summary>
    Public Property WiederholungUser() As Double
        Get
            Return mWiederholungUser
        End Get
        Set(ByVal kWiederholungsgrad As Double)
            mWiederholungUser = kWiederholungsgrad
            DataChanged = True
        End Set
    End Property

    Private mOertlicheBauueberwachungUser As Double

    ' WiederholungsatzMin
    Public ReadOnly Property WiederholungSatzMin()
        Get
            ' Constant range bounds of -0.5 and 0 for the repetition rate, so a valid rate reduces
            ' rather than increases the fee. Like the Umbausatz bounds, the property is untyped
            ' and returns Object.
            WiederholungSatzMin = -0.5
        End Get
    End Property

    ' WiederholungsatzMax
    Public ReadOnly Property WiederholungSatzMax()
        Get
            ' Upper bound 0, the case of no reduction.
            WiederholungSatzMax = 0
        End Get
    End Property

    '' WiederholungsHonorar
    ' Berechnung des Honorar-Zuschlages durch Wiederholung
    Public ReadOnly Property WiederholungHonorar() As Double
        Get
            ' Sums Grundhonorar * phase weight * WiederholungUser / 100 over the leading phases,
            ' using the unrounded Grundhonorar rather than GrundhonorarBewertet. The result
            ' accumulates in the implicit return variable, which starts at 0.
            Select Case AusgabeGewaehlt
                Case 8
                    ' HOAI 2013
                    'Berechnung des Honorar-Zuschlages durch Wiederholung 

                    'Leistungen der Leistungsphasen 7 und 8*  sind bei einer Wiederholungen von Leistungen in der Regel nicht mehr zu erbringen.
                    '* redaktionelle Anmerkung: in diesem Fall bezeichnung für TFA-LPH 8
                    For ii As Integer = 0 To mLeistungsphasen.Count - 1
                        ' For version 8 only phases 0 to 5 count. With Grundhonorar 10000, weights
                        ' 2+7+15+3+25+10 = 62 and a rate of -0.5, the result is 10000 * 62 * -0.5
                        ' / 100 = -3100.
                        If ii = 6 Then
                            Exit For
                        Else
                            ' If the list has fewer than six phases, the loop simply ends at the
                            ' last phase.
                            WiederholungHonorar = WiederholungHonorar + Grundhonorar * mLeistungsphasen(ii).Bewertung * WiederholungUser / 100
                        End If
                    Next
                Case Else
                    'Berechnung des Honorar-Zuschlages durch Wiederholung 
                    For ii As Integer = 0 To mLeistungsphasen.Count - 1
                        ' Other versions include phases 0 to 6, one more than version 8, and stop
                        ' before phase 7.
                        If ii = 7 Then
                            Exit For
                        Else
                            WiederholungHonorar = WiederholungHonorar + Grundhonorar * mLeistungsphasen(ii).Bewertung * WiederholungUser / 100
                        End If
                    Next
            End Select
        End Get
    End Property

    '' Erhoehung
    ' Berechnung des Honorar-Zuschlages
    Public ReadOnly Property Erhoehung() As Double
        Get
            ' Sum of both adjustments. A negative WiederholungHonorar can outweigh UmbauHonorar
            ' and make the result negative.
            Erhoehung = UmbauHonorar + WiederholungHonorar
        End Get
    End Property

    '' GrundhonorarGemindert
    ' Grundhoorar nach Wiederholungen
    Public ReadOnly Property GrundhonorarGemindert() As Double
        Get
            ' Final fee after adjustments. With 5600 weighted fee, 1120 surcharge and -3100
            ' repetition, the result is 3620.
            GrundhonorarGemindert = GrundhonorarBewertet + UmbauHonorar + WiederholungHonorar
        End Get
    End Property

    '' Waehrung
    ' Stellt abhängig von der Honorartafel die Währung dar
    Public ReadOnly Property Waehrung() As String
        Get
            ' Versions 6 and above are always in euro, whatever EuroStattDM says. The leading
            ' space lets the text be appended directly to a formatted number.
            Select Case AusgabeGewaehlt
                Case Is >= 6
                    Waehrung = " €"
                Case Else
                    If EuroStattDM = True Then
                        Waehrung = " €"
                    Else
                        Waehrung = " DM"
                    End If
            End Select
        End Get
    End Property

    '' HOAIUnterschritten
    Public ReadOnly Property HOAIUnterschritten() As Boolean
        Get
            ' An input of 0 counts as not below the table, so the underflow special cases in the
            ' rate properties never apply to an unset value.
            If Eingangsangabe = 0 Then
                HOAIUnterschritten = False
            Else
                Select Case AusgabeGewaehlt
                    Case 8
                        ' Without a match the implicit return value stays False. Versions 8 to 6
                        ' compare the raw input, while 5 and 4 use the converted input in euro
                        ' mode.
                        If Eingangsangabe < Honorarzeilen2013(0).Spalte0 Then HOAIUnterschritten = True
                    Case 7
                        If Eingangsangabe < Honorarzeilen2009(0).Spalte0 Then HOAIUnterschritten = True
                    Case 6
                        If Eingangsangabe < Honorarzeilen2002(0).Spalte0 Then HOAIUnterschritten = True
                    Case 5
                        ' Converting here keeps the check consistent with ObererZeilenIndex, which
                        ' searches version 5 and 4 rows with the converted value in euro mode.
                        If EuroStattDM = True Then
                            If EingangsAngabeWaehrung < Honorarzeilen1996(0).Spalte0 Then HOAIUnterschritten = True
                        Else
                            If Eingangsangabe < Honorarzeilen1996(0).Spalte0 Then HOAIUnterschritten = True
                        End If
                    Case 4
                        If EuroStattDM = True Then
                            If EingangsAngabeWaehrung < Honorarzeilen1991(0).Spalte0 Then HOAIUnterschritten = True
                        Else
                            If Eingangsangabe < Honorarzeilen1991(0).Spalte0 Then HOAIUnterschritten = True
                        End If
                End Select
            End If
        End Get
    End Property

    Public ReadOnly Property HOAIUeberschritten() As Boolean
        Get
            ' Mirror of HOAIUnterschritten against the last row. A value equal to the last row's
            ' input is not reported as exceeded.
            If Eingangsangabe = 0 Then
                HOAIUeberschritten = False
            Else
                Select Case AusgabeGewaehlt
                    Case 8
                        ' Only the base row list of each version is checked. The alternative lists
                        ' have their own checks in RifTUeberschritten, AHOUeberschritten and
                        ' HIVUeberschritten.
                        If Eingangsangabe > Honorarzeilen2013(Honorarzeilen2013.Count - 1).Spalte0 Then HOAIUeberschritten = True
                    Case 7
                        If Eingangsangabe > Honorarzeilen2009(Honorarzeilen2009.Count - 1).Spalte0 Then HOAIUeberschritten = True
                    Case 6
                        If Eingangsangabe > Honorarzeilen2002(Honorarzeilen2002.Count - 1).Spalte0 Then HOAIUeberschritten = True
                    Case 5
                        If EuroStattDM = True Then
                            If EingangsAngabeWaehrung > Honorarzeilen1996(Honorarzeilen1996.Count - 1).Spalte0 Then HOAIUeberschritten = True
                        Else
                            If Eingangsangabe > Honorarzeilen1996(Honorarzeilen1996.Count - 1).Spalte0 Then HOAIUeberschritten = True
                        End If
                    Case 4
                        If EuroStattDM = True Then
                            If EingangsAngabeWaehrung > Honorarzeilen1991(Honorarzeilen1991.Count - 1).Spalte0 Then HOAIUeberschritten = True
                        Else
                            If Eingangsangabe > Honorarzeilen1991(Honorarzeilen1991.Count - 1).Spalte0 Then HOAIUeberschritten = True
                        End If
                End Select
            End If
        End Get
    End Property

    Public ReadOnly Property AHOUeberschritten() As Boolean
        Get
            ' Applies only when AHO is True. Only HonorarzeilenAHOi is compared, even though
            ' HonorarzeilenAHOh is also selectable for version 6.
            If AHO = True Then
                ' The raw input is compared because AHO requires version 6, which never converts
                ' currency.
                If Eingangsangabe > HonorarzeilenAHOi(HonorarzeilenAHOi.Count - 1).Spalte0 Then
                    AHOUeberschritten = True
                Else
                    AHOUeberschritten = False
                End If
            Else
                AHOUeberschritten = False
            End If
        End Get
    End Property

    Public ReadOnly Property HIVUeberschritten() As Boolean
        Get
            ' Same pattern as AHOUeberschritten for the HIVKom rows; it is False for every version
            ' except 6.
            If HIV = True Then
                If Eingangsangabe > HonorarzeilenHIVKom(HonorarzeilenHIVKom.Count - 1).Spalte0 Then
                    HIVUeberschritten = True
                Else
                    HIVUeberschritten = False
                End If
            Else
                HIVUeberschritten = False
            End If
        End Get
    End Property

    Public ReadOnly Property RifTUeberschritten() As Boolean
        Get
            ' Versions 7 and 6 each compare against their own RifT row list. RifT is False for all
            ' other versions, so no further case is needed.
            If RifT = True Then
                Select Case AusgabeGewaehlt
                    Case 7
                        If Eingangsangabe > Honorarzeilen2009RifT(Honorarzeilen2009RifT.Count - 1).Spalte0 Then
                            RifTUeberschritten = True
                        Else
                            RifTUeberschritten = False
                        End If
                    Case 6
                        If Eingangsangabe > HonorarzeilenRifT(HonorarzeilenRifT.Count - 1).Spalte0 Then
                            RifTUeberschritten = True
                        Else
                            RifTUeberschritten = False
                        End If
                End Select
            Else
                RifTUeberschritten = False
            End If
        End Get
    End Property

    Public ReadOnly Property AHO() As Boolean
        Get
            ' True only for version 6 with a non-empty HonorarzeilenAHOi list; the list's contents
            ' decide availability.
            Select Case AusgabeGewaehlt
                Case 6
                    If HonorarzeilenAHOi.Count > 0 Then
                        AHO = True
                    Else
                        AHO = False
                    End If
                Case Else
                    AHO = False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' True only for version 6 with a non-empty HonorarzeilenHIVKom list.
    ''' </summary>
    Public ReadOnly Property HIV() As Boolean
        Get
            Select Case AusgabeGewaehlt
                Case 6
                    If HonorarzeilenHIVKom.Count > 0 Then
                        HIV = True
                    Else
                        HIV = False
                    End If
                Case Else
                    HIV = False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Availability depends on the version: 7 checks Honorarzeilen2009RifT, 6 checks
    ''' HonorarzeilenRifT, and any other version reports False.
    ''' </summary>
    Public ReadOnly Property RifT() As Boolean
        Get
            Select Case AusgabeGewaehlt
                Case 7
                    If Honorarzeilen2009RifT.Count > 0 Then
                        RifT = True
                    Else
                        RifT = False
                    End If
                Case 6
                    If HonorarzeilenRifT.Count > 0 Then
                        RifT = True
                    Else
                        RifT = False
                    End If
                Case Else
                    RifT = False
            End Select
        End Get
    End Property

    Private mAllowAHO As Boolean
    Public Property AllowAHO() As Boolean
        Get
            AllowAHO = mAllowAHO
        End Get
        Set(ByVal Value As Boolean)
            mAllowAHO = Value
        End Set
    End Property

    Private mShowMessages As Boolean
    ''' <summary>
    ''' Gates every message box in this class except those in Honorarsatz, ZoneXLA and
    ''' Wiederholungen. It also decides whether Eingangsangabe resets FortschreibungGewaehlt and
    ''' range-checks the input.
    ''' </summary>
    Public Property ShowMessages() As Boolean
        Get
            ShowMessages = mShowMessages
        End Get
        Set(ByVal Value As Boolean)
            mShowMessages = Value
            ' The flag is copied into each phase currently in the list. Phases added later by
            ' LeistungsbildSub keep their own setting until this setter runs again.
            For Each tmpPhase As leistungsphase In Leistungsphasen
                tmpPhase.ShowMessages = Value
            Next tmpPhase
        End Set
    End Property

    Private mEuroStattDM As Boolean
    ''' <summary>
    ''' Switches tables of versions below 6 between DM and euro input. Versions 6 and above ignore
    ''' it for currency display, since Waehrung always returns euro there.
    ''' </summary>
    Public Property EuroStattDM() As Boolean
        Get
            EuroStattDM = mEuroStattDM
        End Get
        Set(ByVal Value As Boolean)
            ' Acting only on a change prevents converting the stored input twice when the same
            ' value is assigned repeatedly.
            If Value <> mEuroStattDM Then
                mEuroStattDM = Value
                ' The stored input is converted only for versions below 6 and only for Tafelindex
                ' values below 3 or above 9, the same set that EingangsAngabeWaehrung converts.
                If AusgabeGewaehlt < 6 Then
                    Select Case Value
                        Case False
                            ' Umrechnen von Euro in DM
                            If Tafelindex < 3 Or Tafelindex > 9 Then
                                ' Writing through the Eingangsangabe setter means that, with
                                ' ShowMessages True, FortschreibungGewaehlt is reset to 0 and the
                                ' converted value is range-checked again.
                                Eingangsangabe = Eingangsangabe * 1.95583
                            End If
                        Case True
                            ' Umrechnung von D-Mark in Euro
                            If Tafelindex < 3 Or Tafelindex > 9 Then
                                ' Example: 100000 DM becomes about 51129.19 euro.
                                Eingangsangabe = Eingangsangabe / 1.95583
                            End If
                    End Select
                End If
                ' DataChanged is raised even when no conversion applied, e.g. for version 6 or for
                ' Tafelindex 3 to 9.
                DataChanged = True
            End If
        End Set
    End Property

    Private mInterPolAufNull As Boolean
    ''' <summary>
    ''' Read by UntererTafelwert, ObererTafelwert and both Eingangswert properties, and only in
    ''' combination with HOAIUnterschritten. Changing it does not raise DataChanged.
    ''' </summary>
    Public Property InterPolAufNull() As Boolean
        Get
            InterPolAufNull = mInterPolAufNull
        End Get
        Set(ByVal Value As Boolean)
            ' true==Norminterpolation, d.h. die Eingangwerte die kleiner als die 
            ' der ersten Honorarzeile sind, werden auf 0 interpoliert, 
            ' false==Eingangsgrößenwerte unter der ersten Honorarzeile sind mit den
            ' Parametern der 1. HOnorarvorher zu interpolieren
            mInterPolAufNull = Value
        End Set
    End Property

    Private mDataChanged As Boolean
    ''' <summary>
    ''' The change state is aggregated from the table and every phase.
    ''' </summary>
    Public Property DataChanged() As Boolean
        Get
            ' A phase's flag is checked only while the table's own flag is False. Once any phase
            ' reports a change, the table flag becomes True and stays True until it is explicitly
            ' reset.
            If mDataChanged = False Then
                For Each tmpPhase As leistungsphase In Leistungsphasen
                    If tmpPhase.DataChanged = True Then
                        ' Latching into the field means a later reset of only the phase flags does
                        ' not clear the table's reported change.
                        mDataChanged = True
                        Exit For
                    End If
                Next tmpPhase
            End If

            ' Returns the latched field, so a True found among the phases is reported immediately.
            DataChanged = mDataChanged
        End Get
        Set(ByVal Value As Boolean)
            ' Assigning False clears the table and every phase at once. Assigning True, as the
            ' input setters do, marks every phase changed too.
            mDataChanged = Value
            ' Only phases present in the list are updated; a phase removed earlier keeps its last
            ' flag.
            For Each tmpPhase As leistungsphase In Leistungsphasen
                tmpPhase.DataChanged = Value
            Next tmpPhase
        End Set
    End Property
#End Region

End Class
