''' <summary>
''' Checks how the computer picks Yellow's move. The move is reached either by calling DoYellowMove
''' directly or by a human drop that hands the computer the turn. The cases are: an answer straight
''' after a human move, the longest capture chain followed to its end, and a step chosen so that Red
''' is left with no capture.
''' </summary>
Public Class ComputerTests

    Private Sub PlaceAgainstComputer(reds As String, yellows As String, Optional toMove As Integer = 0)
        Place(reds, yellows, toMove)
        ' Place resets the players, so the computer flag has to be set after it.
        PlayerSequence(1).myTypeOfPlayer = ComputerOpponent
    End Sub

    <Fact>
    Public Sub AfterAHumanMoveTheComputerAnswersAndRedIsToMoveAgain()
        Run(Sub()
                ' Red's step from D02 to C02 should make the computer answer at once, giving two
                ' moves with the second made by index 1.
                PlaceAgainstComputer("D02,E03", "A01,A05")
                Drop("D02", "C02")
                Assert.Equal(2, MoveHistory.Length)
                Assert.Equal(1, MoveHistory(1).PlayerInx)
                Assert.Equal(0, CurrentPlayer)
                Assert.Equal("Player1 make your move.", Frm().txt_info.Text)
            End Sub)
    End Sub

    <Fact>
    Public Sub ItTakesTheLongestCaptureChainToItsEnd()
        Run(Sub()
                ' A03 can jump B03 and then D03. That chain is longer than A05's single jump over
                ' B05, so pawns 13 and 14 both end in WasteBin.
                PlaceAgainstComputer("B05,B03,D03,E01", "A05,A03", 1)
                DoYellowMove()
                Assert.Equal("pb_E03", Pawns(1).MyCurrentLocation.Name)
                Assert.Equal("pb_A05", Pawns(0).MyCurrentLocation.Name)
                Assert.Equal("WasteBin", Pawns(13).MyCurrentLocation.Name)
                Assert.Equal("WasteBin", Pawns(14).MyCurrentLocation.Name)
                Assert.Equal(0, CurrentPlayer)
            End Sub)
    End Sub

    <Fact>
    Public Sub ItAvoidsAStepThatHandsRedACapture()
        Run(Sub()
                ' The step is picked at random among the safe ones, so the position is tried four
                ' times; only A02 leaves Red without a capture.
                For i = 1 To 4
                    PlaceAgainstComputer("C01,C03", "A01", 1)
                    DoYellowMove()
                    Assert.Equal("pb_A02", Pawns(0).MyCurrentLocation.Name)
                    Assert.Equal("pb_A01", Pawns(0).MyStartPosition.Name)
                    ' The simulated steps must leave the tags exactly as the real move set them.
                    Assert.Equal("", Cell("pb_A01").Tag)
                Next
            End Sub)
    End Sub

End Class
