' Holds the shared game state for an Alquerque board: two player records, 24 pawn records tied to
' picture-box cells on MainFrm, the cell adjacency table and the bookkeeping that a new game
' resets. SetUpNewGame drives a new game: ResetBoard calls InitPawns and repaints the cells, then
' the starting player is chosen, shown and analysed. Board cells are the MainFrm picture boxes
' whose names start with "pb_" and are exactly six characters long. An occupied cell's Tag holds
' the name of the start cell of the pawn on it, and an empty cell's Tag is "". Structures at the
' end define the record layouts the rest of the program shares.
Imports System.Data.SQLite

Namespace Alquerque
Module Init
    ''' <summary>
    ''' Two entries, indexed by CurrentPlayer (0 or 1).
    ''' </summary>
    Public PlayerSequence(1) As PlayerSequenceRecord
    ''' <summary>
    ''' 24 pawns, indices 0 to 23; InitPawns makes 0-11 Yellow and 12-23 Red.
    ''' </summary>
    Public Pawns(23) As PawnRecord
    Public SimPawns(23) As PawnRecord
    ''' <summary>
    ''' Stays "Idle" until a stage is set; TestKillJumps sets it to "Running".
    ''' </summary>
    Public GameStage As String = "Idle"
    Public CurrentPlayer As Integer = 0
    Public SimLevel1() As LevelRecord
    Public SimLevel2() As LevelRecord
    Public Const HumanOpponent As String = "Human Opponent"
    Public Const ComputerOpponent As String = "Computer Opponent"
    Public MouseIsDown As Boolean = False
    Public Debugrun As Boolean = False
    ''' <summary>
    ''' Declared as Object around a Dictionary(Of String, String), so calls such as Add on it are
    ''' late-bound; keys are cell names and values are comma-separated neighbour cell names.
    ''' </summary>
    Public Buren As Object = New Dictionary(Of String, String)
    Public KilledPawns() As KilledPawnsRecord
    Public KillSteps() As KillStepsRecord
    Public KilledPawnInx As Integer
    Public Aangrenzend() As AangrenzendRecord
    Public RollBackPossible As Boolean = False
    Public MoveHistory() As MoveHistoryRecord
    Public MoveHistoryInx As Integer
    Public CancelWasPressed As Boolean = False
    ''' <summary>
    ''' Holds one element until it is redimensioned elsewhere.
    ''' </summary>
    Public SaveGameArray(0) As Init.SavegamesRecord
    Public Waiting4Selection As Boolean = True
    Public LogDir As String = ""
    Public DebugLogFile As String = ""
    Public DobbelstenenTotaal As Integer = 0
    Public CurrentLevel1MAX As Integer = -1
    Public CurrentLevel2MIN As Integer = -1
    Public CurrentLevel3MAX As Integer = -1
    Public SimulatedMove(0) As SimulatedMoveRecord
    Public DiceClickBeingProcessed As Boolean = False
    Public Waiting4Dice As Boolean = False
    Public UserCanForgoNextMove As Boolean = False
    Public SimulatedRedMove(0) As SimulatedMoveRecord
    Public YellowMoveCount As Integer = 0
    Public RedMoveCount As Integer = 0
    Public FirstMoveMade As Boolean = False
    ''' <summary>
    ''' The relative Data Source resolves Alquerque.db against the process working directory; the
    ''' connection is only constructed here, not opened.
    ''' </summary>
    Public Connect As New SQLiteConnection("Data Source=Alquerque.db;version=3;")
    ''' <summary>
    ''' Fixed defaults: index 0 is the human "Player1" playing Red and index 1 is the human
    ''' "Player2" playing Yellow, both with a zeroed DobbelstenenTotaal.
    ''' </summary>
    Public Sub Initplayers()
        PlayerSequence(0).myAlias = "Player1"
        PlayerSequence(0).myTypeOfPlayer = HumanOpponent
        PlayerSequence(0).myColor = "Red"
        PlayerSequence(0).DobbelstenenTotaal = 0
        PlayerSequence(1).myAlias = "Player2"
        PlayerSequence(1).myTypeOfPlayer = HumanOpponent
        PlayerSequence(1).myColor = "Yellow"
        PlayerSequence(1).DobbelstenenTotaal = 0
    End Sub

    ''' <summary>
    ''' Binds each pawn to a cell and sets its colour and start cell. The current locations are
    ''' assigned first because both loops copy MyCurrentLocation into MyStartPosition; in the
    ''' reverse order every start position would be Nothing.
    ''' </summary>
    Public Sub InitPawns()
        '1  2  3  4  5
        '6  7  8  9  10
        '11 12 13 14 15
        '16 17 18 19 20
        '21 22 23 24 25

        Pawns(0).MyCurrentLocation = MainFrm.pb_A01
        Pawns(1).MyCurrentLocation = MainFrm.pb_A02
        Pawns(2).MyCurrentLocation = MainFrm.pb_A03
        Pawns(3).MyCurrentLocation = MainFrm.pb_A04
        Pawns(4).MyCurrentLocation = MainFrm.pb_A05
        Pawns(5).MyCurrentLocation = MainFrm.pb_B01
        Pawns(6).MyCurrentLocation = MainFrm.pb_B02
        Pawns(7).MyCurrentLocation = MainFrm.pb_B03
        Pawns(8).MyCurrentLocation = MainFrm.pb_B04
        Pawns(9).MyCurrentLocation = MainFrm.pb_B05
        Pawns(10).MyCurrentLocation = MainFrm.pb_C01
        Pawns(11).MyCurrentLocation = MainFrm.pb_C02
        ' pb_C03, the centre cell (13 in the grid above), is skipped, so the 24 pawns fill every
        ' cell except the centre and the game opens with one empty point.
        Pawns(12).MyCurrentLocation = MainFrm.pb_C04
        Pawns(13).MyCurrentLocation = MainFrm.pb_C05
        Pawns(14).MyCurrentLocation = MainFrm.pb_D01
        Pawns(15).MyCurrentLocation = MainFrm.pb_D02
        Pawns(16).MyCurrentLocation = MainFrm.pb_D03
        Pawns(17).MyCurrentLocation = MainFrm.pb_D04
        Pawns(18).MyCurrentLocation = MainFrm.pb_D05
        Pawns(19).MyCurrentLocation = MainFrm.pb_E01
        Pawns(20).MyCurrentLocation = MainFrm.pb_E02
        Pawns(21).MyCurrentLocation = MainFrm.pb_E03
        Pawns(22).MyCurrentLocation = MainFrm.pb_E04
        Pawns(23).MyCurrentLocation = MainFrm.pb_E05

        ' The first 12 cells, rows A and B plus C01 and C02, get Yellow pawns; Route and KillSteps
        ' are cleared so no earlier game's moves remain.
        For i = 0 To 11
            Pawns(i).MyStartPosition = Pawns(i).MyCurrentLocation
            Pawns(i).MyColor = "Yellow"
            Pawns(i).CanMove = False
            Pawns(i).Route = ""
            Pawns(i).KillSteps = ""
        Next

        ' The last 12 cells, C04 and C05 plus rows D and E, get Red pawns.
        For i = 12 To 23
            Pawns(i).MyStartPosition = Pawns(i).MyCurrentLocation
            Pawns(i).MyColor = "Red"
            Pawns(i).CanMove = False
            Pawns(i).Route = ""
            Pawns(i).KillSteps = ""
        Next
    End Sub
    ''' <summary>
    ''' Starts a fresh game. The order matters: ResetBoard sets CurrentPlayer to 0 and clears the
    ''' board before BepaalWieErBegint runs, and every line after that reads
    ''' PlayerSequence(CurrentPlayer) as left by that call.
    ''' </summary>
    Public Sub SetUpNewGame()
        ResetBoard()

        ' Both players' DobbelstenenTotaal are zeroed before BepaalWieErBegint is called.
        PlayerSequence(0).DobbelstenenTotaal = 0
        PlayerSequence(1).DobbelstenenTotaal = 0

        BepaalWieErBegint()
        ' A colour other than "Red" or "Yellow" matches no case and leaves the current-player
        ' picture as it was.
        Select Case PlayerSequence(CurrentPlayer).myColor
            Case "Red"
                MainFrm.pctCurrPlayer.Image = graphics.pb_red75.Image
            Case "Yellow"
                MainFrm.pctCurrPlayer.Image = graphics.pb_yellow75.Image
        End Select

        MainFrm.txt_info.Text = "Game on" & vbCrLf & PlayerSequence(CurrentPlayer).myAlias & " make your move."
        MainFrm.pctCurrPlayer.Select()
        AnalyseMe(PlayerSequence(CurrentPlayer).myColor)

        ' When the player to move is ComputerOpponent, DoYellowMove is called at once, whatever
        ' that player's colour.
        If PlayerSequence(CurrentPlayer).myTypeOfPlayer = Init.ComputerOpponent Then
            DoYellowMove()
        End If

    End Sub
    ''' <summary>
    ''' Returns the UI and the bookkeeping to the starting position: move counters and labels are
    ''' cleared, the button images are reset, history and kill records are dropped, and the pawns
    ''' are placed back on their start cells.
    ''' </summary>
    Public Sub ResetBoard()

        MainFrm.pb_crown.Visible = False
        MainFrm.pb_crown.SendToBack()

        RedMoveCount = 0
        YellowMoveCount = 0
        MainFrm.yellow_moves.Text = ""
        MainFrm.red_moves.Text = ""
        MainFrm.pb_yield_button.Image = graphics.pb_yield_active.Image
        MainFrm.pb_draw_button.Image = graphics.pb_draw_active.Image
        MainFrm.pb_undo.Image = graphics.pb_rollback_inactive.Image
        MainFrm.lbl_current_player.Visible = True
        MainFrm.pb_crown.Visible = False
        MainFrm.forgo_move.Enabled = False
        MainFrm.forgo_move.Image = graphics.forgo_move_disabled.Image

        FirstMoveMade = False

        ' Erase sets the dynamic MoveHistory array to Nothing, and KilledPawns is set to Nothing
        ' directly, so code that appends to either must redimension it first.
        If MoveHistory IsNot Nothing Then
            Erase MoveHistory
        End If
        KilledPawns = Nothing

        RollBackPossible = False
        ' Both indices go back to -1 as their arrays are cleared.
        MoveHistoryInx = -1
        KilledPawnInx = -1
        CurrentPlayer = 0

        ' InitPawns must run before the repaint below because that loop reads MyStartPosition.
        InitPawns()

        ' The first pass empties every board cell. The name filter keeps only six-character "pb_"
        ' names such as pb_A01, so a longer control such as pb_crown is left alone.
        For Each pb As PictureBox In MainFrm.Controls.OfType(Of System.Windows.Forms.PictureBox)()
            Dim Left3 As String = Microsoft.VisualBasic.Left(pb.Name, 3)
            If Left3 = "pb_" And pb.Name.Length = 6 Then
                pb.Image = Nothing
                pb.Tag = ""
            End If
        Next

        ' For Each yields a copy of each PawnRecord, but MyStartPosition is a PictureBox
        ' reference, so setting its Image and Tag changes the real control.
        For Each it As PawnRecord In Pawns
            If it.MyColor = "Yellow" Then
                it.MyStartPosition.Image = graphics.pb_yellow.Image
            End If

            If it.MyColor = "Red" Then
                it.MyStartPosition.Image = graphics.pb_red.Image
            End If

            ' Tags each start cell with its own name, which is the occupied-cell convention
            ' GetPawnInx and the rest of the board code rely on.
            it.MyStartPosition.Tag = it.MyStartPosition.Name
        Next

    End Sub
    ''' <summary>
    ''' Fills Buren with each cell's direct neighbours, including diagonals where the list has them.
    ''' Dictionary.Add throws on a duplicate key, so this must run only once per Buren instance.
    ''' </summary>
    Public Sub InitBuren()

        '1  2  3  4  5
        '6  7  8  9  10
        '11 12 13 14 15
        '16 17 18 19 20
        '21 22 23 24 25

        'pb_A01 = 1
        'pb_A02 = 2
        'pb_A03 = 3
        'pb_A04 = 4
        'pb_A05 = 5
        'pb_B01 = 6
        'pb_B02 = 7
        'pb_B03 = 8
        'pb_B04 = 9
        'pb_B05 = 10
        'pb_C01 = 11
        'pb_C02 = 12
        'pb_C03 = 13
        'pb_C04 = 14
        'pb_C05 = 15
        'pb_D01 = 16
        'pb_D02 = 17
        'pb_D03 = 18
        'pb_D04 = 19
        'pb_D05 = 20
        'pb_E01 = 21
        'pb_E02 = 22
        'pb_E03 = 23
        'pb_E04 = 24
        'pb_E05 = 25

        Buren.Add("pb_A01", "pb_A02,pb_B01,pb_B02")
        ' Example: the corner pb_A01 (1 in the grid) lists A02 (2), B01 (6) and the diagonal B02
        ' (7).
        Buren.Add("pb_A02", "pb_A01,pb_A03,pb_B02")
        Buren.Add("pb_A03", "pb_A02,pb_A04,pb_B02,pb_B03,pb_B04")
        Buren.Add("pb_A04", "pb_A03,pb_A05,pb_B04")
        Buren.Add("pb_A05", "pb_A04,pb_B04,pb_B05")
        Buren.Add("pb_B01", "pb_A01,pb_C01,pb_B02")
        Buren.Add("pb_B02", "pb_A01,pb_A02,pb_A03,pb_C01,pb_C02,pb_C03,pb_B01,pb_B03")
        Buren.Add("pb_B03", "pb_A03,pb_B04,pb_C03,pb_B02")
        Buren.Add("pb_B04", "pb_A04,pb_A05,pb_B05,pb_C05,pb_C04,pb_C03,pb_B03,pb_A03")
        Buren.Add("pb_B05", "pb_A05,pb_C05,pb_B04")
        Buren.Add("pb_C01", "pb_B01,pb_B02,pb_C02,pb_D02,pb_D01")
        Buren.Add("pb_C02", "pb_B02,pb_C03,pb_D02,pb_C01")
        Buren.Add("pb_C03", "pb_B03,pb_B04,pb_C04,pb_D04,pb_D03,pb_D02,pb_C02,pb_B02")
        Buren.Add("pb_C04", "pb_B04,pb_C05,pb_D04,pb_C03")
        Buren.Add("pb_C05", "pb_B05,pb_D05,pb_D04,pb_C04,pb_B04")
        Buren.Add("pb_D01", "pb_C01,pb_D02,pb_E01")
        Buren.Add("pb_D02", "pb_C02,pb_C03,pb_D03,pb_E03,pb_E02,pb_E01,pb_D01,pb_C01")
        Buren.Add("pb_D03", "pb_C03,pb_D04,pb_E03,pb_D02")
        Buren.Add("pb_D04", "pb_C04,pb_C05,pb_D05,pb_E05,pb_E04,pb_E03,pb_D03,pb_C03")
        Buren.Add("pb_D05", "pb_C05,pb_E05,pb_D04")
        Buren.Add("pb_E01", "pb_D01,pb_D02,pb_E02")
        Buren.Add("pb_E02", "pb_D02,pb_E03,pb_E01")
        Buren.Add("pb_E03", "pb_D03,pb_D04,pb_E04,pb_E02,pb_D02")
        Buren.Add("pb_E04", "pb_D04,pb_E05,pb_E03")
        Buren.Add("pb_E05", "pb_D05,pb_E04,pb_D04")

    End Sub
    ''' <summary>
    ''' Writes the text of seven event-handler subs (MouseUp, DragEnter, DragDrop, MouseMove,
    ''' MouseDown, MouseLeave and DragLeave) to the log for each board cell. Every handler delegates
    ''' to a matching DoBoard routine. Nothing is wired up at run time.
    ''' </summary>
    Public Sub GenerateVeldenDefinitie()

        For Each pb As PictureBox In MainFrm.Controls.OfType(Of System.Windows.Forms.PictureBox)()
            Dim Left3 As String = Microsoft.VisualBasic.Left(pb.Name, 3)
            If Left3 = "pb_" And pb.Name.Length = 6 Then
                ' Each WriteLog call emits one line of handler source, and the "End Sub" lines add
                ' blank lines between the generated subs.
                WriteLog("Private sub " & pb.Name & "_MouseUp(sender As Object, e As MouseEventArgs) Handles " & pb.Name & ".MouseUp")
                WriteLog("DoBoardMouseUp(sender, e)")
                WriteLog("End Sub" & vbCrLf & vbCrLf)
                WriteLog("Private sub " & pb.Name & "_DragEnter(sender As Object, e As DragEventArgs) Handles " & pb.Name & ".DragEnter")
                WriteLog("Dim pb As PictureBox = sender")
                WriteLog("DoBoardDragEnter(sender, e, pb)")
                WriteLog("End Sub" & vbCrLf & vbCrLf)
                WriteLog("Private sub " & pb.Name & "_DragDrop(sender As Object, e As DragEventArgs) Handles " & pb.Name & ".DragDrop")
                WriteLog("Dim pb_source As PictureBox = CType(e.Data.GetData(GetType(PictureBox)), PictureBox)")
                WriteLog("Dim pb_sender As PictureBox = sender")
                WriteLog("DoBoardDragDrop(sender, e, pb_source, pb_sender)")
                WriteLog("End Sub" & vbCrLf & vbCrLf)
                WriteLog("Private sub " & pb.Name & "_MouseMove(sender As Object, e As MouseEventArgs) Handles " & pb.Name & ".MouseMove")
                WriteLog("DoBoardMouseMove(sender, e)")
                WriteLog("End Sub" & vbCrLf & vbCrLf)
                WriteLog("Private sub " & pb.Name & "_MouseDown(sender As Object, e As MouseEventArgs) Handles " & pb.Name & ".MouseDown")
                WriteLog("DoBoardMouseDown(sender, e)")
                WriteLog("End Sub" & vbCrLf & vbCrLf)
                WriteLog("Private sub " & pb.Name & "MouseLeave(sender As Object, e As EventArgs) Handles " & pb.Name & ".MouseLeave")
                WriteLog("DoBoardMouseLeave(sender, e)")
                WriteLog("End Sub" & vbCrLf & vbCrLf)
                WriteLog("Private sub " & pb.Name & "_DragLeave(sender As Object, e As EventArgs) Handles " & pb.Name & ".DragLeave")
                WriteLog("Dim pb As PictureBox =" & pb.Name)
                WriteLog("DoBoardDragLeave(sender, e, pb)")
                WriteLog("End Sub" & vbCrLf & vbCrLf)
            End If
        Next

    End Sub
    ''' <summary>
    ''' Builds a fixed test position: it clears the cells, parks every pawn on WasteBin, then places
    ''' Yellow pawns 0-3 on B02, A01, A02 and A03 and Red pawns 20-23 on C02, D03, C03 and B03. It
    ''' then marks the game as running with player index 1 to move.
    ''' </summary>
    Public Sub TestKillJumps()
        'Remove all pawns
        For Each pb As PictureBox In MainFrm.Controls.OfType(Of System.Windows.Forms.PictureBox)()
            Dim Left3 As String = Microsoft.VisualBasic.Left(pb.Name, 3)
            If Left3 = "pb_" And pb.Name.Length = 6 Then
                pb.Image = Nothing
                pb.Tag = ""
            End If
        Next

        ' Moving all pawns to WasteBin keeps the unused pawns off the board while leaving
        ' MyCurrentLocation non-null, which GetPawnInx needs.
        For i = 0 To 23
            Pawns(i).MyCurrentLocation = MainFrm.WasteBin
        Next

        Pawns(0).MyCurrentLocation = MainFrm.pb_B02
        Pawns(0).MyCurrentLocation.Image = graphics.pb_yellow.Image
        ' Each Tag gets the pawn's start cell name, not the cell it now stands on, matching the
        ' convention ResetBoard sets up.
        Pawns(0).MyCurrentLocation.Tag = Pawns(0).MyStartPosition.Name

        Pawns(1).MyCurrentLocation = MainFrm.pb_A01
        Pawns(1).MyCurrentLocation.Image = graphics.pb_yellow.Image
        Pawns(1).MyCurrentLocation.Tag = Pawns(1).MyStartPosition.Name

        Pawns(2).MyCurrentLocation = MainFrm.pb_A02
        Pawns(2).MyCurrentLocation.Image = graphics.pb_yellow.Image
        Pawns(2).MyCurrentLocation.Tag = Pawns(2).MyStartPosition.Name

        Pawns(3).MyCurrentLocation = MainFrm.pb_A03
        Pawns(3).MyCurrentLocation.Image = graphics.pb_yellow.Image
        Pawns(3).MyCurrentLocation.Tag = Pawns(3).MyStartPosition.Name

        Pawns(20).MyCurrentLocation = MainFrm.pb_C02
        Pawns(20).MyCurrentLocation.Image = graphics.pb_red.Image
        Pawns(20).MyCurrentLocation.Tag = Pawns(20).MyStartPosition.Name

        Pawns(21).MyCurrentLocation = MainFrm.pb_D03
        Pawns(21).MyCurrentLocation.Image = graphics.pb_red.Image
        Pawns(21).MyCurrentLocation.Tag = Pawns(21).MyStartPosition.Name

        Pawns(22).MyCurrentLocation = MainFrm.pb_C03
        Pawns(22).MyCurrentLocation.Image = graphics.pb_red.Image
        Pawns(22).MyCurrentLocation.Tag = Pawns(22).MyStartPosition.Name

        Pawns(23).MyCurrentLocation = MainFrm.pb_B03
        Pawns(23).MyCurrentLocation.Image = graphics.pb_red.Image
        Pawns(23).MyCurrentLocation.Tag = Pawns(23).MyStartPosition.Name

        MainFrm.pb_B04.Tag = ""

        ' CurrentPlayer 1 is the Yellow player under Initplayers' defaults.
        GameStage = "Running"
        CurrentPlayer = 1

    End Sub

    ''' <summary>
    ''' Finds the pawn on a cell by comparing control names in a linear scan, and returns the first
    ''' match. Every MyCurrentLocation must be set, as after InitPawns, or reading .Name fails.
    ''' </summary>
    Public Function GetPawnInx(ByRef Pb As PictureBox) As Integer
        Dim Inx As Integer = -1
        For i = 0 To Pawns.Length - 1
            ' A pawn parked on WasteBin never matches a board cell name, so removed pawns are
            ' skipped.
            If Pawns(i).MyCurrentLocation.Name = Pb.Name Then
                Inx = i
                Exit For
            End If
        Next
        ' -1 means no pawn stands on the given cell.
        Return Inx
    End Function

    Public Structure PlayerSequenceRecord
        Dim myAlias As String
        Dim myTypeOfPlayer As String
        Dim myColor As String
        Dim DobbelstenenTotaal As Integer
    End Structure

    ''' <summary>
    ''' One pawn: the cell it now stands on, the cell it started on (whose name is also its Tag
    ''' marker), its colour as "Yellow" or "Red", and per-move analysis fields that InitPawns
    ''' clears.
    ''' </summary>
    Public Structure PawnRecord
        Dim MyCurrentLocation As PictureBox
        Dim MyStartPosition As PictureBox
        Dim MyColor As String
        Dim CanMove As Boolean
        Dim Route As String
        Dim KillSteps As String
    End Structure

    Public Structure KillStepsRecord
        Dim Cell As String
        Dim Step1 As String
        Dim Destination As String
    End Structure

    ''' <summary>
    ''' One removed pawn: PawnInx indexes Pawns, and MoveInx ties the removal to a move.
    ''' </summary>
    Public Structure KilledPawnsRecord
        Dim RecNum As Integer
        Dim MoveInx As Integer
        Dim PawnInx As Integer
        Dim KillingField As PictureBox
    End Structure

    ''' <summary>
    ''' Enough data to replay a trial move and restore it: the moving pawn's origin and target,
    ''' plus, when SimulateHit is set, the victim's cell, start cell and index.
    ''' </summary>
    Public Structure SimulatedMoveRecord
        Dim OriginalLocation As PictureBox
        Dim OriginalDestination As PictureBox
        Dim PawnInx As Integer
        Dim SimulateHit As Boolean
        Dim VictimLocation As PictureBox
        Dim VictimBase As PictureBox
        Dim VictimInx As Integer
    End Structure

    Public Structure AangrenzendRecord
        Dim Cell As PictureBox
    End Structure

    ''' <summary>
    ''' One played move with the player index, the pawn index, its source and destination cells and
    ''' the number of pawns it removed.
    ''' </summary>
    Public Structure MoveHistoryRecord
        Dim RecNum As Integer
        Dim PlayerInx As Integer
        Dim MoveNumber As Integer
        Dim PawnInx As Integer
        Dim Source As PictureBox
        Dim Destination As PictureBox
        Dim KillCount As Integer
    End Structure

    Public Structure PossibleMovesRecord
        Dim PawnID As Integer
        Dim Source As PictureBox
        Dim SourceDescription As String
        Dim Destination As PictureBox
        Dim DestinationDescription As String
        Dim Profit As Integer
    End Structure

    Public Structure LevelRecord
        Dim Inx As Integer
        Dim Zet As String
        Dim KillStep As Boolean
        Dim Damage As Integer
    End Structure

    ''' <summary>
    ''' Field names are uppercase, unlike the other records, and hold a save's id, game stage,
    ''' current player, info text and description.
    ''' </summary>
    Public Structure SavegamesRecord
        Dim ID As Integer
        Dim GAMESTAGE As String
        Dim CURRENT_PLAYER As Integer
        Dim TXT_INFO As String
        Dim DESCRIPTION As String
    End Structure

End Module
End Namespace
