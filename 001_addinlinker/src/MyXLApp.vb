' Wraps a newly started Excel instance to check whether an add-in file exists in a folder recorded
' in the current user's registry, whether a copy exists in Excel's library folder, and whether
' Excel lists the add-in as active. It can also install or remove the add-in. The source folder is
' read from the registry again on each access of sSourcePath, and the file path and status
' properties are built on it. Funktionsstatus combines StatusLIB and XLAistAktiviert. InstallMyXLA
' copies the file, sets the add-in's Installed flag and then re-reads those same two checks.
' DeInstallMyXLA clears the flag before removing the library copy.
Imports System.IO
Imports Microsoft.Win32
Imports Microsoft.Office.Interop


Public Class MyXLApp
    ''' <summary>
    ''' Creating this class starts an Excel process through COM, and every member below works on
    ''' this one instance.
    ''' </summary>
    Public xlApp As Excel.Application = New Microsoft.Office.Interop.Excel.Application
    Public ReadOnly Property Version()
        Get
            Version = xlApp.Version
        End Get
    End Property
    Public ReadOnly Property LibraryPath()
        Get
            LibraryPath = xlApp.LibraryPath
        End Get
    End Property
    Public ReadOnly Property StartUpPath()
        Get
            StartUpPath = xlApp.StartupPath
        End Get
    End Property
    Public ReadOnly Property sSourcePath() As String
        Get
            ' Ermittle im Setup festgelegten Installationspfad aus Registry
            Dim kUserSoftware As Microsoft.Win32.RegistryKey
            ' The key is opened read-only. If it is absent, an empty string is returned, which
            ' sSourceFilePath and StatusXLA treat as "not installed".
            kUserSoftware = Registry.CurrentUser.OpenSubKey("Software\MelraRo\HOAI-HonorarXLA", False)
            If kUserSoftware Is Nothing Then
                Return ""
            End If
            ' The stored folder must end in a backslash, because file names are appended to it
            ' directly here and in InstallMyXLA's DLL check.
            sSourcePath = kUserSoftware.GetValue("AddInUserPath")
            kUserSoftware.Close()
        End Get
    End Property
    Public ReadOnly Property sSourceFilePath() As String
        Get
            If sSourcePath = "" Then
                sSourceFilePath = "nicht installiert ?"
            Else
                sSourceFilePath = Me.sSourcePath & "honorarXLA.xla"
            End If
        End Get
    End Property
    Public ReadOnly Property StatusXLA() As String
        Get
            If File.Exists(Me.sSourceFilePath) Then
                StatusXLA = "OK"
            Else
                If sSourcePath = "" Then
                    StatusXLA = "nicht installiert ?"
                Else
                    StatusXLA = "Datei fehlt im Verzeichnis: " & Me.sSourceFilePath
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property StatusLIB() As String
        Get
            ' LibraryPath has no trailing separator, so one is inserted. For example, C:\X\Library
            ' becomes C:\X\Library\honorarXLA.xla.
            If File.Exists(xlApp.LibraryPath & "\" & "honorarXLA.xla") Then
                StatusLIB = "OK"
            Else
                StatusLIB = "Datei fehlt im Verzeichnis: " & xlApp.LibraryPath
            End If
        End Get
    End Property
    Public ReadOnly Property StatusDLL() As String
        Get
            StatusDLL = "selbstreferenzierend"
        End Get
    End Property
    Public ReadOnly Property XLAistAktiviert() As String
        Get
            Try
                ' Looking up a name that is not in the AddIns collection throws. That is caught
                ' below and reported as "not found", which is kept separate from present but
                ' inactive.
                If xlApp.AddIns("HOAI-Funktionen").Installed = True Then
                    ' AddIn gefunden, fertig
                    XLAistAktiviert = "OK"
                Else
                    XLAistAktiviert = "AddIn nicht aktiviert"
                End If
            Catch ex As Exception
                XLAistAktiviert = "AddIn nicht gefunden"
            End Try

        End Get
    End Property
    Public ReadOnly Property Funktionsstatus() As String
        Get
            ' VB's And evaluates both operands, so Excel's add-in list is queried even when the
            ' library file is missing.
            If StatusLIB = "OK" And XLAistAktiviert = "OK" Then
                Funktionsstatus = "Das AddIn ist installiert. Sie können die HOAI-Funktionen nutzen"
            Else
                Funktionsstatus = "Das AddIn ist nicht installiert. Klicken Sie auf 'Add-In aktivieren', um den Fehler zu beheben oder binden Sie das Add-In manuell ein."
            End If
        End Get
    End Property
    Public Sub InstallMyXLA()
        Try
            ' End stops the whole program at once, so the message box is the only feedback and the
            ' Catch block is not reached.
            If Not File.Exists(sSourcePath & "HOAIx64.dll") Then
                MsgBox("HOAI Library nicht gefunden. Wiederholen Sie die Installation " & vbCrLf & "oder wenden Sie sich an MelraRo", MsgBoxStyle.Critical, "HOAI-HonorarXLA AddInLinker")
                End
            End If
            If File.Exists(sSourceFilePath) Then
                ' The file is copied into the library folder before the Installed flag is set
                ' below.
                FileCopy(sSourceFilePath, xlApp.LibraryPath & "\" & "honorarXLA.xla")
            Else
                MsgBox("Quelldatei nicht gefunden. Wiederholen Sie die Installation " & vbCrLf & "oder wenden Sie sich an MelraRo", MsgBoxStyle.Information, "HOAI-HonorarXLA AddInLinker")
                End
            End If
            ' This throws if Excel knows no add-in by this name, and the Catch then shows the
            ' generic activation error.
            xlApp.AddIns("HOAI-Funktionen").Installed = True
            If StatusLIB = "OK" And XLAistAktiviert = "OK" Then
                MsgBox("Das Add-In wurde automatisch eingebunden." & vbCrLf & "Die Aktivierung erfolgt automatisch beim Neustart von Excel.", MsgBoxStyle.Information, "HOAI-HonorarXLA AddInLinker")
            Else
                MsgBox("Es ist ein Fehler aufgetreten. Klicken Sie auf 'Add-In aktivieren', um den Fehler zu behebenoder binden Sie das Add-In manuell ein.", MsgBoxStyle.Critical, "HOAI-HonorarXLA AddInLinker")
            End If
        Catch ex As Exception
            MsgBox("Fehler beim aktivieren des Add-In.", MsgBoxStyle.Critical, "HOAI-HonorarXLA AddInLinker")
        End Try

    End Sub
    Public Sub DeInstallMyXLA()
        Try
            ' The flag is cleared first. If the add-in name is unknown, the exception skips the
            ' file removal entirely.
            xlApp.AddIns("HOAI-Funktionen").Installed = False
            ' When the source folder is the library folder, the file there is the installed
            ' original and is kept. The registered folder ends in a backslash, LibraryPath does not.
            If Me.sSourcePath <> LibraryPath & "\" Then
                If File.Exists(LibraryPath & "\" & "honorarXLA.xla") Then
                    ' If the file is missing, the program ends via End below without showing the
                    ' success message.
                    Kill(LibraryPath & "\" & "honorarXLA.xla")
                Else
                    MsgBox("Datei nicht gefunden", MsgBoxStyle.Critical, "HOAI-HonorarXLA AddInLinker")
                    End
                End If
            End If
            MsgBox("Das Add-In wurde erfolgreich deaktiviert. Sie können es jetzt über die Systemsteuerung deinstallieren", MsgBoxStyle.Information, "HOAI-HonorarXLA AddInLinker")
        Catch ex As Exception
            MsgBox("Fehler beim deaktivieren des AddIns", MsgBoxStyle.Critical, "HOAI-HonorarXLA AddInLinker")
        End Try
    End Sub

End Class
