' Lists the saved games held in the database and rebuilds the selected one on MainFrm. Loading the
' form fills lv. Clicking a single row copies its ID, date and description into the text boxes and
' enables the restore button. The restore then runs in steps that share module-level state
' (Connect, GameStage, CurrentPlayer, SaveGameArray, MoveHistory and the move counters): it clears
' the board, then reads the game record, players, pawns, move history and removed pawns, each
' keyed by the same ID. Last, it redraws the status images and may hand the turn to the computer.
Namespace Alquerque
Public Class Restoregame

    Private Sub Restoregame_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Cursor = Cursors.AppStarting

        InitControls()

        ' Fills lv from the database, and the item count checked next depends on it running first.
        SQL.Vul_lv()

        If lv.Items.Count = 0 Then
            Meld("There are no Saved Games in the database.")
        Else
            Meld("Select Row to restore the Saved game")
        End If

        Me.Cursor = Cursors.Default

    End Sub

    Private Sub btn_cancel_Click(sender As Object, e As EventArgs) Handles btn_cancel.Click

        If Connect.State = Data.ConnectionState.Open Then Connect.Close()

        txt_game_id.Text = ""
        txt_date.Text = ""
        txt_description.Text = ""

        ' Only Cancel sets this flag, and InitControls clears it on load, so a caller can tell
        ' Cancel apart from Exit.
        CancelWasPressed = True

        Me.Close()

    End Sub

    Private Sub InitControls()
        btn_cancel.Enabled = True
        btn_exit.Enabled = True
        ' Restore stays disabled until a single row is clicked, so txt_game_id holds a listed ID
        ' before btn_restore_Click passes it to CInt.
        btn_restore.Enabled = False


        CancelWasPressed = False

    End Sub

    Private Sub Meld(txt As String)
        lbl_status.Items("status").Text = txt
        ' DoEvents lets the status text repaint between restore steps, since they all run on the
        ' UI thread.
        Application.DoEvents()

    End Sub

    Private Sub btn_exit_Click(sender As Object, e As EventArgs) Handles btn_exit.Click

        If Connect.State = Data.ConnectionState.Open Then Connect.Close()

        txt_game_id.Text = ""
        txt_date.Text = ""
        txt_description.Text = ""

        Me.Close()


    End Sub

    Private Sub btn_restore_Click(sender As Object, e As EventArgs) Handles btn_restore.Click
        Me.Cursor = Cursors.AppStarting

        Dim fnd As Boolean = False
        Dim qry As String = ""
        Meld("Step 1: Resetting Game Board")

        GameStage = "SetUp"
        MainFrm.pb_crown.Visible = False
        For Each pct As PictureBox In MainFrm.Controls.OfType(Of PictureBox)
            ' Only squares named "pb_" plus three more characters are cleared, so pb_crown, at
            ' eight characters, is untouched and is hidden separately above.
            If Strings.Left(pct.Name, 3) = "pb_" And pct.Name.Length = 6 Then
                pct.Image = Nothing
                pct.Tag = ""
            End If
        Next

        Meld("Step 1: Complete")
        Meld("Step 2: Restoring Meta Game data")
        qry = "select * from SaveGames where ID =" & CInt(txt_game_id.Text)

        SaveGameArray(0) = Get_SaveGames(qry, fnd)

        ' Each failed step exits with the form still open and the board already cleared by step 1.
        If fnd = False Then
            Me.Cursor = Cursors.Default
            MsgBox("Could not retrieve Meta Game Data, restore not possible")
            Exit Sub
        End If
        Meld("Step 2: Complete")
        GameStage = SaveGameArray(0).GAMESTAGE
        CurrentPlayer = SaveGameArray(0).CURRENT_PLAYER
        MainFrm.txt_info.Text = SaveGameArray(0).TXT_INFO

        Meld("Step 3: Restoring Player Information")
        qry = "select * from Player where GME_ID =" & CInt(txt_game_id.Text)
        fnd = Get_player(qry)
        If fnd = False Then
            Me.Cursor = Cursors.Default
            MsgBox("Could not retrieve Player Information, restore not possible")
            Exit Sub
        End If

        Meld("Step 3: Complete")

        Meld("Step 4: Restoring Pawn Locations")

        qry = "select * from Pawns where GME_ID =" & CInt(txt_game_id.Text)
        fnd = Get_Pawns(qry)

        If fnd = False Then
            Me.Cursor = Cursors.Default
            MsgBox("Could not retrieve Pawn Information, restore not possible")
            Exit Sub
        End If

        ' RestorePawns returns True once every pawn is drawn.
        fnd = RestorePawns()

        If fnd = False Then
            MsgBox("Could not retrieve Pawn Information, restore not possible")
            GameStage = "Idle"
            MainFrm.txt_info.Text = "Game idle"
            Exit Sub
        End If


        Meld("Step 5: Restoring Moves History")
        qry = "select * from MoveHistory where GME_ID =" & CInt(txt_game_id.Text)
        fnd = Get_MoveHistory(qry)
        If fnd = False Then
            Me.Cursor = Cursors.Default
            MsgBox("Could not retrieve Moves History, restore not possible")
            Exit Sub
        End If

        ' The last-move labels and removed pawns of the game on the board before do not carry over.
        MainFrm.red_moves.Text = ""
        MainFrm.yellow_moves.Text = ""
        ' Last-move labels and counters come from the newest entries only.
        If MoveHistory Is Nothing Then
            MoveHistoryInx = -1
            KilledPawns = Nothing
            KilledPawnInx = -1
            RedMoveCount = 0
            YellowMoveCount = 0

        Else
            MoveHistoryInx = MoveHistory.Length - 1

            Dim DoLast As Integer = -1

            ' Example: five moves give DoLast 2, so inx runs from 3 to 4 and each colour's count
            ' and label come from its latest move. One move gives DoLast 1. Zero moves give -1 and
            ' take the Else branch.
            If MoveHistory.Length = 1 Then
                DoLast = 1
            ElseIf MoveHistory.Length >= 1 Then
                DoLast = 2
            End If

            If DoLast <> -1 Then

                For inx As Integer = MoveHistory.Length - DoLast To MoveHistory.Length - 1
                    Select Case Init.PlayerSequence(MoveHistory(inx).PlayerInx).myColor
                        Case "Red"
                            RedMoveCount = MoveHistory(inx).MoveNumber
                            ' The label shows the last three characters of the source and
                            ' destination square names.
                            MainFrm.red_moves.Text = "Move " & RedMoveCount & " - " & Strings.Right(MoveHistory(inx).Source.Name, 3) & " to " & Strings.Right(MoveHistory(inx).Destination.Name, 3)

                        Case "Yellow"
                            YellowMoveCount = MoveHistory(inx).MoveNumber
                            MainFrm.yellow_moves.Text = "Move " & YellowMoveCount & " - " & Strings.Right(MoveHistory(inx).Source.Name, 3) & " to " & Strings.Right(MoveHistory(inx).Destination.Name, 3)

                    End Select
                Next
            Else
                RedMoveCount = 0
                YellowMoveCount = 0
                ' An empty history is dropped, so the removed-pawns step below is skipped.
                If MoveHistory IsNot Nothing Then MoveHistory = Nothing

            End If

            If MoveHistory IsNot Nothing Then
                Meld("Step 6: Restoring Removed Pawns Information")

                qry = "select * from Killedpawns where GME_ID =" & CInt(txt_game_id.Text)
                fnd = Get_KilledPawns(qry)

                If fnd = False Then
                    Me.Cursor = Cursors.Default
                    MsgBox("Could not retrieve Removed Pawns Information, restore not possible")
                    Exit Sub
                End If
            End If

        End If
        AnalyseMe("Red")
        AnalyseMe("Yellow")

        Select Case Init.PlayerSequence(CurrentPlayer).myColor
            Case "Red"
                MainFrm.pctCurrPlayer.Image = graphics.pb_red75.Image
            Case "Yellow"
                MainFrm.pctCurrPlayer.Image = graphics.pb_yellow75.Image

        End Select

        MainFrm.pb_undo.Image = graphics.pb_rollback_active.Image
        MainFrm.pb_draw_button.Image = graphics.pb_draw_active.Image
        MainFrm.pb_yield_button.Image = graphics.pb_yield_active.Image

        Application.DoEvents()
        Me.Cursor = Cursors.Default

        ' GameStage is Running before the check, so when the current player is a Computer
        ' Opponent, DoYellowMove runs straight away.
        GameStage = "Running"
        FirstMoveMade = True
        If GameStage = "Running" And Init.PlayerSequence(CurrentPlayer).myTypeOfPlayer = "Computer Opponent" Then
            Application.DoEvents()

            DoYellowMove()
        End If

        MainFrm.pctCurrPlayer.Select()

        ' The connection is closed only on full success, because the early exits above leave it as
        ' it was.
        If Connect.State = Data.ConnectionState.Open Then Connect.Close()
        Me.Close()

    End Sub

    Private Function RestorePawns() As Boolean
        ' Marks each pawn's current square with its start position's name and draws the image for
        ' its colour.
        For Each Pawn As PawnRecord In Init.Pawns
            Pawn.MyCurrentLocation.Tag = Pawn.MyStartPosition.Name
            Select Case Pawn.MyColor
                Case "Red"
                    Pawn.MyCurrentLocation.Image = graphics.pb_red.Image

                Case "Yellow"
                    Pawn.MyCurrentLocation.Image = graphics.pb_yellow.Image

            End Select

        Next

        ' The current-player image set here is set again near the end of btn_restore_Click.
        Select Case Init.PlayerSequence(CurrentPlayer).myColor
            Case "Red"
                MainFrm.pctCurrPlayer.Image = graphics.pb_red75.Image
            Case "Yellow"
                MainFrm.pctCurrPlayer.Image = graphics.pb_yellow75.Image

        End Select

        RestorePawns = True

    End Function

    Private Sub lv_MouseClick(sender As Object, e As MouseEventArgs) Handles lv.MouseClick

        ' With more than one row selected, no case matches, so the button keeps its previous
        ' state.
        Select Case lv.SelectedItems.Count
            Case 0
                btn_restore.Enabled = False
            Case 1
                Dim itm As ListViewItem = lv.SelectedItems(0)
                txt_game_id.Text = itm.Text
                txt_date.Text = itm.SubItems(1).Text

                ' The description is shortened by CompactString to a width of 200 with path-style
                ' ellipsis, and the ID is shown in the restore button caption.
                txt_description.Text = CompactString(itm.SubItems(2).Text, 200, txt_description.Font, TextFormatFlags.PathEllipsis)
                btn_restore.Text = "Restore Game " & txt_game_id.Text
                btn_restore.Enabled = True

        End Select


    End Sub

End Class
End Namespace
