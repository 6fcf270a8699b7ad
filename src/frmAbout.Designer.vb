Namespace Alquerque
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAbout
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lbl_text = New System.Windows.Forms.Label()
        Me.btn_ok = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lbl_text
        '
        Me.lbl_text.Location = New System.Drawing.Point(12, 12)
        Me.lbl_text.Name = "lbl_text"
        Me.lbl_text.Size = New System.Drawing.Size(336, 70)
        Me.lbl_text.Text = "Alquerque" & vbCrLf & vbCrLf & "The old board game of twelve Red and twelve Yellow pawns on a board of 5 x 5 points. Pawns step along the lines and capture by jumping over an enemy pawn."
        '
        'btn_ok
        '
        Me.btn_ok.Location = New System.Drawing.Point(273, 88)
        Me.btn_ok.Name = "btn_ok"
        Me.btn_ok.Size = New System.Drawing.Size(75, 27)
        Me.btn_ok.TabIndex = 0
        Me.btn_ok.Text = "OK"
        '
        'frmAbout
        '
        Me.AcceptButton = Me.btn_ok
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(360, 127)
        Me.Controls.Add(Me.lbl_text)
        Me.Controls.Add(Me.btn_ok)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAbout"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "About Alquerque"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lbl_text As System.Windows.Forms.Label
    Friend WithEvents btn_ok As System.Windows.Forms.Button
End Class
End Namespace
