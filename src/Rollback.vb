' Lets the player pick a recorded move and undo it together with every later move, optionally
' saving a restore point to the database first. On load the move history from Init is listed
' newest first, and clicking a row describes what undoing to that row will do. The undo button
' walks MoveHistory backwards, puts pawns back on their source squares, revives removed pawns from
' KilledPawns and lowers the move counters. It then truncates the history, rebuilds the last-move
' labels and turn indicator on MainFrm, and hands the turn to the player who made the selected
' move. The restore point is written through the SQL helper before any board state changes.
Imports Alquerque.MainFrm
Imports Alquerque.Init
Imports System.Data.SQLite
Imports Alquerque.MainMod

Namespace Alquerque
''' <summary>
''' The form keeps no game state of its own; it reads and rewrites the shared arrays in Init
''' (MoveHistory, Pawns, KilledPawns, PlayerSequence) and the controls on MainFrm.
''' </summary>
Public Class Rollback
    Private Sub Rollback_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        ' Enabled before the list is filled so that SelecteerRestorePoint can switch it off again
        ' when there is no history.
        btn_undo.Enabled = True
        SelecteerRestorePoint()
        SetUitleg()
        ' The checkbox's state at load decides whether the description box starts filled; later
        ' toggles are handled in chk_restorepoint_CheckedChanged.
        If chk_restorepoint.Checked Then
            Txt_Description.Enabled = True
            Txt_Description.Text = GenerateDescription()
        End If
    End Sub

    ''' <summary>
    ''' Fills the list view from MoveHistory, selects the newest move and writes its undo
    ''' description into txt_selection.
    ''' </summary>
    Private Sub SelecteerRestorePoint()
        lv.Items.Clear()
        Dim pb As PictureBox = Nothing
        ' A Nothing history means no moves have been recorded or everything was rolled back, so
        ' undo is disabled and the list stays empty.
        If MoveHistory Is Nothing Then
            Meld("Nothing to go back to yet..")
            btn_undo.Enabled = False
            Exit Sub
        End If
        Dim itm As ListViewItem
        ' Walking from the last index down to 0 puts the newest move in row 0, which is the row
        ' selected below.
        For i = MoveHistory.Length - 1 To 0 Step -1
            Dim li As ListViewItem = New ListViewItem
            ' Column order is record number, player alias, move number, source square, destination
            ' square, kill count; the event handlers and btn_undo_Click read the columns by these
            ' positions.
            li.Text = MoveHistory(i).RecNum.ToString
            li.SubItems.Add(PlayerSequence(MoveHistory(i).PlayerInx).myAlias)
            li.SubItems.Add(MoveHistory(i).MoveNumber)
            pb = MoveHistory(i).Source
            ' Only the last three characters of the picture box name are shown as the square
            ' label.
            li.SubItems.Add(Strings.Right(pb.Name, 3))
            pb = MoveHistory(i).Destination
            li.SubItems.Add(Strings.Right(pb.Name, 3))
            li.SubItems.Add(MoveHistory(i).KillCount)
            lv.Items.Add(li)
        Next
        'set focus on first item
        lv.Items(0).Selected = True
        lv.Items(0).Focused = True
        lv.Focus()
        lv.FocusedItem = lv.Items(0)
        lv.Select()

        ' The text built here matches the single-move wording of the click and key handlers,
        ' because row 0 is always the latest move.
        If lv.SelectedItems.Count <> 0 Then
            itm = lv.SelectedItems.Item(0)
            txt_selection.Text = "Roll back Move Number " & itm.Text
            txt_selection.Text = txt_selection.Text & vbCrLf & "Move Pawn on " & itm.SubItems(4).Text & " back to " & itm.SubItems(3).Text
            ' KillCount is compared as text, so a row shows the revive line for any count whose
            ' text is not "0".
            If itm.SubItems(5).Text <> "0" Then
                txt_selection.Text = txt_selection.Text & vbCrLf & "Undo the removal of " & itm.SubItems(5).Text & " pawn(s)"
            End If
            txt_selection.Text = txt_selection.Text & vbCrLf & "Give turn to make move back to player " & itm.SubItems(1).Text
        End If

    End Sub
    ''' <summary>
    ''' Writes a message into the status item named "status" of lbl_status.
    ''' </summary>
    Private Sub Meld(ByVal txt As String)
        lbl_status.Items("status").Text = txt
        ' DoEvents lets the status text repaint while long work, such as the restore point steps,
        ' is still running on the UI thread.
        Application.DoEvents()
    End Sub


    ''' <summary>
    ''' Cancel only closes the form; unlike btn_exit_Click it leaves Init.Connect open and keeps the
    ''' description text.
    ''' </summary>
    Private Sub btn_cancel_Click(sender As System.Object, e As System.EventArgs) Handles btn_cancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Handled on KeyUp so the arrow key has already moved the selection and the text describes the
    ''' newly selected row.
    ''' </summary>
    Private Sub lv_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles lv.KeyUp
        Dim listitem As ListViewItem
        ' The last index stands for the newest record number, which holds only while record
        ' numbers run from 0 without gaps.
        Dim InxLast As Integer = lv.Items.Count - 1

        Select Case e.KeyCode
            Case Keys.Up, Keys.Down

                If lv.SelectedItems.Count = 0 Then Exit Sub
                listitem = lv.SelectedItems.Item(0)

                ' Example: with 6 rows InxLast is 5; selecting record "5" gives the single-move
                ' text, while selecting "2" gives "Roll back Moves from Number 5 to Number 2".
                If listitem.Text = InxLast.ToString Then
                    txt_selection.Text = "Roll back Move Number " & listitem.Text
                    txt_selection.Text = txt_selection.Text & vbCrLf & "Move Pawn on " & listitem.SubItems(4).Text & " back to " & listitem.SubItems(3).Text
                    If listitem.SubItems(5).Text <> "0" Then
                        txt_selection.Text = txt_selection.Text & vbCrLf & "Undo the removal of " & listitem.SubItems(5).Text & " pawn(s)"
                    End If
                    txt_selection.Text = txt_selection.Text & vbCrLf & "Give turn to make move back to player " & listitem.SubItems(1).Text
                Else
                    ' The square, kill and player lines describe the selected move, which is the
                    ' last one undone when working down from the newest.
                    txt_selection.Text = "Roll back Moves from Number " & InxLast.ToString & " to Number " & listitem.Text & " (Top down)"
                    txt_selection.Text = txt_selection.Text & vbCrLf & "Move Pawn on " & listitem.SubItems(4).Text & " back to " & listitem.SubItems(3).Text
                    If listitem.SubItems(5).Text <> "0" Then
                        txt_selection.Text = txt_selection.Text & vbCrLf & "Undo the removal of " & listitem.SubItems(5).Text & " pawn(s)"
                    End If
                    txt_selection.Text = txt_selection.Text & vbCrLf & "Give turn to make move back to player " & listitem.SubItems(1).Text
                End If
        End Select
    End Sub


    ''' <summary>
    ''' Same description logic as lv_KeyUp, applied only when exactly one row is selected after a
    ''' click.
    ''' </summary>
    Private Sub lv_MouseClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles lv.MouseClick
        Dim AantalSelects As Integer = lv.SelectedItems.Count
        Dim listitem As ListViewItem
        Dim InxLast As Integer = lv.Items.Count - 1

        If AantalSelects = 1 Then

            listitem = lv.SelectedItems.Item(0)

            If listitem.Text = InxLast.ToString Then
                txt_selection.Text = "Roll back Move Number " & listitem.Text
                txt_selection.Text = txt_selection.Text & vbCrLf & "Move Pawn on " & listitem.SubItems(4).Text & " back to " & listitem.SubItems(3).Text
                If listitem.SubItems(5).Text <> "0" Then
                    txt_selection.Text = txt_selection.Text & vbCrLf & "Undo the removal of " & listitem.SubItems(5).Text & " pawn(s)"
                End If
                txt_selection.Text = txt_selection.Text & vbCrLf & "Give turn to make move back to player " & listitem.SubItems(1).Text
            Else
                txt_selection.Text = "Roll back Moves from Number " & InxLast.ToString & " to Number " & listitem.Text & " (Top down)"
                txt_selection.Text = txt_selection.Text & vbCrLf & "Move Pawn on " & listitem.SubItems(4).Text & " back to " & listitem.SubItems(3).Text
                If listitem.SubItems(5).Text <> "0" Then
                    txt_selection.Text = txt_selection.Text & vbCrLf & "Undo the removal of " & listitem.SubItems(5).Text & " pawn(s)"
                End If
                txt_selection.Text = txt_selection.Text & vbCrLf & "Give turn to make move back to player " & listitem.SubItems(1).Text
            End If
        End If
    End Sub


    ''' <summary>
    ''' Fills the note box warning that rolled-back moves are removed from the history for good.
    ''' </summary>
    Private Sub SetUitleg()
        Dim msg As String

        msg = "Note:" & vbCrLf & "All Moves that are rolled back are permanently removed from the Moves History. Consider to create a restorepoint if you want to be able to undo the restore."

        Txt_uitleg.Text = msg
    End Sub
    ''' <summary>
    ''' Unchecking clears and disables the description, so MakeRestorePoint is only reached with a
    ''' description typed or generated while checked.
    ''' </summary>
    Private Sub chk_restorepoint_CheckedChanged(sender As Object, e As EventArgs) Handles chk_restorepoint.CheckedChanged
        If chk_restorepoint.Checked Then
            Txt_Description.Enabled = True
            Txt_Description.Text = GenerateDescription()
        Else
            Txt_Description.Text = ""
            Txt_Description.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Builds a default description from the current time; hour, minute and second are padded by
    ''' prefixing "0" and keeping two characters, so hour 9 becomes "09" and hour 14 stays "14",
    ''' while year, month and day are not padded.
    ''' </summary>
    Private Function GenerateDescription() As String
        Dim NewDescription As String

        NewDescription = "Restore Point for Rollback on " & Date.Now.Year.ToString & "-" & Date.Now.Month.ToString & "-" & Date.Now.Day.ToString & " " & Strings.Right("0" & Date.Now.Hour.ToString, 2) & ":" & Strings.Right("0" & Date.Now.Minute.ToString, 2) & ":" & Strings.Right("0" & Date.Now.Second.ToString, 2)
        Return NewDescription
    End Function

    ''' <summary>
    ''' Performs the rollback: optional restore point, reversing moves from the newest down to the
    ''' selected record, truncating the history, then restoring counters, labels and the current
    ''' player.
    ''' </summary>
    Private Sub btn_undo_Click(sender As System.Object, e As System.EventArgs) Handles btn_undo.Click
        Dim NewMovHistoryRecList As MoveHistoryRecord()

        Dim RestorepointOK As Boolean
        Dim ErrorMsg As String


        'Set pointers
        Dim SelectedPlayerInx As Integer = -1
        Dim SelectedPawnInx As Integer = -1

        Dim pb As PictureBox = Nothing
        Dim pbDestination As PictureBox

        Dim InxMark As Integer = -1

        Dim i As Integer
        Dim FirstPawnInx As Integer
        Dim LastPawnInx As Integer

        ' Nothing happens without a move chosen in the list, so no restore point is made either.
        If lv.SelectedItems.Count = 0 Then Exit Sub

        'Start Restore Point if required. Stop if wrong.
        'Check Input screen please. Only if checkbox = checked!!

        If chk_restorepoint.Checked Then
            ' An empty description blocks the restore point and the rollback together, returning
            ' focus to the description box.
            If Len(Txt_Description.Text) = 0 Then
                MsgBox("Please give this save game a description first.", MsgBoxStyle.Exclamation, "Rollback says:")
                Txt_Description.Select()
                Exit Sub
            Else
                RestorepointOK = False
                ErrorMsg = ""
                ' RestorepointOK is set to False first because MakeRestorePoint only ever sets it
                ' to True on success.
                MakeRestorePoint(RestorepointOK, ErrorMsg)
                If RestorepointOK = False Then
                    ' Only a Yes answer continues without a restore point; No cancels before any
                    ' board state is touched.
                    Select Case MsgBox("Failed to make a restorepoint: " & vbCrLf & ErrorMsg & vbCrLf & "Continue with Rollback anyway?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Rollback says:")
                        Case MsgBoxResult.Ok
                        Case MsgBoxResult.Yes
                        Case Else
                            Meld("Rollback cancelled.")
                            Exit Sub
                    End Select
                End If
            End If
        End If


        'Handle ROLLBACK
        '===============

        If Init.Debugrun Then MainMod.WriteLog("[RollBack] start")

        Dim listitem As ListViewItem = lv.SelectedItems.Item(0)
        ' The record number shown in column 0 is used directly as an index into MoveHistory, so
        ' the loops below rely on RecNum matching each record's position.
        Dim StartFromMoveHistoryRec As Integer = CInt(listitem.Text)

        If Init.Debugrun Then MainMod.WriteLog("Rollback ------------------")

        'Reset History
        For i = MoveHistory.Length - 1 To StartFromMoveHistoryRec Step -1

            'Set pointers
            SelectedPawnInx = Init.MoveHistory(i).PawnInx
            SelectedPlayerInx = Init.MoveHistory(i).PlayerInx
            ' The source square receives the destination's image, so the pawn reappears with the
            ' picture it showed where it stood.
            pb = Init.MoveHistory(i).Source
            pbDestination = Init.MoveHistory(i).Destination
            pb.Image = pbDestination.Image
            ' The tag of an occupied square holds the pawn's start position name; this is how the
            ' pawn on a square is identified.
            pb.Tag = Init.Pawns(SelectedPawnInx).MyStartPosition.Name

            'Remove Destination
            pbDestination.Image = Nothing
            ' An empty tag and no image mark the destination square as free again.
            pbDestination.Tag = ""
            'Set new location
            Pawns(SelectedPawnInx).MyCurrentLocation = pb


            If Init.Debugrun Then MainMod.WriteLog("Rollback PawnInx=" & Init.MoveHistory(i).PawnInx)
            If Init.Debugrun Then MainMod.WriteLog("Rollback Pbsource.name=" & pb.Name)
            If Init.Debugrun Then MainMod.WriteLog("Rollback pbDestination.name=" & pbDestination.Name)
            If Init.Debugrun Then MainMod.WriteLog("Rollback pbDestination.tag=" & pbDestination.Tag)
            If Init.Debugrun Then MainMod.WriteLog("Rollback Pbsource.tag=" & pb.Tag)
            If Init.Debugrun Then MainMod.WriteLog("[RollBack] terugzetten pawn van " & pbDestination.Name & " naar " & pb.Name)
            If Init.Debugrun Then MainMod.WriteLog("Rollback ------------------")


            'Adjust Move counter
            Select Case Init.PlayerSequence(SelectedPlayerInx).myColor
                ' Each undone move lowers its player's counter by one; counters for the remaining
                ' moves are set again from the history further down.
                Case "Red"
                    RedMoveCount = RedMoveCount - 1
                Case "Yellow"
                    YellowMoveCount = YellowMoveCount - 1
            End Select
            'Revive any killed pawns
            If Init.MoveHistory(i).KillCount <> 0 Then
                If Init.Debugrun Then MainMod.WriteLog("[RollBack] Killcount <>0 , dus pawns terugzetten")
                ' Removed pawns are looked up by the move's record number, matching the MoveInx
                ' stored in KilledPawns.
                ReviveKilledPawns(Init.MoveHistory(i).RecNum)
            End If
        Next

        'Adjust MoveHistoryList
        'Make empty list if rolled back to start of game
        If StartFromMoveHistoryRec = 0 Then
            If Init.Debugrun Then MainMod.WriteLog("[RollBack] undo rec = 0 dus legen History")
            ' Undoing from record 0 removes every move, so the history becomes Nothing, the same
            ' state as a new game.
            Init.MoveHistory = Nothing
        Else
            If Init.Debugrun Then MainMod.WriteLog("[RollBack] lengte History =" & Init.MoveHistory.Length)
            ' Copies records 0 up to the one before the selected record into a new array; the
            ' selected record and all later ones are dropped.
            For i = 0 To StartFromMoveHistoryRec - 1
                If NewMovHistoryRecList Is Nothing Then
                    InxMark = 0
                Else
                    InxMark += 1
                End If
                ' The array grows by one element per copied record, so InxMark always points at
                ' its last slot.
                ReDim Preserve NewMovHistoryRecList(InxMark)
                NewMovHistoryRecList(InxMark) = Init.MoveHistory(i)
            Next
            Init.MoveHistory = NewMovHistoryRecList
            If Init.Debugrun Then MainMod.WriteLog("[RollBack] na rollback lengte History =" & Init.MoveHistory.Length)
        End If

        ' Rebuilds the counters and last-move labels from at most the final two remaining records.
        If Init.MoveHistory IsNot Nothing Then
            FirstPawnInx = -1

            If Init.MoveHistory.Length = 1 Then
                FirstPawnInx = 1
                ' Only one colour has a move left; the other colour's last-move label is emptied.
                MainFrm.red_moves.Text = ""
                MainFrm.yellow_moves.Text = ""
            Else
                If Init.MoveHistory.Length >= 1 Then
                    FirstPawnInx = 2
                End If
            End If

            If FirstPawnInx <> -1 Then
                ' Example: with 5 records FirstPawnInx is 2, so LastPawnInx is 3 and records 3 and
                ' 4 set the counters and labels; with 1 record LastPawnInx is 0 and only that
                ' record's colour label is filled.
                LastPawnInx = Init.MoveHistory.Length - FirstPawnInx
                'Adjust Global MoveCount to latest valid move
                For i = LastPawnInx To Init.MoveHistory.Length - 1
                    Select Case Init.PlayerSequence(Init.MoveHistory(i).PlayerInx).myColor
                        Case "Red"
                            RedMoveCount = Init.MoveHistory(i).MoveNumber
                            MainFrm.red_moves.Text = "Move " & RedMoveCount & " - " & Strings.Right(Init.MoveHistory(i).Source.Name, 3) & " to " & Strings.Right(Init.MoveHistory(i).Destination.Name, 3)
                        Case "Yellow"
                            YellowMoveCount = Init.MoveHistory(i).MoveNumber
                            MainFrm.yellow_moves.Text = "Move " & YellowMoveCount & " - " & Strings.Right(Init.MoveHistory(i).Source.Name, 3) & " to " & Strings.Right(Init.MoveHistory(i).Destination.Name, 3)
                    End Select
                Next
            End If
            ' MoveHistoryInx points at the last remaining record.
            MoveHistoryInx = Init.MoveHistory.Length - 1
        Else
            ' With no history left both counters and both last-move labels start again from zero
            ' and empty.
            RedMoveCount = 0
            YellowMoveCount = 0
            MainFrm.red_moves.Text = ""
            MainFrm.yellow_moves.Text = ""
        End If

        'Disable Rollback selection
        btn_undo.Enabled = False
        ' The undo button is disabled after one rollback, and focus moves to Exit.
        btn_exit.Select()

        For i = 0 To 1
            ' The turn goes to the player whose alias is on the selected row, the one who made the
            ' earliest undone move; with no match CurrentPlayer keeps its value.
            If PlayerSequence(i).myAlias = listitem.SubItems(1).Text Then
                CurrentPlayer = i
            End If
        Next
        ' The side to move plays from the rolled-back board, so its routes are worked out anew.
        AnalyseMe(PlayerSequence(CurrentPlayer).myColor)

        'Show colored border for new playersequence
        Select Case PlayerSequence(Init.CurrentPlayer).myColor
            Case "Red"
                ' The turn indicator on the main form shows the colour of the player now to move.
                MainFrm.pctCurrPlayer.Image = graphics.pb_red75.Image
            Case "Yellow"
                MainFrm.pctCurrPlayer.Image = graphics.pb_yellow75.Image
        End Select

        Meld("Rollback completed, click Exit to return to Game.")
        ' The main form prompts the restored player by alias.
        MainFrm.txt_info.Text = PlayerSequence(CurrentPlayer).myAlias & " make your move."

        If Init.Debugrun Then MainMod.WriteLog("Rollback gives turn back to " & PlayerSequence(Init.CurrentPlayer).myAlias)

        ' When the player to move is the computer, pending UI events are processed first and then
        ' DoYellowMove is called straight away.
        If PlayerSequence(CurrentPlayer).myTypeOfPlayer = "Computer Opponent" Then
            Application.DoEvents()
            DoYellowMove()
        End If

    End Sub

    ''' <summary>
    ''' Puts back every pawn removed by the move with the given record number, then removes those
    ''' entries from KilledPawns. It is only called for moves with a non-zero KillCount.
    ''' </summary>
    Private Sub ReviveKilledPawns(ByVal MoveInx As Integer)
        Dim PawnInx As Integer = 0
        Dim KillingField As PictureBox = Nothing
        Dim RemainingKilledPawns() As KilledPawnsRecord
        Dim RecInx As Integer = -1

        If Init.Debugrun Then MainMod.WriteLog("[RollBack-ReviveKilledPawns] start")

        'Search moveinx in killedpawn list
        For i As Integer = 0 To Init.KilledPawns.Length - 1
            ' One move can remove several pawns, so the whole list is scanned rather than stopping
            ' at the first match.
            If Init.KilledPawns(i).MoveInx = MoveInx Then
                PawnInx = Init.KilledPawns(i).PawnInx
                If Init.Debugrun Then MainMod.WriteLog("[RollBack-ReviveKilledPawns] Gevonden Killed pawninx= " & PawnInx)
                KillingField = Init.KilledPawns(i).KillingField

                ' Any pawn whose colour is not "Red" gets the yellow image.
                If Init.Pawns(PawnInx).MyColor = "Red" Then
                    KillingField.Image = graphics.pb_red.Image
                Else
                    KillingField.Image = graphics.pb_yellow.Image
                End If

                ' The square regains the pawn's identifying tag and becomes the pawn's current
                ' location, undoing both sides of the removal.
                KillingField.Tag = Init.Pawns(PawnInx).MyStartPosition.Name
                If Init.Debugrun Then MainMod.WriteLog("[RollBack-ReviveKilledPawns] terugzetten van WasteBin naar " & KillingField.Name)

                Init.Pawns(PawnInx).MyCurrentLocation = KillingField
                ' -1 marks the entry as revived so the pass below leaves it out.
                Init.KilledPawns(i).MoveInx = -1
            End If
        Next

        'Now reset killedpawns list
        For i As Integer = 0 To Init.KilledPawns.Length - 1
            ' Builds a new array from the entries not marked -1, keeping their order.
            If Init.KilledPawns(i).MoveInx <> -1 Then
                If RemainingKilledPawns Is Nothing Then
                    RecInx = 0
                    ReDim RemainingKilledPawns(0)
                Else
                    RecInx += 1
                    ReDim Preserve RemainingKilledPawns(RecInx)
                End If
                RemainingKilledPawns(RecInx) = Init.KilledPawns(i)
            End If
        Next
        ' When no entries remain the list becomes Nothing and KilledPawnInx ends at -1; otherwise
        ' KilledPawnInx is the last kept index.
        Init.KilledPawns = RemainingKilledPawns
        Init.KilledPawnInx = RecInx
        If Init.Debugrun Then MainMod.WriteLog("[RollBack-ReviveKilledPawns] einde")
    End Sub

    ''' <summary>
    ''' Saves the whole game state under a new save game ID in five steps, reporting success through
    ''' RestorePointOK and the last failure through ErrorMsg.
    ''' </summary>
    Private Sub MakeRestorePoint(ByRef RestorePointOK As Boolean, ByRef ErrorMsg As String)

        'Make sure to revert back before exiting this Sub
        Me.Cursor = Cursors.AppStarting

        Dim SaveGameID As Integer
        Dim Problem As Boolean = False

        ' The new save game ID comes from the SQL helper's GME_SEQ1_NEXTVAL and is shared by all
        ' five writes.
        SaveGameID = SQL.GME_SEQ1_NEXTVAL

        'Save Meta Game Information
        Meld("Step1: Save Meta Game Data")
        ' Step 1 failing ends the method at once, before SQL.doRollBack is reached.
        If SQL.WriteToSaveGames(SaveGameID, Txt_Description.Text) = True Then
            Meld("Step 1 complete")
        Else
            Problem = True
            Me.Cursor = Cursors.Default
            ErrorMsg = "Could not save Meta Game Data"
            Meld("Cannot continue save without correctly Stored Meta Game data.")
            Exit Sub
        End If
        'Save Player Information
        Meld("Step2: Saving Player Information")
        ' From step 2 on a failure only sets Problem, so the remaining steps still run and
        ' ErrorMsg holds the last failure.
        If SQL.WritePlayer(SaveGameID) = True Then
            Meld("Step 2 complete")
        Else
            Me.Cursor = Cursors.Default
            Problem = True
            ErrorMsg = "Could not save Player Information"
            Meld("")
        End If

        'Save Pawn Information
        Meld("Step3: Saving Pawn Information")
        If SQL.WritePawns(SaveGameID) = True Then
            Meld("Step 3 complete")
        Else
            Me.Cursor = Cursors.Default
            Problem = True
            ErrorMsg = "Could not save Pawn Information"
            Meld("")
        End If

        'Save Move History Information.
        If Init.MoveHistory IsNot Nothing Then
            Meld("Step 4: Saving Moves History")
            If SQL.WriteMovesHistory(SaveGameID) = True Then
                Meld("Step 4 complete")
            Else
                Me.Cursor = Cursors.Default
                Problem = True
                ErrorMsg = "Could not save Moves History"
                Meld("")
            End If
        End If

        'Save Killed Pawns History Information.
        If Init.KilledPawns IsNot Nothing Then
            Meld("Step 5: Saving Removed Pawns Information")
            If SQL.WriteKilledPawns(SaveGameID) = True Then
                Meld("Step 5 complete")
            Else
                Me.Cursor = Cursors.Default
                Problem = True
                ErrorMsg = "Could not save Removed Pawns Information"
                Meld("")
            End If
        End If
        ' Any problem in steps 2 to 5 leads to SQL.doRollBack and leaves RestorePointOK as the
        ' caller set it.
        If Problem = True Then
            Me.Cursor = Cursors.Default
            SQL.doRollBack()
            Exit Sub
        End If

        Meld("Restorepoint succesfully made with ID " & SaveGameID.ToString & ".")

        ' Success is only reported after all attempted steps have passed.
        RestorePointOK = True

        'Restore pointer
        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Closes the shared database connection if it is open, clears the description and closes the
    ''' form.
    ''' </summary>
    Private Sub btn_exit_Click(sender As System.Object, e As System.EventArgs) Handles btn_exit.Click

        If Init.Connect.State = ConnectionState.Open Then
            Init.Connect.Close()
        End If

        Txt_Description.Text = ""

        Me.Close()
    End Sub
End Class
End Namespace
