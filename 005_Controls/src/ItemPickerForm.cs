/*
 * Lists names with checkboxes and filters them by the search box text. Every text change rebuilds
 * ItemList from two lists on MainForm. Names from hl_nodes_filename are added checked. Names from
 * hl_nodes_filename_all are added unchecked, and are grayed when MainForm.hsFilesToHide contains
 * them. OnItemCheck then keeps grayed rows from ever being checked.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

public sealed class ItemPickerForm : Form
{
    public Button OkButton;
    public TextBox SearchBox;
    public ListView ItemList;
    private ColumnHeader columnHeader;
    public new Button CancelButton;
    public Label StatusLabel;
    private Container components = null;

    public ItemPickerForm()
    {
        this.InitializeComponent();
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
        this.OkButton = new Button();
        this.SearchBox = new TextBox();
        this.ItemList = new ListView();
        this.columnHeader = new ColumnHeader();
        this.CancelButton = new Button();
        this.StatusLabel = new Label();
        base.SuspendLayout();
        this.OkButton.Anchor = AnchorStyles.Right | AnchorStyles.Bottom;
        this.OkButton.DialogResult = DialogResult.OK;
        this.OkButton.FlatStyle = FlatStyle.System;
        this.OkButton.Location = new System.Drawing.Point(208, 0x118);
        this.OkButton.Name = "OKButton";
        this.OkButton.Size = new System.Drawing.Size(75, 23);
        this.OkButton.TabIndex = 2;
        this.OkButton.Text = "OK";
        this.SearchBox.Anchor = AnchorStyles.Right | AnchorStyles.Left | AnchorStyles.Top;
        this.SearchBox.Location = new System.Drawing.Point(1, 8);
        this.SearchBox.Name = "searchbox";
        this.SearchBox.Size = new System.Drawing.Size(366, 20);
        this.SearchBox.TabIndex = 1;
        this.SearchBox.MouseDown += new MouseEventHandler(this.OnSearchMouseDown);
        this.SearchBox.TextChanged += new EventHandler(this.OnSearchTextChanged);
        this.ItemList.Anchor = AnchorStyles.Right | AnchorStyles.Bottom | AnchorStyles.Left | AnchorStyles.Top;
        this.ItemList.CheckBoxes = true;
        ListView.ColumnHeaderCollection columns = this.ItemList.Columns;
        ColumnHeader[] values = new ColumnHeader[] { this.columnHeader };
        columns.AddRange(values);
        this.ItemList.HeaderStyle = ColumnHeaderStyle.None;
        this.ItemList.Location = new System.Drawing.Point(1, 0x20);
        this.ItemList.MultiSelect = false;
        this.ItemList.Name = "found";
        this.ItemList.Size = new System.Drawing.Size(366, 240);
        this.ItemList.TabIndex = 57;
        this.ItemList.UseCompatibleStateImageBehavior = false;
        this.ItemList.View = View.Details;
        this.ItemList.ItemCheck += new ItemCheckEventHandler(this.OnItemCheck);
        this.columnHeader.Text = "";
        this.columnHeader.Width = 0x154;
        this.CancelButton.Anchor = AnchorStyles.Right | AnchorStyles.Bottom;
        this.CancelButton.DialogResult = DialogResult.Cancel;
        this.CancelButton.FlatStyle = FlatStyle.System;
        this.CancelButton.Location = new System.Drawing.Point(288, 0x118);
        this.CancelButton.Name = "CancelButton";
        this.CancelButton.Size = new System.Drawing.Size(75, 23);
        this.CancelButton.TabIndex = 3;
        this.CancelButton.Text = "Cancel";
        this.StatusLabel.Anchor = AnchorStyles.Right | AnchorStyles.Bottom | AnchorStyles.Left;
        this.StatusLabel.ForeColor = SystemColors.GrayText;
        this.StatusLabel.Location = new System.Drawing.Point(1, 280);
        this.StatusLabel.Name = "label1";
        this.StatusLabel.Size = new System.Drawing.Size(0xbf, 0x17);
        this.StatusLabel.TabIndex = 0x3b;
        this.StatusLabel.Text = "Select unchecked items to hide (grayed items are already hidden)";
        this.StatusLabel.TextAlign = ContentAlignment.MiddleLeft;
        base.AcceptButton = this.OkButton;
        this.AutoScaleBaseSize = new Size(5, 13);
        base.CancelButton = this.CancelButton;
        this.ClientSize = new System.Drawing.Size(0x170, 0x136);
        base.Controls.Add(this.StatusLabel);
        base.Controls.Add(this.CancelButton);
        base.Controls.Add(this.ItemList);
        base.Controls.Add(this.SearchBox);
        base.Controls.Add(this.OkButton);
        base.FormBorderStyle = FormBorderStyle.SizableToolWindow;
        base.MaximizeBox = false;
        this.MinimumSize = new System.Drawing.Size(0x178, 336);
        base.Name = "nLite_Form_InfoTree";
        base.ShowInTaskbar = false;
        base.SizeGripStyle = SizeGripStyle.Hide;
        base.StartPosition = FormStartPosition.CenterParent;
        this.Text = "Hide Components";
        base.ResumeLayout(false);
        base.PerformLayout();
    }

    private void OnSearchMouseDown(object sender, MouseEventArgs e)
    {
        // The box is emptied only when its text exactly equals LangStrings[906]; any other text is
        // left as typed.
        if (this.SearchBox.Text.Equals(MainForm.LangStrings[906]))
        {
            this.SearchBox.Text = string.Empty;
        }
    }

    public void OnSearchTextChanged(object sender, EventArgs e)
    {
        // Clears and refills the list on every keystroke, so earlier check changes made by the
        // user are lost.
        base.SuspendLayout();
        this.ItemList.Items.Clear();
        for (int i = 0; i < MainForm.hl_nodes_filename.Count; i++)
        {
            // An empty search string matches every name, because IndexOf of "" returns 0; an empty
            // box therefore lists everything.
            if (MainForm.hl_nodes_filename[i].IndexOf(this.SearchBox.Text, MainForm.Culture) > -1)
            {
                ListViewItem item = new ListViewItem(MainForm.hl_nodes_filename[i]);
                item.Checked = true;
                this.ItemList.Items.Add(item);
            }
        }
        // No duplicate check is made, so a name present in both source lists shows up twice, once
        // checked and once not.
        for (int j = 0; j < MainForm.hl_nodes_filename_all.Count; j++)
        {
            if (MainForm.hl_nodes_filename_all[j].IndexOf(this.SearchBox.Text, MainForm.Culture) > -1)
            {
                ListViewItem item2 = new ListViewItem(MainForm.hl_nodes_filename_all[j]);
                if (MainForm.hsFilesToHide.Contains(MainForm.hl_nodes_filename_all[j]))
                {
                    item2.ForeColor = SystemColors.GrayText;
                }
                this.ItemList.Items.Add(item2);
            }
        }
        // Sorting by text interleaves the checked and unchecked rows alphabetically instead of
        // keeping the two groups apart.
        this.ItemList.Sorting = SortOrder.Ascending;
        this.ItemList.Sort();
        base.ResumeLayout();
    }

    private void OnItemCheck(object sender, ItemCheckEventArgs e)
    {
        // ItemCheck fires before the state changes. Forcing NewValue to Unchecked here cancels any
        // attempt to check a grayed row.
        if (this.ItemList.Items[e.Index].ForeColor.Equals(SystemColors.GrayText))
        {
            e.NewValue = CheckState.Unchecked;
        }
    }
}
