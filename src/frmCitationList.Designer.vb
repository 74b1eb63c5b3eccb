<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCitationList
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
    Private mnuItmOptions As System.Windows.Forms.MainMenu

    'NOTE: The following procedure is required by the Windows Form Designer
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.mnuItmOptions = New System.Windows.Forms.MainMenu
        Me.mnuItmParent = New System.Windows.Forms.MenuItem
        Me.mnuItmEdit = New System.Windows.Forms.MenuItem
        Me.mnuItmDelete = New System.Windows.Forms.MenuItem
        Me.mnuItmPrint = New System.Windows.Forms.MenuItem
        Me.mnuItmNew = New System.Windows.Forms.MenuItem
        Me.mnuItmClose = New System.Windows.Forms.MenuItem
        Me.lstCitations = New System.Windows.Forms.ListBox
        Me.pnlReview = New System.Windows.Forms.Panel
        Me.lblMessage = New System.Windows.Forms.Label
        Me.lblCitationListHeader = New System.Windows.Forms.Label
        Me.ipKeyboard = New Microsoft.WindowsCE.Forms.InputPanel(Me.components)
        Me.pnlReview.SuspendLayout()
        Me.SuspendLayout()
        '
        'mnuItmOptions
        '
        Me.mnuItmOptions.MenuItems.Add(Me.mnuItmParent)
        Me.mnuItmOptions.MenuItems.Add(Me.mnuItmClose)
        '
        'mnuItmParent
        '
        Me.mnuItmParent.MenuItems.Add(Me.mnuItmEdit)
        Me.mnuItmParent.MenuItems.Add(Me.mnuItmDelete)
        Me.mnuItmParent.MenuItems.Add(Me.mnuItmPrint)
        Me.mnuItmParent.MenuItems.Add(Me.mnuItmNew)
        Me.mnuItmParent.Text = "List Options"
        '
        'mnuItmEdit
        '
        Me.mnuItmEdit.Text = "Edit"
        '
        'mnuItmDelete
        '
        Me.mnuItmDelete.Text = "Void"
        '
        'mnuItmPrint
        '
        Me.mnuItmPrint.Text = "Print"
        '
        'mnuItmNew
        '
        Me.mnuItmNew.Text = "New Citation"
        '
        'mnuItmClose
        '
        Me.mnuItmClose.Text = "Close"
        '
        'lstCitations
        '
        Me.lstCitations.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lstCitations.Location = New System.Drawing.Point(0, 42)
        Me.lstCitations.Name = "lstCitations"
        Me.lstCitations.Size = New System.Drawing.Size(240, 226)
        Me.lstCitations.TabIndex = 2
        '
        'pnlReview
        '
        Me.pnlReview.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.pnlReview.Controls.Add(Me.lblMessage)
        Me.pnlReview.Controls.Add(Me.lstCitations)
        Me.pnlReview.Controls.Add(Me.lblCitationListHeader)
        Me.pnlReview.Location = New System.Drawing.Point(0, 0)
        Me.pnlReview.Name = "pnlReview"
        Me.pnlReview.Size = New System.Drawing.Size(240, 268)
        '
        'lblMessage
        '
        Me.lblMessage.Location = New System.Drawing.Point(3, 20)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(234, 19)
        Me.lblMessage.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblCitationListHeader
        '
        Me.lblCitationListHeader.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblCitationListHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblCitationListHeader.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.lblCitationListHeader.ForeColor = System.Drawing.SystemColors.MenuText
        Me.lblCitationListHeader.Location = New System.Drawing.Point(0, 0)
        Me.lblCitationListHeader.Name = "lblCitationListHeader"
        Me.lblCitationListHeader.Size = New System.Drawing.Size(240, 20)
        Me.lblCitationListHeader.Text = "Citations"
        Me.lblCitationListHeader.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'frmCitationList
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(240, 268)
        Me.ControlBox = False
        Me.Controls.Add(Me.pnlReview)
        Me.Menu = Me.mnuItmOptions
        Me.MinimizeBox = False
        Me.Name = "frmCitationList"
        Me.Text = "Citations List"
        Me.pnlReview.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lstCitations As System.Windows.Forms.ListBox
    Friend WithEvents pnlReview As System.Windows.Forms.Panel
    Friend WithEvents lblCitationListHeader As System.Windows.Forms.Label
    Friend WithEvents lblMessage As System.Windows.Forms.Label
    Friend WithEvents mnuItmParent As System.Windows.Forms.MenuItem
    Friend WithEvents mnuItmEdit As System.Windows.Forms.MenuItem
    Friend WithEvents mnuItmDelete As System.Windows.Forms.MenuItem
    Friend WithEvents mnuItmPrint As System.Windows.Forms.MenuItem
    Friend WithEvents mnuItmClose As System.Windows.Forms.MenuItem
    Friend WithEvents mnuItmNew As System.Windows.Forms.MenuItem
    Friend WithEvents ipKeyboard As Microsoft.WindowsCE.Forms.InputPanel
End Class
