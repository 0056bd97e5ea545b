<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAddInLinker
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAddInLinker))
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.cmdInstallieren = New System.Windows.Forms.Button()
        Me.Frame3 = New System.Windows.Forms.GroupBox()
        Me.txtFunktionen = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Frame2 = New System.Windows.Forms.GroupBox()
        Me.txtStatusLIB = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtStatusDLL = New System.Windows.Forms.TextBox()
        Me.txtAktiviert = New System.Windows.Forms.TextBox()
        Me.txtStatusXLA = New System.Windows.Forms.TextBox()
        Me.txtSource = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me.txtStartUpPath = New System.Windows.Forms.TextBox()
        Me.txtLibraryPath = New System.Windows.Forms.TextBox()
        Me.txtVersion = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmdDeinstallieren = New System.Windows.Forms.Button()
        Me.StatusStrip1.SuspendLayout()
        Me.Frame3.SuspendLayout()
        Me.Frame2.SuspendLayout()
        Me.Frame1.SuspendLayout()
        Me.SuspendLayout()
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 381)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(581, 22)
        Me.StatusStrip1.SizingGrip = False
        Me.StatusStrip1.TabIndex = 30
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(241, 17)
        Me.ToolStripStatusLabel1.Text = "Copyright (C): 2006 - 2013 by MelraRo (R)"
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(493, 340)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(75, 28)
        Me.cmdOK.TabIndex = 29
        Me.cmdOK.Text = "OK"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'cmdInstallieren
        '
        Me.cmdInstallieren.Location = New System.Drawing.Point(249, 340)
        Me.cmdInstallieren.Name = "cmdInstallieren"
        Me.cmdInstallieren.Size = New System.Drawing.Size(116, 28)
        Me.cmdInstallieren.TabIndex = 28
        Me.cmdInstallieren.Text = "Add-In aktivieren"
        Me.cmdInstallieren.UseVisualStyleBackColor = True
        '
        'Frame3
        '
        Me.Frame3.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3.Controls.Add(Me.txtFunktionen)
        Me.Frame3.Controls.Add(Me.Label8)
        Me.Frame3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3.Location = New System.Drawing.Point(12, 264)
        Me.Frame3.Name = "Frame3"
        Me.Frame3.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame3.Size = New System.Drawing.Size(556, 70)
        Me.Frame3.TabIndex = 27
        Me.Frame3.TabStop = False
        Me.Frame3.Text = "HOAI-Funktionen"
        '
        'txtFunktionen
        '
        Me.txtFunktionen.AcceptsReturn = True
        Me.txtFunktionen.BackColor = System.Drawing.SystemColors.Control
        Me.txtFunktionen.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtFunktionen.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtFunktionen.Location = New System.Drawing.Point(108, 18)
        Me.txtFunktionen.MaxLength = 0
        Me.txtFunktionen.Multiline = True
        Me.txtFunktionen.Name = "txtFunktionen"
        Me.txtFunktionen.ReadOnly = True
        Me.txtFunktionen.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtFunktionen.Size = New System.Drawing.Size(439, 43)
        Me.txtFunktionen.TabIndex = 19
        Me.txtFunktionen.Text = "Text1"
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.SystemColors.Control
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(12, 21)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(127, 16)
        Me.Label8.TabIndex = 20
        Me.Label8.Text = "Status"
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.SystemColors.Control
        Me.Frame2.Controls.Add(Me.txtStatusLIB)
        Me.Frame2.Controls.Add(Me.Label9)
        Me.Frame2.Controls.Add(Me.txtStatusDLL)
        Me.Frame2.Controls.Add(Me.txtAktiviert)
        Me.Frame2.Controls.Add(Me.txtStatusXLA)
        Me.Frame2.Controls.Add(Me.txtSource)
        Me.Frame2.Controls.Add(Me.Label7)
        Me.Frame2.Controls.Add(Me.Label6)
        Me.Frame2.Controls.Add(Me.Label5)
        Me.Frame2.Controls.Add(Me.Label4)
        Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame2.Location = New System.Drawing.Point(12, 118)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(556, 140)
        Me.Frame2.TabIndex = 26
        Me.Frame2.TabStop = False
        Me.Frame2.Text = "Informationen zum Add-In"
        '
        'txtStatusLIB
        '
        Me.txtStatusLIB.AcceptsReturn = True
        Me.txtStatusLIB.BackColor = System.Drawing.SystemColors.Control
        Me.txtStatusLIB.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtStatusLIB.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtStatusLIB.Location = New System.Drawing.Point(108, 64)
        Me.txtStatusLIB.MaxLength = 0
        Me.txtStatusLIB.Name = "txtStatusLIB"
        Me.txtStatusLIB.ReadOnly = True
        Me.txtStatusLIB.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtStatusLIB.Size = New System.Drawing.Size(442, 20)
        Me.txtStatusLIB.TabIndex = 19
        Me.txtStatusLIB.Text = "Text1"
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.SystemColors.Control
        Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label9.Location = New System.Drawing.Point(12, 67)
        Me.Label9.Name = "Label9"
        Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label9.Size = New System.Drawing.Size(127, 16)
        Me.Label9.TabIndex = 18
        Me.Label9.Text = "Status LIB"
        '
        'txtStatusDLL
        '
        Me.txtStatusDLL.AcceptsReturn = True
        Me.txtStatusDLL.BackColor = System.Drawing.SystemColors.Control
        Me.txtStatusDLL.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtStatusDLL.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtStatusDLL.Location = New System.Drawing.Point(108, 88)
        Me.txtStatusDLL.MaxLength = 0
        Me.txtStatusDLL.Name = "txtStatusDLL"
        Me.txtStatusDLL.ReadOnly = True
        Me.txtStatusDLL.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtStatusDLL.Size = New System.Drawing.Size(442, 20)
        Me.txtStatusDLL.TabIndex = 17
        Me.txtStatusDLL.Text = "Text1"
        '
        'txtAktiviert
        '
        Me.txtAktiviert.AcceptsReturn = True
        Me.txtAktiviert.BackColor = System.Drawing.SystemColors.Control
        Me.txtAktiviert.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtAktiviert.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtAktiviert.Location = New System.Drawing.Point(108, 110)
        Me.txtAktiviert.MaxLength = 0
        Me.txtAktiviert.Name = "txtAktiviert"
        Me.txtAktiviert.ReadOnly = True
        Me.txtAktiviert.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtAktiviert.Size = New System.Drawing.Size(442, 20)
        Me.txtAktiviert.TabIndex = 15
        Me.txtAktiviert.Text = "Text1"
        '
        'txtStatusXLA
        '
        Me.txtStatusXLA.AcceptsReturn = True
        Me.txtStatusXLA.BackColor = System.Drawing.SystemColors.Control
        Me.txtStatusXLA.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtStatusXLA.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtStatusXLA.Location = New System.Drawing.Point(108, 42)
        Me.txtStatusXLA.MaxLength = 0
        Me.txtStatusXLA.Name = "txtStatusXLA"
        Me.txtStatusXLA.ReadOnly = True
        Me.txtStatusXLA.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtStatusXLA.Size = New System.Drawing.Size(442, 20)
        Me.txtStatusXLA.TabIndex = 14
        Me.txtStatusXLA.Text = "Text1"
        '
        'txtSource
        '
        Me.txtSource.AcceptsReturn = True
        Me.txtSource.BackColor = System.Drawing.SystemColors.Control
        Me.txtSource.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtSource.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtSource.Location = New System.Drawing.Point(108, 21)
        Me.txtSource.MaxLength = 0
        Me.txtSource.Name = "txtSource"
        Me.txtSource.ReadOnly = True
        Me.txtSource.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSource.Size = New System.Drawing.Size(442, 20)
        Me.txtSource.TabIndex = 11
        Me.txtSource.Text = "Text1"
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.SystemColors.Control
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(12, 91)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(127, 16)
        Me.Label7.TabIndex = 16
        Me.Label7.Text = "Status DLL"
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.SystemColors.Control
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(12, 113)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(127, 16)
        Me.Label6.TabIndex = 13
        Me.Label6.Text = "Aktiviert"
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.SystemColors.Control
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(12, 45)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(127, 16)
        Me.Label5.TabIndex = 12
        Me.Label5.Text = "Status XLA"
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(12, 24)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(127, 16)
        Me.Label4.TabIndex = 10
        Me.Label4.Text = "Source"
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me.txtStartUpPath)
        Me.Frame1.Controls.Add(Me.txtLibraryPath)
        Me.Frame1.Controls.Add(Me.txtVersion)
        Me.Frame1.Controls.Add(Me.Label3)
        Me.Frame1.Controls.Add(Me.Label2)
        Me.Frame1.Controls.Add(Me.Label1)
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(12, 12)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(556, 100)
        Me.Frame1.TabIndex = 25
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "Informationen zu Excel"
        '
        'txtStartUpPath
        '
        Me.txtStartUpPath.AcceptsReturn = True
        Me.txtStartUpPath.BackColor = System.Drawing.SystemColors.Control
        Me.txtStartUpPath.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtStartUpPath.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtStartUpPath.Location = New System.Drawing.Point(108, 66)
        Me.txtStartUpPath.MaxLength = 0
        Me.txtStartUpPath.Name = "txtStartUpPath"
        Me.txtStartUpPath.ReadOnly = True
        Me.txtStartUpPath.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtStartUpPath.Size = New System.Drawing.Size(442, 20)
        Me.txtStartUpPath.TabIndex = 7
        Me.txtStartUpPath.Text = "Text1"
        '
        'txtLibraryPath
        '
        Me.txtLibraryPath.AcceptsReturn = True
        Me.txtLibraryPath.BackColor = System.Drawing.SystemColors.Control
        Me.txtLibraryPath.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtLibraryPath.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtLibraryPath.Location = New System.Drawing.Point(108, 45)
        Me.txtLibraryPath.MaxLength = 0
        Me.txtLibraryPath.Name = "txtLibraryPath"
        Me.txtLibraryPath.ReadOnly = True
        Me.txtLibraryPath.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtLibraryPath.Size = New System.Drawing.Size(442, 20)
        Me.txtLibraryPath.TabIndex = 5
        Me.txtLibraryPath.Text = "Text1"
        '
        'txtVersion
        '
        Me.txtVersion.AcceptsReturn = True
        Me.txtVersion.BackColor = System.Drawing.SystemColors.Control
        Me.txtVersion.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtVersion.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtVersion.Location = New System.Drawing.Point(108, 24)
        Me.txtVersion.MaxLength = 0
        Me.txtVersion.Name = "txtVersion"
        Me.txtVersion.ReadOnly = True
        Me.txtVersion.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtVersion.Size = New System.Drawing.Size(442, 20)
        Me.txtVersion.TabIndex = 4
        Me.txtVersion.Text = "Text1"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(12, 69)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(90, 16)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "StartUpPath:"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(12, 48)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(90, 16)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "LibraryPath:"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(12, 27)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(90, 16)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Version:"
        '
        'cmdDeinstallieren
        '
        Me.cmdDeinstallieren.Location = New System.Drawing.Point(371, 340)
        Me.cmdDeinstallieren.Name = "cmdDeinstallieren"
        Me.cmdDeinstallieren.Size = New System.Drawing.Size(116, 28)
        Me.cmdDeinstallieren.TabIndex = 31
        Me.cmdDeinstallieren.Text = "Add-In deaktivieren"
        Me.cmdDeinstallieren.UseVisualStyleBackColor = True
        '
        'frmAddInLinker
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(581, 403)
        Me.Controls.Add(Me.cmdDeinstallieren)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdInstallieren)
        Me.Controls.Add(Me.Frame3)
        Me.Controls.Add(Me.Frame2)
        Me.Controls.Add(Me.Frame1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmAddInLinker"
        Me.Text = "HOAI-HonorarXLA AddInLinker"
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.Frame3.ResumeLayout(False)
        Me.Frame3.PerformLayout()
        Me.Frame2.ResumeLayout(False)
        Me.Frame2.PerformLayout()
        Me.Frame1.ResumeLayout(False)
        Me.Frame1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdInstallieren As System.Windows.Forms.Button
    Public WithEvents Frame3 As System.Windows.Forms.GroupBox
    Public WithEvents txtFunktionen As System.Windows.Forms.TextBox
    Public WithEvents Label8 As System.Windows.Forms.Label
    Public WithEvents Frame2 As System.Windows.Forms.GroupBox
    Public WithEvents txtStatusDLL As System.Windows.Forms.TextBox
    Public WithEvents txtAktiviert As System.Windows.Forms.TextBox
    Public WithEvents txtStatusXLA As System.Windows.Forms.TextBox
    Public WithEvents txtSource As System.Windows.Forms.TextBox
    Public WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents txtStartUpPath As System.Windows.Forms.TextBox
    Public WithEvents txtLibraryPath As System.Windows.Forms.TextBox
    Public WithEvents txtVersion As System.Windows.Forms.TextBox
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents txtStatusLIB As System.Windows.Forms.TextBox
    Public WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents cmdDeinstallieren As System.Windows.Forms.Button

End Class
