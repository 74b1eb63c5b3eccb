<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAboutScreen
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso Not components Is Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Private mainMenu1 As System.Windows.Forms.MainMenu

    'NOTE: The following procedure is required by the Windows Form Designer
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.mainMenu1 = New System.Windows.Forms.MainMenu
        Me.mnuItmClose = New System.Windows.Forms.MenuItem
        Me.lblAboutHeader = New System.Windows.Forms.Label
        Me.lblProgramName = New System.Windows.Forms.Label
        Me.lblVersion = New System.Windows.Forms.Label
        Me.lblDeviceID = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'mainMenu1
        '
        Me.mainMenu1.MenuItems.Add(Me.mnuItmClose)
        '
        'mnuItmClose
        '
        Me.mnuItmClose.Text = "Close"
        '
        'lblAboutHeader
        '
        Me.lblAboutHeader.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblAboutHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblAboutHeader.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.lblAboutHeader.ForeColor = System.Drawing.SystemColors.MenuText
        Me.lblAboutHeader.Location = New System.Drawing.Point(0, 0)
        Me.lblAboutHeader.Name = "lblAboutHeader"
        Me.lblAboutHeader.Size = New System.Drawing.Size(240, 20)
        Me.lblAboutHeader.Text = "About"
        Me.lblAboutHeader.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblProgramName
        '
        Me.lblProgramName.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        Me.lblProgramName.Location = New System.Drawing.Point(3, 40)
        Me.lblProgramName.Size = New System.Drawing.Size(234, 25)
        Me.lblProgramName.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblProgramName.Name = "lblProgramName"
        '
        'lblVersion
        '
        Me.lblVersion.Location = New System.Drawing.Point(3, 75)
        Me.lblVersion.Size = New System.Drawing.Size(234, 20)
        Me.lblVersion.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblVersion.Name = "lblVersion"
        '
        'lblDeviceID
        '
        Me.lblDeviceID.Location = New System.Drawing.Point(3, 105)
        Me.lblDeviceID.Size = New System.Drawing.Size(234, 40)
        Me.lblDeviceID.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblDeviceID.Name = "lblDeviceID"
        '
        'frmAboutScreen
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(240, 268)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblProgramName)
        Me.Controls.Add(Me.lblVersion)
        Me.Controls.Add(Me.lblDeviceID)
        Me.Controls.Add(Me.lblAboutHeader)
        Me.Menu = Me.mainMenu1
        Me.MinimizeBox = False
        Me.Name = "frmAboutScreen"
        Me.Text = "About"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblAboutHeader As System.Windows.Forms.Label
    Friend WithEvents lblProgramName As System.Windows.Forms.Label
    Friend WithEvents lblVersion As System.Windows.Forms.Label
    Friend WithEvents lblDeviceID As System.Windows.Forms.Label
    Friend WithEvents mnuItmClose As System.Windows.Forms.MenuItem
End Class
