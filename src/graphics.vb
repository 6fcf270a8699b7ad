' Runs the dice throw that decides which of two players opens the game. A cast click shows an
' animation and enables a timer. The timer's tick rolls two dice, stores their sum in
' DobbelstenenTotaal and hands it to ProcessDice. ProcessDice records the sum for the thrower and
' passes the turn, then asks the other player to throw, orders a rethrow on a tie, or picks the
' lower total as starter. When a starter is picked it sets GameStage to "Running" and calls
' AnalyseMe or DoYellowMove. A yellow computer opponent throws by calling the click handler
' directly.
Namespace Alquerque
Public Class graphics


    ''' <summary>
    ''' The animated image stays on both dice until Timer_Tick replaces it with the rolled faces;
    ''' the handler ignores its arguments, so it can be called with Nothing.
    ''' </summary>
    Private Sub pb_cast_Click(sender As Object, e As EventArgs) Handles pb_cast.Click
        Die1.Image = dice_gif.Image
        Die2.Image = dice_gif.Image
        Timer.Enabled = True
    End Sub

    ''' <summary>
    ''' Must run only after DobbelstenenTotaal holds the latest sum, as Timer_Tick ensures, and
    ''' while CurrentPlayer is the one who just threw.
    ''' </summary>
    Private Sub ProcessDice()
        ' A real throw is always 2 to 12, so a total of 0 means that player has not thrown yet.
        PlayerSequence(CurrentPlayer).DobbelstenenTotaal = DobbelstenenTotaal
        Dim OtherPlayer As Integer = -1
        Dim Message As String = ""
        ' After this swap OtherPlayer is the player who just threw and CurrentPlayer is the one to
        ' act next.
        If CurrentPlayer = 0 Then
            OtherPlayer = 0
            CurrentPlayer = 1
        Else
            OtherPlayer = 1
            CurrentPlayer = 0
        End If
        ' One total is still 0, so the next player is prompted to throw; only a yellow computer
        ' opponent throws automatically.
        If PlayerSequence(CurrentPlayer).DobbelstenenTotaal = 0 Or PlayerSequence(OtherPlayer).DobbelstenenTotaal = 0 Then
            System.Threading.Thread.Sleep(500)
            txt_info.Text = PlayerSequence(CurrentPlayer).myAlias & " throw the Dice."
            Select Case PlayerSequence(CurrentPlayer).myColor
                Case "Red"
                    pb_curr_player.Image = pb_red.Image
                Case "Yellow"
                    pb_curr_player.Image = pb_yellow.Image
                    If PlayerSequence(CurrentPlayer).myTypeOfPlayer = "Computer Opponent" Then
                        pb_cast_Click(Nothing, Nothing)
                    End If
            End Select
        ElseIf PlayerSequence(CurrentPlayer).DobbelstenenTotaal = PlayerSequence(OtherPlayer).DobbelstenenTotaal Then
            ' On a tie both totals are cleared below, which sends the next pair of throws back
            ' through the zero branch.
            txt_info.Text = "Both players threw " & CStr(DobbelstenenTotaal) & ". " & vbNewLine & PlayerSequence(CurrentPlayer).myAlias & " throw the Dice."
            Select Case PlayerSequence(CurrentPlayer).myColor
                Case "Red"
                    pb_curr_player.Image = pb_red.Image
                Case "Yellow"
                    pb_curr_player.Image = pb_yellow.Image
                    If PlayerSequence(CurrentPlayer).myTypeOfPlayer = "Computer Opponent" Then
                        pb_cast_Click(Nothing, Nothing)
                    End If
            End Select
            PlayerSequence(0).DobbelstenenTotaal = 0
            PlayerSequence(1).DobbelstenenTotaal = 0
        ElseIf PlayerSequence(CurrentPlayer).DobbelstenenTotaal < PlayerSequence(OtherPlayer).DobbelstenenTotaal Then
            'huidige speler begint, dus niet uitwisselen!!!!
            System.Threading.Thread.Sleep(500)
            ' The lower total starts; CurrentPlayer threw earlier and had less, so no swap is
            ' needed.
            Message = PlayerSequence(0).myAlias & " threw " & PlayerSequence(0).DobbelstenenTotaal & vbNewLine
            Message = Message & PlayerSequence(1).myAlias & " threw " & PlayerSequence(1).DobbelstenenTotaal & vbNewLine
            Message = Message & PlayerSequence(CurrentPlayer).myAlias & " starts the game." & vbNewLine
            Message = Message & PlayerSequence(CurrentPlayer).myAlias & " make your move."
            MainFrm.txt_info.Text = Message
            ' Setting Parent to this form takes the dice panel back from wherever it was shown.
            Dice_Panel.Parent = Me
            GameStage = "Running"
            Select Case PlayerSequence(CurrentPlayer).myColor
                Case "Red"
                    pb_curr_player.Image = pb_red.Image
                    MainFrm.pctCurrPlayer.Image = pb_red75.Image
                    AnalyseMe("Red")
                Case "Yellow"
                    pb_curr_player.Image = pb_yellow.Image
                    MainFrm.pctCurrPlayer.Image = pb_yellow75.Image
                    If PlayerSequence(CurrentPlayer).myTypeOfPlayer = "Computer Opponent" Then
                        DoYellowMove()
                    Else
                        AnalyseMe("Yellow")
                    End If
            End Select
        ElseIf PlayerSequence(OtherPlayer).DobbelstenenTotaal < PlayerSequence(CurrentPlayer).DobbelstenenTotaal Then
            'tegenstander begint dus uitwisselen!!!!
            System.Threading.Thread.Sleep(500)
            ' The player who just threw had the lower total, so the turn is handed back. Example:
            ' player 0 threw 7 and player 1 then throws 4; the swap gives CurrentPlayer 0 with 7
            ' against 4, so CurrentPlayer becomes 1.
            CurrentPlayer = OtherPlayer
            Message = PlayerSequence(0).myAlias & " threw " & PlayerSequence(0).DobbelstenenTotaal & vbNewLine
            Message = Message & PlayerSequence(1).myAlias & " threw " & PlayerSequence(1).DobbelstenenTotaal & vbNewLine
            Message = Message & PlayerSequence(CurrentPlayer).myAlias & " starts the game." & vbNewLine
            Message = Message & PlayerSequence(CurrentPlayer).myAlias & " make your move."
            MainFrm.txt_info.Text = Message
            Dice_Panel.Parent = Me
            GameStage = "Running"
            Select Case PlayerSequence(CurrentPlayer).myColor
                Case "Red"
                    pb_curr_player.Image = pb_red.Image
                    MainFrm.pctCurrPlayer.Image = pb_red75.Image
                    AnalyseMe("Red")
                Case "Yellow"
                    pb_curr_player.Image = pb_yellow.Image
                    MainFrm.pctCurrPlayer.Image = pb_yellow75.Image
                    If PlayerSequence(CurrentPlayer).myTypeOfPlayer = "Computer Opponent" Then
                        DoYellowMove()
                    Else
                        AnalyseMe("Yellow")
                    End If
            End Select
        End If
    End Sub
    Private Sub graphics_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    ''' <summary>
    ''' Fires once per cast, because it turns the timer off before processing the result.
    ''' </summary>
    Private Sub Timer_Tick(sender As Object, e As EventArgs) Handles Timer.Tick
        Dim Dobbelsteen As Integer
        Randomize()
        ' Rnd returns a value from 0 up to but not including 1, so this gives 1 to 6; for example
        ' 0.95 gives Int(5.7) + 1 = 6.
        Dobbelsteen = Int(6 * Rnd()) + 1
        Select Case Dobbelsteen
            Case 1
                Die1.Image = pb_dice_1.Image
                ' Tag keeps the face value beside the image.
                Die1.Tag = 1
            Case 2
                Die1.Image = pb_dice_2.Image
                Die1.Tag = 2
            Case 3
                Die1.Image = pb_dice_3.Image
                Die1.Tag = 3
            Case 4
                Die1.Image = pb_dice_4.Image
                Die1.Tag = 4
            Case 5
                Die1.Image = pb_dice_5.Image
                Die1.Tag = 5
            Case 6
                Die1.Image = pb_dice_6.Image
                Die1.Tag = 6
        End Select
        DobbelstenenTotaal = Dobbelsteen
        Randomize()
        Dobbelsteen = Int(6 * Rnd()) + 1
        Select Case Dobbelsteen
            Case 1
                Die2.Image = pb_dice_1.Image
                Die2.Tag = 1
            Case 2
                Die2.Image = pb_dice_2.Image
                Die2.Tag = 2
            Case 3
                Die2.Image = pb_dice_3.Image
                Die2.Tag = 3
            Case 4
                Die2.Image = pb_dice_4.Image
                Die2.Tag = 4
            Case 5
                Die2.Image = pb_dice_5.Image
                Die2.Tag = 5
            Case 6
                Die2.Image = pb_dice_6.Image
                Die2.Tag = 6
        End Select
        ' The sum of two dice ranges from 2 to 12.
        DobbelstenenTotaal = DobbelstenenTotaal + Dobbelsteen
        ' The timer is disabled before ProcessDice, because a computer opponent's automatic throw
        ' inside ProcessDice enables it again for the next roll.
        Timer.Enabled = False
        ProcessDice()
    End Sub
End Class
End Namespace
