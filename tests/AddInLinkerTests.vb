' The setup window as Main opens it, with the Excel stand-in: the registered folder and EXCEL_HOME
' point at temporary folders, restored after each test.
Public Class AddInLinkerTests
    Implements IDisposable

    ''' <summary>
    ''' Registry key under the current user whose AddInUserPath value names the folder the window
    ''' takes the add-in from; the constructor, some tests and Dispose all write through it.
    ''' </summary>
    Private Const SetupKey As String = "Software\MelraRo\HOAI-HonorarXLA"
    ''' <summary>
    ''' A fresh random folder per test instance, so copies and marker files from one test never meet
    ''' another's; Dispose deletes it whole.
    ''' </summary>
    Private ReadOnly mTemp As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    ''' <summary>
    ''' Ends in a directory separator because the constructor and the assertions append file names
    ''' to it with &amp; rather than Path.Combine.
    ''' </summary>
    Private ReadOnly mSource As String = Path.Combine(mTemp, "HOAI") & Path.DirectorySeparatorChar
    Private ReadOnly mLibrary As String = Path.Combine(mTemp, "Excel", "Library")
    ''' <summary>
    ''' Read before the constructor changes anything, so Dispose can put back the user's own value;
    ''' Nothing means there was none.
    ''' </summary>
    Private ReadOnly mOldSource As Object = Registry.CurrentUser.CreateSubKey(SetupKey).GetValue("AddInUserPath")
    Private ReadOnly mOldExcelHome As String = Environment.GetEnvironmentVariable("EXCEL_HOME")

    ''' <summary>
    ''' Copies the DLL and the add-in from the test's working folder into the source folder,
    ''' registers that folder and points EXCEL_HOME at the temporary Excel folder, all before any
    ''' window is opened.
    ''' </summary>
    Public Sub New()
        Directory.CreateDirectory(mSource)
        File.Copy("HOAIx64.dll", mSource & "HOAIx64.dll")
        File.Copy("honorarXLA.xla", mSource & "honorarXLA.xla")
        Registry.CurrentUser.CreateSubKey(SetupKey).SetValue("AddInUserPath", mSource)
        Environment.SetEnvironmentVariable("EXCEL_HOME", Path.Combine(mTemp, "Excel"))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Dim key = Registry.CurrentUser.CreateSubKey(SetupKey)
        ' DeleteValue with False does not throw when a test has already removed the value, as
        ' WithoutARegisteredFolderTheSourceIsNotInstalled does.
        If mOldSource Is Nothing Then key.DeleteValue("AddInUserPath", False) Else key.SetValue("AddInUserPath", mOldSource)
        Environment.SetEnvironmentVariable("EXCEL_HOME", mOldExcelHome)
        ' Deleted last and recursively, once the registry no longer names it.
        Directory.Delete(mTemp, True)
    End Sub

    ' The window is shown, never closed: its FormClosed ends the program.
    Private Function OpenWindow() As addinlinker.frmAddInLinker
        Dim window As New addinlinker.frmAddInLinker
        window.Show()
        Return window
    End Function

    Private Sub Click(ByVal window As Form, ByVal caption As String)
        ' Searches only the form's direct controls; Single throws unless exactly one button
        ' carries the caption, so a renamed or duplicated button fails the test at once.
        window.Controls.OfType(Of Button).Single(Function(b) b.Text = caption).PerformClick()
    End Sub

    <Fact>
    Public Sub WindowShowsTheBoxesBeforeActivation()
        Dim window = OpenWindow()
        Assert.Equal(mLibrary, window.txtLibraryPath.Text)
        Assert.NotEmpty(window.txtVersion.Text)
        Assert.Equal(mSource & "honorarXLA.xla", window.txtSource.Text)
        Assert.Equal("OK", window.txtStatusXLA.Text)
        Assert.Equal("Datei fehlt im Verzeichnis: " & mLibrary, window.txtStatusLIB.Text)
        Assert.Equal("selbstreferenzierend", window.txtStatusDLL.Text)
        Assert.Equal("AddIn nicht gefunden", window.txtAktiviert.Text)
        Assert.StartsWith("Das AddIn ist nicht installiert.", window.txtFunktionen.Text)
        window.Hide()
    End Sub

    <Fact>
    Public Sub ActivationCopiesTheAddInAndInstallsIt()
        Dim window = OpenWindow()
        Using answerer As New DialogAnswerer
            ' The answerer confirms the one box that activation opens; that box's text is the
            ' success message checked next.
            Click(window, "Add-In aktivieren")
            Assert.StartsWith("Das Add-In wurde automatisch eingebunden.", answerer.Messages.Single())
        End Using
        Assert.True(File.Exists(Path.Combine(mLibrary, "honorarXLA.xla")))
        Assert.Equal("OK", window.txtStatusLIB.Text)
        Assert.Equal("OK", window.txtAktiviert.Text)
        Assert.StartsWith("Das AddIn ist installiert.", window.txtFunktionen.Text)
        window.Hide()
    End Sub

    <Fact>
    Public Sub DeactivationRemovesTheCopyAndFailsWhenNothingIsLeft()
        Dim window = OpenWindow()
        Using answerer As New DialogAnswerer
            Click(window, "Add-In aktivieren")
            Click(window, "Add-In deaktivieren")
            ' Index 1 because the activation click already left its message at index 0.
            Assert.StartsWith("Das Add-In wurde erfolgreich deaktiviert.", answerer.Messages(1))
            Assert.False(File.Exists(Path.Combine(mLibrary, "honorarXLA.xla")))
            Assert.Equal("AddIn nicht gefunden", window.txtAktiviert.Text)
            ' With the copy gone, a second deactivation finds nothing and reports the error as the
            ' third message.
            Click(window, "Add-In deaktivieren")
            Assert.Equal("Fehler beim deaktivieren des AddIns", answerer.Messages(2))
        End Using
        window.Hide()
    End Sub

    <Fact>
    Public Sub DeactivationKeepsTheAddInWhenTheLibraryIsTheRegisteredFolder()
        ' Registers the library itself as the source folder, with a trailing backslash;
        ' deactivation must then leave the file in place.
        Registry.CurrentUser.CreateSubKey(SetupKey).SetValue("AddInUserPath", mLibrary & "\")
        Directory.CreateDirectory(mLibrary)
        File.Copy("honorarXLA.xla", Path.Combine(mLibrary, "honorarXLA.xla"))
        Dim window = OpenWindow()
        Using answerer As New DialogAnswerer
            Click(window, "Add-In deaktivieren")
            Assert.StartsWith("Das Add-In wurde erfolgreich deaktiviert.", answerer.Messages.Single())
        End Using
        Assert.True(File.Exists(Path.Combine(mLibrary, "honorarXLA.xla")))
        window.Hide()
    End Sub

    <Fact>
    Public Sub WithoutARegisteredFolderTheSourceIsNotInstalled()
        ' The value exists here because the constructor set it, so DeleteValue without its second
        ' argument does not throw.
        Registry.CurrentUser.CreateSubKey(SetupKey).DeleteValue("AddInUserPath")
        Dim window = OpenWindow()
        Assert.Equal("nicht installiert ?", window.txtSource.Text)
        Assert.Equal("nicht installiert ?", window.txtStatusXLA.Text)
        window.Hide()
    End Sub
End Class
