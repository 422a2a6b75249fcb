using System;

/// <summary>
/// The wizard's button captions, set from the string table once the language is loaded (b Back,
/// a Next, c Cancel, d Finish, f Exit), and the arguments of the wizard's events.
/// </summary>
public static class AppInfo
{
	public static string a = "Next";
	public static string b = "Back";
	public static string c = "Cancel";
	public static string d = "Finish";
	public static string f = "Exit";

	/// <summary>
	/// Raised before the wizard leaves a page and when it is finished. A handler holds the page
	/// change back with SetResult(0); any other result lets it go on.
	/// </summary>
	public sealed class ExitEventArgs : EventArgs
	{
		int result;
		public ExitEventArgs(int result) {this.result = result;}
		public int GetResult() {return result;}
		public void SetResult(int value) {result = value;}
	}

	/// <summary>
	/// Raised when the user cancels the wizard.
	/// </summary>
	public sealed class ErrorEventArgs : EventArgs
	{
	}
}
