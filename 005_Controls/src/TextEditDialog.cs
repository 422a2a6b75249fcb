/*
 * Builds an "Addons" dialog with two rich text boxes, each docked to fill its own group box, plus
 * a checkbox and OK/Cancel buttons. Callers reach every control through public fields.
 */
using System;
using System.Drawing;
using System.ComponentModel;
using System.Windows.Forms;

public sealed class TextEditDialog : System.Windows.Forms.Form {
    public System.Windows.Forms.RichTextBox SecondaryTextBox;
    public System.Windows.Forms.RichTextBox PrimaryTextBox;
    public System.Windows.Forms.Button OkButton;
    private System.Windows.Forms.Panel headerPanel;
    public System.Windows.Forms.Label HeaderLabel;
    /// <summary>
    /// Shadows Form.CancelButton. The form's own property is pointed at this button, so Escape
    /// cancels the dialog.
    /// </summary>
    public new System.Windows.Forms.Button CancelButton;
    public System.Windows.Forms.GroupBox PrimaryGroup;
    public System.Windows.Forms.GroupBox SecondaryGroup;
    public System.Windows.Forms.CheckBox CheckOption;
    private SeparatorControl separatorLine;
    private System.ComponentModel.Container components;

    public TextEditDialog() {
        InitializeComponent();
    }
    protected override void Dispose(bool disposing) {
        if (disposing && components != null) {
            components.Dispose();
        }
        base.Dispose(disposing);
    }

    private void InitializeComponent() {
        this.SecondaryTextBox = new System.Windows.Forms.RichTextBox();
        this.PrimaryTextBox = new System.Windows.Forms.RichTextBox();
        this.OkButton = new System.Windows.Forms.Button();
        this.headerPanel = new System.Windows.Forms.Panel();
        this.HeaderLabel = new System.Windows.Forms.Label();
        this.CancelButton = new System.Windows.Forms.Button();
        this.PrimaryGroup = new System.Windows.Forms.GroupBox();
        this.SecondaryGroup = new System.Windows.Forms.GroupBox();
        this.CheckOption = new System.Windows.Forms.CheckBox();
        this.separatorLine = new SeparatorControl();
        this.headerPanel.SuspendLayout();
        this.PrimaryGroup.SuspendLayout();
        this.SecondaryGroup.SuspendLayout();
        this.SuspendLayout();
        // 
        // txtExclusion
        // 
        this.SecondaryTextBox.AllowDrop = true;
        this.SecondaryTextBox.BackColor = System.Drawing.SystemColors.Window;
        this.SecondaryTextBox.BorderStyle = System.Windows.Forms.BorderStyle.None;
        this.SecondaryTextBox.Dock = System.Windows.Forms.DockStyle.Fill;
        this.SecondaryTextBox.ForeColor = System.Drawing.SystemColors.ControlText;
        this.SecondaryTextBox.Location = new System.Drawing.Point(3, 16);
        this.SecondaryTextBox.Name = "txtExclusion";
        this.SecondaryTextBox.Size = new System.Drawing.Size(462, 120);
        this.SecondaryTextBox.TabIndex = 1;
        this.SecondaryTextBox.Text = "";
        // 
        // txtInfo
        // 
        this.PrimaryTextBox.AllowDrop = true;
        this.PrimaryTextBox.BackColor = System.Drawing.SystemColors.Window;
        this.PrimaryTextBox.BorderStyle = System.Windows.Forms.BorderStyle.None;
        this.PrimaryTextBox.Dock = System.Windows.Forms.DockStyle.Fill;
        this.PrimaryTextBox.ForeColor = System.Drawing.SystemColors.ControlText;
        this.PrimaryTextBox.Location = new System.Drawing.Point(3, 16);
        this.PrimaryTextBox.Name = "txtInfo";
        this.PrimaryTextBox.Size = new System.Drawing.Size(462, 120);
        this.PrimaryTextBox.TabIndex = 0;
        this.PrimaryTextBox.Text = "";
        // 
        // btnOk
        // 
        this.OkButton.Anchor = System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right;
        this.OkButton.DialogResult = System.Windows.Forms.DialogResult.OK;
        this.OkButton.FlatStyle = System.Windows.Forms.FlatStyle.System;
        this.OkButton.Location = new System.Drawing.Point(314, 415);
        this.OkButton.Name = "btnOk";
        this.OkButton.Size = new System.Drawing.Size(75, 23);
        this.OkButton.TabIndex = 2;
        this.OkButton.Text = "&OK";
        // 
        // panel1
        // 
        this.headerPanel.BackColor = System.Drawing.Color.FromArgb(28, 64, 121);
        this.headerPanel.Controls.Add(this.HeaderLabel);
        this.headerPanel.Dock = System.Windows.Forms.DockStyle.Top;
        this.headerPanel.Location = new System.Drawing.Point(0, 0);
        this.headerPanel.MinimumSize = new System.Drawing.Size(492, 56);
        this.headerPanel.Name = "panel1";
        this.headerPanel.Size = new System.Drawing.Size(492, 74);
        this.headerPanel.TabIndex = 51;
        this.headerPanel.Resize += new System.EventHandler(this.HandleResize);
        // 
        // lblName
        // 
        this.HeaderLabel.Dock = System.Windows.Forms.DockStyle.Fill;
        this.HeaderLabel.ForeColor = System.Drawing.Color.WhiteSmoke;
        this.HeaderLabel.Location = new System.Drawing.Point(0, 0);
        this.HeaderLabel.Name = "lblName";
        this.HeaderLabel.Padding = new System.Windows.Forms.Padding(5, 0, 5, 0);
        this.HeaderLabel.Size = new System.Drawing.Size(492, 74);
        this.HeaderLabel.TabIndex = 8;
        this.HeaderLabel.Text = "Addon manager";
        this.HeaderLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
        // 
        // btnCancel
        // 
        this.CancelButton.Anchor = System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right;
        this.CancelButton.DialogResult = System.Windows.Forms.DialogResult.Cancel;
        this.CancelButton.FlatStyle = System.Windows.Forms.FlatStyle.System;
        this.CancelButton.Location = new System.Drawing.Point(402, 415);
        this.CancelButton.Name = "btnCancel";
        this.CancelButton.Size = new System.Drawing.Size(75, 23);
        this.CancelButton.TabIndex = 3;
        this.CancelButton.Text = "Cancel";
        // 
        // groupBox2
        // 
        this.PrimaryGroup.Controls.Add(this.PrimaryTextBox);
        this.PrimaryGroup.FlatStyle = System.Windows.Forms.FlatStyle.System;
        this.PrimaryGroup.Location = new System.Drawing.Point(12, 80);
        this.PrimaryGroup.Name = "groupBox2";
        this.PrimaryGroup.Size = new System.Drawing.Size(468, 139);
        this.PrimaryGroup.TabIndex = 53;
        this.PrimaryGroup.TabStop = false;
        this.PrimaryGroup.Text = "groupBox2";
        // 
        // groupBox1
        // 
        this.SecondaryGroup.Controls.Add(this.SecondaryTextBox);
        this.SecondaryGroup.Location = new System.Drawing.Point(12, 225);
        this.SecondaryGroup.Name = "groupBox1";
        this.SecondaryGroup.Size = new System.Drawing.Size(468, 139);
        this.SecondaryGroup.TabIndex = 54;
        this.SecondaryGroup.TabStop = false;
        this.SecondaryGroup.Text = "groupBox1";
        // 
        // cbUseMuForRegion
        // 
        this.CheckOption.AutoSize = true;
        this.CheckOption.Location = new System.Drawing.Point(12, 370);
        this.CheckOption.Name = "cbUseMuForRegion";
        this.CheckOption.Size = new System.Drawing.Size(187, 17);
        this.CheckOption.TabIndex = 55;
        this.CheckOption.Text = "Exclude addon files by default";
        this.CheckOption.UseVisualStyleBackColor = true;
        // 
        // line1
        // 
        this.separatorLine.Anchor = System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right;
        this.separatorLine.ForeColor = System.Drawing.SystemColors.GrayText;
        this.separatorLine.Location = new System.Drawing.Point(0, 397);
        this.separatorLine.Name = "line1";
        this.separatorLine.Size = new System.Drawing.Size(496, 4);
        this.separatorLine.TabIndex = 52;
        this.separatorLine.TabStop = false;
        this.separatorLine.Text = "line1";
        // 
        // AddonManager
        // 
        this.AutoScaleBaseSize = new System.Drawing.Size(5, 13);
        base.CancelButton = this.CancelButton;
        this.ClientSize = new System.Drawing.Size(492, 450);
        this.Controls.Add(this.CheckOption);
        this.Controls.Add(this.SecondaryGroup);
        this.Controls.Add(this.PrimaryGroup);
        this.Controls.Add(this.CancelButton);
        this.Controls.Add(this.separatorLine);
        this.Controls.Add(this.headerPanel);
        this.Controls.Add(this.OkButton);
        this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow;
        this.MaximizeBox = false;
        this.MinimizeBox = false;
        this.MinimumSize = new System.Drawing.Size(400, 400);
        this.Name = "AddonManager";
        this.ShowInTaskbar = false;
        this.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide;
        this.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
        this.Text = "Addons";
        this.Resize += new System.EventHandler(this.HandleResize);
        this.headerPanel.ResumeLayout(false);
        this.PrimaryGroup.ResumeLayout(false);
        this.SecondaryGroup.ResumeLayout(false);
        this.ResumeLayout(false);
        this.PerformLayout();
    }

    /// <summary>
    /// Receives Resize events from both the form and the header panel.
    /// </summary>
    private void HandleResize(object sender, System.EventArgs e) {
    }
}
