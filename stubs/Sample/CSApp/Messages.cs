using System;

namespace CSApp
{
	/// <summary>
	/// Texts the program shows.
	/// </summary>
	public class Messages
	{
		public static string Greet(string name)
		{
			if (name.Length == 0)
				return "Please enter your name.";
			return "Nice to meet you, " + name + "!";
		}

		public static string Goodbye()
		{
			return "Thank you for using CSApp.";
		}
	}
}
