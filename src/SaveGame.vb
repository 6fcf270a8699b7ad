Namespace Alquerque
''' <summary>
''' File > Save Current Game: the game is written as Rollback writes a restore point, under the next
''' id, which txt_game_id shows.
''' </summary>
Public Class SaveGame

    ''' <summary>
    ''' DoEvents lets the status text paint before the next step runs.
    ''' </summary>
    Private Sub Meld(ByVal txt As String)
        lbl_status.Items("status").Text = txt
        Application.DoEvents()
    End Sub

    Private Sub btn_save_Click(sender As Object, e As EventArgs) Handles btn_save.Click
        ' An empty description is refused and the form stays open for another try.
        If Len(txt_description.Text) = 0 Then
            MsgBox("Please give this save game a description first.", MsgBoxStyle.Exclamation, "Save Game says:")
            txt_description.Select()
            Exit Sub
        End If

        ' The id comes from the sequence before anything is written, and the form shows it.
        Dim SaveGameID As Integer = SQL.GME_SEQ1_NEXTVAL
        txt_game_id.Text = SaveGameID.ToString
        ' The meta row comes first; if it fails, nothing else is written.
        If SQL.WriteToSaveGames(SaveGameID, txt_description.Text) = False Then
            Meld("Cannot continue save without correctly Stored Meta Game data.")
            Exit Sub
        End If
        Dim Problem As Boolean = Not SQL.WritePlayer(SaveGameID)
        ' Not binds tighter than Or, so every write runs and any single failure sets Problem.
        Problem = Not SQL.WritePawns(SaveGameID) Or Problem
        ' MoveHistory and KilledPawns are Nothing when no move or capture has been made, so those
        ' writes are skipped.
        If MoveHistory IsNot Nothing Then Problem = Not SQL.WriteMovesHistory(SaveGameID) Or Problem
        If KilledPawns IsNot Nothing Then Problem = Not SQL.WriteKilledPawns(SaveGameID) Or Problem
        If Problem Then
            ' Any failed write rolls back the whole save.
            SQL.doRollBack()
            Meld("The game could not be saved.")
            Exit Sub
        End If

        CancelWasPressed = False
        txt_description.Text = ""
        txt_game_id.Text = ""
        Meld("")
        Me.Close()
    End Sub

    Private Sub btn_cancel_Click(sender As Object, e As EventArgs) Handles btn_cancel.Click
        CancelWasPressed = True
        txt_game_id.Text = ""
        Me.Close()
    End Sub

End Class
End Namespace
