/*
 * Lays out a fixed tool-window dialog, centred on its parent and kept off the taskbar. It holds a
 * public message label, a separator, an OK button returning DialogResult.OK, and an icon box that
 * every repaint clears and draws MainForm.warningIcon into.
 */
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;


public sealed class MainDialog : Form
{
    public Button OkButton;
    private SeparatorControl separator;
    public Label MessageLabel;
    private PictureBox iconBox;
    private Container components;

    public MainDialog()
    {
        InitializeComponent();
    }

    protected override void Dispose(bool disposing)
    {
        if (disposing && components != null)
        {
            components.Dispose();
        }
        base.Dispose(disposing);
    }

    private void InitializeComponent()
    {
        OkButton = new System.Windows.Forms.Button();
        separator = new SeparatorControl();
        MessageLabel = new System.Windows.Forms.Label();
        iconBox = new System.Windows.Forms.PictureBox();
        ((System.ComponentModel.ISupportInitialize)(iconBox)).BeginInit();
        this.SuspendLayout();
        // 
        // OkButton
        // 
        OkButton.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
        OkButton.DialogResult = System.Windows.Forms.DialogResult.OK;
        OkButton.FlatStyle = System.Windows.Forms.FlatStyle.System;
        OkButton.Location = new System.Drawing.Point(356, 219);
        OkButton.Name = StringLookup.GetString(-1445320959);
        OkButton.Size = new System.Drawing.Size(75, 23);
        OkButton.TabIndex = 4;
        OkButton.Text = StringLookup.GetString(-1445320841);
        // 
        // separator
        // 
        separator.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
        separator.ForeColor = System.Drawing.SystemColors.GrayText;
        separator.Location = new System.Drawing.Point(0, 209);
        separator.Name = StringLookup.GetString(-1445321521);
        separator.Size = new System.Drawing.Size(440, 4);
        separator.TabIndex = 53;
        separator.TabStop = false;
        separator.Text = StringLookup.GetString(-1445321521);
        // 
        // MessageLabel
        // 
        MessageLabel.BackColor = System.Drawing.SystemColors.Control;
        MessageLabel.Location = new System.Drawing.Point(64, 24);
        MessageLabel.Name = StringLookup.GetString(-1445322104);
        MessageLabel.Size = new System.Drawing.Size(360, 161);
        MessageLabel.TabIndex = 54;
        MessageLabel.Text = StringLookup.GetString(-1445322573);
        // 
        // iconBox
        // 
        iconBox.Location = new System.Drawing.Point(24, 24);
        iconBox.Name = StringLookup.GetString(-1445322585);
        iconBox.Size = new System.Drawing.Size(32, 32);
        iconBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage;
        iconBox.TabIndex = 61;
        iconBox.TabStop = false;
        iconBox.Paint += new System.Windows.Forms.PaintEventHandler(srcSelect_Paint);
        // 
        // MainDialog
        // 
        AutoScaleBaseSize = new System.Drawing.Size(5, 13);
        ClientSize = new System.Drawing.Size(442, 251);
        this.Controls.Add(iconBox);
        this.Controls.Add(MessageLabel);
        this.Controls.Add(separator);
        this.Controls.Add(OkButton);
        FormBorderStyle = FormBorderStyle.FixedToolWindow;
        MaximizeBox = false;
        Name = StringLookup.GetString(-1445236014);
        ShowInTaskbar = false;
        StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
        Text = StringLookup.GetString(-1445322452);
        ((System.ComponentModel.ISupportInitialize)(iconBox)).EndInit();
        this.ResumeLayout(false);

    }
    private void srcSelect_Paint(object sender, PaintEventArgs e)
    {
        e.Graphics.Clear(SystemColors.Control);
        e.Graphics.DrawIcon(MainForm.warningIcon, 0, 0);
    }
}
