using System.Collections.Generic;
using System.Drawing;
using System.Windows.Forms;

namespace Gui
{
	/// <summary>
	/// A tree whose nodes are Unchecked, Checked or Indeterminate. A parent follows its children:
	/// Checked when all are Checked, Unchecked when all are Unchecked, Indeterminate otherwise.
	/// Clicking a node's box checks it with everything below it, or unchecks it if it was not
	/// Unchecked.
	/// </summary>
	public class TriStateTreeView : TreeView
	{
		Dictionary<TreeNode, NodeKind.NodeCheckState> states = new Dictionary<TreeNode, NodeKind.NodeCheckState>();

		public TriStateTreeView()
		{
			StateImageList = new ImageList();
			StateImageList.ImageSize = new Size(16, 16);
			ButtonState[] looks = { ButtonState.Normal, ButtonState.Checked, ButtonState.Checked };
			for (int i = 0; i < looks.Length; i++)
			{
				Bitmap box = new Bitmap(16, 16);
				using (Graphics g = Graphics.FromImage(box))
				{
					if (i == 2) ControlPaint.DrawMixedCheckBox(g, 2, 2, 12, 12, looks[i]);
					else ControlPaint.DrawCheckBox(g, 2, 2, 12, 12, looks[i]);
				}
				StateImageList.Images.Add(box);
			}
		}

		public NodeKind.NodeCheckState GetCheckState(TreeNode node)
		{
			NodeKind.NodeCheckState state;
			return states.TryGetValue(node, out state) ? state : NodeKind.NodeCheckState.Unchecked;
		}
		public NodeKind.NodeCheckState GetStatus(TreeNode node) {return GetCheckState(node);}
		public NodeKind.NodeCheckState bzp(TreeNode node) {return GetCheckState(node);}

		public void SetCheckState(TreeNode node, NodeKind.NodeCheckState state) {SetNodeState(node, state);}

		/// <summary>
		/// Sets this node and every node below it, then brings its parents in line.
		/// </summary>
		public void SetNodeState(TreeNode node, NodeKind.NodeCheckState state)
		{
			SetBranch(node, state);
			UpdateParents(node);
		}

		void SetBranch(TreeNode node, NodeKind.NodeCheckState state)
		{
			Store(node, state);
			foreach (TreeNode child in node.Nodes) SetBranch(child, state);
		}

		void Store(TreeNode node, NodeKind.NodeCheckState state)
		{
			states[node] = state;
			node.StateImageIndex = (int)state;
		}

		void UpdateParents(TreeNode node)
		{
			for (TreeNode parent = node.Parent; parent != null; parent = parent.Parent)
			{
				bool allChecked = true, allUnchecked = true;
				foreach (TreeNode child in parent.Nodes)
				{
					NodeKind.NodeCheckState s = GetCheckState(child);
					if (s != NodeKind.NodeCheckState.Checked) allChecked = false;
					if (s != NodeKind.NodeCheckState.Unchecked) allUnchecked = false;
				}
				Store(parent, allChecked ? NodeKind.NodeCheckState.Checked : allUnchecked ? NodeKind.NodeCheckState.Unchecked : NodeKind.NodeCheckState.Indeterminate);
			}
		}

		protected override void OnNodeMouseClick(TreeNodeMouseClickEventArgs e)
		{
			base.OnNodeMouseClick(e);
			if (e.Button == MouseButtons.Left && HitTest(e.Location).Location == TreeViewHitTestLocations.StateImage)
				SetNodeState(e.Node, GetCheckState(e.Node) == NodeKind.NodeCheckState.Unchecked ? NodeKind.NodeCheckState.Checked : NodeKind.NodeCheckState.Unchecked);
		}
	}
}
