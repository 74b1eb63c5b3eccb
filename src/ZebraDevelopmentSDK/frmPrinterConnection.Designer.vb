Imports System.Drawing
Imports System.ComponentModel
Imports System.Windows.Forms
Imports DalveVia.ZebraDevelopmentSDK

Namespace ZebraDevelopmentSDK

	Partial Class frmPrinterConnection
		''' <summary> 
		''' Clean up any resources being used.
		'''  </summary>
		Protected Overrides Sub Dispose(ByVal disposing As Boolean)
			If disposing AndAlso components IsNot Nothing Then
				components.Dispose()
			End If
			MyBase.Dispose(disposing)
		End Sub
		Private components As System.ComponentModel.IContainer = Nothing
		#Region "Windows Form Designer generated code"
		''' <summary>
		''' Required method for Designer support - do not modify
		'''  the contents of this method with the code editor.
		''' </summary>
		Private Sub InitializeComponent()
			Me.components = New System.ComponentModel.Container()
			Me.mainMenu1 = New System.Windows.Forms.MainMenu()
			Me.connectButton = New System.Windows.Forms.MenuItem()
			Me.mnuItmOptions = New System.Windows.Forms.MenuItem()
			Me.mnuItmGoToMain = New System.Windows.Forms.MenuItem()
			Me.mnuItmStartOver = New System.Windows.Forms.MenuItem()
			Me.mnuItmPrevious = New System.Windows.Forms.MenuItem()
			Me.mnuItmLogOut = New System.Windows.Forms.MenuItem()
			Me.lblErrorMsg = New System.Windows.Forms.Label()
			Me.onScreenKeypad = New Microsoft.WindowsCE.Forms.InputPanel(Me.components)
			Me.connectionPanel = New DalveVia.ZebraDevelopmentSDK.ConnectionPanel()
			Me.SuspendLayout()
			' 
			' mainMenu1
			' 
			Me.mainMenu1.MenuItems.Add(Me.connectButton)
			Me.mainMenu1.MenuItems.Add(Me.mnuItmOptions)
			' 
			' connectButton
			' 
			Me.connectButton.Text = "Reprint Citation"
			AddHandler Me.connectButton.Click, New System.EventHandler(AddressOf Me.ReprintCitation_Click)
			' 
			' mnuItmOptions
			' 
			Me.mnuItmOptions.MenuItems.Add(Me.mnuItmGoToMain)
			Me.mnuItmOptions.MenuItems.Add(Me.mnuItmStartOver)
			Me.mnuItmOptions.MenuItems.Add(Me.mnuItmPrevious)
			Me.mnuItmOptions.MenuItems.Add(Me.mnuItmLogOut)
			Me.mnuItmOptions.Text = "Menu Options"
			' 
			' mnuItmGoToMain
			' 
			Me.mnuItmGoToMain.Text = "Go To Main"
			' 
			' mnuItmStartOver
			' 
			Me.mnuItmStartOver.Text = "Start Over"
			' 
			' mnuItmPrevious
			' 
			Me.mnuItmPrevious.Text = "Prev Screen"
			' 
			' mnuItmLogOut
			' 
			Me.mnuItmLogOut.Text = "LogOut"
			' 
			' lblErrorMsg
			' 
			Me.lblErrorMsg.ForeColor = System.Drawing.Color.Red
			Me.lblErrorMsg.Location = New System.Drawing.Point(3, 140)
			Me.lblErrorMsg.Name = "lblErrorMsg"
			Me.lblErrorMsg.Size = New System.Drawing.Size(225, 36)
			Me.lblErrorMsg.TextAlign = System.Drawing.ContentAlignment.TopRight
			' 
			' connectionPanel
			' 
			Me.connectionPanel.BackColor = System.Drawing.Color.White
			Me.connectionPanel.BluetoothMacAddress = ""
			Me.connectionPanel.ConnectionType = "IP/DNS"
			Me.connectionPanel.Dock = System.Windows.Forms.DockStyle.Fill
			Me.connectionPanel.IPAddress = ""
			Me.connectionPanel.Location = New System.Drawing.Point(0, 0)
			Me.connectionPanel.Name = "connectionPanel"
			Me.connectionPanel.PortNum = 6101
			Me.connectionPanel.SerialBaudRate = 9600
			Me.connectionPanel.SerialComPortName = "COM1"
			Me.connectionPanel.SerialDataBits = 8
			Me.connectionPanel.SerialHandshake = System.IO.Ports.Handshake.None
			Me.connectionPanel.SerialParity = System.IO.Ports.Parity.None
			Me.connectionPanel.SerialStopBits = System.IO.Ports.StopBits.One
			Me.connectionPanel.Size = New System.Drawing.Size(240, 268)
			Me.connectionPanel.TabIndex = 0
			' 
			' frmPrinterConnection
			' 
			Me.AutoScaleDimensions = New System.Drawing.SizeF(96F, 96F)
			Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
			Me.AutoScroll = True
			Me.BackColor = System.Drawing.Color.White
			Me.ClientSize = New System.Drawing.Size(240, 268)
			Me.Controls.Add(Me.connectionPanel)
			Me.Menu = Me.mainMenu1
			Me.Name = "frmPrinterConnection"
			Me.Text = "Print Citation"
			Me.ControlBox = False
			Me.ResumeLayout(False)

		End Sub
		#End Region

		Friend WithEvents mnuItmOptions As System.Windows.Forms.MenuItem
		Friend WithEvents mnuItmGoToMain As System.Windows.Forms.MenuItem
		Friend WithEvents mnuItmStartOver As System.Windows.Forms.MenuItem
		Friend WithEvents mnuItmPrevious As System.Windows.Forms.MenuItem
		Friend WithEvents mnuItmLogOut As System.Windows.Forms.MenuItem
		Private mainMenu1 As MainMenu
		Private connectButton As MenuItem
		Private onScreenKeypad As Microsoft.WindowsCE.Forms.InputPanel
		Private connectionPanel As ConnectionPanel
		Friend WithEvents lblErrorMsg As System.Windows.Forms.Label
	End Class
End Namespace
