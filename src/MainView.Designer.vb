<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MainView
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
        Me.mnuItmExit = New System.Windows.Forms.MenuItem
        Me.mnuItmLogOut = New System.Windows.Forms.MenuItem
        Me.lblMainViewHeader = New System.Windows.Forms.Label
        Me.btnNewCitation = New System.Windows.Forms.Button
        Me.btnCitationList = New System.Windows.Forms.Button
        Me.btnSync = New System.Windows.Forms.Button
        Me.btnOptions = New System.Windows.Forms.Button
        Me.btnAbout = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'mainMenu1
        '
        Me.mainMenu1.MenuItems.Add(Me.mnuItmExit)
        Me.mainMenu1.MenuItems.Add(Me.mnuItmLogOut)
        '
        'mnuItmExit
        '
        Me.mnuItmExit.Text = "Exit"
        '
        'mnuItmLogOut
        '
        Me.mnuItmLogOut.Text = "Log Out"
        '
        'lblMainViewHeader
        '
        Me.lblMainViewHeader.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblMainViewHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblMainViewHeader.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.lblMainViewHeader.ForeColor = System.Drawing.SystemColors.MenuText
        Me.lblMainViewHeader.Location = New System.Drawing.Point(0, 0)
        Me.lblMainViewHeader.Name = "lblMainViewHeader"
        Me.lblMainViewHeader.Size = New System.Drawing.Size(240, 20)
        Me.lblMainViewHeader.Text = "Main Menu"
        Me.lblMainViewHeader.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'btnNewCitation
        '
        Me.btnNewCitation.Location = New System.Drawing.Point(20, 30)
        Me.btnNewCitation.Name = "btnNewCitation"
        Me.btnNewCitation.Size = New System.Drawing.Size(200, 28)
        Me.btnNewCitation.TabIndex = 1
        Me.btnNewCitation.Text = "New Citation"
        '
        'btnCitationList
        '
        Me.btnCitationList.Location = New System.Drawing.Point(20, 66)
        Me.btnCitationList.Name = "btnCitationList"
        Me.btnCitationList.Size = New System.Drawing.Size(200, 28)
        Me.btnCitationList.TabIndex = 2
        Me.btnCitationList.Text = "Citation List"
        '
        'btnSync
        '
        Me.btnSync.Location = New System.Drawing.Point(20, 102)
        Me.btnSync.Name = "btnSync"
        Me.btnSync.Size = New System.Drawing.Size(200, 28)
        Me.btnSync.TabIndex = 3
        Me.btnSync.Text = "Sync"
        '
        'btnOptions
        '
        Me.btnOptions.Location = New System.Drawing.Point(20, 138)
        Me.btnOptions.Name = "btnOptions"
        Me.btnOptions.Size = New System.Drawing.Size(200, 28)
        Me.btnOptions.TabIndex = 4
        Me.btnOptions.Text = "Options"
        '
        'btnAbout
        '
        Me.btnAbout.Location = New System.Drawing.Point(20, 174)
        Me.btnAbout.Name = "btnAbout"
        Me.btnAbout.Size = New System.Drawing.Size(200, 28)
        Me.btnAbout.TabIndex = 5
        Me.btnAbout.Text = "About"
        '
        'MainView
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(240, 268)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnAbout)
        Me.Controls.Add(Me.btnOptions)
        Me.Controls.Add(Me.btnSync)
        Me.Controls.Add(Me.btnCitationList)
        Me.Controls.Add(Me.btnNewCitation)
        Me.Controls.Add(Me.lblMainViewHeader)
        Me.Menu = Me.mainMenu1
        Me.MinimizeBox = False
        Me.Name = "MainView"
        Me.Text = "Main Menu"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblMainViewHeader As System.Windows.Forms.Label
    Friend WithEvents btnNewCitation As System.Windows.Forms.Button
    Friend WithEvents btnCitationList As System.Windows.Forms.Button
    Friend WithEvents btnSync As System.Windows.Forms.Button
    Friend WithEvents btnOptions As System.Windows.Forms.Button
    Friend WithEvents btnAbout As System.Windows.Forms.Button
    Friend WithEvents mnuItmExit As System.Windows.Forms.MenuItem
    Friend WithEvents mnuItmLogOut As System.Windows.Forms.MenuItem
End Class
