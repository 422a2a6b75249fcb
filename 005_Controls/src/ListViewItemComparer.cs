/*
 * Orders ListView rows by the text in one sub-item column. It passes both texts to
 * TextComparer.bri and flips the sign for descending order.
 */
using System.Collections;
using System.Windows.Forms;

internal sealed class ListViewItemComparer : System.Collections.IComparer {
    private int column;
    private System.Windows.Forms.SortOrder order;
    
    public ListViewItemComparer() {
        this.column = 0;
        this.order = System.Windows.Forms.SortOrder.Ascending;
    }
    public ListViewItemComparer(int column, System.Windows.Forms.SortOrder order) {
        this.column = column;
        this.order = order;
    }
    /// <summary>
    /// Both arguments must be ListViewItems that have a sub-item at column, or the cast or the
    /// indexer throws. Under Descending, a result of 1 becomes -1.
    /// </summary>
    public int Compare(object x, object y) {
        int result = -1;
        result = TextComparer.bri(((System.Windows.Forms.ListViewItem)x).SubItems[this.column].Text, ((System.Windows.Forms.ListViewItem)y).SubItems[this.column].Text);
        if (this.order == System.Windows.Forms.SortOrder.Descending) {
            result *= -1;
        }
        return result;
    }
}
