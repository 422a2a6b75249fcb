/*
 * Builds a resizable dialog with a read-only text box that callers fill through the public
 * TextContent field. Closing only hides the form, so it can be shown again.
 */
using System;
using System.Drawing;
using System.Windows.Forms;

public sealed class TextViewerForm : Form
{
	public System.Windows.Forms.RichTextBox TextContent;
	private System.Windows.Forms.Button closeButton;
	private System.ComponentModel.Container components;

	public TextViewerForm()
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
		TextContent = new System.Windows.Forms.RichTextBox();
		closeButton = new System.Windows.Forms.Button();
		SuspendLayout();
		TextContent.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right;
		TextContent.Location = new System.Drawing.Point(8, 16);
		TextContent.Name = "tbErrors";
		TextContent.ReadOnly = true;
		TextContent.Size = new System.Drawing.Size(320, 243);
		TextContent.TabIndex = 0;
		TextContent.Text = "";
		closeButton.Anchor = System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right;
		closeButton.DialogResult = System.Windows.Forms.DialogResult.OK;
		closeButton.Location = new System.Drawing.Point(248, 267);
		closeButton.Name = "btnClose";
		closeButton.TabIndex = 1;
		closeButton.Text = "&Close";
		closeButton.Click += new System.EventHandler(CloseButton_Click);
		AutoScaleBaseSize = new System.Drawing.Size(5, 13);
		ClientSize = new System.Drawing.Size(336, 294);
		Controls.Add(closeButton);
		Controls.Add(TextContent);
		FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow;
		MaximizeBox = false;
		MinimumSize = new System.Drawing.Size(344, 320);
		Name = "cbErrors";
		StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
		Text = "cbErrors";
		ResumeLayout(false);
	}

	private void CloseButton_Click(object sender, EventArgs e)
	{
		// Hides the form instead of disposing it, so TextContent and its text stay available for
		// reuse.
		Hide();
	}
}
