/*
 * Builds a fixed-size "Advanced" settings dialog: labelled checkboxes under a blue header, with OK
 * and Cancel buttons whose DialogResult values close it. Every control is a public field, so
 * callers can set and read checkbox states around ShowDialog.
 */
using System.Drawing;
using System.ComponentModel;
using System.Windows.Forms;

public sealed class OptionsDialog : System.Windows.Forms.Form {
    public System.Windows.Forms.CheckBox OptionSix;
    public System.Windows.Forms.CheckBox OptionTwo;
    public System.Windows.Forms.CheckBox OptionSeven;
    public System.Windows.Forms.Button OkButton;
    /// <summary>
    /// Hides Form.CancelButton behind a button field. InitializeComponent assigns this button to
    /// base.CancelButton, so Escape still presses it.
    /// </summary>
    public new System.Windows.Forms.Button CancelButton;
    public System.Windows.Forms.CheckBox OptionNine;
    private System.Windows.Forms.Panel headerPanel;
    public System.Windows.Forms.Label HeaderLabel;
    public System.Windows.Forms.CheckBox OptionThirteen;
    public System.Windows.Forms.CheckBox OptionOne;
    public System.Windows.Forms.CheckBox OptionFour;
    private SeparatorControl separatorLine;
    public System.Windows.Forms.CheckBox OptionThree;
    public System.Windows.Forms.CheckBox OptionFive;
    public System.Windows.Forms.CheckBox OptionEight;
    public System.Windows.Forms.CheckBox OptionTen;
    public System.Windows.Forms.CheckBox OptionEleven;
    public System.Windows.Forms.CheckBox OptionTwelve;
    public System.Windows.Forms.CheckBox OptionFiftyFour;
    public System.Windows.Forms.CheckBox OptionFiftyFive;
    private System.ComponentModel.Container components;

    public OptionsDialog() {
        InitializeComponent();
    }
    protected override void Dispose(bool disposing) {
        if (disposing && components != null) {
            components.Dispose();
        }
        base.Dispose(disposing);
    }

    /// <summary>
    /// Layout is suspended while every control is created and placed, then resumed once at the end.
    /// Each control's Name string differs from its field name, so any lookup by Name must use those
    /// strings.
    /// </summary>
    private void InitializeComponent() {
        this.OptionSix = new System.Windows.Forms.CheckBox();
        this.OptionTwo = new System.Windows.Forms.CheckBox();
        this.OptionSeven = new System.Windows.Forms.CheckBox();
        this.OkButton = new System.Windows.Forms.Button();
        this.CancelButton = new System.Windows.Forms.Button();
        this.OptionNine = new System.Windows.Forms.CheckBox();
        this.headerPanel = new System.Windows.Forms.Panel();
        this.HeaderLabel = new System.Windows.Forms.Label();
        this.OptionThirteen = new System.Windows.Forms.CheckBox();
        this.OptionOne = new System.Windows.Forms.CheckBox();
        this.OptionFour = new System.Windows.Forms.CheckBox();
        this.separatorLine = new SeparatorControl();
        this.OptionThree = new System.Windows.Forms.CheckBox();
        this.OptionFive = new System.Windows.Forms.CheckBox();
        this.OptionEight = new System.Windows.Forms.CheckBox();
        this.OptionTen = new System.Windows.Forms.CheckBox();
        this.OptionEleven = new System.Windows.Forms.CheckBox();
        this.OptionTwelve = new System.Windows.Forms.CheckBox();
        this.OptionFiftyFour = new System.Windows.Forms.CheckBox();
        this.OptionFiftyFive = new System.Windows.Forms.CheckBox();
        this.headerPanel.SuspendLayout();
        this.SuspendLayout();
        // 
        // cbUseMuForRegion
        // 
        this.OptionSix.FlatStyle = System.Windows.Forms.FlatStyle.System;
        this.OptionSix.Location = new System.Drawing.Point(16, 268);
        this.OptionSix.Name = "cbUseMuForRegion";
        this.OptionSix.Size = new System.Drawing.Size(374, 24);
        this.OptionSix.TabIndex = 6;
        this.OptionSix.Text = "Validate setup files for all languages and use MU as regional settings source";
        // 
        // cbShowHiddenOnly
        // 
        this.OptionTwo.FlatStyle = System.Windows.Forms.FlatStyle.System;
        this.OptionTwo.Location = new System.Drawing.Point(16, 100);
        this.OptionTwo.Name = "cbShowHiddenOnly";
        this.OptionTwo.Size = new System.Drawing.Size(374, 24);
        this.OptionTwo.TabIndex = 2;
        this.OptionTwo.Text = "Show components which are hidden by default";
        // 
        // cbUseUnattendedLanguage
        // 
        this.OptionSeven.FlatStyle = System.Windows.Forms.FlatStyle.System;
        this.OptionSeven.Location = new System.Drawing.Point(16, 340);
        this.OptionSeven.Name = "cbUseUnattendedLanguage";
        this.OptionSeven.Size = new System.Drawing.Size(374, 24);
        this.OptionSeven.TabIndex = 7;
        this.OptionSeven.Text = "Change Windows language only if set in unattended";
        // 
        // btnOk
        // 
        this.OkButton.Anchor = System.Windows.Forms.AnchorStyles.Bottom;
        this.OkButton.DialogResult = System.Windows.Forms.DialogResult.OK;
        this.OkButton.FlatStyle = System.Windows.Forms.FlatStyle.System;
        this.OkButton.Location = new System.Drawing.Point(243, 431);
        this.OkButton.Name = "btnOk";
        this.OkButton.Size = new System.Drawing.Size(75, 23);
        this.OkButton.TabIndex = 14;
        this.OkButton.Text = "&OK";
        // 
        // btnCancel
        // 
        this.CancelButton.Anchor = System.Windows.Forms.AnchorStyles.Bottom;
        this.CancelButton.DialogResult = System.Windows.Forms.DialogResult.Cancel;
        this.CancelButton.FlatStyle = System.Windows.Forms.FlatStyle.System;
        this.CancelButton.Location = new System.Drawing.Point(324, 431);
        this.CancelButton.Name = "btnCancel";
        this.CancelButton.Size = new System.Drawing.Size(75, 23);
        this.CancelButton.TabIndex = 15;
        this.CancelButton.Text = "Cancel";
        // 
        // cbUseUnattendedSettings
        // 
        this.OptionNine.FlatStyle = System.Windows.Forms.FlatStyle.System;
        this.OptionNine.Location = new System.Drawing.Point(16, 388);
        this.OptionNine.Name = "cbUseUnattendedSettings";
        this.OptionNine.Size = new System.Drawing.Size(374, 24);
        this.OptionNine.TabIndex = 9;
        this.OptionNine.Text = "Change Windows settings found in unattended file";
        // 
        // panel1
        // 
        this.headerPanel.BackColor = System.Drawing.Color.FromArgb(28, 64, 121);
        this.headerPanel.Controls.Add(this.HeaderLabel);
        this.headerPanel.Dock = System.Windows.Forms.DockStyle.Top;
        this.headerPanel.Location = new System.Drawing.Point(0, 0);
        this.headerPanel.Name = "panel1";
        this.headerPanel.Size = new System.Drawing.Size(411, 64);
        this.headerPanel.TabIndex = 11;
        // 
        // lblName
        // 
        this.HeaderLabel.BackColor = System.Drawing.Color.FromArgb(28, 64, 121);
        this.HeaderLabel.Dock = System.Windows.Forms.DockStyle.Top;
        this.HeaderLabel.ForeColor = System.Drawing.Color.WhiteSmoke;
        this.HeaderLabel.Location = new System.Drawing.Point(0, 0);
        this.HeaderLabel.Name = "lblName";
        this.HeaderLabel.Padding = new System.Windows.Forms.Padding(5, 0, 5, 0);
        this.HeaderLabel.Size = new System.Drawing.Size(411, 64);
        this.HeaderLabel.TabIndex = 8;
        this.HeaderLabel.Text = "Advanced settings";
        this.HeaderLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
        // 
        // cbOfflineRegistry
        // 
        this.OptionThirteen.Anchor = System.Windows.Forms.AnchorStyles.Bottom;
        this.OptionThirteen.FlatStyle = System.Windows.Forms.FlatStyle.System;
        this.OptionThirteen.Location = new System.Drawing.Point(16, 430);
        this.OptionThirteen.Name = "cbOfflineRegistry";
        this.OptionThirteen.Size = new System.Drawing.Size(220, 24);
        this.OptionThirteen.TabIndex = 13;
        this.OptionThirteen.Text = "Save registry changes directly to the ISO";
        // 
        // cbParseFilesForDepedencies
        // 
        this.OptionOne.FlatStyle = System.Windows.Forms.FlatStyle.System;
        this.OptionOne.Location = new System.Drawing.Point(16, 76);
        this.OptionOne.Name = "cbParseFilesForDepedencies";
        this.OptionOne.Size = new System.Drawing.Size(374, 24);
        this.OptionOne.TabIndex = 1;
        this.OptionOne.Text = "Parse component description and resolve dependencies";
        // 
        // cbUseFolderNames
        // 
        this.OptionFour.FlatStyle = System.Windows.Forms.FlatStyle.System;
        this.OptionFour.Location = new System.Drawing.Point(16, 220);
        this.OptionFour.Name = "cbUseFolderNames";
        this.OptionFour.Size = new System.Drawing.Size(374, 24);
        this.OptionFour.TabIndex = 4;
        this.OptionFour.Text = "Always show folder names instead of detected components";
        // 
        // line1
        // 
        this.separatorLine.Anchor = System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right;
        this.separatorLine.ForeColor = System.Drawing.SystemColors.GrayText;
        this.separatorLine.Location = new System.Drawing.Point(0, 421);
        this.separatorLine.Name = "line1";
        this.separatorLine.Size = new System.Drawing.Size(409, 4);
        this.separatorLine.TabIndex = 53;
        this.separatorLine.TabStop = false;
        this.separatorLine.Text = "line1";
        // 
        // cbCleanTmpToHdOnly
        // 
        this.OptionThree.FlatStyle = System.Windows.Forms.FlatStyle.System;
        this.OptionThree.Location = new System.Drawing.Point(16, 172);
        this.OptionThree.Name = "cbCleanTmpToHdOnly";
        this.OptionThree.Size = new System.Drawing.Size(374, 24);
        this.OptionThree.TabIndex = 3;
        this.OptionThree.Text = "Use harddisk instead of memory for working folder cleanup";
        // 
        // cbStrictVersionChecking
        // 
        this.OptionFive.FlatStyle = System.Windows.Forms.FlatStyle.System;
        this.OptionFive.Location = new System.Drawing.Point(16, 244);
        this.OptionFive.Name = "cbStrictVersionChecking";
        this.OptionFive.Size = new System.Drawing.Size(374, 24);
        this.OptionFive.TabIndex = 5;
        this.OptionFive.Text = "Don\'t use latest hotfix if it\'s lower version than the previous one";
        // 
        // cbRemoveAutorun
        // 
        this.OptionEight.FlatStyle = System.Windows.Forms.FlatStyle.System;
        this.OptionEight.Location = new System.Drawing.Point(16, 364);
        this.OptionEight.Name = "cbRemoveAutorun";
        this.OptionEight.Size = new System.Drawing.Size(374, 24);
        this.OptionEight.TabIndex = 8;
        this.OptionEight.Text = "Remove autorun from ISO";
        // 
        // cbPermitAddonRemoval
        // 
        this.OptionTen.FlatStyle = System.Windows.Forms.FlatStyle.System;
        this.OptionTen.Location = new System.Drawing.Point(16, 292);
        this.OptionTen.Name = "cbPermitAddonRemoval";
        this.OptionTen.Size = new System.Drawing.Size(374, 24);
        this.OptionTen.TabIndex = 10;
        this.OptionTen.Text = "Mark extra components found in setup folder with orange color";
        // 
        // cbHackRemoveAutorun
        // 
        this.OptionEleven.FlatStyle = System.Windows.Forms.FlatStyle.System;
        this.OptionEleven.Location = new System.Drawing.Point(16, 196);
        this.OptionEleven.Name = "cbHackRemoveAutorun";
        this.OptionEleven.Size = new System.Drawing.Size(374, 24);
        this.OptionEleven.TabIndex = 11;
        this.OptionEleven.Text = "Disable autorun for XP systems using compression";
        // 
        // cbAlwaysShowSwapWarning
        // 
        this.OptionTwelve.FlatStyle = System.Windows.Forms.FlatStyle.System;
        this.OptionTwelve.Location = new System.Drawing.Point(16, 148);
        this.OptionTwelve.Name = "cbAlwaysShowSwapWarning";
        this.OptionTwelve.Size = new System.Drawing.Size(374, 24);
        this.OptionTwelve.TabIndex = 12;
        this.OptionTwelve.Text = "Continue registry editing after file swaping warning";
        // 
        // cbDisReadOnlyAfterISO
        // 
        this.OptionFiftyFour.FlatStyle = System.Windows.Forms.FlatStyle.System;
        this.OptionFiftyFour.Location = new System.Drawing.Point(16, 316);
        this.OptionFiftyFour.Name = "cbDisReadOnlyAfterISO";
        this.OptionFiftyFour.Size = new System.Drawing.Size(374, 24);
        this.OptionFiftyFour.TabIndex = 54;
        this.OptionFiftyFour.Text = "Remove write protection after creating ISO";
        // 
        // cbHardlinks
        // 
        this.OptionFiftyFive.FlatStyle = System.Windows.Forms.FlatStyle.System;
        this.OptionFiftyFive.Location = new System.Drawing.Point(16, 124);
        this.OptionFiftyFive.Name = "cbHardlinks";
        this.OptionFiftyFive.Size = new System.Drawing.Size(374, 24);
        this.OptionFiftyFive.TabIndex = 55;
        this.OptionFiftyFive.Text = "Use hardlinks in work folder";
        // 
        // AdvancedSettings
        // 
        this.AcceptButton = this.OkButton;
        this.AutoScaleBaseSize = new System.Drawing.Size(5, 13);
        base.CancelButton = this.CancelButton;
        this.ClientSize = new System.Drawing.Size(411, 462);
        this.Controls.Add(this.OptionFiftyFive);
        this.Controls.Add(this.OptionFiftyFour);
        this.Controls.Add(this.OptionTwelve);
        this.Controls.Add(this.OptionEleven);
        this.Controls.Add(this.OptionTen);
        this.Controls.Add(this.OptionEight);
        this.Controls.Add(this.OptionFive);
        this.Controls.Add(this.OptionThree);
        this.Controls.Add(this.separatorLine);
        this.Controls.Add(this.OptionFour);
        this.Controls.Add(this.OptionOne);
        this.Controls.Add(this.headerPanel);
        this.Controls.Add(this.OptionNine);
        this.Controls.Add(this.OptionSeven);
        this.Controls.Add(this.OptionTwo);
        this.Controls.Add(this.OptionSix);
        this.Controls.Add(this.OkButton);
        this.Controls.Add(this.CancelButton);
        this.Controls.Add(this.OptionThirteen);
        this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow;
        this.MaximizeBox = false;
        this.Name = "AdvancedSettings";
        this.ShowInTaskbar = false;
        this.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
        this.Text = "Advanced";
        this.headerPanel.ResumeLayout(false);
        this.ResumeLayout(false);
    }
}
