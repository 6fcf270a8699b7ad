Imports System.Data.SQLite

Namespace Alquerque
''' <summary>
''' File > Remove Saved Game: lists the saved games, newest first, and removes the chosen one with
''' all the rows that carry its id.
''' </summary>
Public Class RemoveSaveGames

    Private Sub RemoveSaveGames_VisibleChanged(sender As Object, e As EventArgs) Handles MyBase.VisibleChanged
        ' Refills on every show, so games saved since the last visit appear.
        If Visible Then FillList()
    End Sub

    Private Sub FillList()
        lv.Items.Clear()
        btn_remove.Enabled = False
        ' The connection is shared; it is opened here only when closed and is left open
        ' afterwards.
        If Connect.State = ConnectionState.Closed Then Connect.Open()
        Dim cmd As SQLiteCommand = Connect.CreateCommand
        ' Each column is cast to text so GetString can read all three. The ID string becomes the
        ' item's Text, which the Remove click parses back.
        cmd.CommandText = "select cast(ID as text), cast(TIMESTAMP as text), DESCRIPTION from SaveGames order by id DESC"
        Dim dr As SQLiteDataReader = cmd.ExecuteReader()
        While dr.Read()
            lv.Items.Add(New ListViewItem(New String() {dr.GetString(0), dr.GetString(1), dr.GetString(2)}))
        End While
        dr.Close()
        cmd.Dispose()
    End Sub

    Private Sub lv_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lv.SelectedIndexChanged
        ' Enabled only with exactly one row selected, which the SelectedItems(0) read on Remove
        ' relies on.
        btn_remove.Enabled = lv.SelectedItems.Count = 1
    End Sub

    Private Sub btn_remove_Click(sender As Object, e As EventArgs) Handles btn_remove.Click
        Dim ID As Integer = CInt(lv.SelectedItems(0).Text)
        ' Rows keyed by GME_ID in the other tables go first, and the SaveGames row itself last.
        For Each Table As String In New String() {"Player", "Pawns", "MoveHistory", "KilledPawns"}
            SQL.RemoveSaveGame("delete from " & Table & " where GME_ID = @ID", ID)
        Next
        SQL.RemoveSaveGame("delete from SaveGames where ID = @ID", ID)
        ' Refills the list and disables Remove again.
        FillList()
    End Sub

    Private Sub btn_cancel_Click(sender As Object, e As EventArgs) Handles btn_cancel.Click
        Me.Close()
    End Sub

End Class
End Namespace
