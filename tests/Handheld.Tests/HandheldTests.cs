/*
 * Drives the Alquerque form through the Ui helpers, and Run queues each test onto the one STA
 * thread that owns every form. Board points are given as row then column, so a mark such as "21"
 * is one point and a move such as "2123" is two points of two digits each. Each test starts a new
 * game from a freshly written ini file, or from none, and closes it with End, which stops the
 * game's timers. The texts of any message boxes collect in Boxes, which Start clears. Private
 * fields and methods are reached by reflection, so renaming one breaks these tests when they run,
 * not when they compile.
 */
using System;
using System.IO;
using System.Threading;
using System.Windows.Forms;
using AncientBoardGames;
using Xunit;
using static Ui;

public class HandheldTests
{
	[Fact]
	public void StartShowsRegistrationSinceNoCodeIsValid() => Run(() =>
	{
		// Start() writes no ini and presses no button, so the game stays on the registration
		// screen and activepage stays empty.
		Alquerque game = Start();
		Assert.True(Get<bool>(game, "registerit"));
		Assert.True(Get<Button>(game, "btnRegister").Visible);
		Assert.Equal("", Get<string>(game, "activepage"));
		End(game);
	});

	[Fact]
	public void ThirdRefusedCodeGoesOnInDemoMode() => Run(() =>
	{
		Alquerque game = Start();
		// regprocess in the code class only ever answers "no code" or "refused", so every typed
		// code fails. The message shows after two refusals, and the third refusal goes on in demo
		// mode on the battle page.
		Get<TextBox>(game, "txtCode").Text = "1234-5678";
		Get<Button>(game, "btnRegister").PerformClick();
		Get<Button>(game, "btnRegister").PerformClick();
		Assert.Equal("Registration code is not correct.", Get<Label>(game, "lblMessage").Text);
		Assert.Equal("", Get<string>(game, "activepage"));
		Get<Button>(game, "btnRegister").PerformClick();
		Assert.True(Get<bool>(game, "demo"));
		Assert.Equal("battle", Get<string>(game, "activepage"));
		End(game);
	});

	[Fact]
	public void CancelGoesOnInDemoModeAndTheIntroRunsOnce() => Run(() =>
	{
		// StartPlaying presses Cancel and clears MessageId. The demo notice is the only box
		// recorded, and after one Refresh the intro flag is off.
		Alquerque game = StartPlaying();
		Assert.True(Get<bool>(game, "demo"));
		Assert.False(Get<bool>(game, "registerit"));
		Assert.Equal(new[] { "Game is switched into demo mode." }, Boxes);
		game.Refresh();
		Assert.False(Get<bool>(game, "intro"));
		Assert.Equal("go", Get<string>(game, "BattleStatus"));
		End(game);
	});

	[Fact]
	public void TapAndReleaseMovesAPiece() => Run(() =>
	{
		Alquerque game = StartPlaying();
		// The press lands at x = leftborder + 1 * gridWidth + 5 and y = leftborder + 2 * gridWidth
		// + 5, so the column sets x and the row sets y. The first tap marks the T on (2,1), and
		// the second tap plays it to (2,2) and gives A the turn.
		Tap(game, 2, 1);
		Assert.Equal("21", Get<string>(game, "Marked"));
		Tap(game, 2, 2);
		var field = Get<string[,]>(game, "BattleField");
		Assert.Equal("T", field[2, 2]);
		Assert.Equal("", field[2, 1]);
		Assert.Equal("A", Get<string>(game, "WhoMove"));
		End(game);
	});

	[Fact]
	public void DragOntoAFreePointMovesThePiece() => Run(() =>
	{
		Alquerque game = StartPlaying();
		// Moving follows the pointer from "21" to "22", and the release drops the piece on the
		// last point it held.
		Press(game, 2, 1, "OnMouseDown");
		Assert.Equal("21", Get<string>(game, "Moving"));
		Press(game, 2, 2, "OnMouseMove");
		Assert.Equal("22", Get<string>(game, "Moving"));
		Press(game, 2, 2, "OnMouseUp");
		Assert.Equal("T", Get<string[,]>(game, "BattleField")[2, 2]);
		End(game);
	});

	[Fact]
	public void ComputerSideThinksOnAThreadAndMoves() => Run(() =>
	{
		// The first MakeMove starts the search on a thread. The loop waits up to 100 × 100 ms for
		// BestMoveLine, and the second MakeMove plays that line.
		Alquerque game = StartPlaying("C\nH\n1\n1\n5\n");
		Call(game, "MakeMove", null, EventArgs.Empty);
		Assert.True(Get<bool>(game, "ThreadRunning"));
		for(int i = 0; i < 100 && Get<string>(game, "BestMoveLine") == ""; i++)
			Thread.Sleep(100);
		Call(game, "MakeMove", null, EventArgs.Empty);
		Assert.Equal("A", Get<string>(game, "WhoMove"));
		Assert.Equal("T", Get<string[,]>(game, "BattleField")[2, 2]);
		Assert.True(Get<System.Windows.Forms.Timer>(game, "wait").Enabled);
		int before = Get<int>(game, "waitid");
		// ShowHourglass steps waitid around nine frames, so 8 becomes 0.
		Call(game, "ShowHourglass", null, EventArgs.Empty);
		Assert.Equal((before + 1) % 9, Get<int>(game, "waitid"));
		// A chain that forks at its first landing, each branch going on: only the longer branch is played.
		Board(game, "TA.A.", "..A.A", ".....", "..A..", "...A.");
		Set(game, "WhoMove", "T");
		Call(game, "GetBestMove");
		Assert.Equal("0002224244", Get<string>(game, "BestMoveLine").Split(' ')[0]);
		End(game);
	});

	[Fact]
	public void HeldMenuButtonShowsItsTipInsteadOfActing() => Run(() =>
	{
		Alquerque game = StartPlaying();
		// The test expects (70, 270) to be the rules button. ToolTipsEvent is called in place of
		// the hold timer, so the release that follows it keeps the battle page, while a press and
		// release with no hold between them opens rules.
		var rules = new MouseEventArgs(MouseButtons.Left, 1, 70, 270, 0);
		Call(game, "OnMouseDown", rules);
		Assert.Equal(1, Get<int>(game, "ToolTipsId"));
		Call(game, "ToolTipsEvent", null, EventArgs.Empty);
		Call(game, "OnMouseUp", rules);
		Assert.Equal("battle", Get<string>(game, "activepage"));
		Call(game, "OnMouseDown", rules);
		Call(game, "OnMouseUp", rules);
		Assert.Equal("rules", Get<string>(game, "activepage"));
		Tap(game, 2, 2);
		Assert.Equal("battle", Get<string>(game, "activepage"));
		End(game);
	});

	[Fact]
	public void SetupAppliedRestartsOnSevenRowsAndIsReadAtTheNextStart() => Run(() =>
	{
		Alquerque game = StartPlaying();
		// The test expects (10, 270) to open setup. SetupClick 5 and 9 change the sides, and box
		// 10 applies the choices.
		var setup = new MouseEventArgs(MouseButtons.Left, 1, 10, 270, 0);
		Call(game, "OnMouseDown", setup);
		Call(game, "OnMouseUp", setup);
		Assert.Equal("setup", Get<string>(game, "activepage"));
		Call(game, "SetupClick", 5);
		Call(game, "SetupClick", 9);
		foreach(int box in new[] { 12, 14, 13 }) // a tap on a board size changes no side
		{
			System.Drawing.Rectangle size = Get<System.Drawing.Rectangle[]>(game, "setupboxes")[box];
			Call(game, "OnMouseDown", new MouseEventArgs(MouseButtons.Left, 1, size.X + size.Width / 2, size.Y + size.Height / 2, 0));
		}
		Call(game, "SetupClick", 10);
		// After taps on size boxes 12, 14 and then 13, the applied board has seven rows.
		Assert.Equal(7, Get<string[,]>(game, "BattleField").GetLength(0));
		Assert.Equal("C", Get<string>(game, "Amenhotep"));
		End(game);
		string folder = Path.GetDirectoryName(typeof(Alquerque).Assembly.Location) + "/";
		// The ini next to the assembly is expected to begin with H, C, 1, 2, 7. A new game reads
		// these as 7 Rows and AmenhotepLevel 2.
		Assert.Equal(new[] { "H", "C", "1", "2", "7" }, Array.ConvertAll(File.ReadAllLines(folder + "alquerque1.ini"), l => l.Substring(0, 1)));
		Alquerque next = new Alquerque(true, true, "Alquerque");
		Assert.Equal(7, Get<int>(next, "Rows"));
		Assert.Equal(2, Get<int>(next, "AmenhotepLevel"));
		End(next);
	});

	[Fact]
	public void SetupReturnKeepsTheGame() => Run(() =>
	{
		Alquerque game = StartPlaying();
		Tap(game, 2, 1);
		Tap(game, 2, 2);
		var setup = new MouseEventArgs(MouseButtons.Left, 1, 10, 270, 0);
		Call(game, "OnMouseDown", setup);
		Call(game, "OnMouseUp", setup);
		// Box 14 followed by 11 leaves setup without applying, so the board stays at 5 rows and
		// the move already played stays on it.
		Call(game, "SetupClick", 14);
		Call(game, "SetupClick", 11);
		Assert.Equal("battle", Get<string>(game, "activepage"));
		Assert.Equal(5, Get<int>(game, "Rows"));
		Assert.Equal("T", Get<string[,]>(game, "BattleField")[2, 2]);
		End(game);
	});

	[Fact]
	public void ArrowKeysAndEnterPlayAMove() => Run(() =>
	{
		Alquerque game = StartPlaying();
		Set(game, "KeyMarkerRow", 2);
		Set(game, "KeyMarkerCol", 1);
		// Cancel cannot take focus, so the keys reach the form. The first Enter only turns keys
		// on, the second marks the piece, Right moves the marker to column 2, and the third Enter
		// plays there.
		Assert.False(Get<Button>(game, "btnCancel").CanFocus);
		Call(game, "OnKeyDown", new KeyEventArgs(Keys.Enter));
		Assert.Equal("F", Get<string>(game, "KeysActive"));
		Call(game, "OnKeyDown", new KeyEventArgs(Keys.Enter));
		Assert.Equal("21", Get<string>(game, "Marked"));
		Call(game, "OnKeyDown", new KeyEventArgs(Keys.Right));
		Assert.Equal(2, Get<int>(game, "KeyMarkerCol"));
		Call(game, "OnKeyDown", new KeyEventArgs(Keys.Enter));
		Assert.Equal("T", Get<string[,]>(game, "BattleField")[2, 2]);
		Assert.Equal("A", Get<string>(game, "WhoMove"));
		End(game);
	});

	[Fact]
	public void LastCaptureEndsTheGameWithTheEndMessage() => Run(() =>
	{
		Alquerque game = StartPlaying();
		// T on (2,1) jumps the last A on (2,2) and lands on (2,3). The end message shows as
		// MessageId 0, and each tap turns it off and on again.
		Board(game, ".....", ".....", ".TA..", ".....", ".....");
		Call(game, "DoMoves", "2123");
		Assert.Equal("done", Get<string>(game, "BattleStatus"));
		Assert.Equal(0, Get<int>(game, "MessageId"));
		Tap(game, 0, 0);
		Assert.Equal(-1, Get<int>(game, "MessageId"));
		Tap(game, 0, 0);
		Assert.Equal(0, Get<int>(game, "MessageId"));
		Control.CheckForIllegalCrossThreadCalls = true; // the message is drawn and taken down by the form's own thread
		// About 1.5 s (30 × 50 ms) of pumped events must take the message down without a tap, and
		// no message box may open for it.
		for(int i = 0; i < 30; i++)
		{
			Application.DoEvents();
			Thread.Sleep(50);
		}
		Control.CheckForIllegalCrossThreadCalls = false;
		Assert.Equal(-1, Get<int>(game, "MessageId"));
		Assert.DoesNotContain(Boxes, b => b.StartsWith("Show message"));
		End(game);
		// With this ini and A to move, A taking the last T from (2,2) to (2,0) also shows the end
		// message.
		game = StartPlaying("H\nC\n1\n0\n5\n");
		Board(game, ".....", ".....", ".TA..", ".....", ".....");
		Set(game, "WhoMove", "A");
		Call(game, "DoMoves", "2220");
		Assert.Equal(0, Get<int>(game, "MessageId"));
		End(game);
	});

	[Fact]
	public void QuietMoveIsRefusedWhileACaptureIsDue() => Run(() =>
	{
		Alquerque game = StartPlaying();
		// T on (2,1) can take A on (2,2), so a capture is due. With MustMove set, the T on (0,0)
		// may not step, while the capture to (2,3) is allowed.
		Board(game, "T....", ".....", ".TA..", ".....", "....A");
		Assert.True((bool)Call(game, "MustMoves"));
		Set(game, "MustMove", true);
		Assert.False((bool)Call(game, "PieceMayMoveTo", 0, 0, 0, 1));
		Assert.False((bool)Call(game, "PieceMayMove", 0, 0));
		Assert.True((bool)Call(game, "PieceMayMoveTo", 2, 1, 2, 3));
		End(game);
	});

	[Fact]
	public void JumpOntoAnOccupiedPointOrOffTheLinesIsRefused() => Run(() =>
	{
		Alquerque game = StartPlaying();
		// (2,3) holds an A, so the jump lands on an occupied point.
		Board(game, ".....", ".T...", ".TAA.", "..A..", ".....");
		Assert.False((bool)Call(game, "PieceMayMoveTo", 2, 1, 2, 3));
		// (1,2) has an odd row plus column, and such points have no diagonal lines on an Alquerque
		// board, so both diagonal moves are refused.
		Board(game, ".....", "..T..", "...A.", ".....", ".....");
		Assert.False((bool)Call(game, "PieceMayMoveTo", 1, 2, 3, 4));
		Assert.False((bool)Call(game, "PieceMayMoveTo", 1, 2, 2, 3));
		End(game);
	});

	[Fact]
	public void HumanCaptureChainKeepsTheTurnWithTheLandingPieceMarked() => Run(() =>
	{
		Alquerque game = StartPlaying();
		// After the first capture, T keeps the turn with "23" marked. Its jump over (3,3) to (4,3)
		// ends the chain.
		Board(game, "T....", ".....", ".TA..", "...A.", "....A");
		Call(game, "DoMoves", "2123");
		Assert.Equal("T", Get<string>(game, "WhoMove"));
		Assert.Equal("23", Get<string>(game, "Marked"));
		Assert.Equal("", Get<string[,]>(game, "BattleField")[2, 2]);
		Call(game, "DoMoves", "2343");
		Assert.Equal("A", Get<string>(game, "WhoMove"));
		End(game);
	});

	[Fact]
	public void WinnerTellsEachOutcome() => Run(() =>
	{
		Alquerque game = StartPlaying();
		var field = Get<string[,]>(game, "BattleField");
		// A side that alone has pieces wins, and a side whose pieces cannot step or jump, like the
		// penned piece on (0,0), loses. When both sides can move the result is "", and an empty
		// board is "Draw".
		Board(game, ".....", ".....", "..T..", ".....", ".....");
		Assert.Equal("T", Call(game, "Winner", field));
		Board(game, ".....", ".....", "..A..", ".....", ".....");
		Assert.Equal("A", Call(game, "Winner", field));
		Board(game, "TAA..", "AA...", "A.A..", ".....", ".....");
		Assert.Equal("A", Call(game, "Winner", field));
		Board(game, "ATT..", "TT...", "T.T..", ".....", ".....");
		Assert.Equal("T", Call(game, "Winner", field));
		Board(game, "T....", ".....", ".....", ".....", "....A");
		Assert.Equal("", Call(game, "Winner", field));
		Board(game, ".....", ".....", ".....", ".....", ".....");
		Assert.Equal("Draw", Call(game, "Winner", field));
		End(game);
	});

	[Fact]
	public void DemoStopsAfterRowsHumanMoves() => Run(() =>
	{
		Alquerque game = StartPlaying();
		// With Moves at 5, the rows from the ini, the next move is not played: T stays on (2,1),
		// play ends and the demo limit box appears.
		Set(game, "Moves", 5);
		Call(game, "DoMoves", "2122");
		Assert.Equal("done", Get<string>(game, "BattleStatus"));
		Assert.Equal("T", Get<string[,]>(game, "BattleField")[2, 1]);
		Assert.Contains("Demo mode. Number of moves is limited.", Boxes);
		End(game);
	});
}
