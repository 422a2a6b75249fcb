using System;
using System.Drawing;
using System.Windows.Forms;

/// <summary>
/// Edits four folder paths. Each row has a caption, a hint, a text box and a browse button that
/// picks a folder into the box. The paths are read and set through FirstPath … FourthPath.
/// </summary>
public sealed class PathsDialog : Form
{
    public Label captionLabel1, captionLabel2, captionLabel3, captionLabel4;
    public Label hintLabel1, hintLabel2, hintLabel3, hintLabel4;
    public Button browseButton1, browseButton2, browseButton3, browseButton4;
    private TextBox pathBox1, pathBox2, pathBox3, pathBox4;
    private Button okButton;
    private Button cancelButton;
    private SeparatorControl separatorLine;

    public PathsDialog()
    {
        this.InitializeComponent();
    }

    public string FirstPath() {return this.pathBox1.Text;}
    public void FirstPath(string value) {this.pathBox1.Text = value;}
    public string SecondPath() {return this.pathBox2.Text;}
    public void SecondPath(string value) {this.pathBox2.Text = value;}
    public string ThirdPath() {return this.pathBox3.Text;}
    public void ThirdPath(string value) {this.pathBox3.Text = value;}
    public string FourthPath() {return this.pathBox4.Text;}
    public void FourthPath(string value) {this.pathBox4.Text = value;}

    private void InitializeComponent()
    {
        base.SuspendLayout();
        this.AddRow(0, out this.captionLabel1, out this.hintLabel1, out this.pathBox1, out this.browseButton1);
        this.AddRow(1, out this.captionLabel2, out this.hintLabel2, out this.pathBox2, out this.browseButton2);
        this.AddRow(2, out this.captionLabel3, out this.hintLabel3, out this.pathBox3, out this.browseButton3);
        this.AddRow(3, out this.captionLabel4, out this.hintLabel4, out this.pathBox4, out this.browseButton4);
        this.separatorLine = new SeparatorControl();
        this.separatorLine.Anchor = AnchorStyles.Left | AnchorStyles.Right | AnchorStyles.Bottom;
        this.separatorLine.ForeColor = SystemColors.GrayText;
        this.separatorLine.Location = new Point(0, 332);
        this.separatorLine.Size = new Size(460, 4);
        this.separatorLine.TabStop = false;
        this.okButton = new Button();
        this.okButton.Anchor = AnchorStyles.Right | AnchorStyles.Bottom;
        this.okButton.DialogResult = DialogResult.OK;
        this.okButton.FlatStyle = FlatStyle.System;
        this.okButton.Location = new Point(292, 344);
        this.okButton.Size = new Size(75, 23);
        this.okButton.Text = "OK";
        this.cancelButton = new Button();
        this.cancelButton.Anchor = AnchorStyles.Right | AnchorStyles.Bottom;
        this.cancelButton.DialogResult = DialogResult.Cancel;
        this.cancelButton.FlatStyle = FlatStyle.System;
        this.cancelButton.Location = new Point(373, 344);
        this.cancelButton.Size = new Size(75, 23);
        this.cancelButton.Text = "Cancel";
        base.Controls.AddRange(new Control[] { this.separatorLine, this.okButton, this.cancelButton });
        base.AcceptButton = this.okButton;
        base.CancelButton = this.cancelButton;
        base.ClientSize = new Size(460, 378);
        base.FormBorderStyle = FormBorderStyle.FixedDialog;
        base.MaximizeBox = false;
        base.MinimizeBox = false;
        base.ShowInTaskbar = false;
        base.StartPosition = FormStartPosition.CenterParent;
        base.ResumeLayout(false);
    }

    /// <summary>
    /// One row, 82 pixels high: caption, hint, then the text box with its browse button.
    /// </summary>
    private void AddRow(int row, out Label caption, out Label hint, out TextBox box, out Button browse)
    {
        int top = 8 + row * 82;
        caption = new Label();
        caption.AutoSize = true;
        caption.Font = new Font(this.Font, FontStyle.Bold);
        caption.Location = new Point(12, top);
        hint = new Label();
        hint.Location = new Point(12, top + 18);
        hint.Size = new Size(436, 28);
        box = new TextBox();
        box.Anchor = AnchorStyles.Left | AnchorStyles.Right | AnchorStyles.Top;
        box.Location = new Point(12, top + 50);
        box.Size = new Size(350, 20);
        box.TabIndex = row * 2;
        browse = new Button();
        browse.Anchor = AnchorStyles.Right | AnchorStyles.Top;
        browse.FlatStyle = FlatStyle.System;
        browse.Location = new Point(373, top + 48);
        browse.Size = new Size(75, 23);
        browse.TabIndex = row * 2 + 1;
        TextBox target = box;
        browse.Click += delegate { this.Browse(target); };
        base.Controls.AddRange(new Control[] { caption, hint, box, browse });
    }

    private void Browse(TextBox box)
    {
        using (FolderBrowserDialog dialog = new FolderBrowserDialog())
        {
            dialog.SelectedPath = box.Text;
            if (dialog.ShowDialog(this) == DialogResult.OK)
                box.Text = dialog.SelectedPath;
        }
    }
}
