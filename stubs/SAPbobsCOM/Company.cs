// Stand-in for SAP Business One's DI API (SAPbobsCOM) and its company database: a plain class
// library holding only the members that the migration tool calls, backed by a SQLite file.
// Server names a folder (relative ones lie beside the program) and CompanyDB the file
// <CompanyDB>.sqlite in it; stubs/demo-company.sql makes one. Values always go in as parameters.
using System;
using System.Collections.Generic;
using System.Data;
using System.IO;
using System.Linq;
using Microsoft.Data.Sqlite;

namespace SAPbobsCOM {
    public enum BoDataServerTypes { dst_DB_2, dst_HANADB, dst_MAXDB, dst_MSSQL, dst_MSSQL2005, dst_MSSQL2008, dst_MSSQL2012, dst_MSSQL2014, dst_SYBASE }

    public enum BoObjectTypes { BoRecordset }

    public class Company {
        private SqliteConnection _db;
        private int _errorCode;
        private string _errorMessage = "";

        public string LicenseServer { get; set; }
        public string DbUserName { get; set; }
        public string DbPassword { get; set; }
        public string Server { get; set; }
        public string CompanyDB { get; set; }
        public string UserName { get; set; }
        public string Password { get; set; }
        public BoDataServerTypes DbServerType { get; set; }

        public bool Connected => _db != null;

        public string CompanyName => Connected ? Convert.ToString(Query("SELECT CompnyName FROM OADM").Rows[0][0]) : "";

        public UserTables UserTables => new UserTables(this);

        /// <summary>0 when the company database opens; otherwise GetLastError tells why.</summary>
        public int Connect() {
            Disconnect();
            // Only Server and CompanyDB are used, to find the database file; LicenseServer,
            // DbServerType and every user name and password are ignored, so any credentials
            // connect, unlike the DI API, which checks them.
            var file = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, Server ?? "", (CompanyDB ?? "") + ".sqlite");
            if (!File.Exists(file)) return Fail(-4008, "Company database '" + CompanyDB + "' not found on server '" + Server + "'");
            try {
                _db = new SqliteConnection(new SqliteConnectionStringBuilder { DataSource = file, Mode = SqliteOpenMode.ReadWrite }.ToString());
                _db.Open();
                return 0;
            } catch (Exception ex) {
                Disconnect();
                return Fail(ex);
            }
        }

        public void Disconnect() {
            _db?.Dispose();
            _db = null;
        }

        public void GetLastError(out int errCode, out string errMsg) {
            errCode = _errorCode;
            errMsg = _errorMessage;
        }

        public int GetLastErrorCode() => _errorCode;

        public string GetLastErrorDescription() => _errorMessage;

        public CompanyService GetCompanyService() => new CompanyService(this);

        /// <summary>
        /// The object type is ignored and a Recordset is always returned, whereas the DI API
        /// returns an object of the requested type.
        /// </summary>
        public object GetBusinessObject(BoObjectTypes objectType) => new Recordset(this);

        internal int Fail(int code, string message) {
            _errorCode = code;
            _errorMessage = message;
            return code;
        }

        internal int Fail(Exception ex) => Fail(ex is SqliteException sqlite ? -sqlite.SqliteErrorCode : -1, ex.Message);

        private SqliteCommand Command(string sql, object[] values) {
            if (_db == null) throw new InvalidOperationException("You are not connected to a company");
            var command = _db.CreateCommand();
            command.CommandText = sql;
            for (var i = 0; i < values.Length; i++) command.Parameters.AddWithValue("$p" + i, values[i] ?? DBNull.Value);
            return command;
        }

        internal DataTable Query(string sql, params object[] values) {
            var table = new DataTable();
            using (var reader = Command(sql, values).ExecuteReader()) {
                for (var i = 0; i < reader.FieldCount; i++) table.Columns.Add(reader.GetName(i), typeof(object));
                var row = new object[reader.FieldCount];
                while (reader.Read()) {
                    reader.GetValues(row);
                    table.Rows.Add(row);
                }
            }
            return table;
        }

        internal int Execute(string sql, params object[] values) => Command(sql, values).ExecuteNonQuery();

        /// <summary>A table name or field name as an SQL identifier.</summary>
        private static string Name(string identifier) => "\"" + identifier.Replace("\"", "\"\"") + "\"";

        internal void Insert(string table, IDictionary<string, object> values) =>
            Execute("INSERT INTO " + Name("@" + table) + " (" + string.Join(", ", values.Keys.Select(Name)) +
                    ") VALUES (" + string.Join(", ", values.Keys.Select((k, i) => "$p" + i)) + ")", values.Values.ToArray());

        /// <summary>The rows of the table "@" + table whose Code is code, in the given order if any.</summary>
        internal DataTable RowsByCode(string table, object code, string orderBy = null) =>
            Query("SELECT * FROM " + Name("@" + table) + " WHERE Code = $p0" + (orderBy == null ? "" : " ORDER BY " + Name(orderBy)), code);

        /// <summary>The columns of the table "@" + table: a row each, with its name and declared type.</summary>
        internal DataTable Columns(string table) => Query("SELECT name, type FROM pragma_table_info($p0)", "@" + table);

        internal int DeleteByCode(string table, object code) => Execute("DELETE FROM " + Name("@" + table) + " WHERE Code = $p0", code);

        /// <summary>Runs the statements as one transaction.</summary>
        internal void InTransaction(Action work) {
            Execute("BEGIN");
            try {
                work();
                Execute("COMMIT");
            } catch {
                Execute("ROLLBACK");
                throw;
            }
        }
    }

    public class Recordset {
        private readonly Company _company;
        private DataTable _rows = new DataTable();
        private int _position;

        internal Recordset(Company company) { _company = company; }

        /// <summary>
        /// The query runs as SQLite SQL on the local file, not in the SQL dialect of the company's
        /// database server as it does through the DI API.
        /// </summary>
        public void DoQuery(string queryStr) {
            _rows = _company.Query(queryStr);
            _position = 0;
        }

        public int RecordCount => _rows.Rows.Count;

        public bool EoF => _position >= _rows.Rows.Count;

        public void MoveFirst() { _position = 0; }

        public void MoveNext() { _position++; }

        public Fields Fields => new Fields(_rows.Columns.Cast<DataColumn>().Select(c => new Field(c.ColumnName, EoF ? null : _rows.Rows[_position][c])));
    }

    public class Fields {
        private readonly List<Field> _fields;

        internal Fields(IEnumerable<Field> fields) {
            _fields = fields.ToList();
        }

        public int Count => _fields.Count;

        /// <summary>By position or by name; an unknown name throws.</summary>
        public Field Item(object index) {
            if (index is int position) return _fields[position];
            var field = _fields.FirstOrDefault(f => string.Equals(f.Name, Convert.ToString(index), StringComparison.OrdinalIgnoreCase));
            if (field == null) throw new ArgumentException("Invalid field name '" + index + "'");
            return field;
        }

        internal IEnumerable<Field> All => _fields;
    }

    public class Field {
        internal Field(string name, object value) {
            Name = name;
            Value = value;
        }

        public string Name { get; }
        public object Value { get; set; }
    }

    public class UserTables {
        private readonly Company _company;

        internal UserTables(Company company) { _company = company; }

        public UserTable Item(object index) {
            var name = Convert.ToString(index);
            if (_company.Query("SELECT TableName FROM OUTB WHERE TableName = $p0 AND ObjectType = 0", name).Rows.Count == 0)
                throw new ArgumentException("User table '" + name + "' not found");
            return new UserTable(_company, name);
        }
    }

    /// <summary>A user table's own fields: its columns but for Code and Name.</summary>
    public class UserFields {
        internal UserFields(IEnumerable<string> names) { Fields = new Fields(names.Select(name => new Field(name, ""))); }

        public Fields Fields { get; }
    }

    /// <summary>One row of a user table: Code, Name and its user fields.</summary>
    public class UserTable {
        private readonly Company _company;
        private readonly string _table;

        internal UserTable(Company company, string table) {
            _company = company;
            _table = table;
            UserFields = new UserFields(company.Columns(table).Rows.Cast<DataRow>()
                .Select(row => Convert.ToString(row[0])).Where(name => name != "Code" && name != "Name"));
        }

        public string Code { get; set; } = "";
        public string Name { get; set; } = "";
        public UserFields UserFields { get; }

        public int Add() {
            try {
                var values = new Dictionary<string, object> { { "Code", Code }, { "Name", Name } };
                foreach (var field in UserFields.Fields.All) values[field.Name] = field.Value;
                _company.Insert(_table, values);
                return 0;
            } catch (Exception ex) {
                return _company.Fail(ex);
            }
        }

        public bool GetByKey(string code) {
            var rows = _company.RowsByCode(_table, code);
            if (rows.Rows.Count == 0) {
                _company.Fail(-2028, "No matching records found");
                return false;
            }
            foreach (DataColumn column in rows.Columns) {
                var value = rows.Rows[0][column] is DBNull ? "" : rows.Rows[0][column];
                if (column.ColumnName == "Code") Code = Convert.ToString(value);
                else if (column.ColumnName == "Name") Name = Convert.ToString(value);
                else UserFields.Fields.Item(column.ColumnName).Value = value;
            }
            return true;
        }

        public int Remove() {
            try {
                if (_company.DeleteByCode(_table, Code) == 0)
                    return _company.Fail(-2028, "No matching records found");
                return 0;
            } catch (Exception ex) {
                return _company.Fail(ex);
            }
        }
    }
}
