// Stand-in for ADODB (not served here; there is no OLE DB). Only what clsExcel.GetAreaName calls: a Connection
// whose OpenSchema(adSchemaTables) lists the sheets and defined names of the workbook named in the connection
// string (Data Source=...), read through the Excel stand-in, as the Excel provider names its tables: "Sheet1$",
// "'My Sheet$'" for names it must quote, a workbook-level defined name as is, a sheet-level one as "Sheet1$Name".
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text.RegularExpressions;
using Excel = NetOffice.ExcelApi;

namespace ADODB
{
    public enum ConnectModeEnum { adModeUnknown = 0, adModeRead = 1 }

    public enum SchemaEnum { adSchemaTables = 20 }

    public class ConnectionClass
    {
        private string source;

        public ConnectModeEnum Mode { get; set; }

        public void Open(string ConnectionString = "", string UserID = "", string Password = "", int Options = -1)
        {
            var m = Regex.Match(ConnectionString ?? "", @"Data Source=([^;]*)", RegexOptions.IgnoreCase);
            if (!m.Success || !System.IO.File.Exists(m.Groups[1].Value.Trim()))
                throw new System.Runtime.InteropServices.COMException("Data source not found");
            source = m.Groups[1].Value.Trim();
        }

        /// <summary>The sheets in workbook order, then the defined names, in the TABLE_NAME column.</summary>
        public RecordsetClass OpenSchema(SchemaEnum Schema, object Restrictions = null, object SchemaID = null)
        {
            if (source == null) throw new InvalidOperationException("The connection is not open.");
            var app = new Excel.Application();
            try
            {
                var wb = app.Workbooks.Open(source, ReadOnly: true);
                var names = wb.Worksheets.Cast<Excel.Worksheet>().Select(ws => Table(ws.Name) ).ToList();
                foreach (Excel.Name n in wb.Names)
                {
                    int bang = n.Name.IndexOf('!');
                    names.Add(bang < 0 ? n.Name : n.Name.Substring(0, bang) + "$" + n.Name.Substring(bang + 1));
                }
                wb.Close(false);
                return new RecordsetClass(names);
            }
            finally { app.Quit(); app.Dispose(); }
        }

        private static string Table(string sheet) => Regex.IsMatch(sheet, @"^\w+$") ? sheet + "$" : "'" + sheet.Replace("'", "''") + "$'";

        public void Close() { source = null; }
    }

    public class RecordsetClass
    {
        private readonly List<string> rows;
        private int pos;

        public RecordsetClass() : this(new List<string>()) { }
        internal RecordsetClass(List<string> rows) { this.rows = rows; }

        public bool EOF => pos >= rows.Count;

        /// <summary>The current row's field; only TABLE_NAME is kept.</summary>
        public object Collect(object Index)
        {
            if (EOF) throw new InvalidOperationException("EOF");
            if (!"TABLE_NAME".Equals(Index as string, StringComparison.OrdinalIgnoreCase)) throw new ArgumentException("Unknown field: " + Index);
            return rows[pos];
        }

        public void MoveNext() { pos++; }

        public void Close() { }
    }
}
