<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Report
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
	Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtSubject As System.Windows.Forms.TextBox
	Friend WithEvents txtEmail As System.Windows.Forms.TextBox
	Friend WithEvents Reporttext As System.Windows.Forms.TextBox
    Friend WithEvents pnlHeader As System.Windows.Forms.Panel
    Friend WithEvents lblTo As System.Windows.Forms.Label
    Friend WithEvents lblSubjectLabel As System.Windows.Forms.Label
    Friend WithEvents lblCCLabel As System.Windows.Forms.Label
    Friend WithEvents lblToLabel As System.Windows.Forms.Label
    Friend WithEvents lblFromLabel As System.Windows.Forms.Label
    Friend WithEvents txtCC As System.Windows.Forms.TextBox
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents cmImportance As System.Windows.Forms.ContextMenu
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents pnlSubject As System.Windows.Forms.Panel
    Friend WithEvents pnlFrom As System.Windows.Forms.Panel
    Friend WithEvents pnlTO As System.Windows.Forms.Panel
    Friend WithEvents tbMain As System.Windows.Forms.ToolStrip
    Friend WithEvents btnSend As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnCancel As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnImportance As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnScreenShot As System.Windows.Forms.ToolStripButton
    Friend WithEvents LowToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NormalToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HighToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EmergencyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents lblDate As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lblStatus As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents pnlCC As System.Windows.Forms.Panel

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Report))
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtSubject = New System.Windows.Forms.TextBox
        Me.txtEmail = New System.Windows.Forms.TextBox
        Me.Reporttext = New System.Windows.Forms.TextBox
        Me.pnlHeader = New System.Windows.Forms.Panel
        Me.pnlSubject = New System.Windows.Forms.Panel
        Me.lblSubjectLabel = New System.Windows.Forms.Label
        Me.pnlCC = New System.Windows.Forms.Panel
        Me.txtCC = New System.Windows.Forms.TextBox
        Me.lblCCLabel = New System.Windows.Forms.Label
        Me.pnlTO = New System.Windows.Forms.Panel
        Me.lblTo = New System.Windows.Forms.Label
        Me.lblToLabel = New System.Windows.Forms.Label
        Me.pnlFrom = New System.Windows.Forms.Panel
        Me.lblFromLabel = New System.Windows.Forms.Label
        Me.cmImportance = New System.Windows.Forms.ContextMenu
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.MenuItem3 = New System.Windows.Forms.MenuItem
        Me.MenuItem4 = New System.Windows.Forms.MenuItem
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.tbMain = New System.Windows.Forms.ToolStrip
        Me.btnSend = New System.Windows.Forms.ToolStripButton
        Me.btnCancel = New System.Windows.Forms.ToolStripButton
        Me.btnImportance = New System.Windows.Forms.ToolStripDropDownButton
        Me.LowToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.NormalToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.HighToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.EmergencyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.btnScreenShot = New System.Windows.Forms.ToolStripButton
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.lblStatus = New System.Windows.Forms.ToolStripStatusLabel
        Me.lblDate = New System.Windows.Forms.ToolStripStatusLabel
        Me.pnlHeader.SuspendLayout()
        Me.pnlSubject.SuspendLayout()
        Me.pnlCC.SuspendLayout()
        Me.pnlTO.SuspendLayout()
        Me.pnlFrom.SuspendLayout()
        Me.tbMain.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(29, 546)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(493, 44)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "Please provide as much detail as possible. All responses will be sent to the emai" & _
            "l address above and a technician will be alterted."
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtSubject
        '
        Me.txtSubject.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtSubject.Location = New System.Drawing.Point(82, 2)
        Me.txtSubject.Name = "txtSubject"
        Me.txtSubject.Size = New System.Drawing.Size(330, 20)
        Me.txtSubject.TabIndex = 0
        '
        'txtEmail
        '
        Me.txtEmail.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtEmail.Location = New System.Drawing.Point(82, 2)
        Me.txtEmail.Name = "txtEmail"
        Me.txtEmail.Size = New System.Drawing.Size(330, 20)
        Me.txtEmail.TabIndex = 0
        '
        'Reporttext
        '
        Me.Reporttext.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Reporttext.Location = New System.Drawing.Point(0, 135)
        Me.Reporttext.Multiline = True
        Me.Reporttext.Name = "Reporttext"
        Me.Reporttext.Size = New System.Drawing.Size(424, 171)
        Me.Reporttext.TabIndex = 2
        '
        'pnlHeader
        '
        Me.pnlHeader.Controls.Add(Me.pnlSubject)
        Me.pnlHeader.Controls.Add(Me.pnlCC)
        Me.pnlHeader.Controls.Add(Me.pnlTO)
        Me.pnlHeader.Controls.Add(Me.pnlFrom)
        Me.pnlHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHeader.Location = New System.Drawing.Point(0, 25)
        Me.pnlHeader.Name = "pnlHeader"
        Me.pnlHeader.Padding = New System.Windows.Forms.Padding(5)
        Me.pnlHeader.Size = New System.Drawing.Size(424, 110)
        Me.pnlHeader.TabIndex = 1
        '
        'pnlSubject
        '
        Me.pnlSubject.Controls.Add(Me.txtSubject)
        Me.pnlSubject.Controls.Add(Me.lblSubjectLabel)
        Me.pnlSubject.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlSubject.Location = New System.Drawing.Point(5, 80)
        Me.pnlSubject.Name = "pnlSubject"
        Me.pnlSubject.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlSubject.Size = New System.Drawing.Size(414, 25)
        Me.pnlSubject.TabIndex = 3
        '
        'lblSubjectLabel
        '
        Me.lblSubjectLabel.AutoEllipsis = True
        Me.lblSubjectLabel.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblSubjectLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSubjectLabel.ImageAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.lblSubjectLabel.Location = New System.Drawing.Point(2, 2)
        Me.lblSubjectLabel.Name = "lblSubjectLabel"
        Me.lblSubjectLabel.Size = New System.Drawing.Size(80, 21)
        Me.lblSubjectLabel.TabIndex = 2
        Me.lblSubjectLabel.Text = "Subject:"
        Me.lblSubjectLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'pnlCC
        '
        Me.pnlCC.Controls.Add(Me.txtCC)
        Me.pnlCC.Controls.Add(Me.lblCCLabel)
        Me.pnlCC.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlCC.Location = New System.Drawing.Point(5, 55)
        Me.pnlCC.Name = "pnlCC"
        Me.pnlCC.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlCC.Size = New System.Drawing.Size(414, 25)
        Me.pnlCC.TabIndex = 2
        '
        'txtCC
        '
        Me.txtCC.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtCC.Location = New System.Drawing.Point(82, 2)
        Me.txtCC.Name = "txtCC"
        Me.txtCC.Size = New System.Drawing.Size(330, 20)
        Me.txtCC.TabIndex = 0
        '
        'lblCCLabel
        '
        Me.lblCCLabel.AutoEllipsis = True
        Me.lblCCLabel.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblCCLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCCLabel.ImageAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.lblCCLabel.Location = New System.Drawing.Point(2, 2)
        Me.lblCCLabel.Name = "lblCCLabel"
        Me.lblCCLabel.Size = New System.Drawing.Size(80, 21)
        Me.lblCCLabel.TabIndex = 1
        Me.lblCCLabel.Text = "CC:"
        Me.lblCCLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'pnlTO
        '
        Me.pnlTO.Controls.Add(Me.lblTo)
        Me.pnlTO.Controls.Add(Me.lblToLabel)
        Me.pnlTO.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTO.Location = New System.Drawing.Point(5, 30)
        Me.pnlTO.Name = "pnlTO"
        Me.pnlTO.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlTO.Size = New System.Drawing.Size(414, 25)
        Me.pnlTO.TabIndex = 1
        '
        'lblTo
        '
        Me.lblTo.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblTo.Location = New System.Drawing.Point(82, 2)
        Me.lblTo.Name = "lblTo"
        Me.lblTo.Size = New System.Drawing.Size(330, 21)
        Me.lblTo.TabIndex = 3
        Me.lblTo.Text = "Help Desk"
        Me.lblTo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblToLabel
        '
        Me.lblToLabel.AutoEllipsis = True
        Me.lblToLabel.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblToLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblToLabel.ImageAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.lblToLabel.Location = New System.Drawing.Point(2, 2)
        Me.lblToLabel.Name = "lblToLabel"
        Me.lblToLabel.Size = New System.Drawing.Size(80, 21)
        Me.lblToLabel.TabIndex = 3
        Me.lblToLabel.Text = "To:"
        Me.lblToLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'pnlFrom
        '
        Me.pnlFrom.Controls.Add(Me.txtEmail)
        Me.pnlFrom.Controls.Add(Me.lblFromLabel)
        Me.pnlFrom.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlFrom.Location = New System.Drawing.Point(5, 5)
        Me.pnlFrom.Name = "pnlFrom"
        Me.pnlFrom.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlFrom.Size = New System.Drawing.Size(414, 25)
        Me.pnlFrom.TabIndex = 0
        '
        'lblFromLabel
        '
        Me.lblFromLabel.AutoEllipsis = True
        Me.lblFromLabel.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblFromLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFromLabel.ImageAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.lblFromLabel.Location = New System.Drawing.Point(2, 2)
        Me.lblFromLabel.Name = "lblFromLabel"
        Me.lblFromLabel.Size = New System.Drawing.Size(80, 21)
        Me.lblFromLabel.TabIndex = 0
        Me.lblFromLabel.Text = "From:"
        Me.lblFromLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmImportance
        '
        Me.cmImportance.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem1, Me.MenuItem2, Me.MenuItem3, Me.MenuItem4})
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 0
        Me.MenuItem1.Text = "Low"
        '
        'MenuItem2
        '
        Me.MenuItem2.Checked = True
        Me.MenuItem2.Index = 1
        Me.MenuItem2.Text = "Normal"
        '
        'MenuItem3
        '
        Me.MenuItem3.Index = 2
        Me.MenuItem3.Text = "High"
        '
        'MenuItem4
        '
        Me.MenuItem4.Index = 3
        Me.MenuItem4.Text = "Emergency"
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "")
        Me.ImageList1.Images.SetKeyName(1, "")
        Me.ImageList1.Images.SetKeyName(2, "")
        Me.ImageList1.Images.SetKeyName(3, "")
        '
        'tbMain
        '
        Me.tbMain.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tbMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnSend, Me.btnCancel, Me.btnImportance, Me.ToolStripSeparator1, Me.btnScreenShot})
        Me.tbMain.Location = New System.Drawing.Point(0, 0)
        Me.tbMain.Name = "tbMain"
        Me.tbMain.Size = New System.Drawing.Size(424, 25)
        Me.tbMain.Stretch = True
        Me.tbMain.TabIndex = 9
        Me.tbMain.Text = "ToolStrip1"
        Me.tbMain.Tag = 0
        '
        'btnSend
        '
        Me.btnSend.Image = My.Resources.Resources.email_send_16x16
        Me.btnSend.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnSend.Name = "btnSend"
        Me.btnSend.Size = New System.Drawing.Size(53, 22)
        Me.btnSend.Text = "Send"
        Me.btnSend.ToolTipText = "Send" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Click to Send the Ticket in to the Support Center."
        '
        'btnCancel
        '
        Me.btnCancel.Image = My.Resources.Resources.Cancel_16x16
        Me.btnCancel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(63, 22)
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.ToolTipText = "Cancel" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Click to Cancel the Ticket Request."
        '
        'btnImportance
        '
        Me.btnImportance.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.LowToolStripMenuItem, Me.NormalToolStripMenuItem, Me.HighToolStripMenuItem, Me.EmergencyToolStripMenuItem})
        Me.btnImportance.Image = My.Resources.Resources.Importance_Normal_16x16
        Me.btnImportance.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnImportance.Name = "btnImportance"
        Me.btnImportance.Size = New System.Drawing.Size(97, 22)
        Me.btnImportance.Text = "Importance"
        Me.btnImportance.ToolTipText = "Importance" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Select the Importance Level from the List."
        '
        'LowToolStripMenuItem
        '
        Me.LowToolStripMenuItem.Name = "LowToolStripMenuItem"
        Me.LowToolStripMenuItem.Size = New System.Drawing.Size(133, 22)
        Me.LowToolStripMenuItem.Text = "Low"
        '
        'NormalToolStripMenuItem
        '
        Me.NormalToolStripMenuItem.Checked = True
        Me.NormalToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.NormalToolStripMenuItem.Name = "NormalToolStripMenuItem"
        Me.NormalToolStripMenuItem.Size = New System.Drawing.Size(133, 22)
        Me.NormalToolStripMenuItem.Text = "Normal"
        '
        'HighToolStripMenuItem
        '
        Me.HighToolStripMenuItem.Name = "HighToolStripMenuItem"
        Me.HighToolStripMenuItem.Size = New System.Drawing.Size(133, 22)
        Me.HighToolStripMenuItem.Text = "High"
        '
        'EmergencyToolStripMenuItem
        '
        Me.EmergencyToolStripMenuItem.Name = "EmergencyToolStripMenuItem"
        Me.EmergencyToolStripMenuItem.Size = New System.Drawing.Size(133, 22)
        Me.EmergencyToolStripMenuItem.Text = "Emergency"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'btnScreenShot
        '
        Me.btnScreenShot.Image = My.Resources.Resources.Powershot_A85_16x16
        Me.btnScreenShot.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnScreenShot.Name = "btnScreenShot"
        Me.btnScreenShot.Size = New System.Drawing.Size(123, 22)
        Me.btnScreenShot.Text = "Attach Screenshot"
        Me.btnScreenShot.ToolTipText = "Attach Screenshot" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Click to capture a screenshot and insert it into t" & _
            "he Ticket."
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lblStatus, Me.lblDate})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 306)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(424, 22)
        Me.StatusStrip1.TabIndex = 10
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'lblStatus
        '
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(307, 17)
        Me.lblStatus.Spring = True
        Me.lblStatus.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblDate
        '
        Me.lblDate.Margin = New System.Windows.Forms.Padding(0, 3, 5, 2)
        Me.lblDate.Name = "lblDate"
        Me.lblDate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDate.Size = New System.Drawing.Size(97, 17)
        Me.lblDate.Text = "The Current Date"
        Me.lblDate.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Report
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(424, 328)
        Me.Controls.Add(Me.Reporttext)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.pnlHeader)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.tbMain)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Report"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = "0"
        Me.Text = "Create Service Ticket"
        Me.pnlHeader.ResumeLayout(False)
        Me.pnlSubject.ResumeLayout(False)
        Me.pnlSubject.PerformLayout()
        Me.pnlCC.ResumeLayout(False)
        Me.pnlCC.PerformLayout()
        Me.pnlTO.ResumeLayout(False)
        Me.pnlFrom.ResumeLayout(False)
        Me.pnlFrom.PerformLayout()
        Me.tbMain.ResumeLayout(False)
        Me.tbMain.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
