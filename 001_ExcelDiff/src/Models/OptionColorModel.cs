/*
 * Holds the seven colour pairs used to mark results, and compares or copies them as a group
 * through the private items array.
 */
using System;
using System.Drawing;
using System.Linq;

namespace ExcelDiff.Models
{
    /// <summary>
    /// 比較結果の色設定（変更・追加はファイルごと、存在しないセルは共通）。
    /// 既定値は旧版の色（黄/黒、緑/黒、青/白、赤/白、灰/白）に従う。
    /// </summary>
    [Serializable]
    public class OptionColorModel : Base.PropertyChangedBase
    {
        public OptionColorCellFontModel Change1 { get; set; } = new OptionColorCellFontModel(Color.Yellow, Color.Black);
        public OptionColorCellFontModel Change2 { get; set; } = new OptionColorCellFontModel(Color.Yellow, Color.Black);
        public OptionColorCellFontModel Change3 { get; set; } = new OptionColorCellFontModel(Color.Yellow, Color.Black);
        public OptionColorCellFontModel Add1 { get; set; } = new OptionColorCellFontModel(Color.Lime, Color.Black);
        public OptionColorCellFontModel Add2 { get; set; } = new OptionColorCellFontModel(Color.Blue, Color.White);
        public OptionColorCellFontModel Add3 { get; set; } = new OptionColorCellFontModel(Color.Red, Color.White);
        public OptionColorCellFontModel NoExist { get; set; } = new OptionColorCellFontModel(Color.Gray, Color.White);

        /// <summary>
        /// IsDefault and Copy pair entries by their position in this array, so any new colour
        /// property must be added here to keep that pairing.
        /// </summary>
        private OptionColorCellFontModel[] items => new[] { Change1, Change2, Change3, Add1, Add2, Add3, NoExist };

        /// <summary>
        /// すべての色が既定値か
        /// </summary>
        public bool IsDefault()
        {
            // A fresh instance supplies the default colours, so the defaults exist only in the
            // property initialisers above.
            var def = new OptionColorModel().items;
            return items.Select((v, i) => v.SameAs(def[i])).All(a => a);
        }

        /// <summary>
        /// 指定した設定の色をこのインスタンスの各項目に写す（項目のインスタンスは置き換えない）
        /// </summary>
        public void Copy(OptionColorModel source)
        {
            // Colours are copied into the existing objects, so anything already holding an item
            // keeps it and sees the change through its notification.
            var src = source.items;
            foreach (var item in items.Select((v, i) => new { v, i }))
            {
                item.v.Cell = src[item.i].Cell;
                item.v.Font = src[item.i].Font;
            }
        }
    }
}
