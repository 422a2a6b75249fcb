using System;
using System.Collections;
using System.Collections.Specialized;
using System.Reflection;
using System.Runtime.Serialization;
using System.Windows.Forms;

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
			else if (field.FieldType == typeof(StringCollection) || field.FieldType == typeof(ArrayList) || field.FieldType == typeof(Hashtable) || field.FieldType == typeof(PropertyBag))
				field.SetValue(form, Activator.CreateInstance(field.FieldType));
		}
		Call(form, "InitializeComponent");
		return form;
	}

	// The form as the program's Load event leaves it: the string table read and pushed onto the controls.
	public static MainForm Loaded()
	{
		MainForm form = Create();
		Call(form, "HandleLoadClick", form, EventArgs.Empty);
		return form;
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
