/*
 * Stores a background and text colour pair that raises change notifications and is serialised to
 * XML as two ARGB integers under the element names Cell and Font.
 */
using System;
using System.Drawing;
using System.Xml.Serialization;

namespace ExcelDiff.Models
{
    /// <summary>
    /// セルの背景色と文字色の組。Color はそのままではXMLに出力できないため ARGB 値で保存する。
    /// </summary>
    [Serializable]
    public class OptionColorCellFontModel : Base.PropertyChangedBase
    {
        private Color cell;
        private Color font;

        /// <summary>
        /// Needed by XmlSerializer. Both colours start as Color.Empty until the ARGB elements are
        /// read.
        /// </summary>
        public OptionColorCellFontModel()
        {
        }

        public OptionColorCellFontModel(Color cell, Color font)
        {
            this.cell = cell;
            this.font = font;
        }

        /// <summary>背景色</summary>
        [XmlIgnore]
        public Color Cell
        {
            get { return cell; }
            set
            {
                // Compared by ARGB value rather than by Color equality, so the same colour given
                // by name or by FromArgb (as after loading XML) counts as unchanged.
                if (cell.ToArgb() == value.ToArgb()) return;
                cell = value;
                OnPropertyChanged();
            }
        }

        /// <summary>文字色</summary>
        [XmlIgnore]
        public Color Font
        {
            get { return font; }
            set
            {
                if (font.ToArgb() == value.ToArgb()) return;
                font = value;
                OnPropertyChanged();
            }
        }

        [XmlElement("Cell")]
        public int CellArgb
        {
            get { return Cell.ToArgb(); }
            // Goes through the Cell property, so loading from XML also raises a change when the
            // colour differs.
            set { Cell = Color.FromArgb(value); }
        }

        [XmlElement("Font")]
        public int FontArgb
        {
            get { return Font.ToArgb(); }
            set { Font = Color.FromArgb(value); }
        }

        internal bool SameAs(OptionColorCellFontModel other)
        {
            return CellArgb == other.CellArgb && FontArgb == other.FontArgb;
        }
    }
}
