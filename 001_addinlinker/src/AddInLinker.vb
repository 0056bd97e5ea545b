' Runs the add-in install or uninstall when the first command-line argument is "-i" or "-u", and
' otherwise opens the shared frmAddInLinker dialog. Each install path creates its own MyXLApp and
' quits its xlApp afterwards.
Imports Excel = Microsoft.Office.Interop.Excel

Module AddInLinker

    Public myLF As frmAddInLinker = New frmAddInLinker

    Public Sub Main()
        Dim strCL As String

        ' Only the first argument is read; any further arguments are ignored.
        If My.Application.CommandLineArgs.Count <> 0 Then
            strCL = My.Application.CommandLineArgs.Item(0)
            Select Case strCL
                Case "-i"
                    InstallMyXLA()
                Case "-u"
                    DeInstallMyXLA()
                Case Else
                    myLF.ShowDialog()
            End Select
        Else
            myLF.ShowDialog()
        End If
    End Sub

    Private Sub TerminateExcel()
        Dim bIsRunning As Boolean = True

        ' Excel is checked again after each OK, so the loop ends only when no Excel process
        ' remains, and offers no way to cancel.
        While bIsRunning
            bIsRunning = ExcelIsRunning
            If bIsRunning Then
                MsgBox("Excel wird gerade ausgeführt. Schließen Sie bitte alle" & vbCrLf _
                        & "Excel-Anwendungen und klicken dann auf OK", _
                        MsgBoxStyle.Exclamation, "HOAI-HonorarXLA AddInLinker")
            End If
        End While
    End Sub

    Private ReadOnly Property ExcelIsRunning() As Boolean
        Get
            ' GetLength(0) counts the matching processes, so even one running instance makes this
            ' True.
            Dim l As Integer = Process.GetProcessesByName("excel").GetLength(0)

            If l > 0 Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    Private Sub InstallMyXLA()
        Dim myXLAPPobj As MyXLApp = New MyXLApp
        myXLAPPobj.InstallMyXLA()
        ' Quits the Excel application held in xlApp once the install call returns.
        myXLAPPobj.xlApp.Quit()
    End Sub

    Private Sub DeInstallMyXLA()
        Dim myXLAPPobj As MyXLApp = New MyXLApp
        myXLAPPobj.DeInstallMyXLA()
        myXLAPPobj.xlApp.Quit()
    End Sub

End Module
