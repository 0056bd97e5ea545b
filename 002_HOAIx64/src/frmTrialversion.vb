''' <summary>
''' Dialog over its own protection instance: on load the window title and label show that instance's
''' trial texts; the register button hands the typed code to ActivationKey, calls Register and
''' closes; the close button only closes.
''' </summary>
Public Class frmTrialversion

    Private mProtection As New protection

    Private Sub frmTrialversion_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.Text = mProtection.TrialInfoTitel
        Me.lblTrialInfo.Text = mProtection.TrialInfo

    End Sub

    Private Sub cmdRegistrieren_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRegistrieren.Click

        mProtection.ActivationKey = Me.txtRegCode.Text
        mProtection.Register()
        Me.Close()

    End Sub

    Private Sub cmdSchliessen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSchliessen.Click

        Me.Close()

    End Sub
End Class
