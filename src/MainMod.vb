' Runs the turns of a two-colour (Red and Yellow) board game drawn on MainFrm. Board cells are
' PictureBoxes: a cell's Tag holds the start-position name of the pawn on it, or is empty when the
' cell is free. Pawns and SimPawns hold each pawn's colour, location and computed moves. A turn
' goes from SwapPlayers, which calls AnalyseMe to fill each pawn's single-step Route and longest
' capture chain KillSteps, through DoBoardMouseDown (enable drops), DoBoardMouseMove (start the
' drag) and DoBoardDragDrop (animate, record, strike, check for a win, swap). Neighbours come from
' Get_Aangrenzend through the shared Aangrenzend array, and capture landings come from the
' KillSteps table read with SQL.Get_String.
Namespace Alquerque
Module MainMod

    ''' <summary>
    ''' Prepares the start-of-game dice throw for the player at CurrentPlayer. The dice panel is
    ''' moved onto MainFrm at a fixed spot and raised, and the current-player picture and prompt
    ''' show that player's colour and alias.
    ''' </summary>
    Public Sub BepaalWieErBegint()
        'firstly, bring dice to top
        graphics.Dice_Panel.Parent = MainFrm
        graphics.Dice_Panel.Location = New Point(632, 377)
        graphics.Dice_Panel.BringToFront()
        ' Only "Red" and "Yellow" are matched; any other colour leaves the current-player picture
        ' as it was.
        Select Case PlayerSequence(CurrentPlayer).myColor

            Case "Red"
                graphics.pb_curr_player.Image = graphics.pb_red.Image
            Case "Yellow"
                graphics.pb_curr_player.Image = graphics.pb_yellow.Image
        End Select
        graphics.txt_info.Text = PlayerSequence(CurrentPlayer).myAlias & " throw the dice."
    End Sub


    ''' <summary>
    ''' Handles a press on a board cell. A left press on a movable pawn of the player to move sets
    ''' MouseIsDown, which DoBoardMouseMove turns into a drag. It also marks as drop targets only
    ''' the cells in that pawn's Route plus the first landing of its KillSteps, as AnalyseMe
    ''' computed them. A right press shows a diagnostic box for the cell and any pawn on it.
    ''' </summary>
    Public Sub DoBoardMouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs)
        Dim ClickedCell As PictureBox = CType(sender, PictureBox)
        Dim Inx As Integer = -1
        ' An occupied cell's Tag holds its pawn's start-position name, as DoBoardDragDrop and
        ' RestoreAllTags set it.
        If ClickedCell.Tag = "" Then 'empty cell, no pawn to grab
            Inx = -1
        Else
            Inx = GetPawnInx(ClickedCell)
            ' A tagged cell whose pawn cannot be found is reported and ignored, so no drag can
            ' start from it.
            If Inx = -1 Then
                MsgBox("Could not find Pawn Index for " & ClickedCell.Tag)
                Exit Sub
            End If
        End If
        ' A left press on an empty cell (Inx = -1) falls through both branches and does nothing.
        If e.Button = MouseButtons.Left And Inx >= 0 Then
            ' While GameStage is "Idle", no drop targets are set and MouseIsDown stays unset, so
            ' no move can be dragged.
            If GameStage <> "Idle" Then
                'remove enabled all for allowdrop
                DisAllowDropOnAll()
                'then enable only for apropriate neighbours
                If Pawns(Inx).MyColor = PlayerSequence(CurrentPlayer).myColor And Pawns(Inx).CanMove = True Then
                    MouseIsDown = True
                    Dim temp As String = ""
                    ' The length checks treat six characters as one cell name, matching the
                    ' six-character "pb_" cells the drop and tag resets work on; Left(..., 6)
                    ' takes the first landing of a comma-separated chain.
                    If Pawns(Inx).Route.Length >= 6 Then temp = Pawns(Inx).Route
                    ' Of a capture chain only the first landing cell takes the drop; each further
                    ' jump is a drop of its own.
                    If Pawns(Inx).KillSteps.Length >= 6 And temp.Length >= 6 Then
                        ' For example, Route "A,B" and KillSteps "C,D" (six-character names) give
                        ' the target list "A,B,C".
                        temp &= "," & Left(Pawns(Inx).KillSteps, 6)
                    ElseIf Pawns(Inx).KillSteps.Length >= 6 And temp.Length = 0 Then
                        temp = Left(Pawns(Inx).KillSteps, 6)
                    End If
                    Dim steps() As String = temp.Split(","c)
                    For Each step_ As String In steps
                        Try
                            ' A name not found among MainFrm's top-level controls yields Nothing,
                            ' so setting AllowDrop throws and the catch skips that name.
                            Dim stepPB As PictureBox = TryCast(MainFrm.Controls(step_), PictureBox)
                            stepPB.AllowDrop = True
                        Catch ex As Exception
                            '-> We do not care.
                        End Try
                    Next
                End If
                ' Lets the form process pending messages before a drag can begin.
                Application.DoEvents()
            End If
        ElseIf e.Button = MouseButtons.Right Then
            'give me "identities"
            If Inx = -1 Then
                ' Right-click diagnostics for an empty cell: its name and whether it currently
                ' accepts drops.
                MsgBox("Empty Cell:" + vbCrLf +
                       "Location Clicked :" & ClickedCell.Name & vbCrLf &
                       "Allow DragDrop : " & ClickedCell.AllowDrop & vbCrLf,
                       MsgBoxStyle.Information, Title:="Game says")
            Else
                MsgBox("Cell:" + vbCrLf +
                       "Location Clicked :" & ClickedCell.Name & vbCrLf &
                       "My Current Location :" & Pawns(Inx).MyCurrentLocation.Name & vbCrLf &
                       "My Array Index :" & Inx.ToString & vbCrLf &
                       "Colour :" & Pawns(Inx).MyColor & vbCrLf &
                       "Allow DragDrop : " & ClickedCell.AllowDrop & vbCrLf &
                       "Tag : " & ClickedCell.Tag & vbCrLf &
                       "Can Move: " & Pawns(Inx).CanMove & vbCrLf &
                       "Singlestep Route : " & Pawns(Inx).Route & vbCrLf &
                       "Kill Route : " & Pawns(Inx).KillSteps & vbCrLf,
                       MsgBoxStyle.Information, Title:="Game says")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Completes a dragged move from pb_source to pb_sender. A drop on the same cell is ignored,
    ''' and a drop on an occupied cell forfeits the turn. Otherwise it animates the pawn, moves its
    ''' tag and location, appends a MoveHistory record and removes any jumped enemy. It then either
    ''' lets the same human continue a capture chain or checks for a win and passes the turn.
    ''' </summary>
    Public Sub DoBoardDragDrop(ByRef sender As Object, ByRef e As DragEventArgs, pb_source As PictureBox, pb_sender As PictureBox)
        ' Looked up before anything changes, while pb_source still carries the pawn's tag;
        ' MoveFromA2B clears that tag.
        Dim pbSourceInx As Integer = GetPawnInx(pb_source)
        Dim temp As String = ""
        If pb_sender.Name = pb_source.Name Then
            'drop on self
            If Debugrun Then WriteLog("[DoBoardDragDrop] drop on self")
            Exit Sub
        Else
            ' Any accepted drop clears the right to forgo; only a capture that can continue sets
            ' it again below.
            UserCanForgoNextMove = False
            If pb_sender.Tag <> "" Then
                'illegal move
                temp = "Illegal move to occupied cell!" & vbCrLf
                temp &= PlayerSequence(CurrentPlayer).myAlias & " wants to move from " & pb_source.Name & vbCrLf
                temp &= " to " & pb_sender.Name & " wich is occupied by " & Pawns(GetPawnInx(pb_sender)).MyColor & vbCrLf
                temp &= PlayerSequence(CurrentPlayer).myAlias & " looses his turn. "
                MsgBox(temp, vbOKCancel Or vbExclamation, "Illegal Move")
                ' Passing the turn here also recomputes the other player's moves, since
                ' SwapPlayers calls AnalyseMe.
                SwapPlayers()
                Exit Sub
            End If
        End If


        ' MoveFromA2B already empties the source image and tag and puts the image on the
        ' destination; the lines below set the tags that mark occupancy.
        MoveFromA2B(pb_source, pb_sender)

        'make the move physical
        pb_source.Tag = ""
        ' The destination Tag becomes the pawn's start-position name, the same value
        ' RestoreAllTags writes back, so a later tag rebuild agrees with this move.
        pb_sender.Tag = Pawns(pbSourceInx).MyStartPosition.Name

        pb_source.Image = Nothing

        ' The old location is untagged before MyCurrentLocation is reassigned, and only then is
        ' the new cell tagged; after the assignment the old cell is no longer reachable through
        ' the pawn.
        Pawns(pbSourceInx).MyCurrentLocation.Tag = ""
        Pawns(pbSourceInx).MyCurrentLocation = pb_sender
        Pawns(pbSourceInx).MyCurrentLocation.Tag = Pawns(pbSourceInx).MyStartPosition.Name

        ' The drop highlight from DoBoardDragEnter is hidden and reparented to pb_park, so it no
        ' longer sits inside a board cell.
        MainFrm.focus_kader1.Visible = False
        MainFrm.focus_kader1.Parent = MainFrm.pb_park
        ' MoveHistory grows by one record per accepted move, and MoveHistoryInx indexes the newest
        ' record. StrikePawn relies on this to count kills against this move, so the record must
        ' exist before StrikePawn runs.
        If MoveHistory Is Nothing Then
            MoveHistoryInx = 0
            ReDim MoveHistory(MoveHistoryInx)
        Else
            MoveHistoryInx += 1
            ReDim Preserve MoveHistory(MoveHistoryInx)
        End If
        MoveHistory(MoveHistoryInx).RecNum = MoveHistoryInx
        MoveHistory(MoveHistoryInx).PlayerInx = CurrentPlayer
        ' MoveNumber is filled in by the colour switch below; KillCount starts at 0 and StrikePawn
        ' increments it.
        MoveHistory(MoveHistoryInx).MoveNumber = 0
        MoveHistory(MoveHistoryInx).PawnInx = pbSourceInx
        MoveHistory(MoveHistoryInx).Source = pb_source
        MoveHistory(MoveHistoryInx).Destination = pb_sender
        MoveHistory(MoveHistoryInx).KillCount = 0
        RollBackPossible = True

        ' any killsteps?
        Dim PawnKilled As String = SQL.Get_String("select Step from KillSteps where Cell='" & pb_source.Name.Replace("'", "''") & "' and Destination='" & pb_sender.Name.Replace("'", "''") & "'")

        'increase counter
        Select Case PlayerSequence(CurrentPlayer).myColor

            ' Move counters are kept per colour, so each side numbers its own moves; the label
            ' shows the last three characters of each cell name.
            Case "Red"
                RedMoveCount += 1
                MoveHistory(MoveHistoryInx).MoveNumber = RedMoveCount
                MainFrm.red_moves.Text = "Move " & RedMoveCount & " - " & Right(pb_source.Name, 3) & " to " & Right(pb_sender.Name, 3)
            Case "Yellow"
                YellowMoveCount += 1
                MoveHistory(MoveHistoryInx).MoveNumber = YellowMoveCount
                MainFrm.yellow_moves.Text = "Move " & YellowMoveCount & " - " & Right(pb_source.Name, 3) & " to " & Right(pb_sender.Name, 3)
        End Select

        ' PawnKilled is the Step the KillSteps table gives for this source and destination, which
        ' is the jumped cell. Only a result of exactly six characters counts as a capture;
        ' anything else is treated as a plain step.
        If PawnKilled.Length = 6 Then
            'yep, enemy pawn killed.
            StrikePawn(PawnKilled)
            'strikepawn function will ensure they are moved to WasteBin
            'can the mover kill more?
            If PawnCanKill(pbSourceInx) And PlayerSequence(CurrentPlayer).myTypeOfPlayer = "Human Opponent" Then
                'yes, we must set a flag to say that current user can forgo his 2 strike move.
                ' The next drop starts from the landing cell, so its routes are worked out anew.
                AnalyseMe(PlayerSequence(CurrentPlayer).myColor)
                ' Exiting without SwapPlayers keeps the same human on turn, so the next drop
                ' continues the chain from the landing cell; the enabled forgo_move control is
                ' offered for declining it.
                UserCanForgoNextMove = True
                MainFrm.forgo_move.Enabled = True
                MainFrm.forgo_move.Image = graphics.forgo_move_enabled.Image
                Exit Sub
            End If
        End If

        ' A "Computer Opponent" drop neither checks for a win nor swaps turns here. For other
        ' players, Check4Win shows its own game-over messages, and the turn passes only when it
        ' finds no win.
        If PlayerSequence(CurrentPlayer).myTypeOfPlayer <> "Computer Opponent" Then
            If Not Check4Win() Then
                'no win yet,continue with normal behavior
                If Debugrun Then WriteLog("[DoBoardDragDrop] calls SwapPlayers")
                SwapPlayers()
                If Debugrun Then WriteLog("[DoBoardDragDrop] einde")
            End If
        End If
    End Sub
    ''' <summary>
    ''' Highlights a cell the drag passes over. The sender is the hovered cell, and only if it
    ''' accepts drops is focus_kader1 moved inside it at (0,0) and shown; the Copy effect is set
    ''' either way.
    ''' </summary>
    Public Sub DoBoardDragEnter(ByRef sender As Object, ByRef e As DragEventArgs, pb As PictureBox)
        'get object descriptor
        Dim pb_source As PictureBox = CType(sender, PictureBox)
        Dim kader As PictureBox = MainFrm.focus_kader1
        e.Effect = DragDropEffects.Copy
        If pb_source.AllowDrop Then
            kader.Parent = sender
            kader.Top = 0
            kader.Left = 0
            kader.BringToFront()
            kader.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Hides both highlight frames when a drag leaves a cell; the next DoBoardDragEnter shows
    ''' focus_kader1 again if the new cell accepts drops.
    ''' </summary>
    Public Sub DoBoardDragLeave(ByRef sender As Object, ByRef e As EventArgs, ByRef pb As PictureBox)
        'remove focus ramen
        MainFrm.focus_kader1.Visible = False
        MainFrm.focus_kader2.Visible = False
    End Sub

    Public Sub DoBoardMouseLeave(sender As Object, e As System.EventArgs)
        ' On mouse leave, the frames are hidden only while Waiting4Selection is set.
        If Waiting4Selection = True Then
            'remove focus ramen
            MainFrm.focus_kader1.Visible = False
            MainFrm.focus_kader2.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Turns the press flagged by DoBoardMouseDown into a drag whose data is the sender cell
    ''' itself. DoDragDrop returns only after the drag ends, and MouseIsDown is then cleared, so one
    ''' press starts at most one drag.
    ''' </summary>
    Public Sub DoBoardMouseMove(sender As Object, e As System.Windows.Forms.MouseEventArgs)
        If MouseIsDown Then
            ' A move that begins over an empty cell cancels the pending press.
            If CType(sender, PictureBox).Tag = "" Then
                'wrong starting point
                MouseIsDown = False
                Exit Sub
            End If
            If e.Button = MouseButtons.Left And MouseIsDown Then
                sender.DoDragDrop(sender, DragDropEffects.Copy)
            End If
            MouseIsDown = False
        End If
    End Sub

    Public Sub DoBoardMouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs)
    End Sub

    ''' <summary>
    ''' Returns True as soon as one enemy pawn is next to this pawn's current cell and the KillSteps
    ''' table gives a free landing cell beyond it. It reads the real board tags, so it reflects the
    ''' position after the drop.
    ''' </summary>
    Public Function PawnCanKill(ByRef PawnInx As Integer) As Boolean
        'called from DragDrop procedure.
        'intent: if a pawn just killed we can  kill again we must alert the user.
        '           - if man: he can click skip.
        '           - if computer, we auto run moves until chain ended.
        Dim tempbool As Boolean = False
        Dim EnemyInx As Integer = -1
        Dim neighbour As String = ""
        Dim pb As PictureBox = Nothing
        Dim enemyColor As String = ""
        ' Any colour other than "Red" treats "Red" as the enemy.
        Select Case Pawns(PawnInx).MyColor
            Case "Red"
                enemyColor = "Yellow"
            Case Else
                enemyColor = "Red"
        End Select

        ' Get_Aangrenzend refills the shared Aangrenzend array, which the loop then reads straight
        ' away.
        Get_Aangrenzend(Pawns(PawnInx).MyCurrentLocation.Name)
        For Each item_ In Aangrenzend
            If item_.Cell.Tag <> "" Then
                EnemyInx = GetPawnInx(item_.Cell)
                If EnemyInx <> -1 Then
                    If Pawns(EnemyInx).MyColor = enemyColor Then
                        'get target cell
                        neighbour = SQL.Get_String("select Destination from KillSteps where Cell = '" & Pawns(PawnInx).MyCurrentLocation.Name.Replace("'", "''") & "' and Step='" & item_.Cell.Name.Replace("'", "''") & "'")
                        ' The query escapes single quotes in both cell names; an empty result
                        ' means there is no jump over that neighbour.
                        If neighbour <> "" Then
                            pb = TryCast(MainFrm.Controls(neighbour), PictureBox)
                            If pb IsNot Nothing Then
                                ' The landing cell must be free; a tagged landing cell blocks that
                                ' capture.
                                If pb.Tag = "" Then
                                    tempbool = True
                                    Exit For
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        Next
        PawnCanKill = tempbool
    End Function
    ''' <summary>
    ''' Animates a pawn image from Bron to Bestemming with the pb_temp sprite, then leaves the image
    ''' on Bestemming and clears Bron's image and Tag. The UI thread sleeps between frames while
    ''' DoEvents lets the form repaint, so the call returns only when the animation is done.
    ''' </summary>
    Public Sub MoveFromA2B(ByRef Bron As PictureBox, ByRef Bestemming As PictureBox)
        If Debugrun Then WriteLog("[MoveFromA2B] start")
        Try
            MainFrm.pb_temp.Image = Bron.Image
            MainFrm.pb_temp.Parent = MainFrm
            MainFrm.pb_temp.Location = Bron.Location
            Application.DoEvents()
            MainFrm.pb_temp.Visible = True


            Dim x, y, m As Single, x_, y_ As Long, inc As Long

            Dim pauzetijd_diagonaal As Integer = 5
            Dim pauzetijd_rechtlijnig As Integer = 25

            MainFrm.pb_temp.BringToFront()

            ' The source is emptied before the animation, so the pawn looks lifted off its cell.
            Bron.Image = Nothing : Bron.Tag = ""

            x_ = MainFrm.pb_temp.Location.X
            y_ = MainFrm.pb_temp.Location.Y
            Dim x_2, y_2 As Long

            x_ = MainFrm.pb_temp.Location.X : y_ = MainFrm.pb_temp.Location.Y
            x_2 = Bestemming.Location.X : y_2 = Bestemming.Location.Y

            ' Equal Y values take the horizontal branch, which also keeps the divisor in the other
            ' branch from ever being zero.
            If y_ = y_2 Then
                'horizontal move: need to crawl on x-axes.
                '     'normale verplaatsing altijd homogeen verplaatsen


                m = 1 'dit is de richtingscoefficient, oftewel de 1
                If x_2 > x_ Then
                    inc = pauzetijd_diagonaal 'dus naar rechts
                Else
                    inc = -pauzetijd_diagonaal 'naar links
                End If

                y = y_

                ' Here m is 1 and inc is ±5, so x moves 5 pixels per frame with a 5 ms pause; from
                ' x = 0 to 100 that is 21 frames. The loop can stop short when the distance is not
                ' a multiple of 5, so Left is snapped afterwards.
                For x = x_ To x_2 Step inc * m
                    MainFrm.pb_temp.Location = New Point(x, y)
                    Application.DoEvents()
                    Threading.Thread.Sleep(pauzetijd_diagonaal)
                    MainFrm.pb_temp.BringToFront()
                Next
                'adjust leftposition
                MainFrm.pb_temp.Left = Bestemming.Left

            Else  't stuk moet opgetild worden.
                If y_2 > y_ Then
                    inc = 10 'dus naar onderen 
                Else
                    inc = -10 'naar boven
                End If
                ' m is the horizontal travel per pixel of vertical travel. For example, 60 pixels
                ' right over 120 down gives m = 0.5, so each 10-pixel step down moves x by 5; a
                ' purely vertical move gives m = 0.
                m = (x_2 - x_) / Math.Abs(y_ - y_2)
                x = x_

                ' y advances 10 pixels per frame with a 25 ms pause. x is advanced before each
                ' frame is drawn and the loop may stop short of y_2, so Left and Top are snapped
                ' to the destination afterwards.
                For y = y_ To y_2 Step inc
                    'x is nu bepaald door y
                    x += m * Math.Abs(inc)
                    MainFrm.pb_temp.Location = New Point(x, y)
                    Application.DoEvents()
                    Threading.Thread.Sleep(pauzetijd_rechtlijnig)
                    MainFrm.pb_temp.BringToFront()
                Next
                MainFrm.pb_temp.Left = Bestemming.Left
                MainFrm.pb_temp.Top = Bestemming.Top

            End If
            MainFrm.pb_temp.BringToFront()
            Bestemming.BringToFront()
            ' Bestemming takes the image from pb_temp; pb_temp is then hidden and parked at (0,0)
            ' for the next move.
            Bestemming.Image = MainFrm.pb_temp.Image
            MainFrm.pb_temp.Visible = False
            MainFrm.pb_temp.Location = New Point(0, 0)

            If Debugrun Then WriteLog("[MoveFromA2B] einde")
        Catch ex As Exception
            If Debugrun Then WriteLog("------ERROR DUMP------")
            If Debugrun Then WriteLog("[MoveFromA2B] Error")
            If Debugrun Then WriteLog(GetErrorLineNumber(ex))
            If Debugrun Then WriteLog(ex.Message)
            If Debugrun Then WriteLog(ex.StackTrace)
            If Debugrun Then WriteLog("----------------------")
            ' Errors are always shown in a message box, and are also written to the log when
            ' Debugrun is set.
            MsgBox("[MoveFromA2B] Error: " & ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Recomputes, for every pawn of colour Kleur, its single-step Route, its CanMove flag and its
    ''' KillSteps, the longest capture chain found as a comma list of landing cells. Chains are
    ''' explored by moving SimPawns and their cell tags on the real board through RecurseKillSteps.
    ''' Afterwards SimPawns is reloaded from Pawns and board tags are rebuilt by RestoreAllSimTags
    ''' and RestoreAllTags. DoBoardMouseDown uses these results to mark drop targets.
    ''' </summary>
    Public Sub AnalyseMe(ByVal Kleur As String)
        Dim enemyColor As String = ""
        Dim EnemyInx As Integer = -1
        Dim neighbour As String = ""
        Dim pb As PictureBox = Nothing
        Dim Longest As String = ""
        Dim temp As Integer

        Select Case Kleur
            Case "Red"
                enemyColor = "Yellow"
            Case Else
                enemyColor = "Red"
        End Select

        'set all flags to false.
        For i As Integer = 0 To Pawns.Length - 1
            ' The reset covers the whole colour first, so captured pawns also end with no Route,
            ' no KillSteps and CanMove False.
            If Pawns(i).MyColor = Kleur Then
                Pawns(i).Route = ""
                Pawns(i).KillSteps = ""
                Pawns(i).CanMove = False
            End If
        Next
        '    grab this pawn
        For i As Integer = 0 To Pawns.Length - 1
            ' Captured pawns sit in WasteBin and are skipped.
            If Pawns(i).MyColor = Kleur And Pawns(i).MyCurrentLocation.Name <> "WasteBin" Then
                'determine neighbours in a function that returns a "Buren" array
                Longest = ""
                Get_Aangrenzend(Pawns(i).MyCurrentLocation.Name)
                For Each item_ In Aangrenzend
                    ' A free neighbour is a single step; Add2Route appends it and sets CanMove.
                    If item_.Cell.Tag = "" Then
                        Add2Route(i, item_.Cell.Name)
                    Else
                        EnemyInx = GetPawnInx(item_.Cell)
                        If EnemyInx <> -1 Then
                            If Pawns(EnemyInx).MyColor = enemyColor Then
                                'get target cell
                                neighbour = SQL.Get_String("select Destination from KillSteps where Cell = '" & Pawns(i).MyCurrentLocation.Name.Replace("'", "''") & "' and Step='" & item_.Cell.Name.Replace("'", "''") & "'")
                                If neighbour <> "" Then
                                    pb = TryCast(MainFrm.Controls(neighbour), PictureBox)
                                    If pb IsNot Nothing Then
                                        If pb.Tag = "" Then
                                            ' Before each capture branch, SimPawns is loaded from
                                            ' Pawns so the simulation starts from the real
                                            ' position.
                                            For temp = 0 To Pawns.Length - 1
                                                SimPawns(temp) = Pawns(temp)
                                            Next
                                            'De langste route is geldig.
                                            SimPawns(i).KillSteps = ""
                                            ' Add2KillSteps writes to SimPawns(i), so the first
                                            ' landing is recorded in the simulation.
                                            ' Pawns(i).CanMove is set directly because a pawn that
                                            ' can capture is movable even with no free single
                                            ' step.
                                            Add2KillSteps(i, pb.Name)
                                            Pawns(i).CanMove = True
                                            ' Simulates the jump: the enemy's cell is untagged and
                                            ' the enemy is sent to WasteBin, the mover's old cell
                                            ' is untagged, and its landing cell is tagged.
                                            ' RecurseKillSteps then sees the board as it would be
                                            ' after the jump; these are the real PictureBoxes, so
                                            ' their tags stay changed until restored below.
                                            SimPawns(EnemyInx).MyCurrentLocation.Tag = ""
                                            SimPawns(EnemyInx).MyCurrentLocation = MainFrm.WasteBin
                                            SimPawns(i).MyCurrentLocation.Tag = ""
                                            SimPawns(i).MyCurrentLocation = pb
                                            SimPawns(i).MyCurrentLocation.Tag = SimPawns(i).MyStartPosition.Name
                                            ' RecurseKillSteps calls Get_Aangrenzend and replaces
                                            ' Aangrenzend, but this For Each keeps enumerating the
                                            ' array it started with, so pawn i's remaining
                                            ' neighbours are still visited.
                                            RecurseKillSteps(i, "AnalyseMe")
                                            ' Chains are compared by string length. With
                                            ' six-character names, one landing is 6 characters,
                                            ' two are 13 and three are 20, so longer means more
                                            ' landings, and a tie keeps the chain found first.
                                            If SimPawns(i).KillSteps.Length > Longest.Length Then
                                                Longest = SimPawns(i).KillSteps
                                                Pawns(i).KillSteps = SimPawns(i).KillSteps
                                            End If
                                            ' SimPawns entries 0 to 23 are reset from Pawns and
                                            ' the tags rebuilt before the next neighbour is tried.
                                            For temp = 0 To 23
                                                SimPawns(temp) = Pawns(temp)
                                            Next
                                            RestoreAllSimTags()
                                            RestoreAllTags()
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                Next
            End If
        Next
    End Sub

    ''' <summary>
    ''' Extends SimPawns(i).KillSteps from the pawn's simulated cell. For each adjacent enemy
    ''' SimPawn with a free landing cell from the KillSteps table, it appends the landing and moves
    ''' the simulated pawns and real cell tags as AnalyseMe does. The loop does not stop after a
    ''' capture, so one call can append more than one landing.
    ''' </summary>
    Public Sub RecurseKillSteps(i As Integer, Optional Caller As String = "nobody")
        If Debugrun Then WriteLog("[RecurseKillSteps] " & i.ToString & " nu in cell " & SimPawns(i).MyCurrentLocation.Name)
        Dim enemyColor As String = ""
        Dim EnemyInx As Integer = -1
        Dim neighbour As String = ""
        Dim pb As PictureBox = Nothing
        Select Case SimPawns(i).MyColor
            Case "Red"
                enemyColor = "Yellow"
            Case Else
                enemyColor = "Red"
        End Select

        Get_Aangrenzend(SimPawns(i).MyCurrentLocation.Name)
        For Each item_ In Aangrenzend
            If item_.Cell.Tag <> "" Then
                ' GetSimPawnInx is used instead of GetPawnInx because occupancy here is the
                ' simulated one.
                EnemyInx = GetSimPawnInx(item_.Cell)
                If EnemyInx <> -1 Then
                    If SimPawns(EnemyInx).MyColor = enemyColor Then
                        ' The lookup uses the pawn's current simulated cell, which changes
                        ' whenever a capture in this loop succeeds.
                        neighbour = SQL.Get_String("select Destination from KillSteps where Cell = '" & SimPawns(i).MyCurrentLocation.Name.Replace("'", "''") & "' and Step='" & item_.Cell.Name.Replace("'", "''") & "'")
                        If neighbour <> "" Then
                            pb = TryCast(MainFrm.Controls(neighbour), PictureBox)
                            If pb IsNot Nothing Then
                                If pb.Tag = "" Then
                                    Add2KillSteps(i, pb.Name)

                                    SimPawns(EnemyInx).MyCurrentLocation.Tag = ""
                                    SimPawns(EnemyInx).MyCurrentLocation = MainFrm.WasteBin
                                    SimPawns(i).MyCurrentLocation.Tag = ""
                                    SimPawns(i).MyCurrentLocation = pb
                                    SimPawns(i).MyCurrentLocation.Tag = SimPawns(i).MyStartPosition.Name
                                    ' Only a call marked "AnalyseMe" recurses, and its nested call
                                    ' gets the default "nobody", so recursion goes at most one
                                    ' level below the call AnalyseMe makes.
                                    If Caller = "AnalyseMe" Then RecurseKillSteps(i)
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Removes the pawn on cell Veld after a capture. It records the pawn in KilledPawns, bumps
    ''' KillCount on the current MoveHistory record, and flashes pb_ghost over the cell for half a
    ''' second. It then clears the cell and moves the pawn to WasteBin; it writes to
    ''' MoveHistory(MoveHistoryInx), so the move's record must already exist.
    ''' </summary>
    Public Sub StrikePawn(ByRef Veld As String, Optional ByVal Tekst As String = "")
        Dim enemy As PictureBox = TryCast(MainFrm.Controls(Veld), PictureBox)
        Dim enemyPool As PictureBox = MainFrm.WasteBin
        Dim enemyInx As Integer = GetPawnInx(enemy)

        Try
            ' An empty or unknown cell is reported and nothing is recorded.
            If enemyInx = -1 Then
                MsgBox("Sub StrikePawn asked to strike empty field " & Veld & ". Cannot comply, exiting sub.", MsgBoxStyle.OkOnly & MsgBoxStyle.Exclamation)
                Exit Sub
            End If

            'register the strike pawn for history
            If KilledPawns Is Nothing Then
                ' KilledPawns grows by one entry per capture; MoveInx ties each entry to the move
                ' that made it, so a move with several captures has several entries.
                KilledPawnInx = 0
                ReDim KilledPawns(KilledPawnInx)
            Else
                KilledPawnInx += 1
                ReDim Preserve KilledPawns(KilledPawnInx)
            End If
            KilledPawns(KilledPawnInx).MoveInx = MoveHistoryInx
            KilledPawns(KilledPawnInx).PawnInx = enemyInx
            KilledPawns(KilledPawnInx).KillingField = enemy

            MoveHistory(MoveHistoryInx).KillCount = MoveHistory(MoveHistoryInx).KillCount + 1

            enemyPool = MainFrm.WasteBin
            MainFrm.pb_ghost.Parent = enemy
            MainFrm.pb_ghost.Location = New Point(0, 0)
            MainFrm.pb_ghost.BringToFront()
            MainFrm.pb_ghost.Visible = True
            Application.DoEvents()
            ' Blocks the UI thread for 500 ms so the ghost image stays visible.
            Threading.Thread.Sleep(500)
            MainFrm.pb_ghost.Visible = False
            enemy.BringToFront()
            enemy.Image = Nothing
            enemy.Tag = "" 'remove strikepawn
            Pawns(enemyInx).MyCurrentLocation.Tag = "" 'remove striked Pawns's cell
            Pawns(enemyInx).MyCurrentLocation = enemyPool 'place it in wastebin
            '    'cannot remove startattributes of hostile pawn, if undone we need to restore them.

        Catch ex As Exception
            If Debugrun Then WriteLog("------ERROR DUMP------")
            If Debugrun Then WriteLog(GetErrorLineNumber(ex))
            If Debugrun Then WriteLog(ex.Message)
            If Debugrun Then WriteLog(ex.StackTrace)
            If Debugrun AndAlso ex.InnerException IsNot Nothing Then WriteLog(ex.InnerException.Message)
            If Debugrun AndAlso ex.InnerException IsNot Nothing Then WriteLog(ex.InnerException.Source)
            If Debugrun Then WriteLog("----------------------")
            MsgBox("[StrikePawn] Error: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Board cells are the top-level MainFrm PictureBoxes whose names start with "pb_" and are six
    ''' characters long; the first loop empties them all. The second loop retags the location of
    ''' each pawn whose location name starts with "pb", so pawns in WasteBin stay off the board.
    ''' </summary>
    Public Sub RestoreAllTags()
        'sets first all game pawns to false, then sets starting pawns to active again.
        'used to calc moves when tagging is no longer current.
        ' in analyse a move starting from a hypothetic position, to see if you can hit an enemy from there.
        For Each control_ In MainFrm.Controls.OfType(Of PictureBox)()
            If Left(control_.Name, 3) = "pb_" And control_.Name.Length = 6 Then control_.Tag = ""
        Next
        For i As Integer = 0 To Pawns.Length - 1
            If Left(Pawns(i).MyCurrentLocation.Name, 2) = "pb" Then Pawns(i).MyCurrentLocation.Tag = Pawns(i).MyStartPosition.Name 'restore tags of startcells of active/alive pawns.
        Next

    End Sub

    ''' <summary>
    ''' Appends Destination to the comma list in Pawns(Inx).Route: a first call with A gives "A",
    ''' and a second call with B gives "A,B". It also sets CanMove, so a pawn with any free
    ''' neighbour counts as movable.
    ''' </summary>
    Public Sub Add2Route(Inx As Integer, Destination As String)
        If Pawns(Inx).Route.Length = 0 Then
            Pawns(Inx).Route = Destination
        Else
            Pawns(Inx).Route = Pawns(Inx).Route & "," & Destination
        End If
        Pawns(Inx).CanMove = True
    End Sub

    ''' <summary>
    ''' Same append as Add2Route, but on SimPawns(Inx).KillSteps, because capture chains are built
    ''' in the simulation and copied to Pawns only by AnalyseMe.
    ''' </summary>
    Public Sub Add2KillSteps(Inx As Integer, Destination As String)
        If SimPawns(Inx).KillSteps.Length = 0 Then
            SimPawns(Inx).KillSteps = Destination
        Else
            SimPawns(Inx).KillSteps = SimPawns(Inx).KillSteps & "," & Destination
        End If
        SimPawns(Inx).CanMove = True
    End Sub

    ''' <summary>
    ''' Passes the turn between the two PlayerSequence entries and recomputes the new player's
    ''' moves. If the new player has none, the game ends in the previous player's favour. Otherwise
    ''' it updates the turn display and starts a computer move when the game is running.
    ''' </summary>
    Public Sub SwapPlayers()
        ' CurrentPlayer alternates between 0 and 1: 0 becomes 1, and 1 wraps to 0.
        CurrentPlayer += 1
        If CurrentPlayer = 2 Then CurrentPlayer = 0
        ' The first swap of a game switches the undo button to its active image.
        If FirstMoveMade = False Then
            FirstMoveMade = True
            MainFrm.pb_undo.Image = graphics.pb_rollback_active.Image
        End If

        UserCanForgoNextMove = False
        MainFrm.forgo_move.Enabled = False
        MainFrm.forgo_move.Image = graphics.forgo_move_disabled.Image


        'current routes can be analized when player starts, or when ai analyzes after pc move.  
        AnalyseMe(PlayerSequence(CurrentPlayer).myColor)

        Dim whatTurn As String
        ' ValidMovesExistForColour reads the board tags directly, not the flags AnalyseMe has just
        ' set.
        If ValidMovesExistForColour(PlayerSequence(CurrentPlayer).myColor) = False Then
            If Debugrun Then WriteLog("[SwapPlayers no valid moves ")
            'no more moves. WIN.
            GameStage = "Idle"
            Select Case PlayerSequence(CurrentPlayer).myColor
                Case "Red"
                    MsgBox("The Red Team has no more valid moves, the Yellow Team has won.", MsgBoxStyle.Critical Or MsgBoxStyle.OkCancel Or MsgBoxStyle.Question, "Game Over")
                    MainFrm.txt_info.Text = "The Red Team has no more valid moves, the Yellow Team has won."
                Case "Yellow"
                    MsgBox("The Yellow Team no more valid moves, the Red Team has won.", MsgBoxStyle.Critical Or MsgBoxStyle.OkCancel Or MsgBoxStyle.Question, "Game Over")
                    MainFrm.txt_info.Text = "The Yellow Team no more valid moves, the Red Team has won."
            End Select
            ' CurrentPlayer is switched back to the winner before SetGameOver, which draws the
            ' crown for the colour at CurrentPlayer.
            If CurrentPlayer = 0 Then CurrentPlayer = 1 Else CurrentPlayer = 0
            'revert to previous player so that difference can be made between a player yield and a board yield.
            SetGameOver()
            Exit Sub
        Else
            whatTurn = PlayerSequence(CurrentPlayer).myAlias & " make your move."
        End If

        'Current player corrigeren
        Select Case PlayerSequence(CurrentPlayer).myColor
            Case "Red"
                MainFrm.pctCurrPlayer.Image = graphics.pb_red75.Image
                MainFrm.txt_info.Text = whatTurn
            Case "Yellow"
                MainFrm.pctCurrPlayer.Image = graphics.pb_yellow75.Image
                MainFrm.txt_info.Text = whatTurn
        End Select
        ' A computer turn is started from here through DoYellowMove; a human turn waits for the
        ' next mouse press.
        If GameStage = "Running" And PlayerSequence(CurrentPlayer).myTypeOfPlayer = "Computer Opponent" Then
            MainFrm.txt_info.Text = "Computer Opponent calculates best move..."
            Application.DoEvents()
            DoYellowMove()
        ElseIf GameStage = "Running" And PlayerSequence(CurrentPlayer).myTypeOfPlayer = "Human Opponent" Then
            MainFrm.txt_info.Text = whatTurn
        End If

        MainFrm.pctCurrPlayer.Select()
        If Debugrun Then WriteLog("[SwapPlayers EINDE ")
    End Sub

    ''' <summary>
    ''' Checks whether the opponent of CurrentPlayer has any valid move on the current board. If
    ''' not, it announces CurrentPlayer as the winner, shows the crown, sets GameStage to "Idle" and
    ''' returns True; otherwise it returns False and changes nothing.
    ''' </summary>
    Public Function Check4Win() As Boolean
        Dim tempbool As Boolean = False
        Dim whatColor As String = "" 'kleur
        Dim whatPlayer As Integer = -1

        Select Case PlayerSequence(CurrentPlayer).myColor
            Case "Red"
                whatColor = "Yellow"
            Case "Yellow"
                whatColor = "Red"
        End Select

        ' Player indices are 0 and 1, so the opponent is the other index.
        If CurrentPlayer = 0 Then
            whatPlayer = 1 'if current player is player1 the check is done against player 2.
        Else
            whatPlayer = 0 'and vice versa
        End If

        If ValidMovesExistForColour(whatColor) = False Then
            'they have no more moves left
            MsgBox(PlayerSequence(whatPlayer).myAlias & " has no more playable pieces." & vbCrLf &
                   PlayerSequence(CurrentPlayer).myAlias & " wins the game.", vbInformation, "Game Over")
            MainFrm.pb_crown.Visible = True
            MainFrm.pb_crown.BringToFront()
            MainFrm.txt_info.Text = "Game Over"
            Application.DoEvents()
            GameStage = "Idle"
            tempbool = True
        End If
        Check4Win = tempbool
    End Function

    ''' <summary>
    ''' Scans SimPawns, not Pawns, for a pawn of colour Kleur with CanMove set, so it reflects the
    ''' latest simulation state.
    ''' </summary>
    Public Function SideCanMove(Kleur As String) As Boolean
        Dim tempbool As Boolean = False
        'check if KLEUR can move, on ALL POSITION
        'So, it's MyColor, and can move
        For Each Pevi In SimPawns
            If Pevi.MyColor = Kleur And Pevi.CanMove = True Then tempbool = True : Exit For
        Next
        SideCanMove = tempbool
    End Function

    ''' <summary>
    ''' Returns True at the first pawn of colour Kleur, outside WasteBin, that has either a free
    ''' neighbour or an adjacent enemy with a free landing cell from the KillSteps table. It uses
    ''' the current board tags and writes no pawn data.
    ''' </summary>
    Public Function ValidMovesExistForColour(ByRef Kleur As String) As Boolean
        'used when determine if a win  situation
        '       to decide hypothetic win, after a move
        Dim EnemyInx As Integer = -1
        Dim neighbour As String = ""
        Dim pb As PictureBox = Nothing
        Dim tempBool As Boolean = False
        Dim enemyColor As String = ""
        Select Case Kleur
            Case "Red"
                enemyColor = "Yellow"
            Case Else
                enemyColor = "Red"
        End Select

        For i As Integer = 0 To Pawns.Length - 1
            ' The inner Exit For leaves only the neighbour loop; this check stops the outer loop
            ' as well.
            If tempBool = True Then Exit For
            If Pawns(i).MyColor = Kleur And Pawns(i).MyCurrentLocation.Name <> "WasteBin" Then
                'determine neighbours in a function that returns a "Buren" array
                Get_Aangrenzend(Pawns(i).MyCurrentLocation.Name)
                For Each item_ In Aangrenzend
                    If item_.Cell.Tag = "" Then
                        tempBool = True
                        Exit For
                    Else
                        EnemyInx = GetPawnInx(item_.Cell)
                        If EnemyInx <> -1 Then
                            If Pawns(EnemyInx).MyColor = enemyColor Then
                                'get target cell
                                neighbour = SQL.Get_String("select Destination from KillSteps where Cell = '" & Pawns(i).MyCurrentLocation.Name.Replace("'", "''") & "' and Step='" & item_.Cell.Name.Replace("'", "''") & "'")
                                If neighbour <> "" Then
                                    pb = TryCast(MainFrm.Controls(neighbour), PictureBox)
                                    If pb IsNot Nothing Then
                                        If pb.Tag = "" Then
                                            tempBool = True
                                            Exit For
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                Next
            End If
        Next
        ValidMovesExistForColour = tempBool
    End Function

    ''' <summary>
    ''' Uses the CanMove flags that AnalyseMe last set for the current player's colour, so it is
    ''' only as current as that analysis; it scans every pawn even after finding one.
    ''' </summary>
    Public Function ValidMovesExist() As Boolean
        'used when determine if a win  situation
        Dim tempBool As Boolean = False
        'loop through current color and see if they can move.
        For Each Pevi In Pawns
            If Pevi.MyColor = PlayerSequence(CurrentPlayer).myColor And Pevi.CanMove = True Then
                tempBool = True
            End If
        Next
        ValidMovesExist = tempBool
    End Function

    ''' <summary>
    ''' Sets GameStage to "Idle", by default crowns the colour at CurrentPlayer, and switches the
    ''' yield and draw buttons to their inactive images.
    ''' </summary>
    Public Sub SetGameOver(Optional SetCrown As Boolean = True)
        GameStage = "Idle"
        If SetCrown Then
            Select Case PlayerSequence(CurrentPlayer).myColor
                Case "Red"
                    MainFrm.pctCurrPlayer.Image = graphics.pb_red75.Image
                    MainFrm.lbl_current_player.Visible = False
                    MainFrm.pb_crown.BringToFront()
                    MainFrm.pb_crown.Visible = True
                Case Else
                    MainFrm.pctCurrPlayer.Image = graphics.pb_yellow75.Image
                    MainFrm.lbl_current_player.Visible = False
                    MainFrm.pb_crown.BringToFront()
                    MainFrm.pb_crown.Visible = True
            End Select
        End If
        MainFrm.txt_info.Text = "Game Over"
        MainFrm.pb_yield_button.Image = graphics.pb_yield_inactive.Image
        MainFrm.pb_draw_button.Image = graphics.pb_draw_inactive.Image
    End Sub

    ''' <summary>
    ''' Clears AllowDrop on every board cell, using the same "pb_" plus six-character name filter as
    ''' RestoreAllTags, before DoBoardMouseDown enables the current targets.
    ''' </summary>
    Public Sub DisAllowDropOnAll()
        For Each control_ In MainFrm.Controls.OfType(Of PictureBox)()
            If Left(control_.Name, 3) = "pb_" And control_.Name.Length = 6 Then
                control_.AllowDrop = False
            End If
        Next
    End Sub

    ''' <summary>
    ''' Rebuilds the shared Aangrenzend array from the comma-separated neighbour names that Buren
    ''' holds for Cell. Each name gets one entry, holding the top-level MainFrm control of that name
    ''' as a PictureBox. Callers must read Aangrenzend before the next call replaces it.
    ''' </summary>
    Public Sub Get_Aangrenzend(ByVal Cell As String)
        'get neighbours
        Try
            Dim aag As Integer 'arraygrootte
            Dim cellen() As String = CStr(Buren.Item(Cell)).Split(New Char() {","c})
            ' Starting from Nothing makes each call build a new array, so an enumeration still
            ' running over the previous array is unaffected.
            If Aangrenzend IsNot Nothing Then Aangrenzend = Nothing
            For Each item As String In cellen
                If Aangrenzend Is Nothing Then
                    ReDim Aangrenzend(0)
                    aag = 0
                Else
                    aag = Aangrenzend.Length
                    ReDim Preserve Aangrenzend(aag)
                End If
                ' A name with no matching PictureBox leaves that entry's Cell as Nothing.
                Aangrenzend(aag).Cell = TryCast(MainFrm.Controls(item), PictureBox)

            Next
        Catch ex As Exception
            MsgBox("[GetAangrenzend] Error: " & Cell & ", " & ex.Message)
        End Try


    End Sub

#Region "tools used both by collab and computer"
    ''' <summary>
    ''' Builds "Error at Line: n" from the first frame of the exception's stack trace, where it was
    ''' thrown; GetFileLineNumber gives 0 when no debug symbols are available.
    ''' </summary>
    Public Function GetErrorLineNumber(ByRef ex As Exception) As String

        ' Get a StackTrace object for the exception
        Dim st As StackTrace

        st = New StackTrace(ex, True)
        GetErrorLineNumber = "Error at Line: " & st.GetFrame(0).GetFileLineNumber.ToString()

    End Function

    ''' <summary>
    ''' Appends Msg plus CRLF to DebugLogFile, creating LogDir first if it is missing; a failure to
    ''' write is shown in a message box rather than thrown.
    ''' </summary>
    Public Sub WriteLog(ByVal Msg As String)
        Try
            If Not IO.Directory.Exists(LogDir) Then IO.Directory.CreateDirectory(LogDir)
            Using sw As IO.StreamWriter = IO.File.AppendText(DebugLogFile)

                sw.Write(Msg & vbCrLf)
                sw.Flush()
            End Using

        Catch ex As Exception
            MsgBox("[WriteLog] error: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Returns MyString shortened to fit Width in Font, as the given flags direct (for example an
    ''' ellipsis flag). ModifyString makes MeasureText rewrite the contents of the string passed in,
    ''' which is why it works on a String.Copy and leaves the caller's string untouched.
    ''' </summary>
    Public Function CompactString(ByVal MyString As String, ByVal Width As Integer, Font As Font, FormatFlags As TextFormatFlags) As String
        Dim temp As String = String.Copy(MyString)
        Dim ts As TextFormatFlags = FormatFlags Or TextFormatFlags.ModifyString
        TextRenderer.MeasureText(temp, Font, New Size(Width, 0), ts)
        Return temp
    End Function
#End Region

End Module
End Namespace
