Namespace Alquerque
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SaveGame
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lbl_description = New System.Windows.Forms.Label()
        Me.txt_description = New System.Windows.Forms.TextBox()
        Me.lbl_game_id = New System.Windows.Forms.Label()
        Me.txt_game_id = New System.Windows.Forms.TextBox()
        Me.btn_save = New System.Windows.Forms.Button()
        Me.btn_cancel = New System.Windows.Forms.Button()
        Me.lbl_status = New System.Windows.Forms.StatusStrip()
        Me.status = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_status.SuspendLayout()
        Me.SuspendLayout()
        '
        'lbl_description
        '
        Me.lbl_description.AutoSize = True
        Me.lbl_description.Location = New System.Drawing.Point(12, 15)
        Me.lbl_description.Name = "lbl_description"
        Me.lbl_description.Text = "Description:"
        '
        'txt_description
        '
        Me.txt_description.Location = New System.Drawing.Point(90, 12)
        Me.txt_description.Name = "txt_description"
        Me.txt_description.Size = New System.Drawing.Size(320, 20)
        Me.txt_description.TabIndex = 0
        '
        'lbl_game_id
        '
        Me.lbl_game_id.AutoSize = True
        Me.lbl_game_id.Location = New System.Drawing.Point(12, 45)
        Me.lbl_game_id.Name = "lbl_game_id"
        Me.lbl_game_id.Text = "Game ID:"
        '
        'txt_game_id
        '
        Me.txt_game_id.Location = New System.Drawing.Point(90, 42)
        Me.txt_game_id.Name = "txt_game_id"
        Me.txt_game_id.ReadOnly = True
        Me.txt_game_id.Size = New System.Drawing.Size(71, 20)
        Me.txt_game_id.TabStop = False
        Me.txt_game_id.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btn_save
        '
        Me.btn_save.Location = New System.Drawing.Point(226, 72)
        Me.btn_save.Name = "btn_save"
        Me.btn_save.Size = New System.Drawing.Size(88, 27)
        Me.btn_save.TabIndex = 1
        Me.btn_save.Text = "Save"
        '
        'btn_cancel
        '
        Me.btn_cancel.Location = New System.Drawing.Point(322, 72)
        Me.btn_cancel.Name = "btn_cancel"
        Me.btn_cancel.Size = New System.Drawing.Size(88, 27)
        Me.btn_cancel.TabIndex = 2
        Me.btn_cancel.Text = "Cancel"
        '
        'lbl_status
        '
        Me.lbl_status.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.status})
        Me.lbl_status.Name = "lbl_status"
        '
        'status
        '
        Me.status.Name = "status"
        '
        'SaveGame
        '
        Me.AcceptButton = Me.btn_save
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(424, 132)
        Me.ControlBox = False
        Me.Controls.Add(Me.lbl_description)
        Me.Controls.Add(Me.txt_description)
        Me.Controls.Add(Me.lbl_game_id)
        Me.Controls.Add(Me.txt_game_id)
        Me.Controls.Add(Me.btn_save)
        Me.Controls.Add(Me.btn_cancel)
        Me.Controls.Add(Me.lbl_status)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "SaveGame"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Save Current Game"
        Me.lbl_status.ResumeLayout(False)
        Me.lbl_status.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lbl_description As System.Windows.Forms.Label
    Friend WithEvents txt_description As System.Windows.Forms.TextBox
    Friend WithEvents lbl_game_id As System.Windows.Forms.Label
    Friend WithEvents txt_game_id As System.Windows.Forms.TextBox
    Friend WithEvents btn_save As System.Windows.Forms.Button
    Friend WithEvents btn_cancel As System.Windows.Forms.Button
    Friend WithEvents lbl_status As System.Windows.Forms.StatusStrip
    Friend WithEvents status As System.Windows.Forms.ToolStripStatusLabel
End Class
End Namespace
