using System;
using System.Drawing;
using System.Windows.Forms;

/// <summary>
/// Lets the user pick some of the folders in FolderList (several at once); ActionButton selects
/// all of them. OK returns the selection in FolderList.SelectedItems.
/// </summary>
public sealed class FolderPickerDialog : Form
{
    public Label PromptLabel;
    public ListBox FolderList;
    public Button ActionButton;
    public Button OkButton;
    public new Button CancelButton;
    private SeparatorControl separatorLine;

    public FolderPickerDialog()
    {
        this.InitializeComponent();
    }

    private void InitializeComponent()
    {
        this.PromptLabel = new Label();
        this.FolderList = new ListBox();
        this.ActionButton = new Button();
        this.OkButton = new Button();
        this.CancelButton = new Button();
        this.separatorLine = new SeparatorControl();
        base.SuspendLayout();
        this.PromptLabel.Anchor = AnchorStyles.Left | AnchorStyles.Right | AnchorStyles.Top;
        this.PromptLabel.Location = new Point(12, 9);
        this.PromptLabel.Size = new Size(396, 30);
        this.FolderList.Anchor = AnchorStyles.Left | AnchorStyles.Right | AnchorStyles.Top | AnchorStyles.Bottom;
        this.FolderList.HorizontalScrollbar = true;
        this.FolderList.IntegralHeight = false;
        this.FolderList.Location = new Point(12, 42);
        this.FolderList.SelectionMode = SelectionMode.MultiExtended;
        this.FolderList.Size = new Size(396, 220);
        this.FolderList.TabIndex = 0;
        this.separatorLine.Anchor = AnchorStyles.Left | AnchorStyles.Right | AnchorStyles.Bottom;
        this.separatorLine.ForeColor = SystemColors.GrayText;
        this.separatorLine.Location = new Point(0, 272);
        this.separatorLine.Size = new Size(420, 4);
        this.separatorLine.TabStop = false;
        this.ActionButton.Anchor = AnchorStyles.Left | AnchorStyles.Bottom;
        this.ActionButton.FlatStyle = FlatStyle.System;
        this.ActionButton.Location = new Point(12, 284);
        this.ActionButton.Size = new Size(90, 23);
        this.ActionButton.TabIndex = 1;
        this.ActionButton.Click += new EventHandler(this.OnSelectAllClick);
        this.OkButton.Anchor = AnchorStyles.Right | AnchorStyles.Bottom;
        this.OkButton.DialogResult = DialogResult.OK;
        this.OkButton.FlatStyle = FlatStyle.System;
        this.OkButton.Location = new Point(252, 284);
        this.OkButton.Size = new Size(75, 23);
        this.OkButton.TabIndex = 2;
        this.CancelButton.Anchor = AnchorStyles.Right | AnchorStyles.Bottom;
        this.CancelButton.DialogResult = DialogResult.Cancel;
        this.CancelButton.FlatStyle = FlatStyle.System;
        this.CancelButton.Location = new Point(333, 284);
        this.CancelButton.Size = new Size(75, 23);
        this.CancelButton.TabIndex = 3;
        base.AcceptButton = this.OkButton;
        base.CancelButton = this.CancelButton;
        base.ClientSize = new Size(420, 318);
        base.Controls.AddRange(new Control[] { this.PromptLabel, this.FolderList, this.separatorLine, this.ActionButton, this.OkButton, this.CancelButton });
        base.MinimizeBox = false;
        base.ShowInTaskbar = false;
        base.StartPosition = FormStartPosition.CenterParent;
        base.ResumeLayout(false);
    }

    private void OnSelectAllClick(object sender, EventArgs e)
    {
        for (int i = 0; i < this.FolderList.Items.Count; i++)
            this.FolderList.SetSelected(i, true);
    }
}
