' The licence check as its caller uses it. Each test writes the trial's first and last run where
' PassRegistration reads them, as the setup does, and restores them after.
Public Class ProtectionTests
    Implements IDisposable

    ''' <summary>
    ''' Key under the current user where PassRegistration reads the trial's first and last run.
    ''' </summary>
    Private Const TrialKey As String = "Identities\{c8c794c9-093a-40e5-863c-1c56c5c00e83}"
    Private ReadOnly mKey As RegistryKey = Registry.CurrentUser.CreateSubKey(TrialKey)
    ''' <summary>
    ''' Saved at construction, before any test writes, so Dispose can restore them; Nothing means
    ''' the value did not exist and is then deleted.
    ''' </summary>
    Private ReadOnly mOldFirstRun As Object = mKey.GetValue("app_frdat")
    Private ReadOnly mOldLastRun As Object = mKey.GetValue("app_lrdat")

    Private Sub Trial(ByVal firstRun As Date, ByVal lastRun As Date)
        mKey.SetValue("app_frdat", firstRun.ToString("yyyy-MM-dd"))
        mKey.SetValue("app_lrdat", lastRun.ToString("yyyy-MM-dd"))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each value In {New With {.Name = "app_frdat", .Old = mOldFirstRun}, New With {.Name = "app_lrdat", .Old = mOldLastRun}}
            If value.Old Is Nothing Then mKey.DeleteValue(value.Name, False) Else mKey.SetValue(value.Name, value.Old)
        Next
    End Sub

    <Fact>
    Public Sub PassesInsideTheTrial()
        ' First run three days ago: 30 − 3 = 27 days remain, which means the trial lasts 30 days.
        Trial(Today.AddDays(-3), Today)
        Dim lizenz As New protection
        Assert.True(lizenz.PassRegistration)
        Assert.Equal(27, lizenz.VerbleibendeZeit)
        Assert.Contains("in 27 Tagen", lizenz.TrialInfo)
        Assert.Equal("Testversion", lizenz.TrialInfoTitel)
    End Sub

    <Fact>
    Public Sub RefusesASystemDateBeforeTheLastRun()
        ' A last run of tomorrow means the system date lies before it, so the check refuses with a
        ' message instead of the trial dialog.
        Trial(Today.AddDays(-3), Today.AddDays(1))
        Using answerer As New DialogAnswerer
            Assert.False(New protection().PassRegistration)
            Assert.Equal("Ungültiges Systemdatum ?!", answerer.Messages.Single())
        End Using
    End Sub

    <Fact>
    Public Sub AfterTheTrialShowsTheDialogAndRefuses()
        ' 40 days since the first run exceeds the 30, so PassRegistration opens frmTrialversion
        ' modally; the answerer keeps the form and presses its close button so the check can
        ' return.
        Trial(Today.AddDays(-40), Today)
        Dim dialog As Form = Nothing
        Using answerer As New DialogAnswerer(Sub(box)
                                                 dialog = box
                                                 box.Controls.OfType(Of Button).Single(Function(b) b.Text = "Schließen").PerformClick()
                                             End Sub)
            Assert.False(New protection().PassRegistration)
        End Using
        Assert.IsType(Of frmTrialversion)(dialog)
        Assert.StartsWith("Der Testzeitraum von 30 Tagen ist überschritten.", dialog.Controls.OfType(Of Label).Single().Text)
    End Sub

    <Fact>
    Public Sub RegisterRefusesAWrongCode()
        ' A 20-character code that is not valid: Register reports it and clears ActivationKey.
        Dim lizenz As New protection With {.ActivationKey = "123456789ABCDEF01234"}
        Using answerer As New DialogAnswerer
            lizenz.Register()
            Assert.Equal("Der Registrierungscode ist ungültig", answerer.Messages.Single())
        End Using
        Assert.Equal("", lizenz.ActivationKey)
    End Sub

    <Fact>
    Public Sub TellsAdministratorsAndStartsAProcess()
        Dim oldPrincipal = Threading.Thread.CurrentPrincipal
        ' A Windows principal on the thread lets the admin check inspect roles; the Finally puts
        ' the earlier principal back for later tests.
        Threading.Thread.CurrentPrincipal = New WindowsPrincipal(WindowsIdentity.GetCurrent())
        Try
            Dim lizenz As New protection
            Assert.Equal(lizenz.UserIsAdmin, lizenz.IsAdmin)
            ' /bin/sh -c true exits at once with success, so the started process must end within
            ' ten seconds.
            Using process = lizenz.StartProcessAsAdmin("/bin/sh", "-c true")
                Assert.True(process.WaitForExit(10000))
            End Using
        Finally
            Threading.Thread.CurrentPrincipal = oldPrincipal
        End Try
    End Sub
End Class
