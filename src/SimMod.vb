Namespace Alquerque
''' <summary>
''' The computer opponent. Its moves are worked out on SimPawns and SimulatedMove, and carried out
''' by the same path a human drop takes.
''' </summary>
Module SimMod

    ''' <summary>
    ''' GetPawnInx read over SimPawns.
    ''' </summary>
    Public Function GetSimPawnInx(ByRef Pb As PictureBox) As Integer
        Dim Name As String = Pb.Name
        Return Array.FindIndex(SimPawns, Function(p) p.MyCurrentLocation.Name = Name)
    End Function

    ''' <summary>
    ''' RestoreAllTags read over SimPawns.
    ''' </summary>
    Public Sub RestoreAllSimTags()
        For Each control_ In MainFrm.Controls.OfType(Of PictureBox)()
            If Left(control_.Name, 3) = "pb_" And control_.Name.Length = 6 Then control_.Tag = ""
        Next
        For i As Integer = 0 To SimPawns.Length - 1
            If Left(SimPawns(i).MyCurrentLocation.Name, 2) = "pb" Then SimPawns(i).MyCurrentLocation.Tag = SimPawns(i).MyStartPosition.Name
        Next
    End Sub

    ''' <summary>
    ''' Plays one whole turn for the current player: the capture with the longest chain, followed to
    ''' its end; else a step after which the enemy has no capture; else any step. Then the win
    ''' check and, when nobody has won, the change of turn.
    ''' </summary>
    Public Sub DoYellowMove()
        Dim Kleur As String = PlayerSequence(CurrentPlayer).myColor
        Dim enemyColor As String = If(Kleur = "Red", "Yellow", "Red")
        Dim Inx As Integer = -1
        Dim Count As Integer = 0
        Dim Safe As Integer = 0

        AnalyseMe(Kleur)
        For i As Integer = 0 To Pawns.Length - 1
            If Pawns(i).MyColor = Kleur And Pawns(i).KillSteps.Length >= 6 Then
                If Inx = -1 OrElse Pawns(i).KillSteps.Length > Pawns(Inx).KillSteps.Length Then Inx = i
            End If
        Next

        If Inx <> -1 Then
            Do
                DropPawn(Inx, Pawns(Inx).KillSteps.Split(","c)(0))
                If Not PawnCanKill(Inx) Then Exit Do
                AnalyseMe(Kleur)
            Loop
        Else
            ' Every step is tried on SimPawns; SimulateHit tells whether the enemy can capture after it.
            ReDim SimulatedMove(0)
            For i As Integer = 0 To Pawns.Length - 1
                If Pawns(i).MyColor = Kleur And Pawns(i).Route.Length >= 6 Then
                    For Each step_ As String In Pawns(i).Route.Split(","c)
                        ReDim Preserve SimulatedMove(Count)
                        SimulatedMove(Count).PawnInx = i
                        SimulatedMove(Count).OriginalLocation = Pawns(i).MyCurrentLocation
                        SimulatedMove(Count).OriginalDestination = TryCast(MainFrm.Controls(step_), PictureBox)
                        SimulatedMove(Count).SimulateHit = SimulateStep(i, SimulatedMove(Count).OriginalDestination, enemyColor)
                        If Not SimulatedMove(Count).SimulateHit Then Safe += 1
                        Count += 1
                    Next
                End If
            Next
            If Count = 0 Then Exit Sub
            ' A random pick among the safe steps, or among all steps when none is safe.
            Dim Pick As Integer = Int(If(Safe > 0, Safe, Count) * Rnd())
            For Each Zet In SimulatedMove
                If Safe = 0 Or Not Zet.SimulateHit Then
                    If Pick = 0 Then
                        DropPawn(Zet.PawnInx, Zet.OriginalDestination.Name)
                        Exit For
                    End If
                    Pick -= 1
                End If
            Next
        End If

        If Not Check4Win() Then SwapPlayers()
    End Sub

    Private Sub DropPawn(Inx As Integer, Destination As String)
        DoBoardDragDrop(Nothing, Nothing, Pawns(Inx).MyCurrentLocation, TryCast(MainFrm.Controls(Destination), PictureBox))
    End Sub

    ''' <summary>
    ''' Puts pawn Inx on Destination in SimPawns and tells whether a pawn of enemyColor could then
    ''' capture. The board's tags are restored before it returns.
    ''' </summary>
    Private Function SimulateStep(Inx As Integer, Destination As PictureBox, enemyColor As String) As Boolean
        Dim Hit As Boolean = False
        Dim Victim, Landing As PictureBox

        For temp As Integer = 0 To Pawns.Length - 1
            SimPawns(temp) = Pawns(temp)
        Next
        SimPawns(Inx).MyCurrentLocation = Destination
        RestoreAllSimTags()

        For i As Integer = 0 To SimPawns.Length - 1
            If SimPawns(i).MyColor = enemyColor And SimPawns(i).MyCurrentLocation.Name <> "WasteBin" AndAlso Get_KillSteps(SimPawns(i).MyCurrentLocation.Name) Then
                For Each Sprong In KillSteps
                    Victim = TryCast(MainFrm.Controls(Sprong.Step1), PictureBox)
                    Landing = TryCast(MainFrm.Controls(Sprong.Destination), PictureBox)
                    If Victim.Tag <> "" AndAlso Landing.Tag = "" AndAlso SimPawns(GetSimPawnInx(Victim)).MyColor <> enemyColor Then Hit = True
                Next
            End If
        Next

        For temp As Integer = 0 To Pawns.Length - 1
            SimPawns(temp) = Pawns(temp)
        Next
        RestoreAllTags()
        Return Hit
    End Function

End Module
End Namespace
