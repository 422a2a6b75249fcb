using System;
using System.Drawing;
using System.Windows.Forms;

/// <summary>
/// Asks for one name: ConfirmButton closes with OK, DismissButton (and Escape) with Cancel.
/// </summary>
public sealed class NameInputDialog : Form
{
    public TextBox NameTextBox;
    public Button ConfirmButton;
    public Button DismissButton;
    private SeparatorControl separatorLine;

    public NameInputDialog()
    {
        this.InitializeComponent();
    }

    private void InitializeComponent()
    {
        this.NameTextBox = new TextBox();
        this.ConfirmButton = new Button();
        this.DismissButton = new Button();
        this.separatorLine = new SeparatorControl();
        base.SuspendLayout();
        this.NameTextBox.Anchor = AnchorStyles.Left | AnchorStyles.Right | AnchorStyles.Top;
        this.NameTextBox.Location = new Point(12, 12);
        this.NameTextBox.Size = new Size(276, 20);
        this.NameTextBox.TabIndex = 0;
        this.separatorLine.Anchor = AnchorStyles.Left | AnchorStyles.Right | AnchorStyles.Bottom;
        this.separatorLine.ForeColor = SystemColors.GrayText;
        this.separatorLine.Location = new Point(0, 44);
        this.separatorLine.Size = new Size(300, 4);
        this.separatorLine.TabStop = false;
        this.ConfirmButton.Anchor = AnchorStyles.Right | AnchorStyles.Bottom;
        this.ConfirmButton.DialogResult = DialogResult.OK;
        this.ConfirmButton.FlatStyle = FlatStyle.System;
        this.ConfirmButton.Location = new Point(132, 56);
        this.ConfirmButton.Size = new Size(75, 23);
        this.ConfirmButton.TabIndex = 1;
        this.DismissButton.Anchor = AnchorStyles.Right | AnchorStyles.Bottom;
        this.DismissButton.DialogResult = DialogResult.Cancel;
        this.DismissButton.FlatStyle = FlatStyle.System;
        this.DismissButton.Location = new Point(213, 56);
        this.DismissButton.Size = new Size(75, 23);
        this.DismissButton.TabIndex = 2;
        base.AcceptButton = this.ConfirmButton;
        base.CancelButton = this.DismissButton;
        base.ClientSize = new Size(300, 90);
        base.Controls.AddRange(new Control[] { this.NameTextBox, this.separatorLine, this.ConfirmButton, this.DismissButton });
        base.FormBorderStyle = FormBorderStyle.FixedDialog;
        base.MaximizeBox = false;
        base.MinimizeBox = false;
        base.ShowInTaskbar = false;
        base.StartPosition = FormStartPosition.CenterParent;
        base.ResumeLayout(false);
        base.PerformLayout();
    }
}
