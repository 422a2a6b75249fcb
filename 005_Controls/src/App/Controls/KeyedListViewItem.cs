/*
 * List view row holding a key beside its shown text, with a cached lowercase key and a second
 * column kept equal to Detail.
 */
using System;

namespace App.Controls {
    public class KeyedListViewItem : System.Windows.Forms.ListViewItem {
        private string key;
        private string detail;
        private string lowerKey;

        public KeyedListViewItem(string key, string text)
            : base(new string[] { text, ResourceStrings.nw[549] }, 0) {
            this.key = key;
            this.lowerKey = key.ToLowerInvariant();
            this.detail = ResourceStrings.nw[549];
        }
        public string Key {
            get { return this.key; }
            // The lowercase copy is recomputed here so LowerKey never lags the key; a null value
            // throws.
            set { this.key = value; lowerKey = value.ToLowerInvariant(); }
        }

        public string LowerKey {
            get { return this.lowerKey; }
        }

        public string Detail {
            get { return this.detail; }
            // Sets the field and the second column's text together.
            set { this.SubItems[1].Text = this.detail = value; }
        }
    }
}
