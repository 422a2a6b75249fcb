using System.Collections;
using System.Windows.Forms;

/// <summary>
/// A list row together with the column it is sorted by. RowComparer orders rows by that
/// column's text through ListViewItemComparer, ascending or descending.
/// </summary>
internal sealed class SortableRow
{
	public ListViewItem Item;
	public int Column;

	public SortableRow(ListViewItem item, int column)
	{
		this.Item = item;
		this.Column = column;
	}

	public sealed class RowComparer : IComparer
	{
		private bool ascending;

		public RowComparer(bool ascending) {this.ascending = ascending;}

		public int Compare(object x, object y)
		{
			SortableRow a = (SortableRow)x;
			return new ListViewItemComparer(a.Column, ascending ? SortOrder.Ascending : SortOrder.Descending).Compare(a.Item, ((SortableRow)y).Item);
		}
	}
}
