/*
 * Shows a fixed-size about dialog with a block of descriptive text, a program icon painted by
 * hand, and a group of two link labels that each open a web page. OkButton carries
 * DialogResult.OK, so clicking it closes the form when it is shown with ShowDialog. MessageLabel,
 * LinksGroup, LinksLabel and OkButton are public fields, so other code can change their text after
 * construction.
 */
using System;
using System.Drawing;
using System.Diagnostics;
using System.ComponentModel;
using System.Windows.Forms;

public sealed class AboutForm : System.Windows.Forms.Form
{
    public System.Windows.Forms.Button OkButton;
    private System.ComponentModel.Container components = null;
	private SeparatorControl line1;
	private System.Windows.Forms.PictureBox pictureBox;
	private System.Windows.Forms.LinkLabel linkWeb;
	private System.Windows.Forms.Label label1;
	private System.Windows.Forms.LinkLabel linkDevNotes;
	public System.Windows.Forms.GroupBox LinksGroup;
	public System.Windows.Forms.Label MessageLabel;
	public System.Windows.Forms.Label LinksLabel;

    public AboutForm()
    {
        InitializeComponent();
	}
    protected override void Dispose( bool disposing )
    {
        if( disposing )
        {
            if(components != null)
            {
                components.Dispose();
            }
        }
        base.Dispose( disposing );
    }

	#region Windows Form Designer generated code
    private void InitializeComponent()
    {
        this.OkButton = new System.Windows.Forms.Button();
        this.line1 = new SeparatorControl();
        this.MessageLabel = new System.Windows.Forms.Label();
        this.pictureBox = new System.Windows.Forms.PictureBox();
        this.linkWeb = new System.Windows.Forms.LinkLabel();
        this.label1 = new System.Windows.Forms.Label();
        this.linkDevNotes = new System.Windows.Forms.LinkLabel();
        this.LinksGroup = new System.Windows.Forms.GroupBox();
        this.LinksLabel = new System.Windows.Forms.Label();
        ((System.ComponentModel.ISupportInitialize)(this.pictureBox)).BeginInit();
        this.LinksGroup.SuspendLayout();
        this.SuspendLayout();
        // 
        // OkButton
        // 
        this.OkButton.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
        this.OkButton.DialogResult = System.Windows.Forms.DialogResult.OK;
        this.OkButton.FlatStyle = System.Windows.Forms.FlatStyle.System;
        this.OkButton.Location = new System.Drawing.Point(356, 287);
        this.OkButton.Name = "OKButton";
        this.OkButton.Size = new System.Drawing.Size(75, 23);
        this.OkButton.TabIndex = 4;
        this.OkButton.Text = "OK";
        // 
        // line1
        // 
        this.line1.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left) 
                    | System.Windows.Forms.AnchorStyles.Right)));
        this.line1.ForeColor = System.Drawing.SystemColors.GrayText;
        this.line1.Location = new System.Drawing.Point(0, 277);
        this.line1.Name = "line1";
        this.line1.Size = new System.Drawing.Size(440, 4);
        this.line1.TabIndex = 53;
        this.line1.TabStop = false;
        this.line1.Text = "line1";
        // 
        // MessageLabel
        // 
        this.MessageLabel.BackColor = System.Drawing.SystemColors.Control;
        this.MessageLabel.Location = new System.Drawing.Point(64, 24);
        this.MessageLabel.Name = "labelInfo";
        this.MessageLabel.Size = new System.Drawing.Size(360, 173);
        this.MessageLabel.TabIndex = 54;
        this.MessageLabel.Text = "nLite is a tool for advanced configuration of Windows XP/2003/Vista setups.\n\n- Em" +
                "bed drivers directly into your Windows Setup CD. No more connecting floppy driv" +
                "es!\n- Perform unattended setup on all media including floppy. \n- Automate Syste" +
                "m Recovery Console.\n";
        // 
        // pictureBox
        // 
        this.pictureBox.Location = new System.Drawing.Point(24, 24);
        this.pictureBox.Name = "pictureBox";
        this.pictureBox.Size = new System.Drawing.Size(32, 32);
        this.pictureBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage;
        this.pictureBox.TabIndex = 61;
        this.pictureBox.TabStop = false;
        this.pictureBox.Paint += new System.Windows.Forms.PaintEventHandler(this.pictureBox_Paint);
        // 
        // linkWeb
        // 
        this.linkWeb.AutoSize = true;
        this.linkWeb.Location = new System.Drawing.Point(170, 28);
        this.linkWeb.Name = "linkWeb";
        this.linkWeb.Size = new System.Drawing.Size(27, 13);
        this.linkWeb.TabIndex = 62;
        this.linkWeb.TabStop = true;
        this.linkWeb.Text = "Web";
        this.linkWeb.LinkClicked += new System.Windows.Forms.LinkLabelLinkClickedEventHandler(this.linkWebSite_LinkClicked);
        // 
        // label1
        // 
        this.label1.AutoSize = true;
        this.label1.Location = new System.Drawing.Point(12, 200);
        this.label1.Name = "label1";
        this.label1.Size = new System.Drawing.Size(0, 13);
        this.label1.TabIndex = 63;
        // 
        // linkDevNotes
        // 
        this.linkDevNotes.AutoSize = true;
        this.linkDevNotes.Location = new System.Drawing.Point(240, 28);
        this.linkDevNotes.Name = "linkDevNotes";
        this.linkDevNotes.Size = new System.Drawing.Size(37, 13);
        this.linkDevNotes.TabIndex = 64;
        this.linkDevNotes.TabStop = true;
        this.linkDevNotes.Text = "Notes";
        this.linkDevNotes.LinkClicked += new System.Windows.Forms.LinkLabelLinkClickedEventHandler(this.linkDevNotes_LinkClicked);
        // 
        // LinksGroup
        // 
        this.LinksGroup.Controls.Add(this.LinksLabel);
        this.LinksGroup.Controls.Add(this.linkWeb);
        this.LinksGroup.Controls.Add(this.linkDevNotes);
        this.LinksGroup.Location = new System.Drawing.Point(67, 200);
        this.LinksGroup.Name = "groupLinks";
        this.LinksGroup.Size = new System.Drawing.Size(357, 71);
        this.LinksGroup.TabIndex = 65;
        this.LinksGroup.TabStop = false;
        this.LinksGroup.Text = "Links";
        // 
        // LinksLabel
        // 
        this.LinksLabel.AutoSize = true;
        this.LinksLabel.Location = new System.Drawing.Point(19, 28);
        this.LinksLabel.Name = "label3";
        this.LinksLabel.Size = new System.Drawing.Size(47, 13);
        this.LinksLabel.TabIndex = 65;
        this.LinksLabel.Text = "This";
        // 
        // AboutForm
        // 
        this.AutoScaleBaseSize = new System.Drawing.Size(5, 13);
        this.ClientSize = new System.Drawing.Size(442, 319);
        this.Controls.Add(this.LinksGroup);
        this.Controls.Add(this.label1);
        this.Controls.Add(this.pictureBox);
        this.Controls.Add(this.MessageLabel);
        this.Controls.Add(this.line1);
        this.Controls.Add(this.OkButton);
        this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow;
        this.MaximizeBox = false;
        this.Name = "nLite_Form_InfoAbout";
        this.ShowInTaskbar = false;
        this.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
        this.Text = "nLite Description";
        ((System.ComponentModel.ISupportInitialize)(this.pictureBox)).EndInit();
        this.LinksGroup.ResumeLayout(false);
        this.LinksGroup.PerformLayout();
        this.ResumeLayout(false);
        this.PerformLayout();

    }
	#endregion

	private void pictureBox_Paint(object sender, System.Windows.Forms.PaintEventArgs e)
	{
		// The box is cleared to the control colour on every paint before the icon is drawn at
		// (0,0). This keeps redraws from leaving old pixels behind.
		e.Graphics.Clear(SystemColors.Control);
		e.Graphics.DrawIcon(MainForm.programIcon, 0, 0);
	}

	private void linkWebSite_LinkClicked(object sender, System.Windows.Forms.LinkLabelLinkClickedEventArgs e)
	{
		// Any exception from Process.Start is swallowed, so a failed launch leaves the dialog open
		// with no message.
		try {System.Diagnostics.Process.Start("http://www.setupkit.example");}catch{}
	}

	private void linkDevNotes_LinkClicked(object sender, System.Windows.Forms.LinkLabelLinkClickedEventArgs e)
	{
		try {System.Diagnostics.Process.Start("http://www.setupkit.example/notes.html");}catch{}
	}

}
