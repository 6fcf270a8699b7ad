// Stand-in for the registration check of the handheld game (the licence check against
// "register.example"), which is not part of this source. It always refuses: regprocess never
// answers "OK" and Result is never "ok", so the game runs behind the registration screen, in
// demo mode. It makes no key.
using System.IO;

namespace AncientBoardGames
{
	public class code
	{
		public string Result = "refused";
		public string Owner = "not registered";

		public code()
		{
		}

		public code(string regcode, string rnp)
		{
		}

		/// <summary>
		/// Reads the saved code file in folder and tells whether a code was saved; any saved code is
		/// refused.
		/// </summary>
		public string regprocess(string file, string folder)
		{
			if(!File.Exists(folder + file))
				return "no code";
			return File.ReadAllText(folder + file).Trim().Length == 0 ? "no code" : "refused";
		}
	}
}
