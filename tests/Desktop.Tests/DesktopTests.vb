Imports System.Reflection

Public Class DesktopTests

    <Fact>
    Public Sub StartShowsTheDefaultMainFrmWithTheBoard()
        Run(Sub()
                Dim app As Object = My.MyProject.Application
                ' OnCreateMainForm is the application framework's protected hook that sets
                ' MainForm, so it is reached by reflection.
                app.GetType().GetMethod("OnCreateMainForm", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(app, Nothing)
                ' The form it sets must be the same default instance that Frm returns and
                ' StartProgram showed.
                Assert.Same(Frm(), app.GetType().GetProperty("MainForm", BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).GetValue(app))
                ' Buren is keyed by point name, with 25 keys, one for each point of the
                ' five-by-five board.
                Assert.Equal(25, CType(Buren, Dictionary(Of String, String)).Count)
                ' Red pawns take indices 12 to 23, and the last of them starts on the corner E05.
                Assert.Equal("pb_E05", Pawns(23).MyStartPosition.Name)
            End Sub)
    End Sub

    <Fact>
    Public Sub NewGameTakesThePlayersAndCancelLeavesAllAsItWas()
        Run(Sub()
                GameStage = "Idle"
                ' The Answer timer hands the modal ChoosePlayers to this handler through
                ' BeginInvoke and clears OnDialog, so each later dialog needs a handler of its
                ' own.
                OnDialog = Sub(f)
                               Dim players As ChoosePlayers = CType(f, ChoosePlayers)
                               players.txt_red.Text = "Ann"
                               players.txt_yellow.Text = "Bob"
                               ' OK copies both aliases into PlayerSequence and makes Red human;
                               ' Yellow's type follows the untouched check box.
                               players.btn_ok.PerformClick()
                           End Sub
                Click(Frm(), "NewGameToolStripMenuItem_Click")
                Assert.Equal("Ann", PlayerSequence(0).myAlias)
                Assert.Equal(HumanOpponent, PlayerSequence(1).myTypeOfPlayer)
                ' After OK the dice form asks index 0, Red, to throw, and its dice panel now sits
                ' on MainFrm.
                Assert.Equal("Ann throw the dice.", My.MyProject.Forms.graphics.txt_info.Text)
                Assert.Same(Frm(), My.MyProject.Forms.graphics.Dice_Panel.Parent)
                ' The new game has put pawn 0 back on its start point, A01.
                Assert.Equal("pb_A01", Pawns(0).MyCurrentLocation.Name)

                ' A move first makes the board differ from a fresh set-up, so an unchanged board
                ' shows that Cancel started nothing.
                Drop("D03", "C03")
                Dim before As String = Board()
                OnDialog = Sub(f) CType(f, ChoosePlayers).btn_cancel.PerformClick()
                Click(Frm(), "pb_new_game_active_Click")
                Assert.Equal(before, Board())
                ' btn_cancel sets CancelWasPressed to True; the test expects it back at False once
                ' the click handler has returned.
                Assert.False(CancelWasPressed)
            End Sub)
    End Sub

    <Fact>
    Public Sub DiceDecideWhoBeginsAndATieRollsAgain()
        Run(Sub()
                ' Starts the dice phase without the player dialog.
                Initplayers()
                SetUpNewGame()
                Dim dice As Object = My.MyProject.Forms.graphics
                ' Each ProcessDice call takes DobbelstenenTotaal as one throw; two equal totals, 4
                ' and 4, are a tie.
                For Each total In {4, 4}
                    DobbelstenenTotaal = total
                    dice.GetType().GetMethod("ProcessDice", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(dice, Nothing)
                Next
                Assert.StartsWith("Both players threw 4.", My.MyProject.Forms.graphics.txt_info.Text)
                ' After the tie the second player's stored total is back at 0, so both players
                ' throw again.
                Assert.Equal(0, PlayerSequence(1).DobbelstenenTotaal)
                ' Unequal totals, 9 and 3, end the dice phase: the stage turns Running and index
                ' 1, Player2, is expected to begin.
                For Each total In {9, 3}
                    DobbelstenenTotaal = total
                    dice.GetType().GetMethod("ProcessDice", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(dice, Nothing)
                Next
                Assert.Equal("Running", GameStage)
                Assert.Equal(1, CurrentPlayer)
                Assert.Contains("Player2 starts the game.", Frm().txt_info.Text)
            End Sub)
    End Sub

    <Fact>
    Public Sub MouseDownOpensOnlyTheReachablePointsAndADropMovesThePawn()
        Run(Sub()
                ' Red is to move; D03 can step to C03 but has no capture.
                Place("D03,D02,E03", "B03")
                ' A left mouse-down on a pawn sets AllowDrop only on the points it can reach. C03
                ' opens, while C01, which is not a neighbour of D03, stays shut.
                DoBoardMouseDown(Cell("pb_D03"), New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))
                Assert.True(Cell("pb_C03").AllowDrop)
                Assert.False(Cell("pb_C01").AllowDrop)
                Drop("D03", "C03")
                Assert.Equal("", Cell("pb_D03").Tag)
                ' A cell's Tag holds the start point of the pawn standing on it, here pb_C04 for
                ' pawn 12; an empty Tag marks a free point.
                Assert.Equal("pb_C04", Cell("pb_C03").Tag)
                Assert.Equal("pb_D03", MoveHistory(0).Source.Name)
                ' A plain step passes the turn to Yellow.
                Assert.Equal(1, CurrentPlayer)
            End Sub)
    End Sub

    <Fact>
    Public Sub DropOnAnOccupiedPointCostsTheTurn()
        Run(Sub()
                ' C03 is already held by Red, so D03 cannot move there.
                Place("D03,C03", "B03")
                Dim before As String = Board()
                Drop("D03", "C03")
                ' The Answer timer stores each message box's text in Boxes.
                Assert.Contains("Illegal move to occupied cell!", Boxes(0))
                Assert.Equal(before, Board())
                ' The board stays as it was, yet the turn has passed to Yellow.
                Assert.Equal(1, CurrentPlayer)
            End Sub)
    End Sub

    <Fact>
    Public Sub CaptureRemovesTheJumpedPawnAndAChainMayBeForgone()
        Run(Sub()
                ' Yellow on A03 can jump B03 to C03 and then D03 to E03; in Red's list, B03 is
                ' pawn 12.
                Place("B03,D03", "A03", 1)
                DoBoardMouseDown(Cell("pb_A03"), New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))
                Assert.True(Cell("pb_C03").AllowDrop)
                Assert.False(Cell("pb_E03").AllowDrop) ' the chain's last landing is a later drop
                Drop("A03", "C03")
                ' The jumped pawn goes to WasteBin, its point is freed, and the move records one
                ' capture.
                Assert.Equal("WasteBin", Pawns(12).MyCurrentLocation.Name)
                Assert.Equal("", Cell("pb_B03").Tag)
                Assert.Equal(1, MoveHistory(0).KillCount)
                ' Another capture waits from C03, so Yellow keeps the turn and may forgo the rest
                ' of the chain.
                Assert.True(Frm().forgo_move.Enabled)
                Assert.Equal(1, CurrentPlayer)
                DoBoardMouseDown(Cell("pb_C03"), New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))
                ' From the new point, the next landing, E03, is now open.
                Assert.True(Cell("pb_E03").AllowDrop)
                Assert.False(Cell("pb_A04").AllowDrop) ' next to where the pawn stood before
                ' Forgoing ends the chain: the turn goes to Red and the button is disabled.
                Click(Frm(), "forgo_move_Click")
                Assert.Equal(0, CurrentPlayer)
                Assert.False(Frm().forgo_move.Enabled)
            End Sub)
    End Sub

    <Fact>
    Public Sub TakingTheLastPawnEndsTheGameWithTheCrown()
        Run(Sub()
                ' Red's only pawn stands on B03, so Yellow's capture leaves Red with none.
                Place("B03", "A03", 1)
                Drop("A03", "C03")
                Assert.Contains("wins the game.", Boxes(0))
                Assert.Equal("Idle", GameStage)
                Assert.True(Frm().pb_crown.Visible)
                Assert.Equal("Game Over", Frm().txt_info.Text)
            End Sub)
    End Sub

    <Fact>
    Public Sub DrawIsRefusedThenAccepted()
        Run(Sub()
                Place("D03", "B03")
                ' The queued No answers the first Yes/No box, and the draw is refused.
                Answers.Enqueue(DialogResult.No)
                Click(Frm(), "pb_draw_button_Click")
                Assert.Equal("Running", GameStage)
                Assert.Contains("Draw has been denied, the Game continues.", Boxes)
                ' A Yes on the next offer ends the game as a draw.
                Answers.Enqueue(DialogResult.Yes)
                Click(Frm(), "pb_draw_button_Click")
                Assert.Equal("Idle", GameStage)
                Assert.Equal("Game ended in draw.", Frm().txt_info.Text)
            End Sub)
    End Sub

    <Fact>
    Public Sub SurrenderGivesTheGameToTheOtherSide()
        Run(Sub()
                Place("D03", "B03")
                ' Yes confirms the surrender of the side to move, Player1, and the game goes Idle
                ' with Player2 as winner.
                Answers.Enqueue(DialogResult.Yes)
                Click(Frm(), "pb_yield_button_Click")
                Assert.Equal("Idle", GameStage)
                Assert.Equal("Player1 has surrendered." & vbCrLf & "Player2 has won.", Frm().txt_info.Text)
            End Sub)
    End Sub

    <Fact>
    Public Sub UndoRollsBackAMoveAndRevivesTheRemovedPawn()
        Run(Sub()
                ' Yellow captures B03, landing on C03, and Red then steps E01 to D01: two moves,
                ' with pawn 12 in WasteBin.
                Place("B03,E01", "A03", 1)
                Drop("A03", "C03")
                Drop("E01", "D01")
                Dim undo As Rollback = My.MyProject.Forms.Rollback
                undo.Show()
                ' Counts the saves first, to show whether a restore point gets written.
                Dim saves As Integer = Count("select count(*) from SaveGames")
                ' With no row selected, Undo writes nothing and moves nothing, even though a
                ' restore point is asked for.
                undo.lv.SelectedItems.Clear()
                undo.chk_restorepoint.Checked = True
                undo.btn_undo.PerformClick()
                Assert.Equal(saves, Count("select count(*) from SaveGames"))
                Assert.Equal("pb_D01", Pawns(13).MyCurrentLocation.Name)
                ' Row 1 is the capture, so undoing down to it takes back both moves.
                undo.lv.Items(1).Selected = True
                undo.chk_restorepoint.Checked = True
                ' An empty description refuses the restore point, and the refusal also leaves the
                ' board untouched.
                undo.Txt_Description.Text = ""
                undo.btn_undo.PerformClick()
                Assert.Contains("Please give this save game a description first.", Boxes)
                Assert.Equal("pb_C03", Pawns(0).MyCurrentLocation.Name)
                ' Without a restore point, the two moves are undone.
                undo.chk_restorepoint.Checked = False
                undo.btn_undo.PerformClick()
                undo.Close()
                Assert.Equal("pb_A03", Pawns(0).MyCurrentLocation.Name)
                Assert.Equal("pb_B03", Pawns(12).MyCurrentLocation.Name)
                Assert.Equal("pb_E01", Pawns(13).MyCurrentLocation.Name)
                ' Pawn 12 is back on B03 with its start point pb_C04 in the tag, and both
                ' histories are Nothing once every move is undone.
                Assert.Equal("pb_C04", Cell("pb_B03").Tag)
                Assert.Null(MoveHistory)
                Assert.Null(KilledPawns)
                ' The turn is Yellow's again, and its capture from A03 is offered once more.
                Assert.Equal(1, CurrentPlayer)
                DoBoardMouseDown(Cell("pb_A03"), New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))
                Assert.True(Cell("pb_C03").AllowDrop)
            End Sub)
    End Sub

    <Fact>
    Public Sub UndoAfterANewGameRevivesOnlyThisGamesPawn()
        Run(Sub()
                Place("D03,B04", "A04")
                ' In the first game, Red steps D03 to C03 and Yellow then captures B04 from A04,
                ' landing on C04.
                Drop("D03", "C03")
                Drop("A04", "C04")
                ' A new game is set up and put straight into Running, skipping the dice.
                Initplayers()
                SetUpNewGame()
                GameStage = "Running"
                Drop("D03", "C03")
                Dim before As String = Board()
                ' Yellow's B03 jumps C03 to D03. Undoing only this move must give back exactly the
                ' board before it, with nothing from the first game's capture applied.
                Drop("B03", "D03")
                Undo(0)
                Assert.Equal(before, Board())
            End Sub)
    End Sub

    <Fact>
    Public Sub UndoWithARestorePointSavesTheGameFirst()
        Run(Sub()
                Place("D03", "B03")
                Drop("D03", "C03")
                Dim undo As Rollback = My.MyProject.Forms.Rollback
                undo.Show()
                ' With the restore point checked and the form's own description left in place,
                ' Undo first saves the game.
                undo.chk_restorepoint.Checked = True
                undo.btn_undo.PerformClick()
                undo.Close()
                ' The restore point is the newest save, so max(ID) finds it.
                Dim ID As Integer = Count("select max(ID) from SaveGames")
                Assert.StartsWith("Restore Point for Rollback on", SQL.Get_String("select DESCRIPTION from SaveGames where ID=" & ID))
                ' Exactly one MoveHistory row, for the single move made, is stored under the
                ' restore point's id before that move is taken back.
                Assert.Equal(1, Count("select count(*) from MoveHistory where GME_ID=" & ID))
                Assert.Equal("pb_D03", Pawns(12).MyCurrentLocation.Name)
            End Sub)
    End Sub

    <Fact>
    Public Sub RightClickTellsWhatStandsOnAPoint()
        Run(Sub()
                Place("D03", "B03")
                ' A right mouse-down shows a message box about the point instead of opening drops:
                ' one box for a pawn, one for an empty point.
                DoBoardMouseDown(Cell("pb_D03"), New MouseEventArgs(MouseButtons.Right, 1, 5, 5, 0))
                DoBoardMouseDown(Cell("pb_C03"), New MouseEventArgs(MouseButtons.Right, 1, 5, 5, 0))
                Assert.Contains("Colour :Red", Boxes(0))
                Assert.StartsWith("Empty Cell:", Boxes(1))
            End Sub)
    End Sub

    <Fact>
    Public Sub AboutDialogsOpenFromTheHelpMenu()
        Run(Sub()
                Dim seen As New List(Of String)
                ' OnDialog is cleared after each use, so it is set again before every menu click;
                ' each handler records the title and closes the form.
                OnDialog = Sub(f)
                               seen.Add(f.Text)
                               f.Close()
                           End Sub
                Click(Frm(), "AboutAgonTheQueensGuardsToolStripMenuItem_Click")
                OnDialog = Sub(f)
                               seen.Add(f.Text)
                               f.Close()
                           End Sub
                Click(Frm(), "AboutProfessorFinkelToolStripMenuItem_Click")
                ' frmAbout keeps its own title, while Finkel replaces it with its own.
                Assert.Equal({"About Alquerque", "About Professor Irving Finkel"}, seen)
            End Sub)
    End Sub

    <Fact>
    Public Sub AnalyseMeFindsRoutesAndKillStepsAndLeavesTheTags()
        Run(Sub()
                ' Yellow is to move: A03 can jump B03 and then D03, while A02 has no capture.
                Place("B03,D03", "A03,A02", 1)
                ' Every PictureBox tag is recorded first, so the check below shows that AnalyseMe
                ' puts them all back.
                Dim tags As String = String.Join(",", Frm().Controls.OfType(Of PictureBox)().Select(Function(p) CStr(p.Tag)))
                AnalyseMe("Yellow")
                ' KillSteps lists the chain's landings in order. Route lists the free neighbours
                ' A04, B02 and B04, since A02 and B03 are held.
                Assert.Equal("pb_C03,pb_E03", Pawns(0).KillSteps)
                Assert.Equal("pb_A04,pb_B02,pb_B04", Pawns(0).Route)
                Assert.Equal("", Pawns(1).KillSteps)
                Assert.Equal(tags, String.Join(",", Frm().Controls.OfType(Of PictureBox)().Select(Function(p) CStr(p.Tag))))
            End Sub)
    End Sub

    <Fact>
    Public Sub ValidMovesExistOnlyForASideThatCanStepOrCapture()
        Run(Sub()
                ' Red's A01 has all three neighbours held by Yellow, and every landing beyond them
                ' (A03, C01, C03) is held too, so Red has no move.
                Place("A01", "A02,B01,B02,A03,C01,C03")
                Assert.False(ValidMovesExistForColour("Red"))
                Assert.True(ValidMovesExistForColour("Yellow"))
                ' With A03 free, A01 can jump A02, and Red has a move again.
                Place("A01", "A02,B01,B02,C01,C03")
                Assert.True(ValidMovesExistForColour("Red"))
            End Sub)
    End Sub

    <Fact>
    Public Sub KillStepsTableHoldsEveryJumpAndNothingElse()
        Run(Sub()
                Dim expected As New List(Of String)
                Dim burenList As Dictionary(Of String, String) = CType(Buren, Dictionary(Of String, String))
                ' The expected list is rebuilt from Buren alone: each jump is a cell, one of its
                ' neighbours, and the point mirrored beyond that neighbour.
                For Each cellName In burenList.Keys
                    For Each stepName In burenList(cellName).Split(","c)
                        ' The landing's row letter and column are each twice the neighbour's value
                        ' minus the cell's. For pb_A01 over pb_B02 the row is 2*66-65=67, which is
                        ' C, and the column is 2*2-1=3, giving pb_C03.
                        Dim row As Integer = 2 * Asc(stepName(3)) - Asc(cellName(3))
                        Dim col As Integer = 2 * CInt(stepName.Substring(4)) - CInt(cellName.Substring(4))
                        ' Off-board results, such as column 0 or a letter past E, make names that
                        ' are not Buren keys, so they are dropped.
                        Dim landing As String = "pb_" & Chr(row) & "0" & col
                        ' The landing must also neighbour the jumped point, so only straight runs
                        ' along the board's links count.
                        If burenList.ContainsKey(landing) AndAlso burenList(stepName).Split(","c).Contains(landing) Then expected.Add(cellName & ">" & stepName & ">" & landing)
                    Next
                Next
                Dim found As New List(Of String)
                For Each cellName In burenList.Keys
                    ' Get_KillSteps tells whether the cell has any jumps and, when it does, fills
                    ' KillSteps with them.
                    If SQL.Get_KillSteps(cellName) Then found.AddRange(KillSteps.Select(Function(k) k.Cell & ">" & k.Step1 & ">" & k.Destination))
                Next
                Assert.Equal(expected.OrderBy(Function(s) s), found.OrderBy(Function(s) s))
                Assert.Equal(80, Count("select count(*) from KillSteps"))
            End Sub)
    End Sub

End Class
