Namespace Alquerque
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RemoveSaveGames
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lbl_batch_list = New System.Windows.Forms.Label()
        Me.lv = New System.Windows.Forms.ListView()
        Me.Game_ID = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.TimeStamp = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Description = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.btn_remove = New System.Windows.Forms.Button()
        Me.btn_cancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lbl_batch_list
        '
        Me.lbl_batch_list.AutoSize = True
        Me.lbl_batch_list.Location = New System.Drawing.Point(24, 18)
        Me.lbl_batch_list.Name = "lbl_batch_list"
        Me.lbl_batch_list.Text = "Saved Games currently in Database:"
        '
        'lv
        '
        Me.lv.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.Game_ID, Me.TimeStamp, Me.Description})
        Me.lv.FullRowSelect = True
        Me.lv.HideSelection = False
        Me.lv.Location = New System.Drawing.Point(27, 34)
        Me.lv.MultiSelect = False
        Me.lv.Name = "lv"
        Me.lv.Size = New System.Drawing.Size(486, 156)
        Me.lv.TabIndex = 0
        Me.lv.View = System.Windows.Forms.View.Details
        '
        'Game_ID
        '
        Me.Game_ID.Text = "Game ID"
        '
        'TimeStamp
        '
        Me.TimeStamp.Text = "Time Stamp"
        Me.TimeStamp.Width = 120
        '
        'Description
        '
        Me.Description.Text = "Description"
        Me.Description.Width = 400
        '
        'btn_remove
        '
        Me.btn_remove.Enabled = False
        Me.btn_remove.Location = New System.Drawing.Point(27, 200)
        Me.btn_remove.Name = "btn_remove"
        Me.btn_remove.Size = New System.Drawing.Size(161, 27)
        Me.btn_remove.TabIndex = 1
        Me.btn_remove.Text = "Remove Game"
        '
        'btn_cancel
        '
        Me.btn_cancel.Location = New System.Drawing.Point(425, 200)
        Me.btn_cancel.Name = "btn_cancel"
        Me.btn_cancel.Size = New System.Drawing.Size(88, 27)
        Me.btn_cancel.TabIndex = 2
        Me.btn_cancel.Text = "Cancel"
        '
        'RemoveSaveGames
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(547, 250)
        Me.ControlBox = False
        Me.Controls.Add(Me.lbl_batch_list)
        Me.Controls.Add(Me.lv)
        Me.Controls.Add(Me.btn_remove)
        Me.Controls.Add(Me.btn_cancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "RemoveSaveGames"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Remove Saved Game"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lbl_batch_list As System.Windows.Forms.Label
    Friend WithEvents lv As System.Windows.Forms.ListView
    Friend WithEvents Game_ID As System.Windows.Forms.ColumnHeader
    Friend WithEvents TimeStamp As System.Windows.Forms.ColumnHeader
    Friend WithEvents Description As System.Windows.Forms.ColumnHeader
    Friend WithEvents btn_remove As System.Windows.Forms.Button
    Friend WithEvents btn_cancel As System.Windows.Forms.Button
End Class
End Namespace
