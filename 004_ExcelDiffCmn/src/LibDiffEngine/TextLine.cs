using System;

namespace LibDiffEngine
{
    /// <summary>
    /// One line of text to diff; two lines match when their text is equal, character for
    /// character (ordinal).
    /// </summary>
    public class TextLine : IComparable
    {
        public string Line { get; }

        public TextLine(string str)
        {
            Line = str;
        }

        public int CompareTo(object obj) => string.CompareOrdinal(Line, ((TextLine)obj).Line);
    }
}
