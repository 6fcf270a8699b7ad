Namespace Alquerque
''' <summary>
''' Shown by New Game before Init.SetUpNewGame. Index 0 is Red and index 1 is Yellow; only Yellow
''' can be played by the computer.
''' </summary>
Public Class ChoosePlayers

    Private Sub ChoosePlayers_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        txt_red.Text = PlayerSequence(0).myAlias
        txt_yellow.Text = PlayerSequence(1).myAlias
        chk_computer.Checked = PlayerSequence(1).myTypeOfPlayer = ComputerOpponent
    End Sub

    Private Sub btn_ok_Click(sender As Object, e As EventArgs) Handles btn_ok.Click
        PlayerSequence(0).myAlias = txt_red.Text
        PlayerSequence(0).myTypeOfPlayer = HumanOpponent
        PlayerSequence(1).myAlias = txt_yellow.Text
        PlayerSequence(1).myTypeOfPlayer = If(chk_computer.Checked, ComputerOpponent, HumanOpponent)
        CancelWasPressed = False
        Me.Close()
    End Sub

    Private Sub btn_cancel_Click(sender As Object, e As EventArgs) Handles btn_cancel.Click
        CancelWasPressed = True
        Me.Close()
    End Sub

End Class
End Namespace
