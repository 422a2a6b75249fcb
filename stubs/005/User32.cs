// Stand-in for the window calls of Windows' user32.dll that MainForm makes (PostMessage, SendMessage,
// ShowWindow, IsIconic, SetForegroundWindow). Mono has no user32, so each call goes to the Windows
// Forms control that owns the handle in this process. Mono's Process.MainWindowHandle is always zero,
// so the handle zero stands for the process's main window (its first open form).
using System;
using System.Reflection;
using System.Windows.Forms;

internal static class User32
{
	const int SW_HIDE = 0, SW_RESTORE = 9;
	static readonly MethodInfo wndProc = typeof(Control).GetMethod("WndProc", BindingFlags.Instance | BindingFlags.NonPublic);

	static Control Window(IntPtr hWnd)
	{
		if (hWnd == IntPtr.Zero) return Application.OpenForms.Count > 0 ? Application.OpenForms[0] : null;
		return Control.FromHandle(hWnd);
	}

	static IntPtr Deliver(Control c, IntPtr hWnd, int msg, IntPtr wParam, IntPtr lParam)
	{
		object[] args = { Message.Create(hWnd, msg, wParam, lParam) };
		wndProc.Invoke(c, args);
		return ((Message)args[0]).Result;
	}

	/// <summary>Queues the message for the window's own thread and returns at once.</summary>
	public static bool PostMessage(IntPtr hWnd, int msg, IntPtr wParam, IntPtr lParam)
	{
		Control c = Window(hWnd);
		if (c == null || !c.IsHandleCreated) return false;
		c.BeginInvoke((MethodInvoker)delegate { Deliver(c, c.Handle, msg, wParam, lParam); });
		return true;
	}

	/// <summary>Runs the window's handler on its own thread and returns its result.</summary>
	public static IntPtr SendMessage(IntPtr hWnd, int msg, IntPtr wParam, IntPtr lParam)
	{
		Control c = Window(hWnd);
		if (c == null || !c.IsHandleCreated) return IntPtr.Zero;
		if (c.InvokeRequired) return (IntPtr)c.Invoke((Func<IntPtr>)(() => Deliver(c, c.Handle, msg, wParam, lParam)));
		return Deliver(c, c.Handle, msg, wParam, lParam);
	}

	/// <summary>SW_HIDE hides the window, SW_RESTORE shows it in its normal size; true when it was visible.</summary>
	public static bool ShowWindow(IntPtr hWnd, int nCmdShow)
	{
		Control c = Window(hWnd);
		if (c == null) return false;
		bool wasVisible = c.Visible;
		if (nCmdShow == SW_HIDE) c.Hide();
		else if (nCmdShow == SW_RESTORE)
		{
			Form f = c as Form;
			if (f != null) f.WindowState = FormWindowState.Normal;
			c.Show();
		}
		return wasVisible;
	}

	public static bool IsIconic(IntPtr hWnd)
	{
		Form f = Window(hWnd) as Form;
		return f != null && f.WindowState == FormWindowState.Minimized;
	}

	public static bool SetForegroundWindow(IntPtr hWnd)
	{
		Form f = Window(hWnd) as Form;
		if (f == null) return false;
		f.Activate();
		return true;
	}
}
