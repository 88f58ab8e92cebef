/*
 * Wraps one cell position within a worksheet range, keeping its row and column in that range plus
 * offsets that are added to give RowOffset and ColumnOffset. The cell's range object is fetched
 * lazily on first use, and Dispose releases both COM wrappers.
 */
using System;
using Excel = NetOffice.ExcelApi;

namespace ExcelDiff.Models
{
    public class DiffCellData : IDisposable
    {
        #region Private Properties

        private Excel.Range myObject;
        private Excel.Range targetObject;

        private int offsetRow;
        private int offsetColumn;

        #endregion

        public int Row { get; set; }

        public int Column { get; set; }

        /// <summary>
        /// For example, Row 3 with an offset of 10 gives RowOffset 13.
        /// </summary>
        public int RowOffset => Row + offsetRow;

        public int ColumnOffset => Column + offsetColumn;

        public Excel.Range Object
        {
            get
            {
                // Fetched from the parent range on first access and then cached; ColumnWidth,
                // RowHeight and both hidden flags all go through this property.
                if (myObject == null) myObject = targetObject[Row, Column];
                return myObject;
            }
            set => myObject = value;
        }

        public object ColumnWidth => Object.ColumnWidth;

        public object RowHeight => Object.RowHeight;

        public object ColumnHidden => Object.EntireColumn.Hidden;

        public object RowHidden => Object.EntireRow.Hidden;

        public object Value { get; set; }

        public DiffCellData(Excel.Range _targetObject, int row, int column, int offsetRow, int offsetColumn)
        {
            Row = row;
            Column = column;
            targetObject = _targetObject;
            this.offsetRow = offsetRow;
            this.offsetColumn = offsetColumn;
        }

        public void Dispose()
        {
            Value = null;
            // The parent range is disposed only if it is not already disposed, and both references
            // are then set to null.
            if (targetObject != null && !targetObject.IsDisposed) targetObject.Dispose();
            targetObject = null;
            myObject?.Dispose();
            myObject = null;
        }
    }
}
