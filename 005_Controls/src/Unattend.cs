/*
 * Defines an assembly-level attribute that records a string and a number, two list view item types
 * that carry extra string and flag data beside their displayed text, a label that paints its own
 * gradient background, and a flat button that shows a hand cursor. None of these types call each
 * other; each works alone with the Windows Forms base class it extends.
 */
using System;
using System.Windows.Forms;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.ComponentModel;
using System.Runtime.InteropServices;

[AttributeUsage(AttributeTargets.Assembly)]
[ComVisible(false)]
public sealed class BuildInfoAttribute : Attribute
{
  /// <summary>
  /// Both values are set once by the constructor and cannot change afterwards.
  /// </summary>
  readonly string hardwareFileName;
  readonly int version;

  public BuildInfoAttribute(string hardwareFileName, int version)
  {
    this.hardwareFileName = hardwareFileName;
    this.version = version;
  }
}

internal sealed class EntryListViewItem : ListViewItem
{
  private string KeyValue;
  private string TitleValue;
  private string PathValue;
  private string SourceValue;
  private string TargetValue;
  private bool PinnedValue;
  private bool LockedValue;
  private bool MarkedValue;
  private bool ActiveValue;
  private bool ExpandedValue;

  /// <summary>
  /// The flags go in the order marked, active, expanded, locked, pinned, which differs from the
  /// field order, so callers must follow the parameter list.
  /// </summary>
  public EntryListViewItem(string key, string title
    , string path, string source, string target, bool marked
    , bool active, bool expanded, bool locked, bool pinned) : base(title)
  {
    KeyValue = key;
    TitleValue = title;
    PathValue = path;
    SourceValue = source;
    TargetValue = target;
    PinnedValue = pinned;
    LockedValue = locked;
    MarkedValue = marked;
    ActiveValue = active;
    ExpandedValue = expanded;
  }
  public void SetKey(string Value) { KeyValue = Value; }
  public string Key() { return KeyValue; }
  /// <summary>
  /// Changes only the stored title; the visible Text given to the base constructor stays as it was.
  /// </summary>
  public void SetTitle(string Value) { TitleValue = Value; }
  public string Title() { return TitleValue; }
  public void SetPath(string Value) { PathValue = Value; }
  public string Path() { return PathValue; }
  public void SetSource(string Value) { SourceValue = Value; }
  public string Source() { return SourceValue; }
  public void SetTarget(string Value) { TargetValue = Value; }
  public string Target() { return TargetValue; }
  public void SetPinned(bool Value) { PinnedValue = Value; }
  public bool Pinned() { return PinnedValue; }
  public void SetLocked(bool Value) { LockedValue = Value; }
  public bool Locked() { return LockedValue; }
  public void SetMarked(bool Value) { MarkedValue = Value; }
  public bool Marked() { return MarkedValue; }
  public void SetActive(bool Value) { ActiveValue = Value; }
  public bool Active() { return ActiveValue; }
  public void SetExpanded(bool Value) { ExpandedValue = Value; }
  public bool Expanded() { return ExpandedValue; }
}

public sealed class GradientLabel : System.Windows.Forms.Label
{
  protected Color startColor = Color.White;
  protected Color endColor = Color.Blue;
  protected LinearGradientMode gradientMode = LinearGradientMode.ForwardDiagonal;
  protected Border3DStyle borderStyle = Border3DStyle.Bump;

  public GradientLabel()
  {}
  public Color StartColor() { return startColor; }
  public void SetStartColor(Color value)
  {
    startColor = value;
    Invalidate();
  }
  public Color EndColor() { return endColor; }
  public void SetEndColor(Color value)
  {
    endColor = value;
    Invalidate();
  }
  public LinearGradientMode GradientMode() { return gradientMode; }
  /// <summary>
  /// Every setter calls Invalidate so the label repaints with the new value.
  /// </summary>
  public void SetGradientMode(LinearGradientMode value)
  {
    gradientMode = value;
    Invalidate();
  }
  public new Border3DStyle BorderStyle() { return borderStyle; }
  public void SetBorderStyle(Border3DStyle value)
  {
    borderStyle = value;
    Invalidate();
  }
  /// <summary>
  /// The reported background is always empty and hidden from the designer, because
  /// OnPaintBackground covers the whole area itself.
  /// </summary>
  [Browsable(false), EditorBrowsable(EditorBrowsableState.Never)]
  public override Color BackColor { get { return Color.Empty; } }

  protected override void OnPaintBackground(PaintEventArgs e)
  {
    Graphics graphics = e.Graphics;
    Rectangle rect = new Rectangle(0, 0, Width, Height);
    // A zero width or height, as in a collapsed label, makes the LinearGradientBrush constructor
    // throw ArgumentException.
    using (LinearGradientBrush brush = new LinearGradientBrush(rect, startColor, endColor, gradientMode))
      graphics.FillRectangle(brush, rect);
    // The border is drawn after the fill so the gradient does not paint over it.
    ControlPaint.DrawBorder3D(graphics, rect, borderStyle);
  }
}

public sealed class FlatHandButton : System.Windows.Forms.Button
{
  private System.ComponentModel.IContainer components;

  public FlatHandButton() => InitializeComponent();

  protected override void Dispose(bool disposing)
  {
    // The container is disposed only on an explicit dispose, not during finalization, before the
    // base class releases the handle.
    if (disposing && components != null)
      components.Dispose();
    base.Dispose(disposing);
  }

  private void InitializeComponent()
  {
    SuspendLayout();
    Cursor = Cursors.Hand;
    FlatStyle = FlatStyle.Flat;
    Size = new Size(80, 23);
    ResumeLayout(false);
  }
}

public sealed class PayloadListItem : ListViewItem
{
  private string value;

  /// <summary>
  /// The tag becomes the shown text with image index -1, meaning no image; desc is kept apart as
  /// the payload.
  /// </summary>
  public PayloadListItem(string desc, string tag) : base(tag, -1)
  {
    value = desc;
  }
  public string Payload() { return value; }
  public void SetPayload(string value) { this.value = value; }
}
