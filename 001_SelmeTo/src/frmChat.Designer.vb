<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmChat
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmChat))
        Me.Splitter1 = New System.Windows.Forms.Splitter
        Me.txtTechTalk = New SelmeTo.LTRichTextBox
        Me.UctxtInput = New SelmeTo.ucChatInput
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.btnOptions = New System.Windows.Forms.ToolStripDropDownButton
        Me.mnuTimestamps = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuAutoEmoticons = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Splitter1
        '
        Me.Splitter1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Splitter1.Location = New System.Drawing.Point(0, 172)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(569, 3)
        Me.Splitter1.TabIndex = 3
        Me.Splitter1.TabStop = False
        '
        'txtTechTalk
        '
        Me.txtTechTalk.BackColor = System.Drawing.SystemColors.Window
        Me.txtTechTalk.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtTechTalk.HiglightColor = SelmeTo.RtfColorCodes.White
        Me.txtTechTalk.Location = New System.Drawing.Point(0, 25)
        Me.txtTechTalk.Name = "txtTechTalk"
        Me.txtTechTalk.ReadOnly = True
        Me.txtTechTalk.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.ForcedVertical
        Me.txtTechTalk.Size = New System.Drawing.Size(569, 147)
        Me.txtTechTalk.TabIndex = 4
        Me.txtTechTalk.Text = ""
        Me.txtTechTalk.TextColor = SelmeTo.RtfColorCodes.Black
        '
        'UctxtInput
        '
        Me.UctxtInput.AutoEmoticons = True
        Me.UctxtInput.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.UctxtInput.Location = New System.Drawing.Point(0, 175)
        Me.UctxtInput.MinimumSize = New System.Drawing.Size(0, 50)
        Me.UctxtInput.Name = "UctxtInput"
        Me.UctxtInput.RTF = "{\rtf1\ansi\ansicpg1252\deff0\deflang1033{\fonttbl{\f0\fnil\fcharset0 Microsoft Sa" & _
            "ns Serif;}}" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "\viewkind4\uc1\pard\f0\fs17\par" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "}" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.UctxtInput.Size = New System.Drawing.Size(569, 65)
        Me.UctxtInput.TabIndex = 6
        '
        'ToolStrip1
        '
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnOptions})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(569, 25)
        Me.ToolStrip1.TabIndex = 7
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'btnOptions
        '
        Me.btnOptions.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.btnOptions.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuTimestamps, Me.mnuAutoEmoticons})
        Me.btnOptions.Image = Global.SelmeTo.My.Resources.Resources.ToggleChecks
        Me.btnOptions.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnOptions.Name = "btnOptions"
        Me.btnOptions.Size = New System.Drawing.Size(78, 22)
        Me.btnOptions.Text = "Options"
        '
        'mnuTimestamps
        '
        Me.mnuTimestamps.Name = "mnuTimestamps"
        Me.mnuTimestamps.Size = New System.Drawing.Size(161, 22)
        Me.mnuTimestamps.Text = "Timestamps"
        Me.mnuTimestamps.Visible = False
        '
        'mnuAutoEmoticons
        '
        Me.mnuAutoEmoticons.Name = "mnuAutoEmoticons"
        Me.mnuAutoEmoticons.Size = New System.Drawing.Size(161, 22)
        Me.mnuAutoEmoticons.Text = "Auto-Emoticons"
        '
        'frmChat
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(569, 240)
        Me.Controls.Add(Me.txtTechTalk)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.Splitter1)
        Me.Controls.Add(Me.UctxtInput)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmChat"
        Me.Text = "Chat"
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents txtTechTalk As SelmeTo.LTRichTextBox
    Friend WithEvents UctxtInput As SelmeTo.ucChatInput
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents btnOptions As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents mnuTimestamps As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAutoEmoticons As System.Windows.Forms.ToolStripMenuItem
End Class
