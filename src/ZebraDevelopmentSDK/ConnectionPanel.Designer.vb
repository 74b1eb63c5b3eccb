Namespace ZebraDevelopmentSDK
    <Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
    Partial Class ConnectionPanel
        Inherits System.Windows.Forms.UserControl

        'Required by the Windows Form Designer
        Private components As System.ComponentModel.IContainer

        'NOTE: The following procedure is required by the Windows Form Designer
        'Do not modify it using the code editor.
        <System.Diagnostics.DebuggerStepThrough()> _
        Private Sub InitializeComponent()
            Me.lblPrintHeader = New System.Windows.Forms.Label
            Me.lblPrinter = New System.Windows.Forms.Label
            Me.ddPrinter = New System.Windows.Forms.ComboBox
            Me.lblStatus = New System.Windows.Forms.Label
            Me.SuspendLayout()
            '
            'lblPrintHeader
            '
            Me.lblPrintHeader.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer))
            Me.lblPrintHeader.Dock = System.Windows.Forms.DockStyle.Top
            Me.lblPrintHeader.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
            Me.lblPrintHeader.ForeColor = System.Drawing.SystemColors.MenuText
            Me.lblPrintHeader.Location = New System.Drawing.Point(0, 0)
            Me.lblPrintHeader.Name = "lblPrintHeader"
            Me.lblPrintHeader.Size = New System.Drawing.Size(240, 20)
            Me.lblPrintHeader.Text = "Print Citation"
            Me.lblPrintHeader.TextAlign = System.Drawing.ContentAlignment.TopCenter
            '
            'lblPrinter
            '
            Me.lblPrinter.Location = New System.Drawing.Point(3, 33)
            Me.lblPrinter.Name = "lblPrinter"
            Me.lblPrinter.Size = New System.Drawing.Size(63, 20)
            Me.lblPrinter.Text = "Printer: "
            '
            'ddPrinter
            '
            Me.ddPrinter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
            Me.ddPrinter.Location = New System.Drawing.Point(68, 30)
            Me.ddPrinter.Name = "ddPrinter"
            Me.ddPrinter.Size = New System.Drawing.Size(169, 22)
            Me.ddPrinter.TabIndex = 1
            '
            'lblStatus
            '
            Me.lblStatus.Location = New System.Drawing.Point(3, 62)
            Me.lblStatus.Name = "lblStatus"
            Me.lblStatus.Size = New System.Drawing.Size(234, 70)
            Me.lblStatus.TextAlign = System.Drawing.ContentAlignment.TopCenter
            '
            'ConnectionPanel
            '
            Me.Controls.Add(Me.lblStatus)
            Me.Controls.Add(Me.ddPrinter)
            Me.Controls.Add(Me.lblPrinter)
            Me.Controls.Add(Me.lblPrintHeader)
            Me.Name = "ConnectionPanel"
            Me.Size = New System.Drawing.Size(240, 268)
            Me.ResumeLayout(False)

        End Sub
        Friend WithEvents lblPrintHeader As System.Windows.Forms.Label
        Friend WithEvents lblPrinter As System.Windows.Forms.Label
        Friend WithEvents ddPrinter As System.Windows.Forms.ComboBox
        Friend WithEvents lblStatus As System.Windows.Forms.Label
    End Class
End Namespace
