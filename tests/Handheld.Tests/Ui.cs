using System;
using System.Collections.Concurrent;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Runtime.ExceptionServices;
using System.Threading;
using System.Windows.Forms;
using AncientBoardGames;

// All forms live on one thread, which runs each test in turn; message boxes are answered by a timer.
static class Ui
{
	static readonly BlockingCollection<Action> work = new BlockingCollection<Action>();
	static Thread worker;
	public static readonly List<string> Boxes = new List<string>();

	public static void Run(Action job)
	{
		lock(work)
			if(worker == null)
			{
				worker = new Thread(() => { foreach(Action a in work.GetConsumingEnumerable()) a(); });
				worker.IsBackground = true;
				worker.SetApartmentState(ApartmentState.STA);
				worker.Start();
			}
		Exception failure = null;
		var done = new ManualResetEventSlim();
		work.Add(() => { try { job(); } catch(Exception e) { failure = e; } done.Set(); });
		done.Wait();
		if(failure != null)
			ExceptionDispatchInfo.Capture(failure is TargetInvocationException && failure.InnerException != null ? failure.InnerException : failure).Throw();
	}

	/// <summary>Closes every message box that opens, noting its text.</summary>
	static System.Windows.Forms.Timer timer;

	public static void AnswerBoxes()
	{
		if(timer != null)
			return;
		timer = new System.Windows.Forms.Timer { Interval = 100 };
		timer.Tick += (s, e) =>
		{
			foreach(Form f in Application.OpenForms.Cast<Form>().ToList())
				if(f.GetType().Name == "MessageBoxForm")
				{
					FieldInfo text = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic | BindingFlags.Instance);
					Boxes.Add(text == null ? f.Text : (string)text.GetValue(f));
					f.DialogResult = DialogResult.OK;
				}
		};
		timer.Start();
	}

	/// <summary>A game started the way a user starts it, past the registration screen by Cancel.</summary>
	public static Alquerque Start(string ini = null)
	{
		Directory.SetCurrentDirectory("/");
		string folder = Path.GetDirectoryName(typeof(Alquerque).Assembly.Location) + "/";
		File.Delete(folder + "alquerque1.ini");
		if(ini != null)
			File.WriteAllText(folder + "alquerque1.ini", ini);
		Boxes.Clear();
		AnswerBoxes();
		var game = new Alquerque(true, true, "Alquerque");
		game.Show();
		Application.DoEvents();
		return game;
	}

	public static Alquerque StartPlaying(string ini = "H\nH\n1\n1\n5\n")
	{
		Alquerque game = Start(ini);
		Get<Button>(game, "btnCancel").PerformClick();
		Thread.Sleep(200); // the start message is on screen, then dismissed
		Set(game, "MessageId", -1);
		return game;
	}

	/// <summary>Takes down any message, as a tap does, stops the game's timers and closes it.</summary>
	public static void End(Alquerque game)
	{
		Set(game, "MessageId", -1);
		foreach(FieldInfo f in typeof(Alquerque).GetFields(BindingFlags.NonPublic | BindingFlags.Instance))
			if(f.FieldType == typeof(System.Windows.Forms.Timer))
				((System.Windows.Forms.Timer)f.GetValue(game)).Enabled = false;
		game.Close();
	}

	public static T Get<T>(object o, string name) =>
		(T)typeof(Alquerque).GetField(name, BindingFlags.NonPublic | BindingFlags.Instance).GetValue(o);

	public static void Set(object o, string name, object value) =>
		typeof(Alquerque).GetField(name, BindingFlags.NonPublic | BindingFlags.Instance).SetValue(o, value);

	public static object Call(object o, string name, params object[] args) =>
		typeof(Alquerque).GetMethods(BindingFlags.NonPublic | BindingFlags.Instance)
			.First(m => m.Name == name && m.GetParameters().Length == args.Length).Invoke(o, args);

	/// <summary>Lays out a board from rows of '.', 'T' and 'A'.</summary>
	public static void Board(Alquerque game, params string[] rows)
	{
		var field = Get<string[,]>(game, "BattleField");
		for(int r = 0; r < rows.Length; r++)
			for(int c = 0; c < rows.Length; c++)
				field[r, c] = rows[r][c] == '.' ? "" : rows[r][c].ToString();
		game.Refresh();
	}

	/// <summary>Taps cell (row,col) with the stylus: down and up.</summary>
	public static void Tap(Alquerque game, int row, int col)
	{
		Press(game, row, col, "OnMouseDown");
		Press(game, row, col, "OnMouseUp");
	}

	public static void Press(Alquerque game, int row, int col, string what)
	{
		int grid = Get<int>(game, "gridWidth"), border = Get<int>(game, "leftborder");
		Call(game, what, new MouseEventArgs(MouseButtons.Left, 1, border + col * grid + 5, border + row * grid + 5, 0));
	}
}
