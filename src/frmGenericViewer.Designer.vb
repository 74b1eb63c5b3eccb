<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGenericViewer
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
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.mainMenu1 = New System.Windows.Forms.MainMenu
        Me.btnStartOver = New System.Windows.Forms.Button
        Me.btnBack = New System.Windows.Forms.Button
        Me.btnContinue = New System.Windows.Forms.Button
        Me.lstBoxReview = New System.Windows.Forms.ListBox
        Me.lblReviewHeader = New System.Windows.Forms.Label
        Me.ipKeyboard = New Microsoft.WindowsCE.Forms.InputPanel(Me.components)
        Me.SuspendLayout()
        '
        'btnStartOver
        '
        Me.btnStartOver.Location = New System.Drawing.Point(3, 243)
        Me.btnStartOver.Name = "btnStartOver"
        Me.btnStartOver.Size = New System.Drawing.Size(77, 20)
        Me.btnStartOver.TabIndex = 10
        Me.btnStartOver.Text = "Start Over"
        '
        'btnBack
        '
        Me.btnBack.Location = New System.Drawing.Point(82, 243)
        Me.btnBack.Name = "btnBack"
        Me.btnBack.Size = New System.Drawing.Size(77, 20)
        Me.btnBack.TabIndex = 9
        Me.btnBack.Text = "<< Back"
        '
        'btnContinue
        '
        Me.btnContinue.Location = New System.Drawing.Point(160, 243)
        Me.btnContinue.Name = "btnContinue"
        Me.btnContinue.Size = New System.Drawing.Size(77, 20)
        Me.btnContinue.TabIndex = 8
        Me.btnContinue.Text = "Cont >>"
        '
        'lstBoxReview
        '
        Me.lstBoxReview.Dock = System.Windows.Forms.DockStyle.Top
        Me.lstBoxReview.Location = New System.Drawing.Point(0, 20)
        Me.lstBoxReview.Name = "lstBoxReview"
        Me.lstBoxReview.Size = New System.Drawing.Size(240, 212)
        Me.lstBoxReview.TabIndex = 7
        '
        'lblReviewHeader
        '
        Me.lblReviewHeader.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblReviewHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblReviewHeader.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.lblReviewHeader.ForeColor = System.Drawing.SystemColors.MenuText
        Me.lblReviewHeader.Location = New System.Drawing.Point(0, 0)
        Me.lblReviewHeader.Name = "lblReviewHeader"
        Me.lblReviewHeader.Size = New System.Drawing.Size(240, 20)
        Me.lblReviewHeader.Text = "Details"
        Me.lblReviewHeader.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'frmGenericViewer
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(240, 268)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnStartOver)
        Me.Controls.Add(Me.btnBack)
        Me.Controls.Add(Me.btnContinue)
        Me.Controls.Add(Me.lstBoxReview)
        Me.Controls.Add(Me.lblReviewHeader)
        Me.Menu = Me.mainMenu1
        Me.MinimizeBox = False
        Me.Name = "frmGenericViewer"
        Me.Text = "View Details"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnStartOver As System.Windows.Forms.Button
    Friend WithEvents btnBack As System.Windows.Forms.Button
    Friend WithEvents btnContinue As System.Windows.Forms.Button
    Friend WithEvents lstBoxReview As System.Windows.Forms.ListBox
    Friend WithEvents lblReviewHeader As System.Windows.Forms.Label
    Friend WithEvents ipKeyboard As Microsoft.WindowsCE.Forms.InputPanel
End Class
