<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Login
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
        Me.mnuItmLogin = New System.Windows.Forms.MenuItem
        Me.lblLoginHeader = New System.Windows.Forms.Label
        Me.lblUser = New System.Windows.Forms.Label
        Me.ddUser = New System.Windows.Forms.ComboBox
        Me.lblPassword = New System.Windows.Forms.Label
        Me.txtPassword = New System.Windows.Forms.TextBox
        Me.lblMessage = New System.Windows.Forms.Label
        Me.ipKeyboard = New Microsoft.WindowsCE.Forms.InputPanel(Me.components)
        Me.SuspendLayout()
        '
        'mainMenu1
        '
        Me.mainMenu1.MenuItems.Add(Me.mnuItmExit)
        Me.mainMenu1.MenuItems.Add(Me.mnuItmLogin)
        '
        'mnuItmExit
        '
        Me.mnuItmExit.Text = "Exit"
        '
        'mnuItmLogin
        '
        Me.mnuItmLogin.Text = "Login"
        '
        'lblLoginHeader
        '
        Me.lblLoginHeader.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblLoginHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblLoginHeader.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.lblLoginHeader.ForeColor = System.Drawing.SystemColors.MenuText
        Me.lblLoginHeader.Location = New System.Drawing.Point(0, 0)
        Me.lblLoginHeader.Name = "lblLoginHeader"
        Me.lblLoginHeader.Size = New System.Drawing.Size(240, 20)
        Me.lblLoginHeader.Text = "Login"
        Me.lblLoginHeader.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblUser
        '
        Me.lblUser.Location = New System.Drawing.Point(3, 52)
        Me.lblUser.Name = "lblUser"
        Me.lblUser.Size = New System.Drawing.Size(63, 20)
        Me.lblUser.Text = "User: "
        '
        'ddUser
        '
        Me.ddUser.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ddUser.Location = New System.Drawing.Point(68, 50)
        Me.ddUser.Name = "ddUser"
        Me.ddUser.Size = New System.Drawing.Size(169, 22)
        Me.ddUser.TabIndex = 1
        '
        'lblPassword
        '
        Me.lblPassword.Location = New System.Drawing.Point(3, 82)
        Me.lblPassword.Name = "lblPassword"
        Me.lblPassword.Size = New System.Drawing.Size(63, 20)
        Me.lblPassword.Text = "Password: "
        '
        'txtPassword
        '
        Me.txtPassword.Location = New System.Drawing.Point(68, 80)
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPassword.Size = New System.Drawing.Size(169, 21)
        Me.txtPassword.TabIndex = 2
        '
        'lblMessage
        '
        Me.lblMessage.Location = New System.Drawing.Point(3, 115)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(234, 60)
        Me.lblMessage.Text = "Choose your user, enter your password and click Login."
        Me.lblMessage.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Login
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(240, 268)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblMessage)
        Me.Controls.Add(Me.txtPassword)
        Me.Controls.Add(Me.lblPassword)
        Me.Controls.Add(Me.ddUser)
        Me.Controls.Add(Me.lblUser)
        Me.Controls.Add(Me.lblLoginHeader)
        Me.Menu = Me.mainMenu1
        Me.MinimizeBox = False
        Me.Name = "Login"
        Me.Text = "Login"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblLoginHeader As System.Windows.Forms.Label
    Friend WithEvents lblUser As System.Windows.Forms.Label
    Friend WithEvents ddUser As System.Windows.Forms.ComboBox
    Friend WithEvents lblPassword As System.Windows.Forms.Label
    Friend WithEvents txtPassword As System.Windows.Forms.TextBox
    Friend WithEvents lblMessage As System.Windows.Forms.Label
    Friend WithEvents mnuItmExit As System.Windows.Forms.MenuItem
    Friend WithEvents mnuItmLogin As System.Windows.Forms.MenuItem
    Friend WithEvents ipKeyboard As Microsoft.WindowsCE.Forms.InputPanel
End Class
