<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOptionsScreen
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Private mainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents lblAboutHeader As System.Windows.Forms.Label
    Friend WithEvents pnlOptions As System.Windows.Forms.Panel
    Friend WithEvents ddLocation As System.Windows.Forms.ComboBox
    Friend WithEvents lblLocation As System.Windows.Forms.Label
    Friend WithEvents ddViolation As System.Windows.Forms.ComboBox
    Friend WithEvents lblViolation As System.Windows.Forms.Label
    Friend WithEvents ddStyle As System.Windows.Forms.ComboBox
    Friend WithEvents lblStyle As System.Windows.Forms.Label
    Friend WithEvents ddPlateState As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ddYear As System.Windows.Forms.ComboBox
    Friend WithEvents ddPlateType As System.Windows.Forms.ComboBox
    Friend WithEvents lblState As System.Windows.Forms.Label
    Friend WithEvents lblMessage As System.Windows.Forms.Label
    Friend WithEvents ddPrinter As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ddComment As System.Windows.Forms.ComboBox
    Friend WithEvents lblComment As System.Windows.Forms.Label
    Friend WithEvents mnuitmSave As System.Windows.Forms.MenuItem
    Friend WithEvents mnuItmOptions As System.Windows.Forms.MenuItem
    Friend WithEvents chkRunAppOnWakeUp As System.Windows.Forms.CheckBox
    Friend WithEvents mnuItmClear As System.Windows.Forms.MenuItem
    Friend WithEvents mnuItmClose As System.Windows.Forms.MenuItem
    Friend WithEvents ipKeyboard As Microsoft.WindowsCE.Forms.InputPanel
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.mainMenu1 = New System.Windows.Forms.MainMenu
        Me.mnuItmOptions = New System.Windows.Forms.MenuItem
        Me.mnuItmClear = New System.Windows.Forms.MenuItem
        Me.mnuItmClose = New System.Windows.Forms.MenuItem
        Me.mnuitmSave = New System.Windows.Forms.MenuItem
        Me.lblAboutHeader = New System.Windows.Forms.Label
        Me.pnlOptions = New System.Windows.Forms.Panel
        Me.chkRunAppOnWakeUp = New System.Windows.Forms.CheckBox
        Me.ddPrinter = New System.Windows.Forms.ComboBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.ddComment = New System.Windows.Forms.ComboBox
        Me.lblComment = New System.Windows.Forms.Label
        Me.ddLocation = New System.Windows.Forms.ComboBox
        Me.lblLocation = New System.Windows.Forms.Label
        Me.ddViolation = New System.Windows.Forms.ComboBox
        Me.lblViolation = New System.Windows.Forms.Label
        Me.ddStyle = New System.Windows.Forms.ComboBox
        Me.lblStyle = New System.Windows.Forms.Label
        Me.ddPlateState = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.ddYear = New System.Windows.Forms.ComboBox
        Me.ddPlateType = New System.Windows.Forms.ComboBox
        Me.lblState = New System.Windows.Forms.Label
        Me.lblMessage = New System.Windows.Forms.Label
        Me.ipKeyboard = New Microsoft.WindowsCE.Forms.InputPanel(Me.components)
        Me.pnlOptions.SuspendLayout()
        Me.SuspendLayout()
        '
        'mainMenu1
        '
        Me.mainMenu1.MenuItems.Add(Me.mnuItmOptions)
        Me.mainMenu1.MenuItems.Add(Me.mnuitmSave)
        '
        'mnuItmOptions
        '
        Me.mnuItmOptions.MenuItems.Add(Me.mnuItmClear)
        Me.mnuItmOptions.MenuItems.Add(Me.mnuItmClose)
        Me.mnuItmOptions.Text = "Options"
        '
        'mnuItmClear
        '
        Me.mnuItmClear.Text = "Clear All"
        '
        'mnuItmClose
        '
        Me.mnuItmClose.Text = "Close"
        '
        'mnuitmSave
        '
        Me.mnuitmSave.Text = "Save"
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
        Me.lblAboutHeader.Text = "System/Device Options"
        Me.lblAboutHeader.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'pnlOptions
        '
        Me.pnlOptions.AutoScroll = True
        Me.pnlOptions.Controls.Add(Me.chkRunAppOnWakeUp)
        Me.pnlOptions.Controls.Add(Me.ddPrinter)
        Me.pnlOptions.Controls.Add(Me.Label3)
        Me.pnlOptions.Controls.Add(Me.ddComment)
        Me.pnlOptions.Controls.Add(Me.lblComment)
        Me.pnlOptions.Controls.Add(Me.ddLocation)
        Me.pnlOptions.Controls.Add(Me.lblLocation)
        Me.pnlOptions.Controls.Add(Me.ddViolation)
        Me.pnlOptions.Controls.Add(Me.lblViolation)
        Me.pnlOptions.Controls.Add(Me.ddStyle)
        Me.pnlOptions.Controls.Add(Me.lblStyle)
        Me.pnlOptions.Controls.Add(Me.ddPlateState)
        Me.pnlOptions.Controls.Add(Me.Label2)
        Me.pnlOptions.Controls.Add(Me.ddYear)
        Me.pnlOptions.Controls.Add(Me.ddPlateType)
        Me.pnlOptions.Controls.Add(Me.lblState)
        Me.pnlOptions.Controls.Add(Me.lblMessage)
        Me.pnlOptions.Location = New System.Drawing.Point(0, 0)
        Me.pnlOptions.Name = "pnlOptions"
        Me.pnlOptions.Size = New System.Drawing.Size(240, 268)
        '
        'chkRunAppOnWakeUp
        '
        Me.chkRunAppOnWakeUp.Location = New System.Drawing.Point(68, 203)
        Me.chkRunAppOnWakeUp.Name = "chkRunAppOnWakeUp"
        Me.chkRunAppOnWakeUp.Size = New System.Drawing.Size(162, 20)
        Me.chkRunAppOnWakeUp.TabIndex = 126
        Me.chkRunAppOnWakeUp.Text = "Run on Device Wakeup"
        '
        'ddPrinter
        '
        Me.ddPrinter.Location = New System.Drawing.Point(68, 175)
        Me.ddPrinter.Name = "ddPrinter"
        Me.ddPrinter.Size = New System.Drawing.Size(169, 22)
        Me.ddPrinter.TabIndex = 117
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(3, 178)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(63, 20)
        Me.Label3.Text = "Printer: "
        '
        'ddComment
        '
        Me.ddComment.Location = New System.Drawing.Point(68, 150)
        Me.ddComment.Name = "ddComment"
        Me.ddComment.Size = New System.Drawing.Size(169, 22)
        Me.ddComment.TabIndex = 114
        '
        'lblComment
        '
        Me.lblComment.Location = New System.Drawing.Point(3, 150)
        Me.lblComment.Name = "lblComment"
        Me.lblComment.Size = New System.Drawing.Size(63, 20)
        Me.lblComment.Text = "Comment: "
        '
        'ddLocation
        '
        Me.ddLocation.Location = New System.Drawing.Point(68, 125)
        Me.ddLocation.Name = "ddLocation"
        Me.ddLocation.Size = New System.Drawing.Size(169, 22)
        Me.ddLocation.TabIndex = 103
        '
        'lblLocation
        '
        Me.lblLocation.Location = New System.Drawing.Point(3, 122)
        Me.lblLocation.Name = "lblLocation"
        Me.lblLocation.Size = New System.Drawing.Size(63, 20)
        Me.lblLocation.Text = "Location: "
        '
        'ddViolation
        '
        Me.ddViolation.Items.Add("HAN - Handicapped Violation")
        Me.ddViolation.Items.Add("EXP - Expired Parking Meter")
        Me.ddViolation.Items.Add("FIR - Fire Land")
        Me.ddViolation.Items.Add("NON - Non designated Area")
        Me.ddViolation.Items.Add("PER - Permit Parking Only")
        Me.ddViolation.Location = New System.Drawing.Point(68, 100)
        Me.ddViolation.Name = "ddViolation"
        Me.ddViolation.Size = New System.Drawing.Size(169, 22)
        Me.ddViolation.TabIndex = 102
        '
        'lblViolation
        '
        Me.lblViolation.Location = New System.Drawing.Point(3, 99)
        Me.lblViolation.Name = "lblViolation"
        Me.lblViolation.Size = New System.Drawing.Size(56, 20)
        Me.lblViolation.Text = "Violation: "
        '
        'ddStyle
        '
        Me.ddStyle.Location = New System.Drawing.Point(68, 75)
        Me.ddStyle.Name = "ddStyle"
        Me.ddStyle.Size = New System.Drawing.Size(169, 22)
        Me.ddStyle.TabIndex = 101
        '
        'lblStyle
        '
        Me.lblStyle.Location = New System.Drawing.Point(3, 76)
        Me.lblStyle.Name = "lblStyle"
        Me.lblStyle.Size = New System.Drawing.Size(45, 20)
        Me.lblStyle.Text = "Style: "
        '
        'ddPlateState
        '
        Me.ddPlateState.Items.Add("AG-Aguascalientes      ")
        Me.ddPlateState.Items.Add("AL-Alabama             ")
        Me.ddPlateState.Items.Add("AK-Alaska              ")
        Me.ddPlateState.Items.Add("AB-Alberta             ")
        Me.ddPlateState.Items.Add("AS-American Samoa      ")
        Me.ddPlateState.Items.Add("AZ-Arizona             ")
        Me.ddPlateState.Items.Add("AR-Arkansas            ")
        Me.ddPlateState.Items.Add("BC-Baja California     ")
        Me.ddPlateState.Items.Add("BS-Baja California Sur ")
        Me.ddPlateState.Items.Add("BC-British Columbia    ")
        Me.ddPlateState.Items.Add("CA-California          ")
        Me.ddPlateState.Items.Add("CM-Campeche            ")
        Me.ddPlateState.Items.Add("CN-Canada              ")
        Me.ddPlateState.Items.Add("CZ-Canal Zone          ")
        Me.ddPlateState.Items.Add("CS-Chiapas             ")
        Me.ddPlateState.Items.Add("CH-Chihuahua           ")
        Me.ddPlateState.Items.Add("CO-Coahuila            ")
        Me.ddPlateState.Items.Add("CL-Colima              ")
        Me.ddPlateState.Items.Add("CO-Colorado            ")
        Me.ddPlateState.Items.Add("CT-Connecticut         ")
        Me.ddPlateState.Items.Add("DE-Delaware            ")
        Me.ddPlateState.Items.Add("DC-District of Columbia")
        Me.ddPlateState.Items.Add("DF-Distrito Federal    ")
        Me.ddPlateState.Items.Add("DG-Durango             ")
        Me.ddPlateState.Items.Add("FL-Florida             ")
        Me.ddPlateState.Items.Add("GA-Georgia             ")
        Me.ddPlateState.Items.Add("GU-Guam                ")
        Me.ddPlateState.Items.Add("GT-Guanajuato          ")
        Me.ddPlateState.Items.Add("GR-Guerrero            ")
        Me.ddPlateState.Items.Add("HI-Hawaii              ")
        Me.ddPlateState.Items.Add("HG-Hidalgo             ")
        Me.ddPlateState.Items.Add("ID-Idaho               ")
        Me.ddPlateState.Items.Add("IL-Illinois            ")
        Me.ddPlateState.Items.Add("IN-Indiana             ")
        Me.ddPlateState.Items.Add("IA-Iowa                ")
        Me.ddPlateState.Items.Add("JA-Jalisco             ")
        Me.ddPlateState.Items.Add("KS-Kansas              ")
        Me.ddPlateState.Items.Add("KY-Kentucky            ")
        Me.ddPlateState.Items.Add("LA-Louisiana           ")
        Me.ddPlateState.Items.Add("ME-Maine               ")
        Me.ddPlateState.Items.Add("MB-Manitoba            ")
        Me.ddPlateState.Items.Add("MD-Maryland            ")
        Me.ddPlateState.Items.Add("MA-Massachusetts       ")
        Me.ddPlateState.Items.Add("MX-Mexico              ")
        Me.ddPlateState.Items.Add("MI-Michigan            ")
        Me.ddPlateState.Items.Add("MC-Michoacán           ")
        Me.ddPlateState.Items.Add("MN-Minnesota           ")
        Me.ddPlateState.Items.Add("MS-Mississippi         ")
        Me.ddPlateState.Items.Add("MO-Missouri            ")
        Me.ddPlateState.Items.Add("MT-Montana             ")
        Me.ddPlateState.Items.Add("MR-Morelos             ")
        Me.ddPlateState.Items.Add("NA-Nayarit             ")
        Me.ddPlateState.Items.Add("NE-Nebraska            ")
        Me.ddPlateState.Items.Add("NV-Nevada              ")
        Me.ddPlateState.Items.Add("NK-New Brunswick       ")
        Me.ddPlateState.Items.Add("NH-New Hampshire       ")
        Me.ddPlateState.Items.Add("NJ-New Jersey          ")
        Me.ddPlateState.Items.Add("NM-New Mexico          ")
        Me.ddPlateState.Items.Add("NY-New York            ")
        Me.ddPlateState.Items.Add("NF-Newfoundland        ")
        Me.ddPlateState.Items.Add("NO-None                ")
        Me.ddPlateState.Items.Add("NC-North Carolina      ")
        Me.ddPlateState.Items.Add("ND-North Dakota        ")
        Me.ddPlateState.Items.Add("NT-Northwest Territory ")
        Me.ddPlateState.Items.Add("NS-Nova Scotia         ")
        Me.ddPlateState.Items.Add("NL-Nuevo León          ")
        Me.ddPlateState.Items.Add("OA-Oaxaca              ")
        Me.ddPlateState.Items.Add("OH-Ohio                ")
        Me.ddPlateState.Items.Add("OK-Oklahoma            ")
        Me.ddPlateState.Items.Add("ON-Ontario             ")
        Me.ddPlateState.Items.Add("OR-Oregon              ")
        Me.ddPlateState.Items.Add("PA-Pennsylvania        ")
        Me.ddPlateState.Items.Add("PE-Prince Edward Island")
        Me.ddPlateState.Items.Add("PU-Puebla              ")
        Me.ddPlateState.Items.Add("PR-Puerto Rico         ")
        Me.ddPlateState.Items.Add("PQ-Quebec              ")
        Me.ddPlateState.Items.Add("QT-Querétaro           ")
        Me.ddPlateState.Items.Add("QR-Quintana Roo        ")
        Me.ddPlateState.Items.Add("RI-Rhode Island        ")
        Me.ddPlateState.Items.Add("SL-San Luis Potosív    ")
        Me.ddPlateState.Items.Add("SN-Saskatchewan        ")
        Me.ddPlateState.Items.Add("SI-Sinaloa             ")
        Me.ddPlateState.Items.Add("SO-Sonora              ")
        Me.ddPlateState.Items.Add("SC-South Carolina      ")
        Me.ddPlateState.Items.Add("SD-South Dakota        ")
        Me.ddPlateState.Items.Add("TB-Tabasco             ")
        Me.ddPlateState.Items.Add("TM-Tamaulipas          ")
        Me.ddPlateState.Items.Add("TN-Tennessee           ")
        Me.ddPlateState.Items.Add("TX-Texas               ")
        Me.ddPlateState.Items.Add("TL-Tlaxcala            ")
        Me.ddPlateState.Items.Add("US-US Government       ")
        Me.ddPlateState.Items.Add("XX-Unknown             ")
        Me.ddPlateState.Items.Add("UT-Utah                ")
        Me.ddPlateState.Items.Add("VE-Veracruz            ")
        Me.ddPlateState.Items.Add("VT-Vermont             ")
        Me.ddPlateState.Items.Add("VI-Virgin Islands      ")
        Me.ddPlateState.Items.Add("VA-Virginia            ")
        Me.ddPlateState.Items.Add("WA-Washington          ")
        Me.ddPlateState.Items.Add("WV-West Virginia       ")
        Me.ddPlateState.Items.Add("WI-Wisconsin           ")
        Me.ddPlateState.Items.Add("WY-Wyoming             ")
        Me.ddPlateState.Items.Add("YU-Yucatán             ")
        Me.ddPlateState.Items.Add("YT-Yukon Territory     ")
        Me.ddPlateState.Items.Add("ZA-Zacatecas           ")
        Me.ddPlateState.Location = New System.Drawing.Point(68, 25)
        Me.ddPlateState.Name = "ddPlateState"
        Me.ddPlateState.Size = New System.Drawing.Size(169, 22)
        Me.ddPlateState.TabIndex = 98
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(3, 26)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(46, 20)
        Me.Label2.Text = "State: "
        '
        'ddYear
        '
        Me.ddYear.Items.Add("10-2010")
        Me.ddYear.Items.Add("11-2011")
        Me.ddYear.Items.Add("12-2012")
        Me.ddYear.Items.Add("13-2013")
        Me.ddYear.Items.Add("14-2014")
        Me.ddYear.Items.Add("15-2015")
        Me.ddYear.Location = New System.Drawing.Point(171, 50)
        Me.ddYear.Name = "ddYear"
        Me.ddYear.Size = New System.Drawing.Size(66, 22)
        Me.ddYear.TabIndex = 97
        '
        'ddPlateType
        '
        Me.ddPlateType.Location = New System.Drawing.Point(68, 50)
        Me.ddPlateType.Name = "ddPlateType"
        Me.ddPlateType.Size = New System.Drawing.Size(97, 22)
        Me.ddPlateType.TabIndex = 96
        '
        'lblState
        '
        Me.lblState.Location = New System.Drawing.Point(3, 51)
        Me.lblState.Name = "lblState"
        Me.lblState.Size = New System.Drawing.Size(63, 19)
        Me.lblState.Text = "Type/Exp.: "
        '
        'lblMessage
        '
        Me.lblMessage.Location = New System.Drawing.Point(3, 3)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(210, 19)
        Me.lblMessage.Text = "Choose Options And Click Save."
        '
        'frmOptionsScreen
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(240, 268)
        Me.ControlBox = False
        Me.Controls.Add(Me.pnlOptions)
        Me.Controls.Add(Me.lblAboutHeader)
        Me.Menu = Me.mainMenu1
        Me.MinimizeBox = False
        Me.Name = "frmOptionsScreen"
        Me.Text = "User Preference"
        Me.pnlOptions.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
