using System;
using System.Collections;
using System.Collections.Generic;
using System.Collections.Specialized;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Runtime.Serialization;
using System.Threading;
using System.Windows.Forms;
using Xunit;
using Timer = System.Windows.Forms.Timer;

// MainForm's constructor runs the start check first, and nobody can pass it. The jobs are tried
// behind it: the form is made without its constructor, its own fields get empty values (arrays a slot per string-table entry), then
// InitializeComponent; Loaded() runs the load sequence as the program's Load event runs it.
static class MainFormHarness
{
	const BindingFlags All = BindingFlags.Instance | BindingFlags.Static | BindingFlags.Public | BindingFlags.NonPublic;

	// Arrays get a slot for every entry of the string table, the largest table the form indexes.
	static readonly int TableSize = ((string[])Get(typeof(MainForm), "textTable")).Length;

	public static MainForm Create()
	{
		var form = (MainForm)FormatterServices.GetUninitializedObject(typeof(MainForm));
		// Mono may move a young object while the reflected constructor below still writes through
		// its old address; a collection first moves it to the heap that doesn't move.
		GC.Collect();
		typeof(Form).GetConstructor(Type.EmptyTypes).Invoke(form, null);
		foreach (FieldInfo field in typeof(MainForm).GetFields(All & ~BindingFlags.Static | BindingFlags.DeclaredOnly))
		{
			if (field.GetValue(form) != null) continue;
			if (field.FieldType == typeof(string)) field.SetValue(form, string.Empty);
			else if (field.FieldType.IsArray) field.SetValue(form, Array.CreateInstance(field.FieldType.GetElementType(), TableSize));
			else if (field.FieldType == typeof(StringCollection) || field.FieldType == typeof(ArrayList) || field.FieldType == typeof(Hashtable) || field.FieldType == typeof(PropertyBag) || field.FieldType == typeof(MainForm.PowerObserver))
				field.SetValue(form, Activator.CreateInstance(field.FieldType));
			// The name checks' patterns are made of hidden texts; in the jobs they match no name.
			else if (field.FieldType == typeof(System.Text.RegularExpressions.Regex)) field.SetValue(form, new System.Text.RegularExpressions.Regex("(?!)"));
		}
		Call(form, "InitializeComponent");
		return form;
	}

	// The form as the program's Load event leaves it: the string table read and pushed onto the
	// controls, the presets folder scanned, the lists set up (OnFormLoad).
	public static MainForm Loaded()
	{
		MainForm form = Create();
		Call(form, "OnLoad", EventArgs.Empty);
		return form;
	}

	// A source folder as the source load takes one: it holds the profile file LoadAllSettings looks
	// for first (else the program ends). It has a parent folder of its own, the one to delete: the
	// source's subfolder key (-1445439731) is a placeholder, so what the code finds "under" it sits
	// beside the folder.
	public static string NewSource()
	{
		string folder = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "src-" + Path.GetRandomFileName(), "source")).FullName;
		File.WriteAllText(Path.Combine(folder, StringLookup.btg(-1445320164)), string.Empty);
		return folder;
	}

	// The source loaded from its button (OnUpdateClick): a file of the folder picked in the dialog,
	// then the load thread it starts, which hands the folder to the form's thread.
	public static void LoadSource(MainForm form, string folder)
	{
		Assert.NotEqual(IntPtr.Zero, form.Handle);
		Accept(Path.Combine(folder, StringLookup.btg(-1445320164)));
		Call(form, "OnUpdateClick", form, EventArgs.Empty);
		var load = (Thread)Get(form, "MainProcess");
		while (load.IsAlive) { Application.DoEvents(); Thread.Sleep(20); }
		Application.DoEvents();
	}

	// The text of the last message box Accept answered (Mono's MessageBoxForm keeps it in msgbox_text).
	public static string LastMessage;

	// Answers the next dialogs, one per name, the way a user accepts them: the name typed into the
	// dialog's name box (a file dialog's editable combo, else its first text box) where one is given,
	// then its accept button.
	public static void Accept(params string[] names)
	{
		var queue = new Queue<string>(names.Length == 0 ? new string[] { null } : names);
		Form answered = null;
		var timer = new Timer { Interval = 100 };
		timer.Tick += delegate
		{
			Form dialog = Application.OpenForms.Cast<Form>().LastOrDefault(f => f.Modal && f != answered);
			if (dialog == null) return;
			answered = dialog;
			string name = queue.Dequeue();
			if (queue.Count == 0) timer.Dispose();
			if (name != null)
			{
				Control box = dialog.Controls.OfType<ComboBox>().FirstOrDefault(c => c.GetType() == typeof(ComboBox) && c.DropDownStyle == ComboBoxStyle.DropDown);
				(box ?? dialog.Controls.OfType<TextBox>().First()).Text = name;
			}
			FieldInfo message = dialog.GetType().GetField("msgbox_text", BindingFlags.Instance | BindingFlags.NonPublic);
			if (message != null) LastMessage = (string)message.GetValue(dialog);
			((Button)dialog.AcceptButton).PerformClick();
		};
		timer.Start();
	}

	public static object Call(object target, string name, params object[] args)
	{
		Type type = target as Type ?? target.GetType();
		foreach (MethodInfo method in type.GetMethods(All))
			if (method.Name == name && method.GetParameters().Length == args.Length)
				try { return method.Invoke(target is Type ? null : target, args); }
				catch (ArgumentException) { }
		throw new MissingMethodException(type.Name, name);
	}

	public static object Get(object target, string name)
	{
		Type type = target as Type ?? target.GetType();
		FieldInfo field = type.GetField(name, All);
		if (field != null) return field.GetValue(target is Type ? null : target);
		return type.GetProperty(name, All).GetValue(target is Type ? null : target, null);
	}
}
