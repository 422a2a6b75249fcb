using System;
using System.Drawing;
using System.Windows.Forms;

/// <summary>
/// Shows the properties of the current selection: name and type lines, a detail line and a
/// caption followed by its value. The caller fills every text.
/// </summary>
public sealed class PropertiesForm : Form
{
    public TextBox NameBox;
    public TextBox TypeBox;
    public Label DetailLabel;
    public Label CaptionLabel;
    public Label ValueLabel;
    public Button CloseButton;
    private SeparatorControl separatorLine;

    public PropertiesForm()
    {
        this.InitializeComponent();
    }

    private void InitializeComponent()
    {
        this.NameBox = new TextBox();
        this.TypeBox = new TextBox();
        this.DetailLabel = new Label();
        this.CaptionLabel = new Label();
        this.ValueLabel = new Label();
        this.CloseButton = new Button();
        this.separatorLine = new SeparatorControl();
        base.SuspendLayout();
        this.NameBox.BorderStyle = BorderStyle.None;
        this.NameBox.ReadOnly = true;
        this.NameBox.Location = new Point(12, 12);
        this.NameBox.Size = new Size(336, 14);
        this.NameBox.TabStop = false;
        this.TypeBox.BorderStyle = BorderStyle.None;
        this.TypeBox.ReadOnly = true;
        this.TypeBox.Location = new Point(12, 34);
        this.TypeBox.Size = new Size(336, 14);
        this.TypeBox.TabStop = false;
        this.DetailLabel.Location = new Point(12, 58);
        this.DetailLabel.Size = new Size(336, 16);
        this.CaptionLabel.AutoSize = true;
        this.CaptionLabel.Location = new Point(12, 82);
        this.ValueLabel.AutoSize = true;
        this.ValueLabel.Location = new Point(120, 82);
        this.separatorLine.Anchor = AnchorStyles.Left | AnchorStyles.Right | AnchorStyles.Bottom;
        this.separatorLine.ForeColor = SystemColors.GrayText;
        this.separatorLine.Location = new Point(0, 108);
        this.separatorLine.Size = new Size(360, 4);
        this.separatorLine.TabStop = false;
        this.CloseButton.Anchor = AnchorStyles.Right | AnchorStyles.Bottom;
        this.CloseButton.DialogResult = DialogResult.OK;
        this.CloseButton.FlatStyle = FlatStyle.System;
        this.CloseButton.Location = new Point(273, 120);
        this.CloseButton.Size = new Size(75, 23);
        this.CloseButton.TabIndex = 0;
        base.AcceptButton = this.CloseButton;
        base.CancelButton = this.CloseButton;
        base.ClientSize = new Size(360, 154);
        base.Controls.AddRange(new Control[] { this.NameBox, this.TypeBox, this.DetailLabel, this.CaptionLabel, this.ValueLabel, this.separatorLine, this.CloseButton });
        base.FormBorderStyle = FormBorderStyle.FixedDialog;
        base.MaximizeBox = false;
        base.MinimizeBox = false;
        base.ShowInTaskbar = false;
        base.StartPosition = FormStartPosition.CenterParent;
        base.ResumeLayout(false);
        base.PerformLayout();
    }
}
