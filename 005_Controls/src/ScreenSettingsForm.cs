/*
 * Lets the user enter a width and height, with width limited to 640–3000 and height to 480–3000.
 * The constructor prefills both boxes from the primary screen size and then replaces the label and
 * Cancel texts from MainForm.LangStrings.
 */
using System;
using System.Drawing;
using System.ComponentModel;
using System.Windows.Forms;

public sealed class ScreenSettingsForm : System.Windows.Forms.Form
{
	public new System.Windows.Forms.Button CancelButton;
	public System.Windows.Forms.Button OkButton;
	private System.Windows.Forms.Label label1;
	private System.Windows.Forms.Label label2;
	private System.Windows.Forms.Label label3;
	public System.Windows.Forms.NumericUpDown HeightBox;
	public System.Windows.Forms.NumericUpDown WidthBox;
	private SeparatorControl line3;
	/// <summary>
	/// Required designer variable.
	/// </summary>
	private System.ComponentModel.Container components = null;

    public ScreenSettingsForm() { InitializeComponent();
        // Setting Value outside Minimum or Maximum throws ArgumentOutOfRangeException, which is
        // swallowed here. For example, a 1024x400 screen sets width to 1024, then the height
        // assignment throws and height stays at 480.
        try
        {
            WidthBox.Value = System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width;
            HeightBox.Value = System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height;
        }
        catch { }
        label1.Text = MainForm.LangStrings[557];
        label2.Text = MainForm.LangStrings[552];
        label3.Text = MainForm.LangStrings[558];

        CancelButton.Text = MainForm.LangStrings[4];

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
		this.CancelButton = new System.Windows.Forms.Button();
		this.OkButton = new System.Windows.Forms.Button();
		this.label1 = new System.Windows.Forms.Label();
		this.label2 = new System.Windows.Forms.Label();
        this.label3 = new System.Windows.Forms.Label();
        this.WidthBox = new System.Windows.Forms.NumericUpDown();
		this.HeightBox = new System.Windows.Forms.NumericUpDown();
		this.line3 = new SeparatorControl();
		((System.ComponentModel.ISupportInitialize)(this.HeightBox)).BeginInit();
		((System.ComponentModel.ISupportInitialize)(this.WidthBox)).BeginInit();
		this.SuspendLayout();
		// 
		// CancelButton
		// 
		this.CancelButton.DialogResult = System.Windows.Forms.DialogResult.Cancel;
		this.CancelButton.FlatStyle = System.Windows.Forms.FlatStyle.System;
		this.CancelButton.Location = new System.Drawing.Point(216, 192);
		this.CancelButton.Name = "CancelButton";
		this.CancelButton.TabIndex = 0;
		this.CancelButton.Text = "Cancel";
		// 
		// OkButton
		// 
		this.OkButton.DialogResult = System.Windows.Forms.DialogResult.OK;
		this.OkButton.FlatStyle = System.Windows.Forms.FlatStyle.System;
		this.OkButton.Location = new System.Drawing.Point(136, 192);
		this.OkButton.Name = "OKButton";
		this.OkButton.TabIndex = 1;
		this.OkButton.Text = "OK";
		// 
		// label1
		// 
		this.label1.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
		this.label1.Location = new System.Drawing.Point(48, 96);
		this.label1.Name = "label1";
		this.label1.TabIndex = 2;
		this.label1.Text = "Width:";
		this.label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
		// 
		// label2
		// 
		this.label2.Dock = System.Windows.Forms.DockStyle.Top;
		this.label2.Location = new System.Drawing.Point(0, 0);
		this.label2.Name = "label2";
		this.label2.Size = new System.Drawing.Size(298, 64);
		this.label2.TabIndex = 4;
        this.label2.Text = "Enter the new window size:";
		this.label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
		// 
		// label3
		// 
		this.label3.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
		this.label3.Location = new System.Drawing.Point(168, 96);
		this.label3.Name = "label3";
		this.label3.TabIndex = 5;
		this.label3.Text = "Height:";
		this.label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
		// 
		// HeightBox
		// 
		this.HeightBox.Location = new System.Drawing.Point(168, 120);
		this.HeightBox.Maximum = new System.Decimal(new int[] {
																											   3000,
																											   0,
																											   0,
																											   0});
		this.HeightBox.Minimum = new System.Decimal(new int[] {
																										   480,
																										   0,
																										   0,
																										   0});
		this.HeightBox.Name = "height";
		this.HeightBox.Size = new System.Drawing.Size(72, 20);
		this.HeightBox.TabIndex = 2;
		this.HeightBox.Value = new System.Decimal(new int[] {
																										 480,
																										 0,
																										 0,
																										 0});
		// 
		// WidthBox
		// 
		this.WidthBox.Location = new System.Drawing.Point(48, 120);
		this.WidthBox.Maximum = new System.Decimal(new int[] {
																											 3000,
																											 0,
																											 0,
																											 0});
		this.WidthBox.Minimum = new System.Decimal(new int[] {
																										 640,
																										 0,
																										 0,
																										 0});
		this.WidthBox.Name = "width";
		this.WidthBox.Size = new System.Drawing.Size(72, 20);
		this.WidthBox.TabIndex = 1;
		this.WidthBox.Value = new System.Decimal(new int[] {
																										640,
																										0,
																										0,
																										0});
		this.line3.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left) 
			| System.Windows.Forms.AnchorStyles.Right));
		this.line3.ForeColor = System.Drawing.SystemColors.GrayText;
        this.line3.Location = new System.Drawing.Point(1, 184);
		this.line3.Name = "line3";
		this.line3.Size = new System.Drawing.Size(296, 4);
		this.line3.TabIndex = 55;
		this.line3.TabStop = false;
		this.line3.Text = "line3";
		// 
		// ScreenSettingsForm
		// 
		this.AcceptButton = this.OkButton;
		this.AutoScaleBaseSize = new System.Drawing.Size(5, 13);
		base.CancelButton = this.CancelButton;
		this.ClientSize = new System.Drawing.Size(298, 224);
		this.ControlBox = false;
		this.Controls.Add(this.line3);
		this.Controls.Add(this.WidthBox);
		this.Controls.Add(this.HeightBox);
		this.Controls.Add(this.label3);
		this.Controls.Add(this.label2);
		this.Controls.Add(this.label1);
		this.Controls.Add(this.OkButton);
		this.Controls.Add(this.CancelButton);
		this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow;
		this.MaximizeBox = false;
		this.Name = "nLite_Form_InfoGoto";
		this.ShowInTaskbar = false;
		this.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
		this.Text = "Size";
		((System.ComponentModel.ISupportInitialize)(this.HeightBox)).EndInit();
		((System.ComponentModel.ISupportInitialize)(this.WidthBox)).EndInit();
		this.ResumeLayout(false);

	}
	#endregion
}
