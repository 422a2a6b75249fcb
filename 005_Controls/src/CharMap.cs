/*
 * Maps characters to integer arrays through 256 buckets, chosen by the character code modulo 256.
 * Each bucket is an array of key-value pairs searched in order. Pairs are only ever added, and
 * count tracks them so GetKeys can size its result.
 */
using System;

public sealed class CharMap
{
    private CharEntry[][] buckets;

    private int count;

    public CharMap()
    {
        buckets = new CharEntry[256][];
    }

    public int[] Find(char c)
    {
        int num = c % 256;

        if (buckets[num] != null)
        {
            if (buckets[num][0].Key == c)
            {
                return buckets[num][0].Value;
            }

            for (int i = 1; i < buckets[num].Length; i++)
            {
                if (buckets[num][i].Key == c)
                {
                    return buckets[num][i].Value;
                }
            }
        }

        return null;
    }

    /// <summary>
    /// A key already present keeps its first array and the call does nothing; otherwise the bucket
    /// is copied into an array one slot longer.
    /// </summary>
    public void Add(char c, int[] values)
    {
        if (Find(c) != null)
        {
            return;
        }

        int num = c % 256;
        CharEntry entry;

        entry = default(CharEntry);
        entry.Key = c;
        entry.Value = values;

        CharEntry[] grown;

        if (buckets[num] == null)
        {
            buckets[num] = new CharEntry[] {entry};
        }
        else
        {
            grown = new CharEntry[buckets[num].Length + 1];
            buckets[num].CopyTo(grown, 0);
            grown[buckets[num].Length] = entry;
            buckets[num] = grown;
        }

        count++;
    }

    public char[] GetKeys()
    {
        int num = 0;
        char[] keys = new char[count];

        for (int i = 0; i < 256; i++)
        {
            if (buckets[i] != null)
            {
                for (int j = 0; j < buckets[i].Length; j++)
                {
                    keys[num] = buckets[i][j].Key;
                    num++;
                }
            }
        }

        return keys;
    }

    private struct CharEntry
    {
        public char Key;
        public int[] Value;
    }
}
