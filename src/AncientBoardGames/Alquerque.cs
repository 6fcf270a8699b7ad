/*
 * Runs an Alquerque board game in one fixed-size form. Two sides, T and A, are each played by a
 * human or by the computer on a board of 5, 7 or 9 rows. The board is kept in BattleField as "T",
 * "A" or "" per cell. Pieces are drawn into the off-screen bitmap boardOff, and RefreshIt copies
 * rectangles of it to the screen. The computer's turn is driven by MoveTimer: MakeMove starts
 * GetBestMove on a thread, and that thread posts its choice in BestMoveLine for a later tick to
 * play through DoMoves. Human moves come from the mouse handlers or the keypad handlers and also
 * end in DoMoves. Settings are kept in an ini file beside the executable, and a registration page
 * can stand in front of the game when the program starts.
 */
using System;
using System.Drawing;
using System.Drawing.Imaging;
using System.Windows.Forms;
using System.Runtime.InteropServices;
using System.Threading;
using System.Reflection;
using System.IO;
using System.Collections;

namespace AncientBoardGames
{
	/// <summary>
	/// The form holds all game state in fields and is used from more than one thread. The UI thread
	/// does all drawing and input. The search thread started by MakeMove reads Rows, WhoMove,
	/// DoPause and the levels, and writes BestMoveLine, Depth, PPlayers, PRivals and PScore.
	/// MessageThread reads and clears MessageId.
	/// </summary>
	public class Alquerque: System.Windows.Forms.Form
	{
		/// <summary>
		/// These values match the arrow and Enter members of Keys, so OnKeyDown can compare
		/// e.KeyCode with them after a cast and pass the code on to MenuKey and SetupKey as an int.
		/// </summary>
		private const int keyDown = 40;
		private const int keyLeft = 37;
		private const int keyUp = 38;
		private const int keyRight = 39;
		private const int keyEnter = 13;
		/// <summary>
		/// When set, DoMoves ends the game once the human moves counted in Moves exceed Rows. For
		/// example, on a 7-row board the eighth human move is refused.
		/// </summary>
		private bool demo = false;
		/// <summary>
		/// Set to 1 or 2 from the assembly name. It picks the ini file, the cell geometry in
		/// LoadImages and the screen positions of the welcome picture, the tips and the messages.
		/// </summary>
		private int Edition = 0;
		private bool singlegame;
		private bool pieceon = false;
		private string MessageBoxCaption = "Alquerque";
        private string rnp = "register.example";
        private string rnpfile = "alquerque.code";
		private string inifile = "alquerque.ini";
		/// <summary>
		/// Input mode. "" means the mouse is in use; "F" means a keypad cursor on the board; "M"
		/// means a keypad arrow on the menu strip; "S" means a keypad arrow on the setup page.
		/// RefreshScreen reads it to draw the right overlay again.
		/// </summary>
		private string KeysActive = "";
		/// <summary>
		/// Board cell of the keypad cursor. PutMarker and MarkFirstOne also move it, so the cursor
		/// starts on the piece that was just marked.
		/// </summary>
		private int KeyMarkerRow = 0;
		private int KeyMarkerCol = 0;
		private int keypictureid;
		/// <summary>
		/// setupkeyid indexes setupboxes and menukeyid indexes boxes. Both mark where the keypad
		/// arrow points.
		/// </summary>
		private int setupkeyid = 10;
		private int menukeyid = 2;
		/// <summary>
		/// Counts human calls of DoMoves since InitGame. Only the demo limit reads it.
		/// </summary>
		private int Moves;
		/// <summary>
		/// Position of the last arrow drawn by PutArrow. MenuKey and SetupKey first repaint this
		/// rectangle from the off-screen bitmap to wipe the old arrow, and setting it to -1 forces
		/// the next arrow to be drawn.
		/// </summary>
		private int arrowWidth = 12;
		private int arrowHeight = 12;
		private int arrowX = 54;
		private int arrowY = 270;
		/// <summary>
		/// Pending drop target filled by OnMouseDown and drawn by ShowPiece when PieceTimer fires:
		/// the pixel origin of the marked piece, the target cell and the piece code.
		/// </summary>
		private int pieceXfrom;
		private int pieceYfrom;
		private int piecerow;
		private int piececol;
		private string pieceshow;

		private System.Windows.Forms.Timer MoveTimer;
		private System.Windows.Forms.Timer ToolTipsTimer;

		private bool intro = true;

		/// <summary>
		/// "battle", "rules" or "setup". It stays "" while the registration page is up, so
		/// OnKeyDown ignores keys during registration.
		/// </summary>
		private string activepage = "";
		/// <summary>
		/// Pause request read by the search thread between steps. While it is set, MinMax returns
		/// -33 and GetBestMove gives up without posting a move.
		/// </summary>
		private bool DoPause = false;
		/// <summary>
		/// Set when a search starts.
		/// </summary>
		private DateTime MoveTime;
		/// <summary>
		/// Material count at the root of the current search. PositionScore compares leaf positions
		/// against these numbers.
		/// </summary>
		private int PPlayers = 0; //Player pieces count
		private int PRivals = 0; //Rival pieces count
		private int PScore = 0;
		
		//App register
		private System.Windows.Forms.TextBox txtCode;
		private System.Windows.Forms.Button btnRegister;
		private System.Windows.Forms.Button btnCancel;
		private System.Windows.Forms.MainMenu mainMenu1;
        private System.Windows.Forms.Label lblMessage;
        private System.Windows.Forms.Label lblOwner;
		/// <summary>
		/// Failed registration attempts. The third failure switches to demo mode.
		/// </summary>
		private int counter = 0;
		private bool registerit = false;
		private string regcode;

		/// <summary>
		/// Remembers whether MoveTimer was running when the rules or setup page paused play.
		/// Leaving that page restarts the timer and the hourglass only in that case.
		/// </summary>
		private bool timeractive = false;

		//Alquerque variables
		private int Rows = 0;
		/// <summary>
		/// Cell geometry set by LoadImages. Cell (row, col) is drawn at x = leftborder +
		/// col*gridWidth and y = menuHeight + topborder + row*gridHeight. For example, edition 1
		/// with 7 rows puts column 3 at 4 + 3*29 = 91.
		/// </summary>
		private int leftborder;
		private int topborder;
		private int pieceWidth;
		private int pieceHeight;
		private int gridWidth;
		private int gridHeight;
		private int menuHeight = 0;

		//Hourglass
		private System.Windows.Forms.Timer wait;
		/// <summary>
		/// Frame of the turn indicator, from 0 to 8. RollIt advances it.
		/// </summary>
		private int waitid = 0;

		/// <summary>
		/// Marked is the selected piece as a two-digit "rowcol" string, and Moving is the cell
		/// where that piece is now shown while it is being placed. Single digits suffice because
		/// Rows is at most 9, so indices run from 0 to 8.
		/// </summary>
		private string Marked = "";
		private string Moving = "";
		/// <summary>
		/// Set by DoMoves when any hop of the last move jumped a piece. It decides whether a human
		/// must go on capturing with the same piece.
		/// </summary>
		private bool WasKilled = false;
		private System.Windows.Forms.Timer PieceTimer;
		// Bitmaps
		private Bitmap arrows;
		/// <summary>
		/// boardOff is drawn on and copied to the screen. boardEmpty is a second, untouched copy of
		/// the same board picture, used to wipe single cells.
		/// </summary>
		private Bitmap boardOff;
		private Bitmap boardEmpty;
		/// <summary>
		/// Horizontal strip of piece frames, each pieceWidth wide: 0 is T, 1 is T marked, 2 is A, 3
		/// is A marked, and 4 and 5 are the keypad cursor frames returned by MarkerId.
		/// </summary>
		private Bitmap players;
		private Bitmap[] tips;
		private Bitmap[] messages;
		private Bitmap setupOff;
		private Bitmap setupEmpty;
		private Bitmap whiteone;
		private Bitmap goldone;
		private Bitmap waitpics;

		//Graphics
		private Graphics ScreenOff;
		private Graphics ScreenOn;

		/// <summary>
		/// ToolTipsId is the menu box pressed with the mouse, or -1 for none. MessageId is the
		/// message picture to show, or -1 for none: 0 is shown when a game is over and 1 at the
		/// start when T is human.
		/// </summary>
		private int ToolTipsId = -1;
		private int MessageId = -1;

		//Game variables
		private int Depth = 0;

		private string INIPath;
		/// <summary>
		/// Shared colour key. InitGame makes the top-left pixel colour of the pieces strip
		/// transparent, and every draw that passes imageAttributes leaves that colour out.
		/// </summary>
		private ImageAttributes imageAttributes = new ImageAttributes();
		private Color TranspColor;

		/// <summary>
		/// FindWindow and SetForegroundWindow come from the Windows CE core library. Main uses them
		/// to keep a single running copy.
		/// </summary>
		[DllImport("coredll")]
		static extern IntPtr FindWindow(string className, string wndName);
		[DllImport("coredll.dll")] 
		static extern bool SetForegroundWindow(IntPtr hWnd);
		
		#region Rectangles

		/// <summary>
		/// The four menu buttons along the strip below the board, at y 266 to 284. OnMouseUp and
		/// MenuKey read index 0 as setup, 1 as rules, 2 as new game and 3 as exit.
		/// </summary>
		private Rectangle[] boxes =
			new Rectangle[]{	new Rectangle(0,266,59,18),
							   	new Rectangle(59,266,59,18),
								new Rectangle(118,266,59,18),
								new Rectangle(177,266,58,18)};

		/// <summary>
		/// Fifteen setup-page hit boxes. SetupClick, SetupKey and ReDrawSetup all rely on this
		/// fixed order of indices.
		/// </summary>
		private Rectangle[] setupboxes =
			new Rectangle[]{	new Rectangle(8,131,82,32),
								new Rectangle(8,163,28,32),
								new Rectangle(36,163,28,32),
								new Rectangle(64,163,24,32),
								new Rectangle(92,163,28,32),
								new Rectangle(120,131,82,32),
								new Rectangle(120,163,28,32),
								new Rectangle(148,163,28,32),
								new Rectangle(176,163,24,32),
								new Rectangle(204,163,28,32),
								new Rectangle(80,212,28,52),
								new Rectangle(108,212,28,52),
								new Rectangle(64,96,28,28),
								new Rectangle(106,96,28,28),
								new Rectangle(148,96,28,28)};

		/// <summary>
		/// boardbox is the 240x240 playing area where taps count as board taps. gamebox is the
		/// whole 240x284 client area, board plus menu strip, copied on a full repaint.
		/// </summary>
		private Rectangle boardbox = new Rectangle(0,0,240,240);
		private Rectangle gamebox = new Rectangle(0,0,240,284);

		/// <summary>
		/// Where the turn indicator is drawn, in the menu strip.
		/// </summary>
		private Rectangle rollball = new Rectangle(8,262,16,16);

		#endregion

		#region Init
		/// <summary>
		/// Works out the edition and the ini folder, checks registration, reads settings and,
		/// unless the registration page is shown, starts a game. Edition comes from the first
		/// character after the last dot of the assembly name; a name with no dot uses its first
		/// character. A "2" gives edition 2, anything else edition 1.
		/// </summary>
		public Alquerque(bool demomode, bool singlegameparam, string box):base()
		{
			asm = Assembly.GetExecutingAssembly();
			if(asm.GetName().Name.Substring(asm.GetName().Name.LastIndexOf(".")+1,1) == "2")
			{
				Edition = 2;
				inifile = "alquerque2.ini";
			}
			else
			{
				Edition = 1;
				inifile = "alquerque1.ini";
			}	
				
			demo = demomode;
			singlegame = singlegameparam;
			randomnumber = new Random();

			// Cuts the first eight characters and the trailing "Alquerque.exe" off the code base,
			// leaving the folder with its trailing separator, so file names can be appended
			// directly.
			string nameexe = asm.GetName().CodeBase.Substring(8, asm.GetName().CodeBase.Length - 8 - "Alquerque.exe".Length);

			INIPath = nameexe;
			// If "file:" is still present, slashes are turned into backslashes and the first six
			// characters dropped to get a local path.
			if(INIPath.IndexOf("file:") != -1)
			{
				INIPath = INIPath.Replace("/","\\");
				INIPath = INIPath.Substring(6);
			}

			// regprocess must run after INIPath is known, because it is given the folder together
			// with the code file name. Its result "OK" alone means no registration page.
			code c = new code();
			regcode = c.regprocess(rnpfile, INIPath);
			ReadSetup();

			if(Rows == 5) //Lighter for smaller working set
				LoadImages();


			InitializeComponent();

			// With any other result, a second code object built from that result decides. A Result
			// other than "ok" forces demo mode and shows the registration page.
			if(regcode != "OK")
			{
				code regcodebox = new code(regcode, rnp);
				if(regcodebox.Result != "ok")
				{
					demo = true;
				}
				
				// Builds the registration page on the form itself. Setting registerit stops
				// OnPaint and OnPaintBackground from drawing the game, and it skips InitGame until
				// a button handler calls it.
				if(demo)
				{
					base.ClientSize = new Size(230,284);
					activepage = "";
					ToolTipsId = -1;
					int fntsizenew = 9;
					lblMessage.Font = new Font("Tahoma", fntsizenew, FontStyle.Bold);
					lblMessage.ForeColor = Color.Red;
					lblMessage.TextAlign = ContentAlignment.TopCenter;
					lblOwner.Font = new Font("Tahoma", fntsizenew-1, FontStyle.Regular);
					lblOwner.ForeColor = Color.Black;
					lblOwner.TextAlign = ContentAlignment.TopCenter;
					lblOwner.Location = new Point(8,104);
					lblOwner.Size = new Size(216, 21);
					lblOwner.Text = "Owner [" + regcodebox.Owner + "]";
					txtCode.BackColor = Color.Snow;
					txtCode.ForeColor = Color.Black;
					base.Controls.Add(lblOwner);
					base.Controls.Add(lblMessage);
					base.Controls.Add(txtCode);
					base.Controls.Add(btnCancel);
					base.Controls.Add(btnRegister);
					btnCancel.Font = new Font("Tahoma", 8.25f, FontStyle.Bold);
					btnCancel.Location = new Point(128,72);
					btnCancel.Size = new Size(64,24);
					btnCancel.Text="Cancel";
					btnRegister.Font = new Font("Tahoma", 8.25f, FontStyle.Bold);
					btnRegister.Location = new Point(56,72);
					btnRegister.Size = new Size(64,24);
					btnRegister.Text="Register";
					txtCode.Font = new Font("Tahoma", 8.25f, FontStyle.Bold);
					txtCode.Location = new Point(56,40);
					txtCode.Size = new Size(136, 21);
					txtCode.Text = "Type code here";
					lblMessage.Location = new Point(8,14);
					lblMessage.Size = new Size(216, 18);
					lblMessage.Text = "Registration";
					txtCode.Enabled = true;
					txtCode.Visible = true;
					btnRegister.Enabled = true;
					btnRegister.Visible = true;
					btnCancel.Enabled = true;
					btnCancel.Visible = true;
					base.Menu = null;
					registerit = true;
				}
			}
			if(regcode == "OK")
				demo = false;
			if(!registerit)
			{
				InitGame();
			}
		}

		/// <summary>
		/// Flag values for the PlaySound call. OnPaint combines SND_MEMORY and SND_ASYNC, so the
		/// sound is read from a byte buffer and the call returns at once.
		/// </summary>
		private enum Flags
		{
			SND_SYNC = 0x0000,
			SND_ASYNC = 0x0001,
			SND_NODEFAULT = 0x0002,
			SND_MEMORY = 0x0004,
			SND_LOOP = 0x0008,
			SND_NOSTOP = 0x0010,
            SND_NOWAIT = 0x00002000,

			SND_ALIAS = 0x00010000,
			SND_ALIAS_ID = 0x00110000,
			SND_FILENAME = 0x00020000,
			SND_RESOURCE = 0x00040004,
		}

		[DllImport("CoreDll.DLL", EntryPoint = "PlaySound", SetLastError = true)]

		private static extern int WCE_PlaySoundBytes(byte[] szSound, IntPtr hMod, int flags);

		
		private Assembly asm;
		private bool NoActionMouseUp = false;
		private bool MustMove = false;
		private Random randomnumber;
		/// <summary>
		/// Board model with Rows x Rows cells, each "T", "A" or "". DoMoves, DoMove and ErasePiece
		/// change it, and GetBestMove searches on a copy.
		/// </summary>
		private string[,] BattleField;
		private string BattleStatus = "";
		/// <summary>
		/// Who plays each side, "H" for human or "C" for computer, and the computer level 0 to 2.
		/// The Setup copies are edited on the setup page and only SetupClick case 10 copies them
		/// back.
		/// </summary>
		private string Tutankhamun = "H";
		private string Amenhotep = "C";
		private int TutankhamunLevel = 1;
		private int AmenhotepLevel = 1;
		private string SetupTutankhamun = "H";
		private string SetupAmenhotep = "C";
		private int SetupTutankhamunLevel = 1;
		private int SetupAmenhotepLevel = 1;
		private int SetupRows = 7;
		/// <summary>
		/// Side to move, "T" or "A". InitGame gives T the first move.
		/// </summary>
		private string WhoMove = "T";
		/// <summary>
		/// Handshake with the search thread. ThreadRunning is true from thread start until the move
		/// is played. BestMoveLine is "" while searching, "*" once MakeMove has taken the result,
		/// and otherwise holds the answer: digit pairs, a space and a score, or "no moves".
		/// </summary>
		private bool ThreadRunning = false;
		private string BestMoveLine = "";
		#endregion

		/// <summary>
		/// If a window titled "Alquerque" already exists, it is brought to the front and this copy
		/// ends without opening a second form.
		/// </summary>
		static void Main()
		{
			IntPtr win = FindWindow(null, "Alquerque");
			if (win != IntPtr.Zero)
			{
				SetForegroundWindow(win);
				return;
			}
			Alquerque al = new Alquerque(true, true, "Alquerque");
			Application.Run(al);
		}

		/// <summary>
		/// Starts a new game with the current settings. It replaces the pictures, sets the opening
		/// position, writes the settings file, marks a piece for a human T and starts the timers.
		/// Any exception shows a message and closes the program.
		/// </summary>
		private void InitGame()
		{
			Moves = 0;
			BattleField = new string[Rows, Rows];

			// The pictures and drawing surfaces of the previous game are released before new ones
			// are made.
			if(ScreenOff != null)
			{
				ScreenOff.Dispose();
				ScreenOn.Dispose();
				boardOff.Dispose();
				boardEmpty.Dispose();
				players.Dispose();
				waitpics.Dispose();
				arrows.Dispose();
				foreach(Bitmap picture in tips)
					picture.Dispose();
				foreach(Bitmap picture in messages)
					picture.Dispose();
			}
			// LoadImages also resets the cell geometry, which depends on Rows, so it must run
			// before anything is drawn.
			LoadImages();

			// The top-left pixel of the pieces strip is taken as the transparent colour; low and
			// high keys are equal, so only that exact colour is dropped.
			TranspColor = players.GetPixel(0,0);
			imageAttributes.SetColorKey(TranspColor, TranspColor);
			try
			{	
				ScreenOff = Graphics.FromImage(boardOff);
				ScreenOn = this.CreateGraphics();
				SetupRows = Rows;

				activepage = "battle";
				BattleStatus = "go";
				WhoMove = "T";

				// A search thread from the old game may still be running. The code waits up to 100
				// x 200 ms, 20 seconds, for it to post, then clears the handshake so the next
				// MakeMove tick starts a fresh search.
				if(ThreadRunning)
					if(BestMoveLine == "")
					{
						for(int i=0;i<100;i++)
						{
							if(BestMoveLine != "")
								break;
							Thread.Sleep(200);
						}

					}
				BestMoveLine = "";
				ThreadRunning = false;

				//Setup Battle field
				for(int row=0;row<Rows;row++)
					for(int col=0;col<Rows/2;col++)
						BattleField[row,col] = "T";
				for(int row=0;row<Rows;row++)
					for(int col=Rows/2+1;col<Rows;col++)
						BattleField[row,col] = "A";
				for(int row=0;row<Rows/2;row++)
					BattleField[row,Rows/2] = "T";
				for(int row=Rows/2+1;row<Rows;row++)
					BattleField[row,Rows/2] = "A";
				BattleField[Rows/2,Rows/2] = "";

				// Writes the current settings without resetting them, so a setup applied through
				// case 10 is saved for the next start.
				SaveDefault("");

				MustMove = false;
				Marked = "";
				// T moves first, so for a human T the message is queued and MarkFirstOne
				// preselects a piece when only one can move.
				if(Tutankhamun == "H")
				{
					MessageId = 1;
					MarkFirstOne();
				}
				else
				{
					MessageId = -1;
				}
				this.Refresh();

				// Resets the turn indicator and starts the hourglass timer and the move timer.
				// MakeMove returns at once while a human is to move.
				waitid = 0;
				RollIt();
				wait.Enabled = true;
				DoPause = false;
				MoveTimer.Enabled = true;
			}
			catch(Exception e)
			{
				MessageBox.Show("init : " + e.Message, MessageBoxCaption);
				Application.Exit();
			}
		}

		/// <summary>
		/// Draws every piece of BattleField into boardOff and then the marker of the Marked piece.
		/// It does not clear the board; RefreshScreen draws boardEmpty first. Nothing is copied to
		/// the screen here.
		/// </summary>
		private void RestoreBattleField()
		{
			try
			{
				//Show battlefield
				for(int row=0;row<Rows;row++)
					for(int col=0;col<Rows;col++)
					{
						if(BattleField[row,col] == "T")
							PutItOff(0, row, col);
						if(BattleField[row,col] == "A")
							PutItOff(2, row, col);
					}
				if(Marked.Length > 1)
				{
					int row = Convert.ToInt32(Marked.Substring(0,1));
					int col = Convert.ToInt32(Marked.Substring(1,1));
					PutMarker(row, col);
				}

			}
			catch(Exception e)
			{
				MessageBox.Show("restore field : " + e.Message, MessageBoxCaption);
				Application.Exit();
			}
		}

		#region OnScreen

		/// <summary>
		/// Draws a piece by code on any surface: "T" frame 0, "A" frame 2, and with "M" appended
		/// the marked frames 1 and 3. Any other code falls back to frame 0.
		/// </summary>
		private void PutPieceOn(Graphics Screen, string player, int x, int y)
		{
			int pictureId = 0;
			if(player == "T")
				pictureId = 0;
			if(player == "A")
				pictureId = 2;
			if(player == "TM")
				pictureId = 1;
			if(player == "AM")
				pictureId = 3;
			Screen.DrawImage(players, new Rectangle(x, y, pieceWidth, pieceHeight), pictureId*pieceWidth, 0, pieceWidth, pieceHeight, GraphicsUnit.Pixel, imageAttributes);
		}

		/// <summary>
		/// Same as PutPieceOn but always into boardOff, so the piece stays after later refreshes.
		/// </summary>
		private void PutPieceOff(string player, int x, int y)
		{
			int pictureId = 0;
			if(player == "T")
				pictureId = 0;
			if(player == "A")
				pictureId = 2;
			if(player == "TM")
				pictureId = 1;
			if(player == "AM")
				pictureId = 3;
			ScreenOff.DrawImage(players, new Rectangle(x, y, pieceWidth, pieceHeight), pictureId*pieceWidth, 0, pieceWidth, pieceHeight, GraphicsUnit.Pixel, imageAttributes);
		}

		/// <summary>
		/// Draws strip frame pictureId at a board cell into boardOff, converting row and column
		/// with the cell geometry.
		/// </summary>
		private void PutItOff(int pictureId, int row, int col)
		{
			ScreenOff.DrawImage(players, new Rectangle(leftborder+col*gridWidth, menuHeight+topborder+row*gridHeight, pieceWidth, pieceHeight), pictureId*pieceWidth, 0, pieceWidth, pieceHeight, GraphicsUnit.Pixel, imageAttributes);
		}


		#endregion

		/// <summary>
		/// Only the registration page, which uses ordinary controls, gets the standard background.
		/// The game pages cover the client area with their own bitmaps.
		/// </summary>
		protected override void OnPaintBackground(PaintEventArgs paintg)
		{
			if(registerit)
				base.OnPaintBackground(paintg);
			//Have to be empty since take too much time
		}

		/// <summary>
		/// Game painting. The first call shows the welcome picture, plays the tune and warns about
		/// screen size. Every call then waits for a running search to post, rebuilds the page and
		/// brings back a pending message.
		/// </summary>
		protected override void OnPaint(PaintEventArgs e)
		{
			if(registerit)
			{
				base.OnPaint(e);
				return;
			}
			if(intro)
			{
				// Cleared before drawing, so the intro runs on the first paint only.
				intro = false; //Do onetime at the very start
				Graphics g = this.CreateGraphics();
				if(Edition == 1)
				{
					g.DrawImage(new Bitmap(asm.GetManifestResourceStream(asm.GetName().Name + "." + "welcome.jpg")), new Rectangle(40, 40, 160, 160), 0, 0, 160, 160, GraphicsUnit.Pixel, imageAttributes);
				}
				if(Edition == 2)
				{
					g.DrawImage(new Bitmap(asm.GetManifestResourceStream(asm.GetName().Name + "." + "welcome.jpg")), new Rectangle(40, 80, 160, 160), 0, 0, 160, 160, GraphicsUnit.Pixel, imageAttributes);
				}
				g.Dispose();

				//Play intro tune
			
				Stream us = asm.GetManifestResourceStream(asm.GetName().Name + "." + "alq.wav");
				// The whole wave resource is read into memory because SND_MEMORY makes PlaySound
				// take the sound from a byte buffer rather than a file.
				byte[] sound = new byte[us.Length];
				us.Read(sound, 0, (int)us.Length);
				WCE_PlaySoundBytes(sound, IntPtr.Zero, (int)(Flags.SND_MEMORY | Flags.SND_ASYNC));
				ShowDrawing();
				Thread.Sleep(800);

				// Edition 1 expects a working area at least 240 wide; edition 2 also warns on a
				// square 240 area and on any width over 240, since it is laid out for a 240x320
				// portrait screen.
				Rectangle w = Screen.PrimaryScreen.WorkingArea;
				if(Edition == 1 && w.Width < 240)
					System.Windows.Forms.MessageBox.Show("Game is designed for 240x240 pixel screen", MessageBoxCaption);
				if(Edition == 2)
					if(w.Width < 240)
						System.Windows.Forms.MessageBox.Show("Game is designed for 240x320 pixel screen", MessageBoxCaption);
					else
						if(w.Width == w.Height && w.Width == 240)
							System.Windows.Forms.MessageBox.Show("Game is designed for 240x320 pixel screen", MessageBoxCaption);
						else
							if(w.Width > 240)
							System.Windows.Forms.MessageBox.Show("Game is designed for portrait orientation 240x320 pixel screen", MessageBoxCaption);

			}
			
			// Same 20-second wait as in InitGame, so a repaint does not rebuild the board in the
			// middle of a computer move.
			if(ThreadRunning)
				if(BestMoveLine == "")
				{
					for(int i=0;i<100;i++)
					{
						if(BestMoveLine != "")
							break;
						Thread.Sleep(200);
					}
				}
			RefreshScreen();
			if(MessageId != -1)
			{
				ShowMessage();
			}
		}

		/// <summary>
		/// Runs on its own thread. It has the UI thread, which owns the form, draw message MessageId
		/// over the board, waits a second, then has it repaint without it. If a tap in the meantime
		/// clears MessageId in OnMouseDown, nothing more is drawn here.
		/// </summary>
		private void MessageThread()
		{
			this.Invoke(new MethodInvoker(delegate
			{
				if(MessageId == -1)
					return;
				try
				{
					Graphics g = this.CreateGraphics();
					ImageAttributes imageattributes = new ImageAttributes();
					// Each message picture keys out its own top-left colour, because it differs
					// from the pieces strip colour held in imageAttributes.
					imageattributes.SetColorKey(messages[MessageId].GetPixel(0,0), messages[MessageId].GetPixel(0,0));
					if(Edition == 1)
					{
						g.DrawImage(messages[MessageId], new Rectangle(40, 97, 130, 68), 0, 0, 130, 68, GraphicsUnit.Pixel, imageattributes);
					}
					if(Edition == 2)
					{
						g.DrawImage(messages[MessageId], new Rectangle(55, 124, 130, 68), 0, 0, 130, 68, GraphicsUnit.Pixel, imageattributes);
					}
					g.Dispose();
				}
				catch(Exception e)
				{
					MessageBox.Show("Show message : " + e.Message , MessageBoxCaption);
					Application.Exit();
				}
			}));
			// If a tap has already cleared MessageId, OnMouseDown has done the repaint and nothing
			// more is needed.
			Thread.Sleep(1000);
			if(MessageId != -1)
			{
				MessageId = -1;
				this.Invoke(new MethodInvoker(this.Refresh));
			}
		}

		/// <summary>
		/// The one-second display and removal run on a background thread so OnPaint returns at
		/// once.
		/// </summary>
		private void ShowMessage()
		{
			if(MessageId == -1) 
				return;
			Thread messageThread = new Thread(new ThreadStart(this.MessageThread));
			// A message still waiting when the program ends does not keep it running.
			messageThread.IsBackground = true;
			messageThread.Start();
		}

		/// <summary>
		/// Draws the active page. For the battle page it rebuilds boardOff from boardEmpty and the
		/// model, copies the whole game area to the screen, then draws the keypad cursor or menu
		/// arrow straight onto the screen. Because those overlays are not in boardOff, a later
		/// RefreshIt over their rectangle wipes them.
		/// </summary>
		private void RefreshScreen()
		{
			if(activepage == "battle")
			{
				ScreenOff.DrawImage(boardEmpty, 0, 0);
				RestoreBattleField();

				if(BattleStatus == "go")
					RollStepOff();
				else
					wait.Enabled = false;

				RefreshIt(gamebox);

				if(KeysActive == "F" && BattleStatus == "go")
				{
					if((Tutankhamun == "H" && WhoMove == "T") || (Amenhotep == "H" && WhoMove == "A"))
					{
						PutKeyMarker();
					}
				}
				if(KeysActive == "M" && activepage == "battle")
				{
					int x = boxes[menukeyid].Left+boxes[menukeyid].Width/2-arrowWidth/2;
					int y = boxes[menukeyid].Top+boxes[menukeyid].Height/2;
					PutArrow(x, y);
				}

			}

			// The rules picture is loaded from the resources on every repaint and released at
			// once, so it holds no memory while the game is shown.
			if(activepage == "rules")
			{
				Graphics g = this.CreateGraphics();

				Stream rules = asm.GetManifestResourceStream(asm.GetName().Name + "." + "alq_rules.jpg");
				Bitmap picture = new Bitmap(rules);
				g.DrawImage(picture, 0, 0);
				picture.Dispose();
				rules.Dispose();

				g.Dispose();
			}

			if(activepage == "setup")
			{
				ReDrawSetup();
			}

		}

		/// <summary>
		/// Builds the setup screen in setupOff from the clean copy setupEmpty, drawing whiteone
		/// over each chosen option and goldone over the others. Box indices: 0/1 computer/human for
		/// T, 2–4 T level 0–2, 5/6 and 7–9 the same for A, 10 apply and restart, 11 return without
		/// applying, 12–14 board size 5/7/9.
		/// </summary>
		private void ReDrawSetup()
		{
			Graphics g = Graphics.FromImage(setupOff);
			g.DrawImage(setupEmpty, 0, 0);

			if(SetupTutankhamun == "C")
			{
				DrawIt(g, whiteone, 0);
				DrawIt(g, goldone, 1);
				if(SetupTutankhamunLevel == 0)
				{
					DrawIt(g, whiteone, 2);
					DrawIt(g, goldone, 3);
					DrawIt(g, goldone, 4);
				}
				if(SetupTutankhamunLevel == 1)
				{
					DrawIt(g, goldone, 2);
					DrawIt(g, whiteone, 3);
					DrawIt(g, goldone, 4);
				}
				if(SetupTutankhamunLevel == 2)
				{
					DrawIt(g, goldone, 2);
					DrawIt(g, goldone, 3);
					DrawIt(g, whiteone, 4);
				}
			}
			else
			{
				DrawIt(g, whiteone, 1);
				DrawIt(g, goldone, 0);
			}
			if(SetupAmenhotep == "C")
			{
				DrawIt(g, whiteone, 5);
				DrawIt(g, goldone, 6);
				if(SetupAmenhotepLevel == 0)
				{
					DrawIt(g, whiteone, 7);
					DrawIt(g, goldone, 8);
					DrawIt(g, goldone, 9);
				}
				if(SetupAmenhotepLevel == 1)
				{
					DrawIt(g, whiteone, 8);
					DrawIt(g, goldone, 7);
					DrawIt(g, goldone, 9);
				}
				if(SetupAmenhotepLevel == 2)
				{
					DrawIt(g, whiteone, 9);
					DrawIt(g, goldone, 7);
					DrawIt(g, goldone, 8);
				}
			}
			else
			{
				DrawIt(g, whiteone, 6);
				DrawIt(g, goldone, 5);
			}
			if(SetupRows == 5)
			{
				DrawIt(g, whiteone, 12);
				DrawIt(g, goldone, 13);
				DrawIt(g, goldone, 14);
			}
			if(SetupRows == 7)
			{
				DrawIt(g, whiteone, 13);
				DrawIt(g, goldone, 12);
				DrawIt(g, goldone, 14);
			}
			if(SetupRows == 9)
			{
				DrawIt(g, whiteone, 14);
				DrawIt(g, goldone, 12);
				DrawIt(g, goldone, 13);
			}

			Graphics s = this.CreateGraphics();
			s.DrawImage(setupOff, 0, 0, gamebox, GraphicsUnit.Pixel);
			s.Dispose();
			g.Dispose();

			if(KeysActive == "S" && setupkeyid >= 0 && setupkeyid < 15)
			{
				int x = setupboxes[setupkeyid].Left+setupboxes[setupkeyid].Width/2-arrowWidth/2;
				int y = setupboxes[setupkeyid].Top+setupboxes[setupkeyid].Height/2;
				PutArrow(x, y);
			}
		}
		#region Refresh functions

		/// <summary>
		/// Copies a rectangle of boardOff to the same place on the screen. It is the standard way
		/// to wipe anything drawn straight on the screen.
		/// </summary>
		private void RefreshIt(Rectangle rcDirty)
		{
			ScreenOn.DrawImage(boardOff, rcDirty.X, rcDirty.Y, rcDirty, GraphicsUnit.Pixel);
		}

		/// <summary>
		/// Same as RefreshIt but from the setup page bitmap, used to wipe the setup arrow.
		/// </summary>
		private void RefreshSetup(Rectangle rcDirty)
		{
			ScreenOn.DrawImage(setupOff, rcDirty.X, rcDirty.Y, rcDirty, GraphicsUnit.Pixel);
		}
		#endregion

		#region Mouse functions

		/// <summary>
		/// Fires 300 ms after a menu box is pressed with the mouse and the button is still held. It
		/// draws that box's tip picture for 600 ms, then sets NoActionMouseUp so the later release
		/// does not also run the menu action. Positions differ by edition; ids that match no case
		/// keep x = 8.
		/// </summary>
		private void ToolTipsEvent(Object myObject, EventArgs myEventArgs) 
		{
			int x = 8;
			int y = menuHeight + 8;
			if(Edition == 1)
			{
				switch(ToolTipsId)
				{
					case 1:
						x = 46;
						break;
					case 2:
						x = 72;
						break;
					case 3:
						x = 72;
						break;
					case 4:
						x = 72;
						break;
				}
			}
			if(Edition == 2)
			{
				switch(ToolTipsId)
				{
					case 1:
						x = 42;
						break;
					case 2:
						x = 85;
						break;
					case 3:
						x = 101;
						break;
					case 4:
						x = 103;
						y = 205;
						break;
				}
			}

			Graphics g = this.CreateGraphics();

			ImageAttributes imageattributes = new ImageAttributes();
			imageattributes.SetColorKey(tips[ToolTipsId].GetPixel(0,0), tips[ToolTipsId].GetPixel(0,0));
			g.DrawImage(tips[ToolTipsId], new Rectangle(x, y, 130, 68), 0, 0, 130, 68, GraphicsUnit.Pixel, imageattributes);
			g.Dispose();
			ShowDrawing();
			Thread.Sleep(600);
			ToolTipsTimer.Enabled = false;
			NoActionMouseUp = true;
			// Wipes the tip by copying back the board under it.
			RefreshIt(new Rectangle(x, y, 130, 68));
		}

		/// <summary>
		/// Flashes menu box i with its lit version from the menu picture for 150 ms, then restores
		/// it from boardOff. When the mouse is in use, it also arms the tooltip timer and stores
		/// the box in ToolTipsId for OnMouseUp; the keypad path in MenuKey acts on the box itself.
		/// </summary>
		private void BrightIt(int i)
		{
			Graphics g = this.CreateGraphics();
			if(i < 4)
			{
				Stream menu = asm.GetManifestResourceStream(asm.GetName().Name + "." + "alq_menu.jpg");
				Bitmap picture = new Bitmap(menu);
				g.DrawImage(picture, boxes[i], boxes[i].Left, boxes[i].Top, boxes[i].Width, boxes[i].Height, GraphicsUnit.Pixel, imageAttributes);
				picture.Dispose();
				menu.Dispose();
				ShowDrawing();
				Thread.Sleep(150);
				g.DrawImage(boardOff, boxes[i], boxes[i].Left, boxes[i].Top, boxes[i].Width, boxes[i].Height, GraphicsUnit.Pixel, imageAttributes);
				if(KeysActive == "")
				{
					ToolTipsTimer.Enabled = true;
					ToolTipsId = i;
				}
			}
			g.Dispose();
		}

		/// <summary>
		/// Sends what was just drawn to the screen before a sleep. Under Mono a drawing waits in the
		/// X connection's buffer until a request waits for the X server's answer; reading the cursor
		/// position is such a request, and unlike Application.DoEvents it runs no queued event.
		/// </summary>
		private void ShowDrawing()
		{
			Point p = Cursor.Position;
		}
		#endregion

		/// <summary>
		/// Leaves registration. The controls are moved off the visible area rather than removed,
		/// and disabled so that the keypad reaches the form; clearing registerit hands painting back
		/// to OnPaint.
		/// </summary>
		private void SetFormFull()
		{
		//Activate OnPaint
				registerit = false;
				Menu = null;
				lblOwner.Location = new Point(-128,-112);
				lblMessage.Location = new Point(-128,-112);
				btnCancel.Location = new Point(-128,-112);
				txtCode.Location = new Point(-56,-80);
				btnRegister.Location = new Point(-56,-112);

				base.ClientSize = new Size(gamebox.Width,gamebox.Height);
				this.ControlBox = false;
				this.MaximizeBox = false;
				this.MinimizeBox = false;
				this.WindowState = FormWindowState.Maximized;
				txtCode.Enabled = btnRegister.Enabled = btnCancel.Enabled = false;
				this.Focus();
		}
		
		#region Registration_events

		/// <summary>
		/// Saves the typed code to the code file in the program folder, then checks it. Success
		/// resets the settings to their defaults and starts the game in full mode. A third failure
		/// starts the game in demo mode; earlier failures only show a message.
		/// </summary>
		private void btnRegister_Click(object sender, System.EventArgs e)
		{
			StreamWriter SW;
			try
			{
				SW = File.CreateText(INIPath.ToString() + rnpfile);
				SW.WriteLine(txtCode.Text.Trim());
				SW.Close();
			}
			catch
			{
				MessageBox.Show("Cannot save registration code!", MessageBoxCaption);
			}

			code viewcode = new code(txtCode.Text.Trim(),rnp);
			string Owner = viewcode.Owner;
			lblOwner.Text = "Owner [" + Owner + "]";
			if(viewcode.Result == "ok")
			{
				demo = false;
				// "Yes" resets settings to computer T, human A, level 1 and a 5-row board before
				// writing them.
				SaveDefault("Yes");
				MessageBox.Show("Registration successful!", MessageBoxCaption);
				SetFormFull();
				//Continue game 
				InitGame();
				this.Refresh();
			}
			else
			{
				demo = true;
				counter++;
				if(counter > 2)
				{
					MessageBox.Show("Game is switched into demo mode.", MessageBoxCaption);
					SetFormFull();
					//Continue game 
					InitGame();
					this.Refresh();
				}
				else
					lblMessage.Text = "Registration code is not correct.";
			
			}

		}

		/// <summary>
		/// Gives up registration: demo mode, then the same switch to the game page as a successful
		/// registration.
		/// </summary>
		private void btnCancel_Click(object sender, System.EventArgs e)
		{
			demo = true;
			MessageBox.Show("Game is switched into demo mode.", MessageBoxCaption);
			SetFormFull();
			//Continue game 
			InitGame();
			this.Refresh();
		}

		/// <summary>
		/// Clears the placeholder on focus only if it is still unchanged, so a code already typed
		/// stays.
		/// </summary>
		private void EraseMessage(object sender, System.EventArgs e)
		{
			if(txtCode.Text == "Type code here")
				txtCode.Text = "";
		}

		#endregion
		protected override void Dispose( bool disposing )
		{
			base.Dispose( disposing );
		}

		/// <summary>
		/// Builds the timers and the registration controls and wires their events. ToolTipsTimer
		/// waits 300 ms before a tip, and wait advances the turn indicator every 250 ms. MoveTimer
		/// and PieceTimer keep the Timer class's default interval.
		/// </summary>
		private void InitializeComponent()
		{
			this.MoveTimer = new System.Windows.Forms.Timer();
			this.MoveTimer.Tick += new System.EventHandler(this.MakeMove);

			this.ToolTipsTimer = new System.Windows.Forms.Timer();
			this.ToolTipsTimer.Interval = 300;
			this.ToolTipsTimer.Tick += new System.EventHandler(this.ToolTipsEvent);

			this.txtCode = new System.Windows.Forms.TextBox();
			this.btnRegister = new System.Windows.Forms.Button();
			this.btnCancel = new System.Windows.Forms.Button();
			this.mainMenu1 = new System.Windows.Forms.MainMenu();
			this.lblMessage = new System.Windows.Forms.Label();
			this.lblOwner = new System.Windows.Forms.Label();
			this.wait = new System.Windows.Forms.Timer();
			this.PieceTimer = new System.Windows.Forms.Timer();
			// 
			// txtCode
			// 
			this.txtCode.BackColor = System.Drawing.Color.Snow;
			this.txtCode.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold);
			this.txtCode.ForeColor = System.Drawing.SystemColors.WindowText;
			this.txtCode.Location = new System.Drawing.Point(56, 40);
			this.txtCode.Size = new System.Drawing.Size(136, 21);
			this.txtCode.Text = "Type code here";
			this.txtCode.GotFocus+= new System.EventHandler(this.EraseMessage);
			// 
			// btnRegister
			// 
			this.btnRegister.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold);
			this.btnRegister.Location = new System.Drawing.Point(56, 72);
			this.btnRegister.Size = new System.Drawing.Size(64, 24);
			this.btnRegister.Text = "Register";
			this.btnRegister.Click += new System.EventHandler(this.btnRegister_Click);
			// 
			// btnCancel
			// 
			this.btnCancel.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold);
			this.btnCancel.Location = new System.Drawing.Point(128, 72);
			this.btnCancel.Size = new System.Drawing.Size(64, 24);
			this.btnCancel.Text = "Cancel";
			this.btnCancel.Click += new System.EventHandler(this.btnCancel_Click);
			//
			// lblMessage
			//
			this.lblMessage.Font = new System.Drawing.Font("Tahoma", 9F, System.Drawing.FontStyle.Bold);
			this.lblMessage.ForeColor = Color.Red;
			this.lblMessage.Location = new System.Drawing.Point(8, 14);
			this.lblMessage.Size = new System.Drawing.Size(216, 18);
			this.lblMessage.Text = "Registration";
			this.lblMessage.TextAlign = System.Drawing.ContentAlignment.TopCenter;
			//
			// lblOwner
			//
			this.lblOwner.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular);
			this.lblOwner.Location = new System.Drawing.Point(8, 104);
			this.lblOwner.Size = new System.Drawing.Size(216, 21);
			this.lblOwner.TextAlign = System.Drawing.ContentAlignment.TopCenter;
			// Wait
			this.wait.Interval = 250;
			this.wait.Tick += new System.EventHandler(this.ShowHourglass);
			//PieceTimer
			this.PieceTimer.Tick += new System.EventHandler(ShowPiece);
			// 
			// Alquerque
			// 
			this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D;
			this.ClientSize = new System.Drawing.Size(230, 284);
			this.Controls.Add(lblOwner);
			this.Controls.Add(lblMessage);
			this.Controls.Add(btnCancel);
			this.Controls.Add(btnRegister);
			this.Controls.Add(txtCode);
			this.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular);
			this.MaximizeBox = false;
			this.Menu = mainMenu1;
			this.MinimizeBox = false;
			this.Text = "Alquerque";
		}
		#region Files

		/// <summary>
		/// Reads the settings from the first character of each of the first five lines, in the
		/// format SaveDefault writes, for example a line "H : Tutankhamun, ...". Any failure, such
		/// as fewer than five lines or a non-digit, falls back to computer T, human A, level 1 and
		/// 7 rows in memory only. A missing file is created with the defaults.
		/// </summary>
		private void ReadSetup()
		{
			ArrayList d = new ArrayList();
			String line = "";
			if(File.Exists(INIPath + inifile))
			{
				try
				{
					StreamReader SR = File.OpenText(INIPath + inifile);
					while((line = SR.ReadLine()) != null)
					{
						d.Add(line);
					}
					SR.Close();

					Tutankhamun = d[0].ToString().Substring(0,1);
					Amenhotep = d[1].ToString().Substring(0,1);
					TutankhamunLevel = Convert.ToInt32(d[2].ToString().Substring(0,1));
					AmenhotepLevel = Convert.ToInt32(d[3].ToString().Substring(0,1));
					Rows = Convert.ToInt32(d[4].ToString().Substring(0,1)); //5,7,9
				}
				catch
				{
					Tutankhamun = "C";
					Amenhotep = "H";
					TutankhamunLevel = 1;
					AmenhotepLevel = 1;
					Rows = 7;
				}

			}
			else
			{
				SaveDefault("Yes");
			}
		}
		
		/// <summary>
		/// Writes the five settings, one per line, as the value followed by " : " and an
		/// explanation. ReadSetup reads back only the first character of each line. A failed write
		/// only shows a message.
		/// </summary>
		private void SaveDefault(string doit)
		{
			if(doit == "Yes")
			{
				Tutankhamun = "C";
				Amenhotep = "H";
				TutankhamunLevel = 1;
				AmenhotepLevel = 1;
				Rows = 5;
			}
			try
			{
				StreamWriter SW;
				SW = File.CreateText(INIPath + inifile);
				SW.WriteLine(Tutankhamun + " : Tutankhamun, could be C(CPU) or H(Human)");
				SW.WriteLine(Amenhotep + " : Amenhotep, could be C(CPU) or H(Human)");
				SW.WriteLine(TutankhamunLevel.ToString() + " : Tutankhamun level, could be 0,1,2");
				SW.WriteLine(AmenhotepLevel.ToString() + " : Amenhotep level, could be 0,1,2");
				SW.WriteLine(Rows.ToString() + " : board size, could be 5,7,9");
				SW.Close();
			}
			catch
			{
				MessageBox.Show("Cannot save settings!", MessageBoxCaption);
			}
		}
		#endregion
		#region Sets

		/// <summary>
		/// Sets the cell geometry for Rows and Edition and loads the pictures. Each call makes new
		/// bitmaps, which is why InitGame releases the old ones first. For example, edition 2 with
		/// 5 rows spans 1 + 4*48 + 44 = 237 pixels, inside the 240-pixel board. A failure shows a
		/// message and ends the program.
		/// </summary>
		private void LoadImages()
		{
			try
			{
				if(Rows == 5)
				{
					if(Edition == 1)
					{
						topborder = 3;
						leftborder = 3;
						pieceWidth = 39;
						pieceHeight = 39;
						gridWidth = 41;
						gridHeight = 41;
					}
					if(Edition == 2)
					{
						topborder = 1;
						leftborder = 1;
						pieceWidth = 44;
						pieceHeight = 44;
						gridWidth = 48;
						gridHeight = 48;
					}
					players = new Bitmap(asm.GetManifestResourceStream(asm.GetName().Name + "." + "alq_pieces55.jpg"));
					boardOff = new Bitmap(asm.GetManifestResourceStream(asm.GetName().Name + "." + "alq_field55.jpg"));
					boardEmpty = new Bitmap(asm.GetManifestResourceStream(asm.GetName().Name + "." + "alq_field55.jpg")); 
				}
				if(Rows == 7)
				{
					if(Edition == 1)
					{
						topborder = 4;
						leftborder = 4;
						pieceWidth = 27;
						pieceHeight = 27;
						gridWidth = 29;
						gridHeight = 29;
					}
					if(Edition == 2)
					{
						topborder = 2;
						leftborder = 2;
						pieceWidth = 32;
						pieceHeight = 32;
						gridWidth = 34;
						gridHeight = 34;
					}

					players = new Bitmap(asm.GetManifestResourceStream(asm.GetName().Name + "." + "alq_pieces77.jpg"));
					boardOff = new Bitmap(asm.GetManifestResourceStream(asm.GetName().Name + "." + "alq_field77.jpg"));
					boardEmpty = new Bitmap(asm.GetManifestResourceStream(asm.GetName().Name + "." + "alq_field77.jpg")); 
				}
				if(Rows == 9)
				{
					if(Edition == 1)
					{
						topborder = 3;
						leftborder = 3;
						pieceWidth = 21;
						pieceHeight = 21;
						gridWidth = 23;
						gridHeight = 23;
					}
					if(Edition == 2)
					{
						topborder = 4;
						leftborder = 4;
						pieceWidth = 24;
						pieceHeight = 24;
						gridWidth = 26;
						gridHeight = 26;
					}

					players = new Bitmap(asm.GetManifestResourceStream(asm.GetName().Name + "." + "alq_pieces99.jpg"));
					boardOff = new Bitmap(asm.GetManifestResourceStream(asm.GetName().Name + "." + "alq_field99.jpg"));
					boardEmpty = new Bitmap(asm.GetManifestResourceStream(asm.GetName().Name + "." + "alq_field99.jpg")); 
				}
				waitpics = new Bitmap(asm.GetManifestResourceStream(asm.GetName().Name + "." + "alq_wait.jpg"));
				arrows = new Bitmap(asm.GetManifestResourceStream(asm.GetName().Name + "." + "alq_arrow.jpg"));
				// Four tooltip pictures, one per menu box, and two message pictures, indexed by
				// MessageId.
				tips = new Bitmap[4];
				for(int i=0;i<tips.Length;i++)
					tips[i] = new Bitmap(asm.GetManifestResourceStream(asm.GetName().Name + "." + "alq_tip" + i + ".jpg"));
				messages = new Bitmap[2];
				for(int i=0;i<messages.Length;i++)
					messages[i] = new Bitmap(asm.GetManifestResourceStream(asm.GetName().Name + "." + "alq_message" + i + ".jpg"));
			}
			catch(Exception e)
			{
				MessageBox.Show("Load pictures : " + e.Message, MessageBoxCaption);
				Application.Exit();
			}
		}
		#endregion

		/// <summary>
		/// Tells whether the piece at (Row, Col) of the side to move has a legal move. A capture,
		/// an opposing neighbour with an empty cell beyond it on a board line, counts even when
		/// MustMove is set. Plain steps count only when MustMove is clear. The JumpAllowed and
		/// MoveAllowed checks run first, so the array is only indexed inside the board.
		/// </summary>
		private bool PieceMayMove(int Row, int Col)
		{
			try
			{
				string other = "A";
				if(WhoMove == "A")
					other = "T";
				for(int i=-1;i<2;i++)
					for(int j=-1;j<2;j++)
					{
						if(i != 0 || j != 0)
						{
							if(JumpAllowed(Row, Col, i, j))
								if(BattleField[Row+i, Col+j] == other)
									if(BattleField[Row+i*2, Col+j*2] == "")
										return true;
						}
					}
				if(MustMove)
					return false;
				for(int i=-1;i<2;i++)
					for(int j=-1;j<2;j++)
					{
						if(i != 0 || j != 0)
						{
							if(MoveAllowed(Row, Col, i, j))
								if(BattleField[Row+i, Col+j] == "")
									return true;
						}
					}
			}
			catch(Exception e)
			{
				MessageBox.Show("PieceMayMove : " + e.Message, MessageBoxCaption);
				Application.Exit();
			}
			return false;
		}

		/// <summary>
		/// Tells whether the side to move may take the piece at (row, col) to (Row, Col) in one
		/// step or one jump. The same cell is accepted so the piece can be put back. Distances over
		/// two, or mixes of 1 and 2 such as (2,2) to (3,4), fail at once. A distance of two in a
		/// straight or diagonal line is a capture; for example, (2,2) to (4,4) needs an opponent on
		/// (3,3) and (4,4) empty.
		/// </summary>
		private bool PieceMayMoveTo(int row, int col, int Row, int Col) //row, col - from, Row, Col - - To
		{
			try
			{
				if(Col == col && Row == row)
					return true;
				if (System.Math.Abs(Col-col) > 2 || System.Math.Abs(Row-row) > 2)
					return false;
				if (System.Math.Abs(Col-col) == 1 && System.Math.Abs(Row-row) == 2)
					return false;
				if (System.Math.Abs(Col-col) == 2 && System.Math.Abs(Row-row) == 1)
					return false;
				string other = "A";
				int rowstep = 0;
				int colstep = 0;
				if(WhoMove == "A")
					other = "T";

				// Each step is the sign of the difference. A capture then checks the middle cell
				// and a plain step checks the target.
				if(Row > row)
					rowstep = 1;
				else if(Row < row)
					rowstep = -1;
				if(Col > col)
					colstep = 1;
				else if(Col < col)
					colstep = -1;

				if (System.Math.Abs(Col-col) > 1 || System.Math.Abs(Row-row) > 1)
					if(JumpAllowed(row, col, rowstep, colstep))
						if(BattleField[row+rowstep, col+colstep] == other)
							if(BattleField[row+rowstep*2, col+colstep*2] == "")
								return true;
				// When a capture is compulsory, any move that was not a capture is refused here.
				if(MustMove)
					return false;

				if (System.Math.Abs(Col-col) > 1 || System.Math.Abs(Row-row) > 1)
					return false;
				
				if(MoveAllowed(row, col, rowstep, colstep))
					if(BattleField[row+rowstep, col+colstep] == "")
						return true;
			}
			catch(Exception e)
			{
				MessageBox.Show("PieceMayMove : " + e.Message, MessageBoxCaption);
				Application.Exit();
			}
			return false;
		}

		#region Setup

		/// <summary>
		/// Acts on setup box i. Choosing who plays a side resets its level to 0. Level boxes only
		/// act while that side is set to the computer. Each change redraws the page. Box 10 applies
		/// the choices and starts a new game. Box 11 goes back to the paused game.
		/// </summary>
		private void SetupClick(int i)
		{
			switch (i)
			{
				case 0: 
					if(SetupTutankhamun != "C")
					{
						SetupTutankhamun = "C";
						SetupTutankhamunLevel = 0;
						ReDrawSetup();
					}
				   	break;
				case 1: 
					if(SetupTutankhamun != "H")
					{
						SetupTutankhamun = "H";
						SetupTutankhamunLevel = 0;
						ReDrawSetup();
					}
					break;
				case 2: 
					if(SetupTutankhamun == "C" && SetupTutankhamunLevel != 0)
					{
						SetupTutankhamunLevel = 0;
						ReDrawSetup();
					}
					break;
				case 3: 
					if(SetupTutankhamun == "C" && SetupTutankhamunLevel != 1)
					{
						SetupTutankhamunLevel = 1;
						ReDrawSetup();
					}
					break;
				case 4: 
					if(SetupTutankhamun == "C" && SetupTutankhamunLevel != 2)
					{
						SetupTutankhamunLevel = 2;
						ReDrawSetup();
					}
					break;
				case 5: 
					if(SetupAmenhotep != "C")
					{	
						SetupAmenhotep = "C";
						SetupAmenhotepLevel = 0;
						ReDrawSetup();
					}
					break;
				case 6: 
					if(SetupAmenhotep != "H")
					{
						SetupAmenhotep = "H";
						SetupAmenhotepLevel = 0;
						ReDrawSetup();
					}
					break;
				case 7: 
					if(SetupAmenhotep == "C" && SetupAmenhotepLevel != 0)
					{						
						SetupAmenhotepLevel = 0;
						ReDrawSetup();
					}
					break;
				case 8: 
					if(SetupAmenhotep == "C" && SetupAmenhotepLevel != 1)
					{
						SetupAmenhotepLevel = 1;
						ReDrawSetup();
					}
					break;
				case 9: 
					if(SetupAmenhotep == "C" && SetupAmenhotepLevel != 2)
					{
						SetupAmenhotepLevel = 2;
						ReDrawSetup();
					}
					break;
				case 10: 
				{
					// Apply: flashes the box, copies the Setup values into play, releases the
					// setup bitmaps, which are loaded again each time setup opens, and restarts
					// through InitGame, which also saves the settings.
					DoPause = false;
					activepage = "battle";
					Graphics s = this.CreateGraphics();
					s.DrawImage(whiteone, setupboxes[10], setupboxes[10], GraphicsUnit.Pixel);
					ShowDrawing();
					Thread.Sleep(200);
					s.Dispose();

					Tutankhamun = SetupTutankhamun;
					Amenhotep = SetupAmenhotep;
					TutankhamunLevel = SetupTutankhamunLevel;
					AmenhotepLevel = SetupAmenhotepLevel;
					Rows = SetupRows;

					whiteone.Dispose();
					goldone.Dispose();
					setupOff.Dispose();
					setupEmpty.Dispose();

					if(KeysActive != "")
						KeysActive = "F";
					InitGame();
					}
				   	break;
				// Return without applying: the move timer and hourglass are restarted only if they
				// were running when setup was opened.
				case 11: 
				   activepage = "battle";
				   DoPause = false;
				   Graphics g = this.CreateGraphics();
				   g.DrawImage(whiteone, setupboxes[11], setupboxes[11], GraphicsUnit.Pixel);
				   ShowDrawing();
				   Thread.Sleep(200);
				   g.Dispose();

					whiteone.Dispose();
				   goldone.Dispose();
				   setupOff.Dispose();
				   setupEmpty.Dispose();

				   if(timeractive)
				   {
					   MoveTimer.Enabled = true;
					   if(BattleStatus == "go")
					   	wait.Enabled = true;
				   }
				   if(KeysActive != "")
					   KeysActive = "F";
				   this.Refresh();
				   break;
				case 12: 
					if(SetupRows != 5)
					{
						SetupRows = 5;
						ReDrawSetup();
					}
				   	break;
				case 13: 
					if(SetupRows != 7)
					{
						SetupRows = 7;
						ReDrawSetup();
					}
					break;
				case 14: 
					if(SetupRows != 9)
					{
						SetupRows = 9;
						ReDrawSetup();
					}
				   	break;
			}		
		}
		#endregion

		/// <summary>
		/// Handles a press by priority. First it dismisses a shown message, then menu boxes, then a
		/// tap on a finished game's board, which shows the end message again. On the rules page any
		/// tap returns to the board, and on the setup page taps go to SetupClick. On the computer's
		/// turn board taps are ignored. Otherwise the tap selects a piece or chooses a target cell.
		/// </summary>
		protected override void OnMouseDown(MouseEventArgs mouseEvent)
		{
			base.OnMouseDown(mouseEvent);
			int x = mouseEvent.X;
			int y = mouseEvent.Y;

			// Any press hands control back to the mouse, so keypad overlays are no longer drawn.
			KeysActive = "";
			if(MessageId != -1) //Alert on any mouse press
			{
				MessageId = -1;
				this.Refresh();
				// NoActionMouseUp tells OnMouseUp to ignore the matching release.
				NoActionMouseUp = true;
				return;
			}
			ToolTipsId = -1;
			if(activepage == "battle")
				for(int i=0;i<boxes.Length;i++)
					if(boxes[i].Contains(x,y))
					{
						NoActionMouseUp = false;
						ToolTipsTimer.Enabled = false;
						BrightIt(i);
						return;
					}

			if(activepage == "battle" && boardbox.Contains(x,y) && BattleStatus != "go")
			{
				MessageId = 0;
				this.Refresh();
				return;
			}
			
			if(activepage == "rules")
			{
				activepage = "battle";
				DoPause = false;
				if(timeractive)
				{
					MoveTimer.Enabled = true;
					if(BattleStatus == "go")
						wait.Enabled = true;
				}
				this.Refresh();
				return;
			}

			if(activepage == "setup")
			{
				for(int i=0;i<15;i++)
				{
					if(setupboxes[i].Contains(x,y))
					{
						SetupClick(i);
					}
				}
				return;
			}


			if((Tutankhamun == "C" && WhoMove == "T") || (Amenhotep == "C" && WhoMove == "A")) //CPU Needs no attention
				return;
			if(activepage == "battle" && boardbox.Contains(x,y))
			{
				//Find piece pressed
				pieceon = false;
				// Integer division truncates toward zero, so a tap a pixel or two inside the left
				// or top border still gives column or row 0 rather than -1. For example, with 7
				// rows in edition 1, x = 100 gives (100 - 4)/29 = 3.
				int col = (mouseEvent.X-leftborder)/gridWidth;
				int row = (mouseEvent.Y-menuHeight-topborder)/gridHeight;
				if(row < 0 || row > Rows-1 || col < 0 || col > Rows-1)
					return;
				// A piece shown at a tried target cell is wiped from the screen. If the new tap is
				// on another empty cell, the marked piece is shown again at its home.
				if(Moving != "")
					if(Marked != "")
					{
						int moveRow = Convert.ToInt32(Moving.Substring(0,1));
						int moveCol = Convert.ToInt32(Moving.Substring(1,1));
						//Erase moving
						RefreshIt(new Rectangle(leftborder+moveCol*gridWidth, menuHeight+topborder+moveRow*gridHeight, pieceWidth, pieceHeight));
						if(BattleField[row,col] == "")
			           		if(Moving != row.ToString() + col.ToString())
							{
								int markrow = Convert.ToInt32(Marked.Substring(0,1));
								int markcol = Convert.ToInt32(Marked.Substring(1,1));
								Graphics g = this.CreateGraphics();
			           			PutPieceOn(g, BattleField[markrow, markcol] + "M", markcol*gridWidth+leftborder, markrow*gridHeight+menuHeight+topborder);
								g.Dispose();
							}
					}
				Moving = "";
				// Tapping a movable piece of the side to move moves the selection: the old marked
				// cell is redrawn plain in boardOff and on screen before the new one is marked.
				if(BattleField[row,col] == WhoMove && PieceMayMove(row,col)) //if table check
				{			
		           	if (Marked.Length > 1) //Erase last marked
		           	{
						int i = Convert.ToInt32(Marked.Substring(0,1));
						int j = Convert.ToInt32(Marked.Substring(1,1));

						ScreenOff.DrawImage(boardEmpty, leftborder+j*gridWidth, menuHeight+topborder+i*gridHeight, new Rectangle(leftborder+j*gridWidth, menuHeight+topborder+i*gridHeight, pieceWidth, pieceHeight), GraphicsUnit.Pixel);
						PutPieceOff(BattleField[i,j], j*gridWidth+leftborder, i*gridHeight+menuHeight+topborder);
		           		RefreshIt(new Rectangle(leftborder+j*gridWidth, menuHeight+topborder+i*gridHeight, pieceWidth, pieceHeight));
		           	}
		           	PutMarker(row, col);
					pieceon = true;
		           	Moving = row.ToString() + col.ToString();
				}
				else if(BattleField[row,col] == "")
				{
		           	// Tapping an empty cell the marked piece can legally reach stores the target.
		           	// PieceTimer later draws the piece there; OnMouseUp plays the move when the
		           	// button is released on that cell.
		           	if (Marked.Length > 1)
		           	{
						int markrow = Convert.ToInt32(Marked.Substring(0,1));
						int markcol = Convert.ToInt32(Marked.Substring(1,1));

						int x1 = markcol*gridWidth+leftborder;
						int y1 = markrow*gridHeight+menuHeight+topborder;
						string pieceshow = BattleField[markrow,markcol];

						if(PieceMayMoveTo(markrow, markcol, row, col))
						{
							pieceXfrom = x1;
							pieceYfrom = y1;
							piecerow = row;
							piececol = col;
							this.pieceshow = pieceshow;

							pieceon = false;
							PieceTimer.Enabled = true;
							Moving = row.ToString() + col.ToString();
						}
		           	}
				}
			}
		}

		/// <summary>
		/// Wipes the marked piece from its home on screen and draws it at the stored target cell.
		/// It then sets pieceon, so OnMouseMove may drag it further. Only the screen changes; the
		/// model and boardOff do not.
		/// </summary>
		private void ShowPiece()
		{
            Graphics g = this.CreateGraphics();

            g.DrawImage(boardEmpty, pieceXfrom, pieceYfrom, new Rectangle(pieceXfrom, pieceYfrom, pieceWidth, pieceHeight), GraphicsUnit.Pixel);
            PutPieceOn(g, pieceshow, piececol * gridWidth + leftborder, piecerow * gridHeight + menuHeight + topborder);
            g.Dispose();
			pieceon = true;
		}

		/// <summary>
		/// Drag preview. The moves are drawn only on the screen, so a RefreshIt brings back the
		/// real board. Leaving the board returns the piece to its marked home. Inside the board, a
		/// legal cell within two of the home shows the piece there, marked if it is the home cell,
		/// and becomes Moving.
		/// </summary>
		protected override void OnMouseMove(MouseEventArgs e)
		{
			base.OnMouseMove(e);

			if(!pieceon)
				return;

			if(MessageId != -1)
				return;

			if(ToolTipsTimer.Enabled)
				return;

			if(activepage != "battle")
				return;

			if(BattleStatus != "go")
				return;

			if(Marked == "")
				return;

			if(!boardbox.Contains(e.X, e.Y) || MessageId != -1) //Over menu
			{	//redraw marked
				int markRow = Convert.ToInt32(Marked.Substring(0,1));
				int markCol = Convert.ToInt32(Marked.Substring(1,1));
				string pieceshow = BattleField[markRow, markCol]+"M";
				Graphics g = this.CreateGraphics();
				if(Moving != "")
				{
					int fromRow = Convert.ToInt32(Moving.Substring(0,1));
					int fromCol = Convert.ToInt32(Moving.Substring(1,1));
					int x2 = fromCol*gridWidth+leftborder;
					int y2 = fromRow*gridHeight+menuHeight+topborder;
					g.DrawImage(boardEmpty, x2, y2, new Rectangle(x2, y2, pieceWidth, pieceHeight), GraphicsUnit.Pixel);
				}
				PutPieceOn(g, pieceshow, markCol*gridWidth+leftborder, markRow*gridHeight+menuHeight+topborder);
				Moving = "";
				g.Dispose();
				return;
			}

			if (Marked.Length > 1)
			{
	           	int markRow = Convert.ToInt32(Marked.Substring(0,1));
	           	int markCol = Convert.ToInt32(Marked.Substring(1,1));

				int col = (e.X-leftborder)/gridWidth;
				int row = (e.Y-menuHeight-topborder)/gridHeight;
				if(Moving == "")
					Moving = Marked;
				int fromRow = Convert.ToInt32(Moving.Substring(0,1));
				int fromCol = Convert.ToInt32(Moving.Substring(1,1));

			    if(fromCol == col && fromRow == row)
					return;

				// The cell is clamped to the board, so dragging past an edge shows the piece on
				// the edge row or column.
				if(row < 0) row = 0;
				if(row > Rows-1) row = Rows-1;
				if(col < 0) col = 0;
				if(col > Rows-1) col = Rows-1;
				if (System.Math.Abs(col-markCol) > 2 || System.Math.Abs(row-markRow) > 2)
					return;
				if(BattleField[row,col] != "")
				{
					//if not the same
					if(col != markCol || row != markRow)
		           		return;
				}
				
				if(PieceMayMoveTo(markRow, markCol, row, col))
				{
	           		string pieceshow = BattleField[markRow, markCol];
					if(markRow == row && markCol == col)
						pieceshow += "M";

					Graphics g = this.CreateGraphics();
					if(Moving != "")
					{
						int x2 = fromCol*gridWidth+leftborder;
						int y2 = fromRow*gridHeight+menuHeight+topborder;
						g.DrawImage(boardEmpty, x2, y2, new Rectangle(x2, y2, pieceWidth, pieceHeight), GraphicsUnit.Pixel);
					}
					PutPieceOn(g, pieceshow, col*gridWidth+leftborder, row*gridHeight+menuHeight+topborder);
					g.Dispose();
					Moving = row.ToString() + col.ToString();
				}
			}
		}

		/// <summary>
		/// Handles a release. A release after a menu press runs that menu action, except when a
		/// tooltip was shown. A release on a human turn, on the cell where a piece is shown away
		/// from its home, plays that move. Stopping PieceTimer here keeps a short tap from drawing
		/// the preview after the move is already played.
		/// </summary>
		protected override void OnMouseUp(MouseEventArgs mouseEvent)
		{
			base.OnMouseUp(mouseEvent);
			PieceTimer.Enabled = false;
			if(NoActionMouseUp)
			{
				NoActionMouseUp = false;
				return;
			}

			int x = mouseEvent.X;
			int y = mouseEvent.Y;
			ToolTipsTimer.Enabled = false;
			if(activepage == "battle" && ToolTipsId != -1) //MenuBar
			{
				// Every menu action first pauses the search and stops the timers, recording in
				// timeractive whether they were running so rules or setup can resume them. A new
				// game undoes the pause through InitGame.
				if(ToolTipsId != 4)
				{
					ThreadRunning = false;
					DoPause = true;
					timeractive = false;
					if(MoveTimer.Enabled)
					{
						MoveTimer.Enabled = false;
						wait.Enabled = false;
						timeractive = true;
					}
				}
				if(ToolTipsId == 0)
				{
					activepage = "setup";
					SetupTutankhamun = Tutankhamun;
					SetupAmenhotep = Amenhotep;
					SetupTutankhamunLevel = TutankhamunLevel;
					SetupAmenhotepLevel = AmenhotepLevel;
					SetupRows = Rows;

					//load setup pictures
					try
					{
						setupOff = new Bitmap(asm.GetManifestResourceStream(asm.GetName().Name + "." + "alq_setup.jpg"));
						setupEmpty = new Bitmap(asm.GetManifestResourceStream(asm.GetName().Name + "." + "alq_setup.jpg"));
						whiteone = new Bitmap(asm.GetManifestResourceStream(asm.GetName().Name + "." + "alq_setup_white.jpg"));
						goldone = new Bitmap(asm.GetManifestResourceStream(asm.GetName().Name + "." + "alq_setup_gold.jpg"));
					}
					catch(Exception e)
					{
						MessageBox.Show("Load setup pictures : " + e.Message, MessageBoxCaption);
						Application.Exit();
					}

					this.Refresh();

				}
				else if(ToolTipsId == 1)
				{
					activepage = "rules";
					this.Refresh();
					
				}
				else if(ToolTipsId == 2)
				{
					InitGame();

				}
				else if(ToolTipsId == 3)
				{
					Close();
					if(singlegame)
						Application.Exit();

				}
				return;
			}
			if(activepage == "battle" && BattleStatus == "go")
			{
				if(Tutankhamun == "H" && WhoMove == "T" || Amenhotep == "H" && WhoMove == "A")
				{
					// Moving differing from Marked means the piece is shown at a target cell. The
					// release must be on that same cell; anywhere else repaints and drops the
					// attempt.
					if(Marked != "" && Marked != Moving && Moving != "" && boardbox.Contains(x,y))
					{
						int fromrow = Convert.ToInt32(Moving.Substring(0,1));
						int fromcol = Convert.ToInt32(Moving.Substring(1,1));
						//erase marked
						RefreshIt(new Rectangle(leftborder+fromcol*gridWidth, menuHeight+topborder+fromrow*gridHeight, pieceWidth, pieceHeight));

						int markrow = Convert.ToInt32(Marked.Substring(0,1));
						int markcol = Convert.ToInt32(Marked.Substring(1,1));

						int col = (x-leftborder)/gridWidth;
						int row = (y-menuHeight-topborder)/gridHeight;
						if(row < 0) row = 0;
						if(row > Rows-1) row = Rows-1;
						if(col < 0) col = 0;
						if(col > Rows-1) col = Rows-1;
						if(row != fromrow || col != fromcol)
						{
							this.Refresh();
							return;
						}

						// Builds the four-digit move string DoMoves expects: marked cell then
						// target cell.
						DoMoves(markrow.ToString() + markcol.ToString() + fromrow.ToString() + fromcol.ToString());
						this.Refresh();
					}
				}
			}

		}

		#region Moves

		/// <summary>
		/// Computer turn, driven by MoveTimer ticks on the UI thread. The first tick starts
		/// GetBestMove on a thread and returns; later ticks wait while BestMoveLine is "". A posted
		/// move is played through DoMoves. "no moves" ends the game. A pause clears the handshake
		/// so the search restarts when play resumes.
		/// </summary>
		private void MakeMove(Object myObject, EventArgs myEventArgs) 
		{
			try
			{
				if(BattleStatus != "go")
				{
					return;
				}
				if(Tutankhamun != "C" && WhoMove == "T")
					return;
				if(Amenhotep != "C" && WhoMove == "A")
					return;
				if(DoPause)
				{
					BestMoveLine = "";
					ThreadRunning = false;
					wait.Enabled = false;
					this.Refresh();
					return;
				}

				if(!ThreadRunning)
				{
					BestMoveLine = "";
					ThreadRunning = true;
					Thread BestMoveThread = new Thread(new ThreadStart(this.GetBestMove));
					BestMoveThread.Start();
					MoveTime = DateTime.Now;
					return;
				}
				if(BestMoveLine == "" || BestMoveLine == "*")
					return;

				if(DoPause)
				{
					BestMoveLine = "";
					ThreadRunning = false;
					return;
				}

				string markmoves = "";
				
				// A posted line looks like "2242 score:5": the digits before the first space are
				// the move string. A capture chain carries more pairs, such as "224264".
				if(BestMoveLine.Substring(0,2) != "no")
				{
					markmoves = BestMoveLine.Substring(0, BestMoveLine.IndexOf(" ",0));
			
				}
				else
				{
					BattleStatus = "done";
					return;
				}
				// The result is marked as taken before it is played, so no later tick plays it a
				// second time.
				BestMoveLine = "*";
				DoMoves(markmoves);
				ThreadRunning = false;
				this.Refresh();

			}
			catch(Exception e)
			{
				MessageBox.Show("MoveIt : " + e.Message, MessageBoxCaption);
				Application.Exit();
			}
		}

		/// <summary>
		/// Removes a captured piece from the model, from boardOff and from the screen.
		/// </summary>
		private void ErasePiece(int row, int col)
		{
			BattleField[row, col] = "";
			ScreenOff.DrawImage(boardEmpty, col*gridWidth+leftborder, row*gridHeight+menuHeight+topborder, new Rectangle(col*gridWidth+leftborder, row*gridHeight+menuHeight+topborder, pieceWidth, pieceHeight), GraphicsUnit.Pixel);
			RefreshIt(new Rectangle(col*gridWidth+leftborder, row*gridHeight+menuHeight+topborder, pieceWidth, pieceHeight));
		}

		/// <summary>
		/// Plays a move string: the first digit pair is the starting cell and each further pair a
		/// landing cell, so a string of length n makes (n - 2)/2 hops. For example, "224264" goes
		/// (2,2) to (4,2), taking (3,2), then to (6,4), taking (5,3). After the hops it either
		/// keeps a human on the same piece for another capture or passes the turn.
		/// </summary>
		private void DoMoves(string moves)
		{
			int fromrow = Convert.ToInt32(moves.Substring(0,1));
			int fromcol = Convert.ToInt32(moves.Substring(1,1));
			int row = 0;
			int col = 0;
			WasKilled = false;

			// Only human moves count toward the demo limit. The limit is checked before the move
			// is played, so the move that goes past it is refused.
			if(Tutankhamun == "H" && WhoMove == "T" || Amenhotep == "H" && WhoMove == "A")
			{
				Moves++;
				if(Moves > Rows && demo)
				{
					BattleStatus = "done";
					wait.Enabled = false;
					Marked = "";
					if(KeysActive != "")
				   		KeysActive = "M";
					MessageBox.Show("Demo mode. Number of moves is limited.", MessageBoxCaption);
					this.Refresh();
					return;
				}
		  	}
            try
			{
				for(int i=0;i<(moves.Length-2)/2;i++)
				{
					row = Convert.ToInt32(moves.Substring(2*i+2,1));
	                col = Convert.ToInt32(moves.Substring(2*i+3,1));

					DoMove(fromrow,fromcol,row,col);
					// A hop longer than one cell is a capture, and the piece taken is the one
					// halfway along, found from the sign of the row and column change.
					if(System.Math.Abs(row-fromrow) > 1 && fromcol == col) //Kill moved out
					{
						WasKilled = true;
						if(row > fromrow)
							ErasePiece(fromrow+1,fromcol);
						else
							ErasePiece(fromrow-1,fromcol);
					}
					if(System.Math.Abs(col-fromcol) > 1 && fromrow == row) //Kill moved out
					{
						WasKilled = true;
						if(col > fromcol)
							ErasePiece(fromrow,fromcol+1);
						else
							ErasePiece(fromrow,fromcol-1);
					}
					if(System.Math.Abs(row-fromrow) > 1 && System.Math.Abs(col-fromcol) > 1) //Kill moved out in diagonal
					{
						WasKilled = true;
						if(row > fromrow && col > fromcol)
							ErasePiece(fromrow+1,fromcol+1);
						if(row < fromrow && col < fromcol)
							ErasePiece(fromrow-1,fromcol-1);
						if(row > fromrow && col < fromcol)
							ErasePiece(fromrow+1,fromcol-1);
						if(row < fromrow && col > fromcol)
							ErasePiece(fromrow-1,fromcol+1);
					}
					fromrow = row;
					fromcol = col;
				}
				// A human who captured and can capture again with the same piece keeps the turn,
				// with that piece marked. A computer move already holds its whole chain, so its
				// turn always passes.
				if(Tutankhamun == "H" && WhoMove == "T" || Amenhotep == "H" && WhoMove == "A")
				{
					if(WasKilled && OneMore(BattleField, fromrow, fromcol) != -1)
					{
						PutMarker(fromrow, fromcol);
					}
					else
					{
						if(WhoMove == "T")
							WhoMove = "A";
						else
							WhoMove = "T";
						MustMove = false;
						Marked = "";
						// After the turn passes, Winner decides whether the game is over. If it
						// is, the hourglass stops and the end message is queued for the next
						// paint.
						if(Winner(BattleField) != "")
							BattleStatus = "done";

						if(BattleStatus == "go")
						{
							waitid = 0;
							RollIt();
							wait.Enabled = true;
						}
						else
						{
							wait.Enabled = false;
							//Display end of game message
							MessageId = 0;
							return;
						}

						// For a new human turn, MustMoves marks a piece that must capture. If none
						// is marked, MarkFirstOne marks the only movable piece when there is just
						// one.
						if(Tutankhamun == "H" && WhoMove == "T" || Amenhotep == "H" && WhoMove == "A")
						{
							//Check moves exits
							MustMove = MustMoves();
							if(Marked.Length == 0) //Not marked and no killing moves
								MarkFirstOne();
						}
					}
				}
				else
				{
					if(WhoMove == "T")
						WhoMove = "A";
					else
						WhoMove = "T";
					MustMove = false;
					Marked = "";
					if(Winner(BattleField) != "")
						BattleStatus = "done";

					if(BattleStatus == "go")
					{
						waitid = 0;
						RollIt();
						wait.Enabled = true;
					}
					else
					{
						wait.Enabled = false;
						//Display end of game message
						MessageId = 0;
						return;
					}
					if(Tutankhamun == "H" && WhoMove == "T" || Amenhotep == "H" && WhoMove == "A")
					{
						//Check moves exits
						MustMove = MustMoves();
						if(Marked.Length == 0) //Not marked and no killing moves
							MarkFirstOne();
					}
				}
			}
			catch(Exception e)
			{
				MessageBox.Show("DoMoves : " + e.Message, MessageBoxCaption);
				Application.Exit();
			}
		}

		/// <summary>
		/// Scans the board in row order for pieces of the human side to move that have a legal
		/// move. With exactly one, it is marked. On finding a second one it returns without
		/// marking, but the keypad cursor is left on that second piece.
		/// </summary>
		private void MarkFirstOne()
		{
			int markrow = -1;
			int markcol = -1;
			if(Tutankhamun == "H" && WhoMove == "T" || Amenhotep == "H" && WhoMove == "A")
				for(int row=0;row<Rows;row++)
					for(int col=0;col<Rows;col++)
					{
						if(BattleField[row,col] == WhoMove && PieceMayMove(row,col))
						{
							KeyMarkerCol = col;
							KeyMarkerRow = row;
							if(markrow == -1)
							{
								markrow = row;
								markcol = col;
							}
							else
								return;
		           		}
					}
			//Mark last row-col
			if(markrow != -1)
				PutMarker(markrow, markcol);
		}

		/// <summary>
		/// Selects the piece at (row, col). Marked and Moving become the same cell, and the marked
		/// frame is drawn into boardOff, so the selection survives later refreshes until
		/// RestoreBattleField redraws the board.
		/// </summary>
		private void PutMarker(int row, int col)
		{
			KeyMarkerCol = col;
			KeyMarkerRow = row;
			Marked = row.ToString() + col.ToString();
			Moving = Marked;
			ScreenOff.DrawImage(boardEmpty, leftborder+col*gridWidth, menuHeight+topborder+row*gridHeight, new Rectangle(leftborder+col*gridWidth, menuHeight+topborder+row*gridHeight, pieceWidth, pieceHeight), GraphicsUnit.Pixel);
			PutPieceOff(BattleField[row,col]+"M", col*gridWidth+leftborder, row*gridHeight+menuHeight+topborder);
			RefreshIt(new Rectangle(leftborder+col*gridWidth, menuHeight+topborder+row*gridHeight, pieceWidth, pieceHeight));
		}

		/// <summary>
		/// Draws the keypad arrow straight onto the screen and remembers where, so the next move of
		/// the arrow can wipe it.
		/// </summary>
		private void PutArrow(int x, int y)
		{
			arrowX = x;
			arrowY = y;
			Graphics g = this.CreateGraphics();
			g.DrawImage(arrows, new Rectangle(x, y, arrowWidth, arrowHeight), 0, 0, arrowWidth, arrowHeight, GraphicsUnit.Pixel, imageAttributes);
			g.Dispose();

		}

		/// <summary>
		/// For a human side to move, finds the first piece in row order that can capture, marks it
		/// and returns true; the caller stores that as MustMove. For a computer side it returns
		/// false without looking.
		/// </summary>
		private bool MustMoves() //See if should move
		{
			string player = "T";
			string rival = "A";
					
			if(Tutankhamun == "H" && WhoMove == "T" || Amenhotep == "H" && WhoMove == "A")
			{
				if(WhoMove == "A")
				{
					player = "A";
					rival = "T";
				}
				for(int row=0;row<Rows;row++)
					for(int col=0;col<Rows;col++)
					{
						if(BattleField[row,col] == player)
						{
							for(int  rowstep=-1 ; rowstep < 2 ; rowstep++)
								for(int  colstep=-1 ; colstep < 2 ; colstep++)
									if(JumpAllowed(row,col,rowstep,colstep))
									{
										if(BattleField[row+rowstep,col+colstep] == rival)
											if(BattleField[row+rowstep*2,col+colstep*2] == "")
											{
												PutMarker(row, col);
												return true;
											}
									}
						}
					}
			}
			return false;
		}
		/// <summary>
		/// Animates a one-cell step or a two-cell jump one pixel at a time, then updates the model.
		/// The frame count is the pixel distance on x, or on y for a vertical move. For example, a
		/// diagonal step with gridWidth 29 takes 29 frames, each moving one pixel on both axes. The
		/// source cell is cleared first so it is not redrawn under the moving piece.
		/// </summary>
		private void DoMove(int row, int col, int rowto, int colto)
		{
			int x1 = col*gridWidth+leftborder;
			int y1 = row*gridHeight+menuHeight+topborder;
	        int x2 = colto*gridWidth+leftborder;
	        int y2 = rowto*gridHeight+menuHeight+topborder;
			int xstep = 0;
			int ystep = 0;
			int step = 0;
			int x1r = -1;
			int y1r = -1;
			int fromx = 0;
			int fromy = 0;
            if (x2 < x1) xstep = -1;
           	if (x2 > x1) xstep = 1;
           	if (y2 < y1) ystep = -1;
           	if (y2 > y1) ystep = 1;
         	if (x2 != x1) step = System.Math.Abs(x2-x1);
         	if (y2 != y1 && step == 0) step = System.Math.Abs(y2-y1);
            fromx = x1;
            fromy = y1;
			string pieceshow = BattleField[row,col];
			BattleField[row,col] = "";
	
		    int xstart = x1+xstep;
		    int ystart = y1+ystep;
			for(;step > 0; step--)
			{
           		ScreenOff.DrawImage(boardEmpty, fromx, fromy, new Rectangle(fromx, fromy, pieceWidth, pieceHeight), GraphicsUnit.Pixel);

				// The moving piece overlaps up to four cells, found from its top-left and
				// bottom-right corners. Any piece in them, such as the one being jumped, is
				// redrawn first so it stays visible under the animation.
				for(int i=0;i<2;i++)
					for(int j=0;j<2;j++)
					{
	                   		x1r = ( xstart + (gridWidth-1) * i - leftborder) / gridWidth;
	                   		y1r = ( ystart + (gridHeight-1) * j - menuHeight-topborder) / gridHeight;
							if(BattleField[y1r,x1r] != "")
								PutPieceOff(BattleField[y1r,x1r], x1r*gridWidth+leftborder, y1r*gridHeight+menuHeight+topborder);

					}
				PutPieceOff(pieceshow, xstart, ystart);

				// Only the union of the old and new piece rectangles is copied to the screen for
				// each frame.
				RefreshIt(Rectangle.Union(new Rectangle(xstart, ystart, pieceWidth, pieceHeight), new Rectangle(fromx, fromy, pieceWidth, pieceHeight)));

				fromx = xstart;
				fromy = ystart;
				xstart = xstart + xstep;
				ystart = ystart + ystep;
			}

			BattleField[rowto,colto] = pieceshow;
		}
		#endregion

		#region GetBestMoveFunctions

		/// <summary>
		/// Runs on the search thread and posts its choice in BestMoveLine. It works on a copy of
		/// the board and finishes through one of three paths: a capture chosen by MinMax, a plain
		/// move chosen by MinMax after a random first pick, or "no moves". If the search is paused,
		/// it returns without posting.
		/// </summary>
		private void GetBestMove()  
		{
			string[,] field = new string[Rows,Rows];
			Array.Copy(BattleField, 0, field, 0, Rows*Rows);
			int maxscore = -100000;
			int alpha = -100000;
			int beta = 100000;
			int score = 0;
			
			string player = "T";
			string rival = "A";
			string moves = "";
			string firstmove = "no moves";
			string BestBackMove = "";
			PPlayers = 0;
			PRivals = 0;
			PScore = 0;
			ArrayList MovesList = new ArrayList();
			Depth = TutankhamunLevel;
			if(WhoMove == "A")
			{
				player = "A";
				rival = "T";
				Depth = AmenhotepLevel;
			}
			// Levels 0, 1 and 2 give depths 0, 4 and 8 on 5 rows, 0, 3 and 6 on 7 rows, and 0, 2
			// and 4 on 9 rows, so bigger boards are searched less deeply.
			if(Rows == 5)
			{
				if(Depth == 0)
					Depth = 0; //moves not previewed - one step up
				else if(Depth == 1)
					Depth = 4;
				else if(Depth == 2)
					Depth  = 8;
			}
			if(Rows == 7)
			{
				if(Depth == 0)
					Depth = 0;
				else if(Depth == 1)
					Depth = 3;
				else if(Depth == 2)
					Depth  = 6;
			}
			if(Rows == 9)
			{
				if(Depth == 0)
					Depth = 0;
				else if(Depth == 1)
					Depth = 2;
				else if(Depth == 2)
					Depth  = 4;
			}
			try
			{

				// Counts both sides and records the first opposing piece in row order as
				// BestBackMove, the target that plain moves try to approach.
				for(int row=0;row<Rows;row++)
					for(int col=0;col<Rows;col++)
						if(field[row,col] != "")
						{
							if(field[row,col] == WhoMove)
								PPlayers++;
							else
							{
								PRivals++;
								if(BestBackMove == "")
									BestBackMove = row.ToString() + col.ToString();
							}
						}
				PScore = PPlayers - PRivals;


				for(int row=0;row<Rows;row++)
					for(int col=0;col<Rows;col++)
						if(field[row,col] == WhoMove)
							for(int  rowstep=-1 ; rowstep < 2 ; rowstep++)
								for(int  colstep=-1 ; colstep < 2 ; colstep++)
								{
           							if(rowstep != 0 || colstep != 0)
									{
										if(DoPause)
											return;

										if(JumpAllowed(row,col,rowstep,colstep))
											if(field[row+rowstep,col+colstep] == rival)
												if(field[row+rowstep*2,col+colstep*2] == "")
												{
													// Each capture is applied to the copy and scored by
													// MinMax. Passing the landing cell lets MinMax
													// follow any further captures and return the landing
													// cells in moves. The board is then put back.
													moves = "";
													field[row+rowstep*2,col+colstep*2] = player;
					           						field[row,col] = "";
													field[row+rowstep,col+colstep] = "";

													score = MinMax(field, player, maxscore, beta, 0 , row+rowstep*2, col+colstep*2, ref moves);
													if(score == -33)
														return;
													// 99 is a won position, so that capture chain is
													// posted at once.
													if(score == 99)
													{
														BestMoveLine = row.ToString() + col.ToString() + (row+rowstep*2).ToString() + (col+colstep*2).ToString() + moves + " score:" + score.ToString();
														return;
													}
													field[row+rowstep*2,col+colstep*2] = "";
													field[row,col] = player;
													field[row+rowstep,col+colstep] = rival;
													if(score > maxscore)
													{
														maxscore = score;
														firstmove = row.ToString() + col.ToString() + (row+rowstep*2).ToString() + (col+colstep*2).ToString() + moves;
													}
												}

									}
				                }
				// Captures are compulsory, so when one exists plain moves are not considered. The
				// number after the space is only a label; MakeMove reads the digits before it.
				if(firstmove != "no moves")
				{
					//do move
					BestMoveLine = firstmove + " score:" + score.ToString();
					return;
				}

				// no kill moves have been taken place
				for(int row=0;row<Rows;row++)
					for(int col=0;col<Rows;col++)
						if(field[row,col] == player)
							for(int  rowstep=-1 ; rowstep < 2 ; rowstep++)
								for(int  colstep=-1 ; colstep < 2 ; colstep++)
								{
			           				if(rowstep != 0 || colstep != 0)
										if(MoveAllowed(row,col,rowstep,colstep))
											if(field[row+rowstep,col+colstep] == "")
											{
												MovesList.Add(row.ToString() + col.ToString() + (row+rowstep).ToString() + (col+colstep).ToString());
											}
				                }

				if(MovesList.Count > 0)
				{				
					ArrayList GoodGroup = new ArrayList();
					int BestGoodTo = -1;
					int res = -1;
					//calculate distances

					int mrow = Convert.ToInt32(BestBackMove.Substring(0,1));
					int mcol = Convert.ToInt32(BestBackMove.Substring(1,1));
					int fromrow = 0;
					int fromcol = 0;
					int torow = 0;
					int tocol = 0;

					for(int i=0;i<MovesList.Count;i++)
					{
						fromrow = Convert.ToInt32(((string)MovesList[i]).Substring(0,1));
						fromcol = Convert.ToInt32(((string)MovesList[i]).Substring(1,1));
						torow = Convert.ToInt32(((string)MovesList[i]).Substring(2,1));
						tocol = Convert.ToInt32(((string)MovesList[i]).Substring(3,1));
						// A move is "good" when it brings the piece closer in straight-line
						// distance to BestBackMove. For example, with the target at (0,0), (3,3)
						// to (2,2) gives 2.83 < 4.24 and is good.
						if(
							System.Math.Sqrt((mrow-torow)*(mrow-torow)+(mcol-tocol)*(mcol-tocol)) < System.Math.Sqrt((mrow-fromrow)*(mrow-fromrow)+(mcol-fromcol)*(mcol-fromcol))
							)
						{
							GoodGroup.Add(i.ToString());
						}
					}

					// When not behind in material, a random good move is picked as the starting
					// choice; otherwise any random move. NextDouble is below 1, so the index stays
					// below Count.
					if(GoodGroup.Count > 0 && PScore >= 0)
						BestGoodTo = Convert.ToInt32(GoodGroup[(int) (randomnumber.NextDouble() * GoodGroup.Count)]);
					else
						BestGoodTo = (int) (randomnumber.NextDouble() * MovesList.Count);

					// go = -1 scores the starting choice first, and the main pass skips that
					// index. Since later moves replace it only with a strictly higher score, the
					// random pick wins ties.
					for(int go=-1;go<MovesList.Count;go++)
					{
						if(DoPause)
							return;
						if(go != BestGoodTo)
						{
							if(go == -1)
							{
								fromrow = Convert.ToInt32(((string)MovesList[BestGoodTo]).Substring(0,1));
								fromcol = Convert.ToInt32(((string)MovesList[BestGoodTo]).Substring(1,1));
								torow = Convert.ToInt32(((string)MovesList[BestGoodTo]).Substring(2,1));
								tocol = Convert.ToInt32(((string)MovesList[BestGoodTo]).Substring(3,1));
							}
							else
							{
								fromrow = Convert.ToInt32(((string)MovesList[go]).Substring(0,1));
								fromcol = Convert.ToInt32(((string)MovesList[go]).Substring(1,1));
								torow = Convert.ToInt32(((string)MovesList[go]).Substring(2,1));
								tocol = Convert.ToInt32(((string)MovesList[go]).Substring(3,1));
							}
							field[torow,tocol] = player;
							field[fromrow,fromcol] = "";
			           		// Plain moves are scored against the best score so far as alpha, so
			           		// weaker lines can be cut off early.
			           		res = MinMax(field, player, alpha, beta, 0 , -1, -1, ref moves);
							field[torow,tocol] = "";
							field[fromrow,fromcol] = player;
							if(res == 99)
							{
								BestMoveLine = fromrow.ToString() + fromcol.ToString() + torow.ToString() + tocol.ToString() + " " + alpha.ToString();
								return;
							}
							if(res > alpha)
							{
								alpha = res;
								firstmove = fromrow.ToString() + fromcol.ToString() + torow.ToString() + tocol.ToString();
							}
						}

					}
					BestMoveLine = firstmove + " " + alpha.ToString();
				}
				else
					BestMoveLine = "no moves";
				
			}
			catch(Exception e)
			{
				MessageBox.Show("best move : " + e.Message, MessageBoxCaption);
				Application.Exit();
			}
		}

		#endregion

		#region MinMax
		/// <summary>
		/// Alpha-beta search from the point of view of WhoMove, on a private copy of the board. It
		/// returns 99 for a win, -99 for a loss, 0 for a draw, -33 when paused, and otherwise the
		/// score from PositionScore at the depth limit. Nodes where player equals WhoMove maximise
		/// into alpha; the others minimise into beta. In both, captures are searched first and
		/// plain moves only if no capture exists.
		/// </summary>
		private int MinMax(string[,] maxfield, string player, int alpha, int beta, int depth, int moverow, int movecol, ref string moves)
		{
			if(DoPause)
				return -33;

			string[,] field = new string[Rows,Rows];
			string other = "A";
			string markmoves = "";
			Array.Copy(maxfield, 0, field, 0, Rows*Rows);
			bool HaveMoves = false;
			int lastrow = Rows;
			int firstrow = 0;
			int firstcol = 0;
			int lastcol = Rows;
			int eatseries = -1;
			try
			{

				// A finished position scores before the depth limit is checked, so a win or loss
				// beats any material count.
				string winner = Winner(field);
				if(winner != "")
				{
					if(winner == WhoMove)
						return 99;
					if(winner == "Draw") //Draws have to be < 0 for A player
						return 0;
					return -99;
				}
				// moverow != -1 means the last move was a capture landing there. If that piece can
				// capture again, the chain must go on and the depth limit is not applied.
				if(moverow != -1)
					eatseries = OneMore(field, moverow, movecol);
				if(depth >= Depth && eatseries == -1)
					return PositionScore(field);

				// A continuing chain keeps the same player and narrows the loops to the one
				// landing cell. Otherwise the turn passes to the other side and depth grows by
				// one.
				if(moverow != -1)
				{
					if(eatseries == -1)
					{
						depth++;
						if(player == "T")
						{
							player = "A";
							other = "T";
						}
						else
						{
							player = "T";
							other = "A";
						}
					}
					else
					{
						if(player == "A")
							other = "T";
						firstcol = movecol;
						lastcol = firstcol+1;
						firstrow = moverow;
						lastrow = firstrow+1;
					}
				}
				else
				{
					depth++;
					if(player == "T")
					{
						player = "A";
						other = "T";
					}
					else
					{
						player = "T";
						other = "A";
					}
				}
				if(player == WhoMove)
				{
					for(int row=firstrow;row<lastrow;row++)
						for(int col=firstcol;col<lastcol;col++)
						{
							if(field[row,col] == player)
							{
								for(int  rowstep=-1 ; rowstep < 2 ; rowstep++)
									for(int  colstep=-1 ; colstep < 2 ; colstep++)
									{
				            			if(rowstep != 0 || colstep != 0)
										{
											if(DoPause)
												return -33;

											if(JumpAllowed(row,col,rowstep,colstep))
												if(field[row+rowstep,col+colstep] == other)
													if(field[row+rowstep*2,col+colstep*2] == "")
														{
			
															if(!HaveMoves)
																HaveMoves = true;

					           								field[row+rowstep*2,col+colstep*2] = player;
					           								field[row,col] = "";
															field[row+rowstep,col+colstep] = "";
															// Each continuation collects its own further landing squares, so a
															// branch that is not chosen leaves nothing in moves.
															string chainmoves = "";
					           								int i = MinMax(field, player, alpha, beta, depth , row+rowstep*2, col+colstep*2, ref chainmoves);
															field[row+rowstep*2,col+colstep*2] = "";
															field[row,col] = player;
															field[row+rowstep,col+colstep] = other;

															if(i == -33)
																return i;
															if(i > alpha)
															{
																// At the root of a chain, the landing cell and the
																// chain below it are kept for the best continuation
																// so GetBestMove can post the whole chain.
																if(depth == 0 && eatseries != -1)
																	markmoves = (row+rowstep*2).ToString() + (col+colstep*2).ToString() + chainmoves; //First marked move
																alpha = i;
															}
															//if its worth move on
					           								if(alpha >= beta)
					           								{
																if(depth == 0 && eatseries != -1)
																	moves = moves + (row+rowstep*2).ToString() + (col+colstep*2).ToString() + chainmoves;
					           									return beta;
															}
											
													}
										}

				        		    }
							}
						}
					// At least one capture was found, so plain moves are not searched.
					if(HaveMoves)
					{
						if(depth == 0 && eatseries != -1)
							moves = markmoves + moves;
						return alpha;
					}
					for(int row=firstrow;row<lastrow;row++)
						for(int col=firstcol;col<lastcol;col++)
						{
							if(field[row,col] == player)
							{
								for(int  rowstep=-1 ; rowstep < 2 ; rowstep++)
									for(int  colstep=-1 ; colstep < 2 ; colstep++)
									{
           								if(rowstep != 0 || colstep != 0)
										{
											if(DoPause)
												return -33;

											if(MoveAllowed(row,col,rowstep,colstep))
												if(field[row+rowstep,col+colstep] == "")
												{
					           						field[row+rowstep,col+colstep] = player;
					           						field[row,col] = "";
					           						int i = MinMax(field, player, alpha, beta, depth+1 , -1, -1, ref moves);
													field[row+rowstep,col+colstep] = "";
													field[row,col] = player;

													if(i == -33)
														return i;
													if(i > alpha)
													{
														alpha = i;
													}
					           						if(alpha >= beta)
					           						{
					           							return beta;
													}
												}
										}
				                    }
							}
						}
					return alpha;
				}
				else
				{
					// Mirror of the maximising branch: captures and then plain moves lower beta,
					// and a cutoff returns alpha.
					for(int row=firstrow;row<lastrow;row++)
						for(int col=firstcol;col<lastcol;col++)
						{
							if(field[row,col] == player)
							{
								for(int  rowstep=-1 ; rowstep < 2 ; rowstep++)
									for(int  colstep=-1 ; colstep < 2 ; colstep++)
									{
           								if(rowstep != 0 || colstep != 0)
										{
											if(DoPause)
												return -33;

											if(JumpAllowed(row,col,rowstep,colstep))
												if(field[row+rowstep,col+colstep] == other)
													if(field[row+rowstep*2,col+colstep*2] == "")
													{
														if(!HaveMoves)
															HaveMoves = true;

					           							field[row+rowstep*2,col+colstep*2] = player;
					           							field[row,col] = "";
														field[row+rowstep,col+colstep] = "";
					           							int i = MinMax(field, player, alpha, beta, depth , row+rowstep*2, col+colstep*2, ref moves);
														field[row+rowstep*2,col+colstep*2] = "";
														field[row,col] = player;
														field[row+rowstep,col+colstep] = other;

														if(i == -33)
															return i;
														if(i < beta)
														{
															beta = i;
														}
					           							if(alpha >= beta)
					           							{
					           								return alpha;
					           							}
													}
										}
				                  	}
							}
						}
					if(HaveMoves)
						return beta;
					for(int row=firstrow;row<lastrow;row++)
						for(int col=firstcol;col<lastcol;col++)
						{
							if(field[row,col] == player)
							{
								for(int  rowstep=-1 ; rowstep < 2 ; rowstep++)
									for(int  colstep=-1 ; colstep < 2 ; colstep++)
									{
           								if(rowstep != 0 || colstep != 0)
										{
											if(DoPause)
												return -33;

											if(MoveAllowed(row,col,rowstep,colstep))
												if(field[row+rowstep,col+colstep] == "")
												{
					           						field[row+rowstep,col+colstep] = player;
					           						field[row,col] = "";
					           						int i = MinMax(field, player, alpha, beta, depth+1 , -1, -1, ref moves);
													field[row+rowstep,col+colstep] = "";
													field[row,col] = player;

													if(i == -33)
														return i;
													if(i < beta)
													{
														beta = i;
													}
					           						if(alpha >= beta)
					           						{
					           							return alpha;
													}
												}
										}
				                    }
							}
						}
					return beta;
				}
			}
			catch(Exception e)
			{
				MessageBox.Show("MinMax : " + e.Message, MessageBoxCaption);
				Application.Exit();
				// Returned only after the program has been told to exit, so the value is not used
				// for play.
				return -1;
			}
		}
		#endregion

		#region OtherFunctions

		/// <summary>
		/// Decides the game from the piece counts and whether each side can move. A side with no
		/// pieces loses, and a side that can move wins if the other cannot. If neither can move,
		/// the side with more pieces wins, and equal counts give "Draw". Otherwise it returns "".
		/// For example, T with 3 stuck pieces against A with 2 stuck pieces gives "T".
		/// </summary>
		private string Winner(string[,] field)
		{
			int T = 0;
			int A = 0;
			
			bool TwithMoves = false;
			bool AwithMoves = false;
			
			for(int row=0;row<Rows;row++)
				for(int col=0;col<Rows;col++)
				{
					if(field[row,col] != "")
					{
           				if(field[row,col] == "T")
						{
							T++;
							// HasMoves is only asked until one piece of each side is found with a
							// move.
							if(!TwithMoves)
								TwithMoves = HasMoves(field, row, col);
						}
           				if(field[row,col] == "A")
						{
							A++;
							if(!AwithMoves)
								AwithMoves = HasMoves(field, row, col);
						}
					}
				}
			if(T == 0 && A != 0) return "A";
			if(T != 0 && A == 0) return "T";
			if(TwithMoves && !AwithMoves) return "T";
			if(!TwithMoves && AwithMoves) return "A";
			if(!TwithMoves && !AwithMoves)
			{
				if(T > A) return "T";
				if(T < A) return "A";
				return "Draw";
			}
			return "";
		}

		/// <summary>
		/// Scores a leaf as the piece difference from WhoMove's side, adjusted against the
		/// difference at the root once WhoMove has lost pieces. Behind at the root with no gain, it
		/// takes one off. Ahead and still as far ahead, it adds one. Level at the root and not
		/// worse, it adds one 60% of the time. For example, PPlayers 10, PRivals 8, leaf 9 against
		/// 6 gives 3 + 1 = 4.
		/// </summary>
		private int PositionScore(string[,] field)
		{
			int F = 0;
			int S = 0;

			for(int row=0;row<Rows;row++)
				for(int col=0;col<Rows;col++)
				{
					if(field[row,col] != "")
						if(field[row,col] == WhoMove)
							F++;
						else
							S++;
				}

			if(PScore < 0 && F < PPlayers && F-S <= PScore && PPlayers > 0)
				return F-S-1;
			if(PScore > 0 && F < PPlayers && F-S >= PScore && PPlayers > 0)
				return F-S+1;
			if(PScore >= 0 && F < PPlayers && F-S >= PScore && PPlayers > 0)
				if(randomnumber.NextDouble() > 0.4)
					return F-S+1;

			return F-S;
		}
		//One more killing can be made
		private int OneMore(string[,] field, int row, int col)
		{
			string other = "A";
			string player = field[row,col];
			if(player == "A")
				other = "T";
			//Check for other killing
	       	for(int  rowstep=-1 ; rowstep < 2 ; rowstep++)
				for(int  colstep=-1 ; colstep < 2 ; colstep++)
				{
					if(JumpAllowed(row,col,rowstep,colstep))
						if(field[row+rowstep,col+colstep] == other)
			               	if(field[row+rowstep*2,col+colstep*2] == "")
								return 1;

			    }
			return -1;
		}
		//See if any piece has moves and has no move in free place to continue game
		private bool HasMoves(string[,] field, int row, int col)
		{
			string player = field[row,col];
			string other = "A";
			if(player == "A")
				other = "T";
           	for(int  rowstep=-1 ; rowstep < 2 ; rowstep++)
				for(int  colstep=-1 ; colstep < 2 ; colstep++)
				{
					if(JumpAllowed(row,col,rowstep,colstep))
						if(field[row+rowstep,col+colstep] == other)
               				if(field[row+rowstep*2,col+colstep*2] == "")
								return true;

		        }
           	for(int  rowstep=-1 ; rowstep < 2 ; rowstep++)
				for(int  colstep=-1 ; colstep < 2 ; colstep++)
								 {
					if(MoveAllowed(row,col,rowstep,colstep))
						if(field[row+rowstep,col+colstep] == "")
							return true;

		        }
			return false;
		}

		/// <summary>
		/// Applies a plain step to the field, scores it with MinMax, undoes it and keeps the move
		/// in Moves when its score is at least maxscore. A higher score empties the list first, so
		/// the list ends up holding all moves tied for the best score.
		/// </summary>
		private int CheckStep(string[,] field, int row, int col, int rowstep, int colstep, string player, string rival, ref string moves, ref ArrayList Moves, ref int maxscore, ref int alpha, int beta)
		{
           	field[row+rowstep,col+colstep] = player;
           	field[row,col] = "";
		
			int score = MinMax(field, player, alpha, beta, 0 , -1, -1, ref moves);
			if(score == -33)
			{
				return -33;
			}
			field[row+rowstep,col+colstep] = "";
			field[row,col] = player;
			if(score >= maxscore)
			{
                if(score > maxscore)
                {
                    maxscore = score;
					Moves.Clear();
                }
				Moves.Add(row.ToString()+col.ToString()+(row+rowstep).ToString()+(col+colstep).ToString()+moves);
			}

			return score;
		}

		/// <summary>
		/// Tells whether a step from (row, col) stays on the board and follows a board line. Cells
		/// with an even row + col have diagonals and allow all eight directions; odd cells only
		/// allow straight steps. For example, (2,2) may go diagonally, while (1,2), with sum 3, may
		/// not.
		/// </summary>
		private bool MoveAllowed(int row, int col, int rowstep, int colstep)
		{
			if(row+rowstep < 0 || row+rowstep > Rows-1)
     			return false;
			if(col+colstep < 0 || col+colstep > Rows-1)
     			return false;
			if ((row+col)/2*2 == (row+col))
				return true;
			if(rowstep == 0 || colstep == 0)
				if ((row+col)/2*2 != (row+col))
					return true;
			return false;
		}

		/// <summary>
		/// Same rule as MoveAllowed for a jump, with the bounds checked two cells out. A two-cell
		/// jump keeps the parity of row + col, so the landing cell lies on the same line.
		/// </summary>
		private bool JumpAllowed(int row, int col, int rowstep, int colstep)
		{
			if(row+rowstep*2 < 0 || row+rowstep*2 > Rows-1)
				return false;
			if(col+colstep*2 < 0 || col+colstep*2 > Rows-1)
				return false;
			if ((row+col)/2*2 == (row+col))
				return true;
			if(rowstep == 0 || colstep == 0)
				if ((row+col)/2*2 != (row+col))
					return true;
			return false;
		}

		/// <summary>
		/// Capture version of CheckStep. It applies the jump, lets MinMax follow the chain from the
		/// landing cell, undoes the jump and collects the moves tied for the best score, each with
		/// its chain.
		/// </summary>
		private int CheckStepOver(string[,] field, int row, int col, int rowstep, int colstep, string player, string rival, ref string moves, ref ArrayList Moves, ref int maxscore, ref int alpha, int beta)
		{
			moves = "";

           	field[row+rowstep*2,col+colstep*2] = player;
          	field[row,col] = "";
			field[row+rowstep,col+colstep] = "";
			int score = MinMax(field, player, alpha, beta, 0 , row+rowstep*2, col+colstep*2, ref moves);
			if(score == -33)
				return -33;
			field[row+rowstep*2,col+colstep*2] = "";
			field[row,col] = player;
			field[row+rowstep,col+colstep] = rival;
			if(score >= maxscore)
			{
               	if(score > maxscore)
                {
                   	maxscore = score;
					Moves.Clear();
                }
				Moves.Add(row.ToString()+col.ToString()+(row+rowstep*2).ToString()+(col+colstep*2).ToString()+moves);
			}
			return score;
		}

		#endregion

		#region Pictures on screen
		/// <summary>
		/// Copies one setup box from a full-size picture onto the same place of the page, so
		/// whiteone and goldone act as lit and unlit versions of the whole page.
		/// </summary>
		private void DrawIt(Graphics graphics, Image image, int rectangleid)
		{
			graphics.DrawImage(image, setupboxes[rectangleid], setupboxes[rectangleid], GraphicsUnit.Pixel);
		}

		/// <summary>
		/// Draws the turn indicator frame waitid straight onto the screen, taken from the top row
		/// of the strip for T and the second row for A.
		/// </summary>
		private void RollStep()
		{
			Graphics s = this.CreateGraphics();
			if(WhoMove == "T")
				s.DrawImage(waitpics, rollball.Left, rollball.Top, new Rectangle(waitid*rollball.Width, 0, rollball.Width, rollball.Height), GraphicsUnit.Pixel);
			else
				s.DrawImage(waitpics, rollball.Left, rollball.Top, new Rectangle(waitid*rollball.Width, rollball.Height, rollball.Width, rollball.Height), GraphicsUnit.Pixel);
			s.Dispose();
		}

		private void RollStepOff()
		{
			Graphics s = this.CreateGraphics();
			if(WhoMove == "T")
				s.DrawImage(waitpics, rollball.Left, rollball.Top, new Rectangle(waitid*rollball.Width, 0, rollball.Width, rollball.Height), GraphicsUnit.Pixel);
			else
				s.DrawImage(waitpics, rollball.Left, rollball.Top, new Rectangle(waitid*rollball.Width, rollball.Height, rollball.Width, rollball.Height), GraphicsUnit.Pixel);
			s.Dispose();
		}

		/// <summary>
		/// Steps the indicator through frames 0 to 8; after frame 8 the increment gives 9, which
		/// wraps to 0.
		/// </summary>
		private void RollIt()
		{
			if(++waitid > 8)
				waitid = 0;
			RollStep();
		}
		private void ShowHourglass(Object sender, EventArgs e)
		{
			RollIt();
		}
		#endregion

		#region Keys

		/// <summary>
		/// Keypad handling on the menu strip. Enter runs the box under the arrow like a mouse
		/// release would. Up and Down go back to the board cursor on a human turn. Left and Right
		/// cycle through the four boxes with wrap-around. Any other code, such as the 0 passed from
		/// OnKeyDown, only draws the arrow.
		/// </summary>
		private void MenuKey(int code)
		{
			switch(code)
			{
				case keyEnter:
					RefreshIt(new Rectangle(arrowX, arrowY, arrowWidth, arrowHeight));
					// New game needs no pause: InitGame resets the timers and the search handshake
					// itself.
					if(menukeyid == 2)
					{
						BrightIt(2);
						InitGame();
						return;
					}
					else if(menukeyid == 1)//rules
					{
						ThreadRunning = false;
						DoPause = true;
						timeractive = false;
						if(MoveTimer.Enabled)
						{
							MoveTimer.Enabled = false;
							wait.Enabled = false;
							timeractive = true;
						}
						BrightIt(1);
						activepage = "rules";
						this.Refresh();
						return;
					}
					else if(menukeyid == 3)
					{
						BrightIt(3);
						Close();
						if(singlegame)
							Application.Exit();
						return;
					}
					else if(menukeyid == 0)//setup
					{
						ThreadRunning = false;
						DoPause = true;
						timeractive = false;
						if(MoveTimer.Enabled)
						{
							MoveTimer.Enabled = false;
							wait.Enabled = false;
							timeractive = true;
						}
						BrightIt(0);
						activepage = "setup";
						SetupTutankhamun = Tutankhamun;
						SetupAmenhotep = Amenhotep;
						SetupTutankhamunLevel = TutankhamunLevel;
						SetupAmenhotepLevel = AmenhotepLevel;
						SetupRows = Rows;
						KeysActive = "S";

						// The arrow starts on the player choice that is not selected, the box
						// where Enter changes something.
						if(SetupTutankhamun == "C")
							setupkeyid = 1;
						else if(SetupTutankhamun == "H")
							setupkeyid = 0;
						//load setup pictures
						try
						{
							setupOff = new Bitmap(asm.GetManifestResourceStream(asm.GetName().Name + "." + "alq_setup.jpg"));
							setupEmpty = new Bitmap(asm.GetManifestResourceStream(asm.GetName().Name + "." + "alq_setup.jpg"));
							whiteone = new Bitmap(asm.GetManifestResourceStream(asm.GetName().Name + "." + "alq_setup_white.jpg"));
							goldone = new Bitmap(asm.GetManifestResourceStream(asm.GetName().Name + "." + "alq_setup_gold.jpg"));
						}
						catch(Exception e)
						{
							MessageBox.Show("Load setup pictures : " + e.Message, MessageBoxCaption);
							Application.Exit();
						}

						this.Refresh();
						return;
					}
				   	break;
				case keyUp:
					if(Tutankhamun == "H" && WhoMove == "T" || Amenhotep == "H" && WhoMove == "A")
					{
						RefreshIt(new Rectangle(arrowX, arrowY, arrowWidth, arrowHeight));
						KeysActive = "F";
						PutKeyMarker();
					}
				   	break;
				case keyDown:
					if(Tutankhamun == "H" && WhoMove == "T" || Amenhotep == "H" && WhoMove == "A")
					{
						RefreshIt(new Rectangle(arrowX, arrowY, arrowWidth, arrowHeight));
						KeysActive = "F";
						PutKeyMarker();
					}
				   	break;
				case keyLeft:
					if(menukeyid == 0)
						menukeyid = 3;
					else if(menukeyid == 1)
						menukeyid = 0;
					else if(menukeyid == 2)
						menukeyid = 1;
					else if(menukeyid == 3)
						menukeyid = 2;
					break;
				case keyRight:
					if(menukeyid == 0)
						menukeyid = 1;
					else if(menukeyid == 1)
						menukeyid = 2;
					else if(menukeyid == 2)
						menukeyid = 3;
					else if(menukeyid == 3)
						menukeyid = 0;
					break;
			}
			//draw pointer
			int x = boxes[menukeyid].Left+boxes[menukeyid].Width/2-arrowWidth/2;
			int y = boxes[menukeyid].Top+boxes[menukeyid].Height/2;
			// The arrow is only redrawn when its place changes; callers set arrowX to -1 to force
			// a draw.
			if(arrowX != x || arrowY != y)
			{
				RefreshIt(new Rectangle(arrowX, arrowY, arrowWidth, arrowHeight));
				PutArrow(x, y);
			}
		}

		/// <summary>
		/// Keypad handling on the setup page. The first key only shows the arrow. Enter presses the
		/// box under the arrow and moves on to the next box in the same group. The arrows move
		/// between groups, skipping the box that is already selected, since pressing it would do
		/// nothing. Left and Right jump between the T and A columns.
		/// </summary>
		private void SetupKey(int code)
		{
			if(KeysActive == "")
			{
				if(SetupTutankhamun == "C")
					setupkeyid = 1;
				else if(SetupTutankhamun == "H")
					setupkeyid = 0;

				arrowX = 0;
				arrowY = 0;
				KeysActive = "S";
			}
			else
			{
				switch(code)
				{
					case keyEnter:
						RefreshSetup(new Rectangle(arrowX, arrowY, arrowWidth, arrowHeight));
						SetupClick(setupkeyid);
						// Boxes 10 and 11 leave the setup page, so the keypad cursor goes back to
						// the board.
						if(activepage != "setup")
						{
							KeysActive = "F";
							return; //Active page changed
						}
						switch(setupkeyid)
						{
							case 12: 
								setupkeyid = 13;
								break;
							case 13: 
								setupkeyid = 14;
								break;
							case 14: 
								setupkeyid = 12;
								break;
							case 0: 
								setupkeyid = 1;
								break;
							case 1: 
								setupkeyid = 0;
								break;
							case 2: 
								setupkeyid = 3;
								break;
							case 3: 
								setupkeyid = 4;
								break;
							case 4: 
								setupkeyid = 2;
								break;
							case 5: 
								setupkeyid = 6;
								break;
							case 6: 
								setupkeyid = 5;
								break;
							case 7: 
								setupkeyid = 8;
								break;
							case 8: 
								setupkeyid = 9;
								break;
							case 9: 
								setupkeyid = 7;
								break;
						}
				   		break;
					case keyUp:
						switch(setupkeyid)
						{
							// Up from the bottom buttons goes to the board size boxes, skipping 5
							// when 5 rows is selected.
							case 10: 
							case 11: 
								setupkeyid = 12;
								if(SetupRows == 5)
									setupkeyid = 13;
								break;
							case 12: 
							case 13: 
							case 14: 
								if(SetupTutankhamun == "C")
								{
									if(SetupTutankhamunLevel == 2)
										setupkeyid = 3;
									else
										setupkeyid = 4;
								}
								else
									setupkeyid = 0;
								break;
							case 4: 
								if(SetupTutankhamunLevel == 1)
									setupkeyid = 2;
								else
									setupkeyid = 3;
								break;
							case 3: 
								if(SetupTutankhamunLevel == 0)
								{
									if(SetupTutankhamun == "C")
										setupkeyid = 1;
									else
										setupkeyid = 0;
								}
								else
									setupkeyid = 2;
								break;
							case 2: 
								if(SetupTutankhamun == "C")
									setupkeyid = 1;
								else if(SetupTutankhamun == "H")
									setupkeyid = 0;
								break;
							case 0: 
							case 1: 
							case 5: 
							case 6: 
								setupkeyid = 10;
								break;
							case 9: 
								if(SetupAmenhotepLevel == 1)
									setupkeyid = 7;
								else
									setupkeyid = 8;
								break;
							case 8: 
								if(SetupAmenhotepLevel == 0)
								{
									if(SetupAmenhotep == "C")
										setupkeyid = 6;
									else
										setupkeyid = 5;
								}
								else
									setupkeyid = 7;
								break;
							case 7: 
								if(SetupAmenhotep == "C")
									setupkeyid = 6;
								else
									setupkeyid = 5;
								break;
						}
				   		break;
					case keyDown:
						switch(setupkeyid)
						{
							case 12: 
							case 13: 
							case 14: 
								setupkeyid = 10;
								break;
							case 10: 
							case 11: 
								if(SetupTutankhamun == "C")
									setupkeyid = 1;
								else
									setupkeyid = 0;
								break;
							case 0: 
							case 5: 
								setupkeyid = 12;
								if(SetupRows == 5)
									setupkeyid = 13;
								break;
							case 1: 
								if(SetupTutankhamunLevel == 0)
									setupkeyid = 3;
								else
									setupkeyid = 2;
								break;
							case 2: 
								if(SetupTutankhamunLevel == 1)
									setupkeyid = 4;
								else
									setupkeyid = 3;
								break;
							case 3: 
								if(SetupTutankhamunLevel == 0)
									setupkeyid = 4;
								else
								{
									setupkeyid = 12;
									if(SetupRows == 5)
										setupkeyid = 13;
								}
								break;
							case 4: 
								setupkeyid = 12;
								if(SetupRows == 5)
									setupkeyid = 13;
								break;
							case 6: 
								if(SetupAmenhotepLevel == 0)
									setupkeyid = 8;
								else
									setupkeyid = 7;
								break;
							case 7: 
								if(SetupAmenhotepLevel == 1)
									setupkeyid = 9;
								else
									setupkeyid = 8;
								break;
							case 8: 
								if(SetupAmenhotepLevel == 0)
									setupkeyid = 9;
								else
								{
									setupkeyid = 12;
									if(SetupRows == 5)
										setupkeyid = 13;
								}
								break;
							case 9: 
								setupkeyid = 12;
								if(SetupRows == 5)
									setupkeyid = 13;
								break;
						}
				   		break;
					case keyLeft:
						switch(setupkeyid)
						{
							case 11:
								setupkeyid = 10;
								break;
							case 10:
								setupkeyid = 11;
								break;
							case 12: 
								setupkeyid = 14;
								if(SetupRows == 9)
									setupkeyid = 13;
								break;
							case 13:
								setupkeyid = 12;
								if(SetupRows == 5)
									setupkeyid = 14;
								break;
							case 14:
								setupkeyid = 13;
								if(SetupRows == 7)
									setupkeyid = 12;
								break;
							case 1: 
							case 0: 
								if(SetupAmenhotep == "C")
									setupkeyid = 6;
								else
									setupkeyid = 5;
								break;
							case 2: 
							case 3: 
							case 4: 
								if(SetupAmenhotep == "C")
								{
									if(SetupAmenhotepLevel == 0)
										setupkeyid = 8;
									else
										setupkeyid = 7;
								}
								else
									setupkeyid = 5;
								break;
							case 5: 
							case 6: 
								if(SetupTutankhamun == "C")
									setupkeyid = 1;
								else
									setupkeyid = 0;
								break;
							case 7: 
							case 8: 
							case 9: 
								if(SetupTutankhamun == "C")
								{
									if(SetupTutankhamunLevel == 0)
										setupkeyid = 3;
									else
										setupkeyid = 2;
								}
								else
									setupkeyid = 0;
								break;
						}
				   		break;
					case keyRight:
						switch(setupkeyid)
						{
							case 11:
								setupkeyid = 10;
								break;
							case 10:
								setupkeyid = 11;
								break;
							case 12: 
								setupkeyid = 13;
								if(SetupRows == 7)
									setupkeyid = 14;
								break;
							case 13:
								setupkeyid = 14;
								if(SetupRows == 9)
									setupkeyid = 12;
								break;
							case 14:
								setupkeyid = 12;
								if(SetupRows == 5)
									setupkeyid = 13;
								break;
							case 1: 
							case 0: 
								if(SetupAmenhotep == "C")
									setupkeyid = 6;
								else
									setupkeyid = 5;
								break;
							case 2: 
							case 3: 
							case 4: 
								if(SetupAmenhotep == "C")
								{
									if(SetupAmenhotepLevel == 0)
										setupkeyid = 8;
									else
										setupkeyid = 7;
								}
								else
									setupkeyid = 5;
								break;
							case 5: 
							case 6: 
								if(SetupTutankhamun == "C")
									setupkeyid = 1;
								else
									setupkeyid = 0;
								break;
							case 7: 
							case 8: 
							case 9: 
								if(SetupTutankhamun == "C")
								{
									if(SetupTutankhamunLevel == 0)
										setupkeyid = 3;
									else
										setupkeyid = 2;
								}
								else
									setupkeyid = 0;
								break;
						}
					break;
				}
			}

			int x = setupboxes[setupkeyid].Left+setupboxes[setupkeyid].Width/2-arrowWidth/2;
			int y = setupboxes[setupkeyid].Top+setupboxes[setupkeyid].Height/2;
			// arrowX was set to 0 on the first key, so the arrow is drawn even if the old one
			// cannot be wiped from an earlier place.
			if(arrowX != x || arrowY != y)
			{
				RefreshSetup(new Rectangle(arrowX, arrowY, arrowWidth, arrowHeight));
				PutArrow(x, y);
			}
		}

		/// <summary>
		/// Keypad input by page: setup keys go to SetupKey, any key leaves the rules page, and menu
		/// mode goes to MenuKey. On a finished game or the computer's turn, the arrow jumps to the
		/// new game box. Otherwise the first key shows the board cursor. Enter marks a movable
		/// piece or plays a move to a reachable empty cell, and the arrows move the cursor.
		/// </summary>
		protected override void OnKeyDown(KeyEventArgs e)
		{
			base.OnKeyDown(e);

			if(activepage == "")
				return;

			// Only the four arrows and Enter are handled; other keys do nothing.
			if(e.KeyCode != (Keys)keyUp && e.KeyCode != (Keys)keyLeft && e.KeyCode != (Keys)keyRight && e.KeyCode != (Keys)keyDown && e.KeyCode != (Keys)keyEnter)
				return;
			
			if(activepage == "setup")
			{
				SetupKey((int)e.KeyCode);

				return;
			}


			if(activepage == "rules")
			{
				activepage = "battle";
				DoPause = false;
				if(timeractive)
				{
					MoveTimer.Enabled = true;
					if(BattleStatus == "go")
						wait.Enabled = true;
				}
				this.Refresh();
				return;
			}

			//Keys on field
			if(KeysActive != "" && KeysActive == "M")
			{
				MenuKey((int)e.KeyCode);
				return;
			}
			if(BattleStatus != "go" || (Tutankhamun == "H" && WhoMove == "T" || Amenhotep == "H" && WhoMove == "A") == false)
			{
				menukeyid = 2;
				arrowX = -1;
				arrowY = -1;
				KeysActive = "M";
				MenuKey(0);
				return;
			}
			if(KeysActive == "")
			{
				KeysActive = "F";
				PutKeyMarker();
			}
			else //Break and return to field
			{
				if(BattleField[KeyMarkerRow,KeyMarkerCol] == WhoMove && e.KeyCode == (Keys)keyEnter && PieceMayMove(KeyMarkerRow,KeyMarkerCol)) //if table check
				{
					if (Marked.Length > 1) //Erase last marked
					{
						int i = Convert.ToInt32(Marked.Substring(0,1));
						int j = Convert.ToInt32(Marked.Substring(1,1));

						ScreenOff.DrawImage(boardEmpty, leftborder+j*gridWidth, menuHeight+topborder+i*gridHeight, new Rectangle(leftborder+j*gridWidth, menuHeight+topborder+i*gridHeight, pieceWidth, pieceHeight), GraphicsUnit.Pixel);
						PutPieceOff(BattleField[i,j], j*gridWidth+leftborder, i*gridHeight+menuHeight+topborder);
						RefreshIt(new Rectangle(leftborder+j*gridWidth, menuHeight+topborder+i*gridHeight, pieceWidth, pieceHeight));
					}
					PutMarker(KeyMarkerRow, KeyMarkerCol);
					PutKeyMarker();
				}
				else if(BattleField[KeyMarkerRow,KeyMarkerCol] == "" && e.KeyCode == (Keys)keyEnter && MarkerId() == 5)
				{
					int row = Convert.ToInt32(Marked.Substring(0,1));
					int col = Convert.ToInt32(Marked.Substring(1,1));

					Marked = "";
					Moving = "";
					RefreshIt(new Rectangle(leftborder+KeyMarkerCol*gridWidth, menuHeight+topborder+KeyMarkerRow*gridHeight, pieceWidth, pieceHeight));

					DoMoves(row.ToString() + col.ToString() + KeyMarkerRow.ToString() + KeyMarkerCol.ToString());
					this.Refresh();
				}
				else if(e.KeyCode == (Keys)keyEnter)
				{
					KeysActive = "F";
					PutKeyMarker();
				}
				else
				{
					if(e.KeyCode == (Keys)keyUp)
					{
						RefreshIt(new Rectangle(leftborder+KeyMarkerCol*gridWidth, menuHeight+topborder+KeyMarkerRow*gridHeight, pieceWidth, pieceHeight));
						if(KeyMarkerRow > 0)
						{
							KeyMarkerRow--;
							PutKeyMarker();
						}
						else
						{
							// Up from the top row moves into the menu strip, choosing the box
							// roughly above the cursor column. For example, with 7 rows, column 4
							// is not below 3 or 4 but is below 6, so box 2 is chosen.
							KeysActive = "M";
		   					if(Rows == 5)
								if(KeyMarkerCol < 2)
								menukeyid = 0;
								else if(KeyMarkerCol < 3)
								menukeyid = 1;
								else if(KeyMarkerCol < 4)
								menukeyid = 2;
								else
								menukeyid = 3;
							else if(Rows == 7)
								if(KeyMarkerCol < 3)
								menukeyid = 0;
								else if(KeyMarkerCol < 4)
								menukeyid = 1;
								else if(KeyMarkerCol < 6)
								menukeyid = 2;
								else
								menukeyid = 3;
							else if(Rows == 9)
								if(KeyMarkerCol < 3)
								menukeyid = 0;
								else if(KeyMarkerCol < 5)
								menukeyid = 1;
								else if(KeyMarkerCol < 7)
								menukeyid = 2;
								else
								menukeyid = 3;
							arrowX = -1;
							arrowY = -1;
							MenuKey(0);
						}
					}
					if(e.KeyCode == (Keys)keyLeft)
					{
						RefreshIt(new Rectangle(leftborder+KeyMarkerCol*gridWidth, menuHeight+topborder+KeyMarkerRow*gridHeight, pieceWidth, pieceHeight));
						if(KeyMarkerCol > 0)
						{
							KeyMarkerCol--;
							PutKeyMarker();
						}
						else
						{
							// Left and Right wrap around within the row; Down wraps from the last
							// row to the first.
							KeyMarkerCol = Rows-1;
							PutKeyMarker();
						}
					}
					if(e.KeyCode == (Keys)keyRight)
					{
						RefreshIt(new Rectangle(leftborder+KeyMarkerCol*gridWidth, menuHeight+topborder+KeyMarkerRow*gridHeight, pieceWidth, pieceHeight));
						if(KeyMarkerCol < Rows-1)
						{
							KeyMarkerCol++;
							PutKeyMarker();
						}
						else
						{
							KeyMarkerCol = 0;
							PutKeyMarker();
						}
					}
					if(e.KeyCode == (Keys)keyDown)
					{
						RefreshIt(new Rectangle(leftborder+KeyMarkerCol*gridWidth, menuHeight+topborder+KeyMarkerRow*gridHeight, pieceWidth, pieceHeight));
						if(KeyMarkerRow < Rows-1)
						{
							KeyMarkerRow++;
							PutKeyMarker();
						}
						else
						{
							KeyMarkerRow = 0;
							PutKeyMarker();
						}
					}

				}
			}
		}

		/// <summary>
		/// Draws the keypad cursor frame straight onto the screen, so moving the cursor only needs
		/// a RefreshIt of the old cell.
		/// </summary>
		private void PutKeyMarker()
		{
			keypictureid = MarkerId();
			Graphics g = this.CreateGraphics();
			g.DrawImage(players, new Rectangle(leftborder+KeyMarkerCol*gridWidth, menuHeight+topborder+KeyMarkerRow*gridHeight, pieceWidth, pieceHeight), keypictureid*pieceWidth, 0, pieceWidth, pieceHeight, GraphicsUnit.Pixel, imageAttributes);
			g.Dispose();		
		}

		/// <summary>
		/// Chooses the cursor frame: 5 when the marked piece could legally go to the cursor cell,
		/// and 4 otherwise, including on the marked cell itself, on any occupied cell or farther
		/// than two cells away. For example, with (2,2) marked, a cursor on an empty (2,3) gives 5
		/// when a plain step is allowed.
		/// </summary>
		private int MarkerId()
		{

			if(Marked.Length > 1)
			{
				int markrow = Convert.ToInt32(Marked.Substring(0,1));
				int markcol = Convert.ToInt32(Marked.Substring(1,1));
				int col = KeyMarkerCol;
				int row = KeyMarkerRow;
				if(markrow == row && markcol == col) //same place
					return 4; 
				if (System.Math.Abs(col-markcol) > 2 || System.Math.Abs(row-markrow) > 2) //not reachable piece
					return 4;
				if(BattleField[row,col] != "") //if not the same
				{
					if(markcol != col || markrow != row)
		           		return 4;
				}
				
				if(PieceMayMoveTo(markrow, markcol, row, col)) //If possible go there
					return 5;
			}
			return 4;
		}

		/// <summary>
		/// PieceTimer fires once: the preview is drawn and the timer is stopped at once.
		/// </summary>
		private void ShowPiece(Object sender, EventArgs e)
		{
			ShowPiece();
			PieceTimer.Enabled = false;
		}
		#endregion
	}
}
