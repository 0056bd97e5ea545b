<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTrialversion
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblTrialInfo = New System.Windows.Forms.Label()
        Me.txtRegCode = New System.Windows.Forms.TextBox()
        Me.cmdRegistrieren = New System.Windows.Forms.Button()
        Me.cmdSchliessen = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblTrialInfo
        '
        Me.lblTrialInfo.Location = New System.Drawing.Point(12, 12)
        Me.lblTrialInfo.Name = "lblTrialInfo"
        Me.lblTrialInfo.Size = New System.Drawing.Size(360, 48)
        Me.lblTrialInfo.TabIndex = 0
        Me.lblTrialInfo.Text = "Label1"
        '
        'txtRegCode
        '
        Me.txtRegCode.Location = New System.Drawing.Point(12, 66)
        Me.txtRegCode.Name = "txtRegCode"
        Me.txtRegCode.Size = New System.Drawing.Size(360, 20)
        Me.txtRegCode.TabIndex = 1
        '
        'cmdRegistrieren
        '
        Me.cmdRegistrieren.Location = New System.Drawing.Point(176, 100)
        Me.cmdRegistrieren.Name = "cmdRegistrieren"
        Me.cmdRegistrieren.Size = New System.Drawing.Size(95, 28)
        Me.cmdRegistrieren.TabIndex = 2
        Me.cmdRegistrieren.Text = "Registrieren"
        Me.cmdRegistrieren.UseVisualStyleBackColor = True
        '
        'cmdSchliessen
        '
        Me.cmdSchliessen.Location = New System.Drawing.Point(277, 100)
        Me.cmdSchliessen.Name = "cmdSchliessen"
        Me.cmdSchliessen.Size = New System.Drawing.Size(95, 28)
        Me.cmdSchliessen.TabIndex = 3
        Me.cmdSchliessen.Text = "Schließen"
        Me.cmdSchliessen.UseVisualStyleBackColor = True
        '
        'frmTrialversion
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(384, 140)
        Me.Controls.Add(Me.cmdSchliessen)
        Me.Controls.Add(Me.cmdRegistrieren)
        Me.Controls.Add(Me.txtRegCode)
        Me.Controls.Add(Me.lblTrialInfo)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frmTrialversion"
        Me.Text = "Testversion"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblTrialInfo As System.Windows.Forms.Label
    Friend WithEvents txtRegCode As System.Windows.Forms.TextBox
    Friend WithEvents cmdRegistrieren As System.Windows.Forms.Button
    Friend WithEvents cmdSchliessen As System.Windows.Forms.Button

End Class
