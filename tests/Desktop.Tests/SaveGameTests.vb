''' <summary>
''' Saves, loads, undoes and removes games through the real menu handlers, then checks the rows
''' stored in each table under the save's id. SavedGame builds a fixed position with two moves and
''' one capture. SaveCurrentGame drives the SaveGame dialog from OnDialog and reads back the newest
''' id, which stays the old one when a save is refused.
''' </summary>
Public Class SaveGameTests

    ''' <summary>A game with two moves and one capture, saved through File > Save Current Game.</summary>
    Private Function SavedGame(description As String) As Integer
        ' Yellow's A03 jumps Red's B03 (pawn 12) to C03, and then Red steps E01 to D01.
        Place("B03,E01", "A03,A01", 1)
        Drop("A03", "C03")
        Drop("E01", "D01")
        Return SaveCurrentGame(description)
    End Function

    Private Function SaveCurrentGame(description As String) As Integer
        Dim save As SaveGame = My.MyProject.Forms.SaveGame
        OnDialog = Sub(f)
                       save.txt_description.Text = description
                       save.btn_save.PerformClick()
                       ' A refused save leaves the form open, so Cancel closes it and lets the
                       ' menu call return.
                       If save.Visible Then save.btn_cancel.PerformClick()
                   End Sub
        Click(Frm(), "SaveCurrentGameToolStripMenuItem_Click")
        ' After a successful save this is the id just written; after a refusal it is the previous
        ' save's id.
        Return Count("select max(ID) from SaveGames")
    End Function

    <Fact>
    Public Sub SaveWritesEveryPartOfTheGameAndRefusesAnEmptyDescription()
        Run(Sub()
                GameStage = "Idle"
                ' Saving is refused while no game is running.
                Click(Frm(), "SaveCurrentGameToolStripMenuItem_Click")
                Assert.Equal("One can only save running Games.", Boxes(0))
                Dim ID As Integer = SavedGame("two moves")
                Assert.Equal("two moves", SQL.Get_String("select DESCRIPTION from SaveGames where ID=" & ID))
                Assert.Equal(2, Count("select count(*) from Player where GME_ID=" & ID))
                ' Every pawn gets a row, including those in WasteBin: 24 in all.
                Assert.Equal(24, Count("select count(*) from Pawns where GME_ID=" & ID))
                Assert.Equal(2, Count("select count(*) from MoveHistory where GME_ID=" & ID))
                Assert.Equal(1, Count("select count(*) from KilledPawns where GME_ID=" & ID))
                ' The empty description is refused, so no new id appears.
                Assert.Equal(ID, SavedGame(""))
                Assert.Contains("Please give this save game a description first.", Boxes)
                ' A save with no moves skips the MoveHistory and KilledPawns writes. The capture
                ' made after it must not reach a save made once the game has been reloaded.
                Place("B03,E01", "A03,A01", 1)
                SaveCurrentGame("no moves")
                Drop("A03", "C03")
                GameStage = "Idle"
                OnDialog = Sub(f) CType(f, Restoregame).btn_restore.PerformClick()
                Click(Frm(), "LoadPreviousGameToolStripMenuItem_Click")
                ID = SaveCurrentGame("loaded without moves")
                Assert.Equal("loaded without moves", SQL.Get_String("select DESCRIPTION from SaveGames where ID=" & ID))
                Assert.Equal(0, Count("select count(*) from KilledPawns where GME_ID=" & ID))
            End Sub)
    End Sub

    <Fact>
    Public Sub LoadRestoresTheSavedGame()
        Run(Sub()
                SavedGame("to restore")
                Dim saved As String = Board()
                Dim history As String = String.Join(",", MoveHistory.Select(Function(m) m.Source.Name & ">" & m.Destination.Name & ":" & m.KillCount))
                Initplayers()
                SetUpNewGame()
                GameStage = "Idle"
                OnDialog = Sub(f) CType(f, Restoregame).btn_restore.PerformClick()
                Click(Frm(), "LoadPreviousGameToolStripMenuItem_Click")
                Assert.Equal(saved, Board())
                Assert.Equal(history, String.Join(",", MoveHistory.Select(Function(m) m.Source.Name & ">" & m.Destination.Name & ":" & m.KillCount)))
                Assert.Equal("pb_B03", KilledPawns(0).KillingField.Name)
                Assert.Equal("Running", GameStage)
                Assert.Equal(1, CurrentPlayer)
                ' D01 holds pawn 13, whose start point is C05.
                Assert.Equal("pb_C05", Cell("pb_D01").Tag)
                Drop("C03", "D02")
                Drop("D01", "D03")
                ' Row 3 reaches back past the two moves made after loading into the saved ones, so
                ' the capture is undone and pawn 12 returns.
                Undo(3)
                Assert.Equal("pb_B03", Pawns(12).MyCurrentLocation.Name)
                Assert.Equal("pb_A03", Pawns(0).MyCurrentLocation.Name)
            End Sub)
    End Sub

    <Fact>
    Public Sub AnUndoneCaptureMadeAgainIsSaved()
        Run(Sub()
                Place("B03,D03,E03", "A03,A01", 1)
                Drop("A03", "C03")
                ' Red's D03 jumps Yellow's C03 to B03. Undone and then made again, this capture
                ' must be saved exactly once beside Yellow's, giving 2 rows.
                Drop("D03", "B03")
                Undo(0)
                Drop("D03", "B03")
                Dim ID As Integer = SaveCurrentGame("capture made again")
                Assert.Equal("capture made again", SQL.Get_String("select DESCRIPTION from SaveGames where ID=" & ID))
                Assert.Equal(2, Count("select count(*) from KilledPawns where GME_ID=" & ID))
            End Sub)
    End Sub

    <Fact>
    Public Sub RemoveDeletesExactlyThatGamesRows()
        Run(Sub()
                Dim first As Integer = SavedGame("first")
                Dim second As Integer = SavedGame("second")
                Dim remove As RemoveSaveGames = My.MyProject.Forms.RemoveSaveGames
                remove.Show()
                ' Remove stays disabled until exactly one row is selected.
                Assert.False(remove.btn_remove.Enabled)
                remove.lv.Items.Cast(Of ListViewItem)().First(Function(i) i.Text = CStr(first)).Selected = True
                remove.btn_remove.PerformClick()
                remove.Close()
                For Each table In {"Player", "Pawns", "MoveHistory", "KilledPawns"}
                    Assert.Equal(0, Count("select count(*) from " & table & " where GME_ID=" & first))
                Next
                Assert.Equal(0, Count("select count(*) from SaveGames where ID=" & first))
                ' The second save keeps all of its rows.
                Assert.Equal(24, Count("select count(*) from Pawns where GME_ID=" & second))
                Assert.Equal(1, Count("select count(*) from SaveGames where ID=" & second))
            End Sub)
    End Sub

End Class
