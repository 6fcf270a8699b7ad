Namespace Alquerque
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ChoosePlayers
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lbl_red = New System.Windows.Forms.Label()
        Me.txt_red = New System.Windows.Forms.TextBox()
        Me.lbl_yellow = New System.Windows.Forms.Label()
        Me.txt_yellow = New System.Windows.Forms.TextBox()
        Me.chk_computer = New System.Windows.Forms.CheckBox()
        Me.btn_ok = New System.Windows.Forms.Button()
        Me.btn_cancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lbl_red
        '
        Me.lbl_red.AutoSize = True
        Me.lbl_red.Location = New System.Drawing.Point(12, 15)
        Me.lbl_red.Name = "lbl_red"
        Me.lbl_red.Text = "Red player:"
        '
        'txt_red
        '
        Me.txt_red.Location = New System.Drawing.Point(110, 12)
        Me.txt_red.Name = "txt_red"
        Me.txt_red.Size = New System.Drawing.Size(160, 20)
        Me.txt_red.TabIndex = 0
        '
        'lbl_yellow
        '
        Me.lbl_yellow.AutoSize = True
        Me.lbl_yellow.Location = New System.Drawing.Point(12, 45)
        Me.lbl_yellow.Name = "lbl_yellow"
        Me.lbl_yellow.Text = "Yellow player:"
        '
        'txt_yellow
        '
        Me.txt_yellow.Location = New System.Drawing.Point(110, 42)
        Me.txt_yellow.Name = "txt_yellow"
        Me.txt_yellow.Size = New System.Drawing.Size(160, 20)
        Me.txt_yellow.TabIndex = 1
        '
        'chk_computer
        '
        Me.chk_computer.AutoSize = True
        Me.chk_computer.Location = New System.Drawing.Point(110, 70)
        Me.chk_computer.Name = "chk_computer"
        Me.chk_computer.TabIndex = 2
        Me.chk_computer.Text = "Computer Opponent"
        '
        'btn_ok
        '
        Me.btn_ok.Location = New System.Drawing.Point(110, 100)
        Me.btn_ok.Name = "btn_ok"
        Me.btn_ok.Size = New System.Drawing.Size(75, 27)
        Me.btn_ok.TabIndex = 3
        Me.btn_ok.Text = "OK"
        '
        'btn_cancel
        '
        Me.btn_cancel.Location = New System.Drawing.Point(195, 100)
        Me.btn_cancel.Name = "btn_cancel"
        Me.btn_cancel.Size = New System.Drawing.Size(75, 27)
        Me.btn_cancel.TabIndex = 4
        Me.btn_cancel.Text = "Cancel"
        '
        'ChoosePlayers
        '
        Me.AcceptButton = Me.btn_ok
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(290, 150)
        Me.ControlBox = False
        Me.Controls.Add(Me.lbl_red)
        Me.Controls.Add(Me.txt_red)
        Me.Controls.Add(Me.lbl_yellow)
        Me.Controls.Add(Me.txt_yellow)
        Me.Controls.Add(Me.chk_computer)
        Me.Controls.Add(Me.btn_ok)
        Me.Controls.Add(Me.btn_cancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "ChoosePlayers"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "New Game: choose the players"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lbl_red As System.Windows.Forms.Label
    Friend WithEvents txt_red As System.Windows.Forms.TextBox
    Friend WithEvents lbl_yellow As System.Windows.Forms.Label
    Friend WithEvents txt_yellow As System.Windows.Forms.TextBox
    Friend WithEvents chk_computer As System.Windows.Forms.CheckBox
    Friend WithEvents btn_ok As System.Windows.Forms.Button
    Friend WithEvents btn_cancel As System.Windows.Forms.Button
End Class
End Namespace
