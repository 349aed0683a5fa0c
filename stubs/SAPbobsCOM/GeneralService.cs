// Stand-in for the DI API's general services (SAPbobsCOM): a UDO's objects, read and written on
// the SQLite company database of Company.cs. OUDO gives a UDO's header table and UDO1 its child
// tables; a field's type (Int32, Double, DateTime, else String) comes from its column's declared type.
using System;
using System.Collections.Generic;
using System.Data;
using System.Globalization;
using System.Linq;

namespace SAPbobsCOM {
    public enum GeneralServiceDataInterfaces { gsGeneralData, gsGeneralDataParams }

    public class CompanyService {
        private readonly Company _company;

        internal CompanyService(Company company) { _company = company; }

        public GeneralService GetGeneralService(string sServiceCode) {
            var udo = _company.Query("SELECT TableName FROM OUDO WHERE Code = $p0", sServiceCode);
            if (udo.Rows.Count == 0) throw new ArgumentException("UDO '" + sServiceCode + "' not found");
            var children = _company.Query("SELECT TableName FROM UDO1 WHERE Code = $p0", sServiceCode).Rows.Cast<DataRow>();
            return new GeneralService(_company, Convert.ToString(udo.Rows[0][0]), children.Select(r => Convert.ToString(r[0])).ToArray());
        }
    }

    public class GeneralService {
        private readonly Company _company;
        private readonly string _table;
        private readonly string[] _children;

        internal GeneralService(Company company, string table, string[] children) {
            _company = company;
            _table = table;
            _children = children;
        }

        public object GetDataInterface(GeneralServiceDataInterfaces dataInterface) =>
            dataInterface == GeneralServiceDataInterfaces.gsGeneralDataParams ? new GeneralDataParams() : (object)new GeneralData(_company, _table, _children);

        public GeneralData GetByParams(GeneralDataParams generalDataParams) {
            var code = generalDataParams.Code;
            var header = _company.RowsByCode(_table, code);
            if (header.Rows.Count == 0) throw NotFound(code);
            var data = new GeneralData(_company, _table, _children).Load(header.Rows[0]);
            foreach (var child in _children)
                foreach (DataRow line in _company.RowsByCode(child, code, "LineId").Rows)
                    data.Child(child).Add().Load(line);
            return data;
        }

        /// <summary>
        /// Add returns nothing in this stub, whereas the DI API's GeneralService.Add returns the
        /// GeneralDataParams of the object it added.
        /// </summary>
        public void Add(GeneralData generalData) => _company.InTransaction(() => Save(generalData));

        /// <summary>Writes the object anew: its lines keep their LineId, and new lines get the next ones.</summary>
        public void Update(GeneralData generalData) => _company.InTransaction(() => {
            Remove(generalData.GetProperty("Code"));
            Save(generalData);
        });

        /// <summary>Deletes the object with its child lines.</summary>
        public void Delete(GeneralDataParams generalDataParams) => _company.InTransaction(() => Remove(generalDataParams.Code));

        private static Exception NotFound(object code) => new InvalidOperationException("No matching records found (Code '" + code + "')");

        private void Remove(object code) {
            foreach (var child in _children) _company.DeleteByCode(child, code);
            if (_company.DeleteByCode(_table, code) == 0) throw NotFound(code);
        }

        private void Save(GeneralData data) {
            var code = data.GetProperty("Code");
            _company.Insert(_table, data.Values);
            foreach (var child in _children) {
                var lines = data.Child(child).Lines;
                var lastLineId = lines.Select(l => Convert.ToInt32(l.GetProperty("LineId"))).DefaultIfEmpty(0).Max();
                foreach (var line in lines) {
                    if (Convert.ToInt32(line.GetProperty("LineId")) == 0) line.SetProperty("LineId", ++lastLineId);
                    line.SetProperty("Code", code);
                    _company.Insert(child, line.Values);
                }
            }
        }
    }

    public class GeneralDataParams {
        internal object Code { get; private set; }

        public void SetProperty(string name, object value) {
            // Only Code is accepted, so document-type UDOs, which the DI API keys by DocEntry,
            // cannot be addressed through this stub.
            if (name != "Code") throw new ArgumentException("Invalid property '" + name + "'");
            Code = value;
        }
    }

    /// <summary>A header or child line: every field of its table, typed, with its child lines.</summary>
    public class GeneralData {
        internal readonly Dictionary<string, object> Values = new Dictionary<string, object>(StringComparer.OrdinalIgnoreCase);
        private readonly Dictionary<string, GeneralDataCollection> _children = new Dictionary<string, GeneralDataCollection>(StringComparer.OrdinalIgnoreCase);

        internal GeneralData(Company company, string table, IEnumerable<string> children) {
            foreach (DataRow column in company.Columns(table).Rows)
                Values[Convert.ToString(column[0])] = DefaultOf(Convert.ToString(column[1]).ToUpperInvariant());
            if (Values.Count == 0) throw new ArgumentException("Table '@" + table + "' not found");
            foreach (var child in children) _children[child] = new GeneralDataCollection(company, child);
        }

        private static object DefaultOf(string declaredType) {
            if (declaredType.Contains("INT")) return 0;
            if (new[] { "REAL", "FLOA", "DOUB", "NUM", "DEC" }.Any(declaredType.Contains)) return 0.0;
            if (declaredType.Contains("DATE")) return new DateTime();
            return "";
        }

        public object GetProperty(string name) =>
            Values.TryGetValue(name, out var value) ? value : throw new ArgumentException("Invalid field name '" + name + "'");

        public void SetProperty(string name, object value) {
            Values[name] = Convert.ChangeType(value, GetProperty(name).GetType(), CultureInfo.InvariantCulture);
        }

        public GeneralDataCollection Child(string name) =>
            _children.TryGetValue(name, out var lines) ? lines : throw new ArgumentException("Invalid child table '" + name + "'");

        internal GeneralData Load(DataRow row) {
            foreach (DataColumn column in row.Table.Columns)
                if (!(row[column] is DBNull)) SetProperty(column.ColumnName, row[column]);
            return this;
        }
    }

    public class GeneralDataCollection {
        private readonly Company _company;
        private readonly string _table;
        internal readonly List<GeneralData> Lines = new List<GeneralData>();

        internal GeneralDataCollection(Company company, string table) {
            _company = company;
            _table = table;
        }

        public int Count => Lines.Count;

        public GeneralData Item(int index) => Lines[index];

        public GeneralData Add() {
            var line = new GeneralData(_company, _table, new string[0]);
            Lines.Add(line);
            return line;
        }

        public void Remove(int index) => Lines.RemoveAt(index);
    }
}
