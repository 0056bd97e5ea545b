''' <summary>
''' A form that shows the values a MyXLApp object reports and lets the user call its install or
''' uninstall routine. Each handler creates its own new MyXLApp, optionally calls InstallMyXLA or
''' DeInstallMyXLA on it, and then copies the same nine properties from that instance into the text
''' boxes. Closing the form in any way ends the whole program.
''' </summary>
Public Class frmAddInLinker


    ''' <summary>
    ''' Runs once when the form opens and neither installs nor uninstalls, so the boxes start with
    ''' the state a fresh MyXLApp reports.
    ''' </summary>
    Private Sub frmAddInLinker_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim fApp As New MyXLApp

        With Me

            .txtVersion.Text = fApp.Version
            .txtLibraryPath.Text = fApp.LibraryPath
            .txtStartUpPath.Text = fApp.StartUpPath
            .txtSource.Text = fApp.sSourceFilePath
            .txtStatusXLA.Text = fApp.StatusXLA
            .txtStatusLIB.Text = fApp.StatusLIB
            .txtStatusDLL.Text = fApp.StatusDLL
            .txtAktiviert.Text = fApp.XLAistAktiviert
            .txtFunktionen.Text = fApp.Funktionsstatus

        End With

        ' Drops the local reference; the object is not used after the With block.
        fApp = Nothing

    End Sub

    Private Sub cmdInstallieren_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdInstallieren.Click

        Dim fAddIn As New MyXLApp

        ' The properties below are read from this same instance after the call, so the boxes show
        ' what it reports once installing has run.
        fAddIn.InstallMyXLA()

        With Me

            .txtVersion.Text = fAddIn.Version
            .txtLibraryPath.Text = fAddIn.LibraryPath
            .txtStartUpPath.Text = fAddIn.StartUpPath
            .txtSource.Text = fAddIn.sSourceFilePath
            .txtStatusXLA.Text = fAddIn.StatusXLA
            .txtStatusLIB.Text = fAddIn.StatusLIB
            .txtStatusDLL.Text = fAddIn.StatusDLL
            .txtAktiviert.Text = fAddIn.XLAistAktiviert
            .txtFunktionen.Text = fAddIn.Funktionsstatus

        End With

    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click


        Me.Close()

    End Sub

    ''' <summary>
    ''' End stops the process at once, so the OK button and the window's close button both terminate
    ''' the program.
    ''' </summary>
    Private Sub frmAddInLinker_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        End

    End Sub

    Private Sub cmdDeinstallieren_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDeinstallieren.Click

        Dim fApp As New MyXLApp

        ' Follows the install handler's pattern, so the boxes show what this instance reports
        ' after uninstalling.
        fApp.DeInstallMyXLA()

        With Me

            .txtVersion.Text = fApp.Version
            .txtLibraryPath.Text = fApp.LibraryPath
            .txtStartUpPath.Text = fApp.StartUpPath
            .txtSource.Text = fApp.sSourceFilePath
            .txtStatusXLA.Text = fApp.StatusXLA
            .txtStatusLIB.Text = fApp.StatusLIB
            .txtStatusDLL.Text = fApp.StatusDLL
            .txtAktiviert.Text = fApp.XLAistAktiviert
            .txtFunktionen.Text = fApp.Funktionsstatus

        End With

    End Sub
End Class
