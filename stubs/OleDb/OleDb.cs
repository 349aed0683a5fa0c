// Stand-in for the Access Database Engine 12.0 and Jet 4.0 OLE DB providers (System.Data.OleDb),
// which are Windows DLLs. It holds only the members that Lorsavel.Loaders calls and hands the
// reading of the workbook named by "Data Source=" (.xlsx or .xls) to ExcelDataReader.
using System.Collections.Generic;
using System.IO;
using System.Text.RegularExpressions;
using ExcelDataReader;

namespace System.Data.OleDb {
    public class OleDbConnection {
        private readonly string _file;

        public OleDbConnection(string connectionString) {
            _file = Regex.Match(connectionString ?? "", "Data Source=([^;]*)", RegexOptions.IgnoreCase).Groups[1].Value;
        }

        public void Open() {
            if (!File.Exists(_file)) throw new InvalidOperationException("Could not find file '" + _file + "'.");
        }

        public void Close() { }

        /// <summary>"Tables": one row per worksheet, named as the provider names it.</summary>
        public DataTable GetSchema(string collectionName) {
            var tables = new DataTable(collectionName);
            foreach (var column in new[] { "TABLE_CATALOG", "TABLE_SCHEMA", "TABLE_NAME", "TABLE_TYPE" })
                tables.Columns.Add(column);
            foreach (var sheet in ReadSheets().Keys) {
                var name = sheet.Contains(" ") ? "'" + sheet + "$'" : sheet + "$";
                tables.Rows.Add(null, null, name, "TABLE");
            }
            return tables;
        }

        /// <summary>Every worksheet in file order, each as its rows of cell values.</summary>
        internal Dictionary<string, List<object[]>> ReadSheets() {
            var sheets = new Dictionary<string, List<object[]>>(StringComparer.OrdinalIgnoreCase);
            using (var stream = File.OpenRead(_file))
            using (var reader = ExcelReaderFactory.CreateReader(stream)) {
                do {
                    var rows = new List<object[]>();
                    while (reader.Read()) {
                        var row = new object[reader.FieldCount];
                        for (var i = 0; i < row.Length; i++) row[i] = reader.GetValue(i);
                        rows.Add(row);
                    }
                    sheets[reader.Name] = rows;
                } while (reader.NextResult());
            }
            return sheets;
        }
    }

    public class OleDbCommand {
        public string CommandText { get; set; }
        public OleDbConnection Connection { get; set; }
    }

    public class OleDbDataAdapter {
        public OleDbCommand SelectCommand { get; set; }

        /// <summary>Reads "SELECT * FROM [Name$]": the first row names the columns (HDR=YES).</summary>
        public int Fill(DataSet dataSet, string srcTable) {
            var sheet = Regex.Match(SelectCommand.CommandText, @"\[(.*)\$\]").Groups[1].Value;
            List<object[]> rows;
            if (!SelectCommand.Connection.ReadSheets().TryGetValue(sheet, out rows))
                throw new InvalidOperationException("'" + sheet + "$' is not a valid name. Make sure that it does not include invalid characters or punctuation.");

            var table = dataSet.Tables.Add(srcTable);
            var width = 0;
            foreach (var row in rows) width = Math.Max(width, row.Length);
            for (var c = 0; c < width; c++) {
                var header = rows[0].Length > c ? Convert.ToString(rows[0][c]) : "";
                table.Columns.Add(header == "" ? "F" + (c + 1) : header, typeof(object));
            }
            for (var r = 1; r < rows.Count; r++) {
                if (Array.TrueForAll(rows[r], v => v == null)) continue;
                var values = new object[width];
                for (var c = 0; c < width; c++) values[c] = c < rows[r].Length && rows[r][c] != null ? rows[r][c] : DBNull.Value;
                table.Rows.Add(values);
            }
            return table.Rows.Count;
        }
    }
}
