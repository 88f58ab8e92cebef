/*
 * Plain container for one cell's compared attributes, each stored as text, plus merge data held as
 * integer pairs.
 */
using System;
using System.Collections.Generic;
using System.Linq;

namespace ExcelDiff.Models
{
    public class CellProperty
    {
        public string FontName { get; set; } = "";

        public List<Tuple<string, string>> FontName2 { get; set; } = new List<Tuple<string, string>>();

        /// <summary>
        /// Joins each pair as Item1-Item2, separated by commas; for example, ("A","B") and
        /// ("C","D") give "A-B,C-D", and an empty list gives "". FontSize2Str and FontColor2Str use
        /// the same format.
        /// </summary>
        public string FontName2Str => string.Join(",", FontName2.Select(a => a.Item1 + "-" + a.Item2));

        public string FontSize { get; set; } = "";

        public List<Tuple<string, string>> FontSize2 { get; set; } = new List<Tuple<string, string>>();

        public string FontSize2Str => string.Join(",", FontSize2.Select(a => a.Item1 + "-" + a.Item2));

        public string FontStrike { get; set; } = "";

        public List<string> FontStrike2 { get; set; } = new List<string>();

        /// <summary>
        /// Joins the entries with commas, without pair formatting.
        /// </summary>
        public string FontStrike2Str => string.Join(",", FontStrike2.ToArray());

        public string FontColor { get; set; } = "";

        public List<Tuple<string, string>> FontColor2 { get; set; } = new List<Tuple<string, string>>();

        public string FontColor2Str => string.Join(",", FontColor2.Select(a => a.Item1 + "-" + a.Item2));

        public string InteriorColor { get; set; } = "";

        public string Formula { get; set; } = "";

        public string Comment { get; set; } = "";

        public string Format { get; set; } = "";

        public string HyperLink { get; set; } = "";

        /// <summary>
        /// These are public fields, not properties; MergeChildren starts empty and MergeRoot starts
        /// null.
        /// </summary>
        public List<Tuple<int, int>> MergeChildren = new List<Tuple<int, int>>();

        public Tuple<int, int> MergeRoot;
    }
}
