/*
 * Asks for a timeout in seconds through ValueBox, which is limited to 50–300 and starts at 75.
 * Enter maps to OK and Esc maps to Cancel. The constructor must run InitializeComponent before it
 * replaces texts from MainForm.LangStrings, because the labels don't exist until then.
 */
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

public sealed class CountLimitForm : Form
{
    /// <summary>
    /// The 'new' field hides Form.CancelButton; InitializeComponent still assigns base.CancelButton
    /// so Esc works.
    /// </summary>
    public new Button CancelButton;
    public Button OkButton;
    private Label label1;
    private Label label2;
    public NumericUpDown ValueBox;
    private SeparatorControl line1;
    private Container components = null;

    public CountLimitForm()
    {
        this.InitializeComponent();
        this.label1.Text = MainForm.LangStrings[555];
        this.label2.Text = MainForm.LangStrings[552];
        this.CancelButton.Text = MainForm.LangStrings[4];
    }

    protected override void Dispose(bool disposing)
    {
        if (disposing && (this.components != null))
        {
            this.components.Dispose();
        }
        base.Dispose(disposing);
    }

    private void InitializeComponent()
    {
        this.CancelButton = new Button();
        this.OkButton = new Button();
        this.label1 = new Label();
        this.label2 = new Label();
        this.ValueBox = new NumericUpDown();
        this.line1 = new SeparatorControl();
        this.ValueBox.BeginInit();
        base.SuspendLayout();
        this.CancelButton.DialogResult = DialogResult.Cancel;
        this.CancelButton.FlatStyle = FlatStyle.System;
        this.CancelButton.Location = new System.Drawing.Point(200, 152);
        this.CancelButton.Name = "CancelButton";
        this.CancelButton.TabIndex = 0;
        this.CancelButton.Text = "Cancel";
        this.OkButton.DialogResult = DialogResult.OK;
        this.OkButton.FlatStyle = FlatStyle.System;
        this.OkButton.Location = new System.Drawing.Point(0x70, 152);
        this.OkButton.Name = "OKButton";
        this.OkButton.TabIndex = 1;
        this.OkButton.Text = "OK";
        this.label1.FlatStyle = FlatStyle.Flat;
        this.label1.Location = new System.Drawing.Point(0x68, 80);
        this.label1.Name = "label1";
        this.label1.TabIndex = 2;
        this.label1.Text = "Seconds:";
        this.label1.TextAlign = ContentAlignment.MiddleLeft;
        this.label2.Dock = DockStyle.Top;
        this.label2.Location = new System.Drawing.Point(0, 0);
        this.label2.Name = "label2";
        this.label2.Size = new System.Drawing.Size(0x11a, 0x40);
        this.label2.TabIndex = 4;
        this.label2.Text = "Timeout usually depends from loading media and timeout needed for setup to show up its dialogs. You can also increase timeout when used with slow root media such as network.";
        this.label2.TextAlign = ContentAlignment.MiddleCenter;
        this.ValueBox.Location = new System.Drawing.Point(0x69, 0x68);
        this.ValueBox.Maximum = new decimal(new int[] { 300, 0, 0, 0 });
        this.ValueBox.Minimum = new decimal(new int[] { 50, 0, 0, 0 });
        this.ValueBox.Name = "width";
        this.ValueBox.Size = new System.Drawing.Size(72, 20);
        this.ValueBox.TabIndex = 1;
        this.ValueBox.Value = new decimal(new int[] { 75, 0, 0, 0 });
        this.line1.Anchor = AnchorStyles.Right | AnchorStyles.Bottom | AnchorStyles.Left;
        this.line1.ForeColor = SystemColors.GrayText;
        this.line1.Location = new System.Drawing.Point(0, 144);
        this.line1.Name = "line1";
        this.line1.Size = new System.Drawing.Size(282, 4);
        this.line1.TabIndex = 54;
        this.line1.TabStop = false;
        this.line1.Text = "line1";
        base.AcceptButton = this.OkButton;
        this.AutoScaleBaseSize = new Size(5, 13);
        base.CancelButton = this.CancelButton;
        this.ClientSize = new System.Drawing.Size(0x11a, 184);
        base.ControlBox = false;
        base.Controls.Add(this.line1);
        base.Controls.Add(this.ValueBox);
        base.Controls.Add(this.label2);
        base.Controls.Add(this.label1);
        base.Controls.Add(this.OkButton);
        base.Controls.Add(this.CancelButton);
        base.FormBorderStyle = FormBorderStyle.FixedToolWindow;
        base.MaximizeBox = false;
        base.Name = "nLite_Form_InfoShut";
        base.ShowInTaskbar = false;
        base.StartPosition = FormStartPosition.CenterParent;
        this.Text = "Timeout";
        this.ValueBox.EndInit();
        base.ResumeLayout(false);
    }
}
