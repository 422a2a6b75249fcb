/*
 * A TreeNode that carries item data beside its display text: a key, a sort weight, an enabled
 * flag, an action handler, and either a description or a tag array, plus fallback items. The three
 * constructors differ only in which of description, tags and category they set; the ones not set
 * stay null. The ref parameters are only read, so the node keeps the values they held at
 * construction. All members are plain get/set pairs, except GetFallbackItems, which never returns
 * null.
 */
using System.Windows.Forms;

public sealed class TreeItemNode : TreeNode
{
    private string key;
    private string description;
    private string[] tags;
    private double weight;
    private bool enabled;
    private MainForm.ItemActionHandler category;
    private string[] fallbackItems;

    /// <summary>
    /// Sets description and leaves tags null.
    /// </summary>
    public TreeItemNode(ref string text, ref string filename, double sortKey, ref MainForm.ItemActionHandler flag, bool isDirectory, ref string installComment, string[] dependents) : base(text)
    {
        this.key = filename;
        this.weight = sortKey;
        this.enabled = isDirectory;
        this.category = flag;
        this.description = installComment;
        this.fallbackItems = dependents;
    }

    /// <summary>
    /// Sets tags and leaves description null.
    /// </summary>
    public TreeItemNode(ref string text, ref string filename, double sortKey, ref MainForm.ItemActionHandler flag, bool isDirectory, ref string[] unattendedComments, string[] dependents) : base(text)
    {
        this.key = filename;
        this.weight = sortKey;
        this.enabled = isDirectory;
        this.category = flag;
        this.tags = unattendedComments;
        this.fallbackItems = dependents;
    }

    /// <summary>
    /// For category nodes, which pass a null string array where an item's action goes: the node
    /// gets no action.
    /// </summary>
    public TreeItemNode(ref string text, ref string filename, double sortKey, ref string[] noAction, bool isDirectory, ref string installComment, string[] dependents) : base(text)
    {
        // noAction is never read; only its type selects this overload. Category and tags both
        // remain null.
        this.key = filename;
        this.weight = sortKey;
        this.enabled = isDirectory;
        this.description = installComment;
        this.fallbackItems = dependents;
    }

    public string GetKey()
    {
        return this.key;
    }

    public void SetKey(string value)
    {
        this.key = value;
    }

    public double GetWeight()
    {
        return this.weight;
    }

    public void SetWeight(double value)
    {
        this.weight = value;
    }

    public bool GetEnabled()
    {
        return this.enabled;
    }

    /// <summary>
    /// Reads the same field as GetEnabled, so the two results always agree.
    /// </summary>
    public bool IsFlagged()
    {
        return this.enabled;
    }

    public void SetEnabled(bool value)
    {
        this.enabled = value;
    }

    public MainForm.ItemActionHandler GetCategory()
    {
        return this.category;
    }

    public void SetCategory(MainForm.ItemActionHandler value)
    {
        this.category = value;
    }

    public string GetDescription()
    {
        return this.description;
    }

    public void SetDescription(string value)
    {
        this.description = value;
    }

    public string[] GetTags()
    {
        return this.tags;
    }

    public void SetTags(string[] value)
    {
        this.tags = value;
    }

    public string[] GetFallbackItems()
    {
        if (this.fallbackItems != null)
        {
            return this.fallbackItems;
        }
        // When no fallback items were given, a new empty array is returned on each call, so
        // callers can loop over the result without a null check.
        return new string[0];
    }
}
