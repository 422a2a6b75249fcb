using System;
using System.Collections.Specialized;
using System.Windows.Forms;
using System.IO;
using System.Runtime.InteropServices;
using System.Drawing;
using System.Text.RegularExpressions;

#region DriveWatcherWindow : NativeWindow
internal sealed class DriveWatcherWindow : NativeWindow
{
	private const int WM_DEVICECHANGE = 0x0219;
	private const int DBTF_MEDIA = 0x0001;

	public DriveWatcherWindow(VolumeMonitor owner) { this.owner = owner; }
	private VolumeMonitor owner;

	protected override void WndProc(ref Message m)
	{
		// The default handling runs first, so the message is processed even when this check
		// ignores it.
		base.WndProc(ref m);

		if (m.Msg == WM_DEVICECHANGE && owner.CanHandleDevChange())
		{
			var wParam = (DeviceEvent)m.WParam.ToInt32();

			if (wParam == DeviceEvent.DeviceArrival || wParam == DeviceEvent.DeviceRemoveComplete)
			{
				// lParam is read first as the common header, because only volume events carry the
				// longer layout; field order in both structs must match the native message data.
				var dbh_hdr = (DeviceBroadcastHeader)Marshal.PtrToStructure(m.LParam, typeof(DeviceBroadcastHeader));
				if (dbh_hdr.Kind == DeviceType.Volume)
				{
					var dbh_vol = (VolumeBroadcast)Marshal.PtrToStructure(m.LParam, typeof(VolumeBroadcast));
					// Only media changes in an existing drive pass; UnitMask has one bit per drive
					// letter, so 0x10 (bit 4) is E:.
					if ((dbh_vol.Flags & DBTF_MEDIA) != 0)
					{
						this.owner.DevChange(wParam == DeviceEvent.DeviceArrival, dbh_vol.UnitMask);
					}
				}
			}
		}
	}

	public enum DeviceEvent
	{
		DeviceArrival = 0x8000,
		DeviceRemoveComplete = 0x8004
	}

	public enum DeviceType
	{
		Volume = 2
	}

	#region VolumeBroadcast : struct
	public struct VolumeBroadcast
	{
		public int Size;
		public DeviceType Kind;
		private int reserved;
		public int UnitMask;
		public int Flags;
	}
	#endregion

	#region DeviceBroadcastHeader : struct
	public struct DeviceBroadcastHeader
	{
		public int Size;
		public DeviceType Kind;
		private int reserved;
	}
	#endregion
}
#endregion 

#region FileEntry : ListViewItem
internal sealed class FileEntry : ListViewItem
{
	public FileEntry(string name, string path) : base(new string[] { name, path })
	{
		this.tpath = path;
		this.name = name;
		if (this.tpath.EndsWith(".nliteos", MainForm.PathComparison))
		{
			is_nliteos = true;
			var projparams = new StringCollection();
			MainForm.LoadLines(this.tpath, ref projparams, false, true);
			base_path = MainForm.ReadKeyValueStatic(ref projparams, "ImageFile").Replace("SOURCE_PLACEHOLDER", MainForm.SourceFolder + Path.DirectorySeparatorChar);

			// A value equal to the key name is taken as no image entry: the path stays empty and
			// no strings are read.
			if (base_path.Equals("ImageFile")) { base_path = string.Empty; return; }

			var filename = Path.GetDirectoryName(this.tpath) + Path.DirectorySeparatorChar;

			// An image sitting beside the project file wins over the stored path.
			if (File.Exists(filename + Path.GetFileName(base_path))) //original folder
			{
				base_path = filename + Path.GetFileName(this.base_path);
			}
			else
			{
				// Otherwise the last folder and file name are re-rooted under the project folder:
				// "D:\a\b\img.wim" with the project in "E:\p" gives "E:\p\b\img.wim".
				var i = base_path.LastIndexOf(Path.DirectorySeparatorChar);
				var h = string.Empty;
				// An image directly in a drive root has no last folder and is not re-rooted.
				if (i > 0 && base_path.LastIndexOf(Path.DirectorySeparatorChar, i - 1) > -1)
				{
					h = base_path.Substring(0, i);
					h = h.Substring(0, h.LastIndexOf(Path.DirectorySeparatorChar));
					h = filename + base_path.Substring(h.Length + 1);
				}

				if (h.Length > 0 && File.Exists(h))
					base_path = h;
				else if (!File.Exists(base_path) && !base_path.Equals("ImageFile"))
					MessageBox.Show(MainForm.SpecMsg[1653] + ": " + base_path);
			}
		}
		else base_path = this.tpath;
		if (File.Exists(this.base_path))
		{
			var strings = new StringCollection();

			// Ids are read in sequence from 1000; the first empty result ends the list, so later
			// ids after a gap are never read. The arrays stay null when nothing is found.
			for (uint x = 1000; x < 2000; x++)
			{
				string str = MainForm.ReadPathBuffer(this.base_path, x);
				if (str.Length > 0) strings.Add(str);
				else break;
			}
			if (strings.Count > 0)
			{
				_descriptions = new string[strings.Count];
				strings.CopyTo(_descriptions, 0);
			}
			strings.Clear();
			for (uint x = 4000; x < 5000; x++)
			{
				string str = MainForm.ReadPathBuffer(this.base_path, x);
				if (str.Length > 0) strings.Add(str);
				else break;
			}
			if (strings.Count > 0)
			{
				_versions = new string[strings.Count];
				strings.CopyTo(_versions, 0);
			}
		}
	}
	private string tpath;
	private string base_path;
	private string name;
	private string[] _descriptions;
	private string[] _versions;
	private bool is_nliteos = false;

	public string FilePath
	{
		get { return tpath; }
	}
	public string[] PrimaryStrings
	{
		get { return _descriptions; }
	}
	public string[] SecondaryStrings
	{
		get { return _versions; }
	}
	public string ResolvedPath
	{
		get { return base_path; }
	}
	public string DisplayName
	{
		get { return this.name; }
		set
		{
			// An empty name falls back to the file name without extension.
			if (value.Length == 0)
			{
				this.name = SubItems[0].Text = System.IO.Path.GetFileNameWithoutExtension(this.FilePath);
			}
			else
			{
				this.name = SubItems[0].Text = value;
			}
		}
	}
	public bool IsShortcut
	{
		get { return is_nliteos; }
	}
	public string GetPath() { return FilePath; }
}
#endregion 

#region LabelProvider : TreeNode
internal sealed class LabelProvider : TreeNode
{
	/// <summary>
	/// Creates the node and sets its title with a fixed suffix
	/// </summary>
	/// <param name="text"></param>
	public LabelProvider(string text) : base(text + "TITLE_SUFFIX") { this.__text = text + "TITLE_SUFFIX"; }

	private string __text;

	public string Value
	{
		get { return this._appendText; }
		set
		{
			this._appendText = value;
			// The node must already belong to a TreeView; the text is always rebuilt from the
			// fixed title, so repeated sets replace the suffix instead of piling it up.
			if (this.TreeView.InvokeRequired) TreeView.Invoke(new MainForm.ReadStringDelegate(MainForm.UpdateNode), new object[] { this.TreeView, this.Index, this.__text + this._appendText });
			else this.Text = this.__text + this._appendText;
		}
	}
	private string _appendText;
	public string GetText() { return Value; }
	public string Label() { return Value; }
	public string a() { return Value; }
}
#endregion

#region CommandLineArgs : collection class
public sealed class CommandLineArgs
{
	#region explicit constructors
	/// <summary>
	/// Constructs the collection by splitting the strings one by one
	/// into keys and values stored in a dictionary
	/// </summary>
	/// <param name="items"></param>
	public CommandLineArgs(string[] items)
	{
		_items = new StringDictionary();

		// One group only: Split puts every group's capture into the parts, so the spaces' groups made
		// "[key]value" five parts, which no case below takes; now it gives "", key, value.
		var rgx_keys = new Regex(@"\s*?\[(.*)\]\s*?", RegexOptions.IgnoreCase | RegexOptions.Compiled);
		var rgx_strt = new Regex(@"(^[=;].*$)", RegexOptions.IgnoreCase | RegexOptions.Compiled);
		string key = null; string[] parts;
		foreach (string itm in items)
		{
			parts = rgx_keys.Split(itm, 3);
			switch (parts.Length)
			{
				case 1:
					// Value lines with no pending key are dropped.
					if (key == null) continue;
					// The first value given for a key wins; later ones are ignored.
					if (!_items.ContainsKey(key))
					{
						// A value starting with '=' or ';' is stored as an empty string, because
						// the whole line matches and is removed.
						parts[0] = rgx_strt.Replace(parts[0], string.Empty);
						_items.Add(key, parts[0]);
					}
					key = null;
					continue;
				case 2:
					// A key followed by another key instead of a value is stored with an empty
					// value.
					if (key != null && !_items.ContainsKey(key)) _items.Add(key, string.Empty);
					key = parts[1];
					break;
				case 3:
					{
						if (key != null && !_items.ContainsKey(key)) _items.Add(key, string.Empty);
						key = parts[1];
						if (!_items.ContainsKey(key))
						{
							parts[2] = rgx_strt.Replace(parts[2], string.Empty);
							_items.Add(key, parts[2]);
						}
						key = null; continue;
					}
			}
		}
		if (key != null && !_items.ContainsKey(key)) _items.Add(key, string.Empty);
	}
	#endregion

	public string GetValue(string key)
	{
		// StringDictionary keys ignore case, and an unknown key gives null.
		return _items[key];
	}

	private StringDictionary _items;
}
#endregion

#region BoyerMooreSearcher - bad character searching algorithm
/// <summary>
/// Boyer-Moore-Horspool string search algorithm with Unicode support. The pattern
/// can consist of any unicode symbol, the text on which it is searched as well.
/// 
/// Usage of this class is very simple - create an instance of the class
/// using the pattern that will be searched as argument, and call IndexOf.
/// Returned value is the position in the text where the first pattern character occurs,
/// or -1 if the pattern is not found.
/// </summary>
public class BoyerMooreSearcher
{
	#region Properties

	protected CharMap skipTable;
	private int[] SkipDefault;

	protected int PatternLength;

	#endregion

	#region explicit constructors

	/// <summary>
	/// Builds the skip tables for the given pattern.
	/// </summary>
	public BoyerMooreSearcher(string pattern)
	{
		skipTable = new CharMap();
		PatternLength = pattern.Length;
		var StaticVal = PatternLength;
		int i;
		// Every pattern char gets a row of PatternLength shifts; 0 in a row means that char
		// matches the pattern at that position.
		for (i = 0; i < PatternLength; i++)
		{
			// We construct a dummy
			skipTable.Add(pattern[i], new int[PatternLength]);
		}

		// The pattern must not be empty, since index PatternLength - 1 is written unconditionally.
		SkipDefault = new int[PatternLength];
		// We fill the default with the default value;
		foreach (char o in skipTable.GetKeys())
		{
			skipTable.Find(o)[PatternLength - 1] = StaticVal;
		}
		SkipDefault[PatternLength - 1] = StaticVal;

		// We actually read the pattern here
		for (i = PatternLength - 1; i >= 0; i--)
		{
			// Walks suffixes from shortest to longest; for the pattern "abab" SkipDefault becomes
			// 2,2,4,4, because the suffix "ab" is also a prefix.
			var patpart = new string(pattern.ToCharArray(), i + 1, PatternLength - i - 1); // the part of the pattern after position i
			if (pattern.StartsWith(patpart))
			{
				// The suffix is also a prefix of the pattern
				StaticVal = i + 1;
			}
			SkipDefault[i] = StaticVal;
			// The pattern without its last character
			var patborder = new string(pattern.ToCharArray(), 0, pattern.Length - 1);
			if (patborder.LastIndexOf(patpart) > 0 || (patpart.Length == 0))
			{
				// currentchars occur as a border in the pattern
				foreach (char ch in skipTable.GetKeys())
				{
					// Getting the look forward string
					var look = ch + patpart;
					var index = patborder.LastIndexOf(look);
					// index is at most i - 1, because look has PatternLength - i chars and
					// patborder has PatternLength - 1, so every stored shift is at least 1 and
					// IndexOf always advances.
					if (index >= 0)
						skipTable.Find(ch)[i] = i - index;
					else skipTable.Find(ch)[i] = StaticVal;
					// But if ch is the sought character then we have already reached the
					// wanted pattern
					if (ch == pattern[i]) skipTable.Find(ch)[i] = 0;
				}
			}
			else
			{
				foreach (char ch in skipTable.GetKeys())
				{
					skipTable.Find(ch)[i] = StaticVal;
					if (ch == pattern[i]) skipTable.Find(ch)[i] = 0;
				}
			}
		}
	}

	#endregion

	/// <summary>
	/// Describes the skip tables built by the object
	/// </summary>
	/// <returns></returns>
	public string DumpTables()
	{
		var info = string.Empty;
		foreach (char ch in skipTable.GetKeys())
		{
			info = string.Concat(info, ch, " -> ");
			for (var i = 0; i < skipTable.Find(ch).Length; i++) info = string.Concat(info, skipTable.Find(ch)[i].ToString(), ",");
			info += ";\r\n";
		}
		info += "\r\nDEFAULT -> ";
		for (var i = 0; i < SkipDefault.Length; i++) info = string.Concat(info, SkipDefault[i].ToString(), ",");


		return info;
	}

	/// <summary>
	/// Searches the first instance of the given pattern.
	/// </summary>
	/// <param name="where">Receives the string that should be searched</param>
	/// <param name="fromPos">Receives the minimum position where the text is searched in</param>
	/// <returns>-1 if not found or the string pointer of the occurence</returns>
	public int IndexOf(string where, int fromPos)
	{
		// Compares from the last pattern char backwards; a zero shift means this char matches, so
		// the loop moves one position left, and a match at i == 0 returns pos.
		var pos = fromPos;
		// While there is text to search
		while (pos <= where.Length - PatternLength)
		{
			// Going backdown the pattern
			for (var i = PatternLength - 1; i >= 0; i--)
			{
				// The look forward pattern is the character we are checking
				// where the pattern portion ends at
				var lookForward = where[pos + i];
				var lookFor = skipTable.Find(lookForward);
				// If the pattern char is a part of the text pattern
				if (lookFor != null)
				{
					var shift = lookFor[i];
					// Check if the search has shifted the pattern
					if (shift != 0)
					{
						// Yep for another i border
						pos = pos + shift;
						break;
					}
					// if been the matching chars, pattern has been found
					if (i == 0) return pos;
				}
				else
				{
					// A text char that is absent from the pattern uses the shift shared by all
					// such chars.
					pos = pos + SkipDefault[i];
					break;
				}
			}
		}
		return -1;
	}
}
#endregion
