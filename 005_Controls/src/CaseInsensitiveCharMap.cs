/*
 * When matching ignores case, replaces the inherited skipTable with a copy in which each key's
 * opposite-case letter shares that key's array.
 */
using System;

public sealed class CaseInsensitiveCharMap : BoyerMooreSearcher
{
    public CaseInsensitiveCharMap(string pattern, bool caseSensitive) : base(pattern)
    {
        if (!caseSensitive)
        {
            CharMap map = new CharMap();
            char[] keys = skipTable.GetKeys();
            char other;
            foreach (char c in keys)
            {
                map.Add(c, skipTable.Find(c));
                if (char.IsLower(c))
                {
                    other = char.ToUpperInvariant(c);
                }
                else
                {
                    other = char.ToLowerInvariant(c);
                }
                // Counterparts already keyed keep their own arrays, and non-letters map to
                // themselves; keys 'a' and 'B' give a, A, B and b.
                if (Array.IndexOf(keys, other) < 0)
                {
                    map.Add(other, skipTable.Find(c));
                }
            }
            skipTable = map;
        }
    }
}
