using System;
using System.Data;
using System.Data.OleDb;
using System.IO;

namespace Lorsavel {
    public class Loaders {
        // Methods
        public LoadExcelObject LoadExcel(ExcelConnStrings.ExcelVer pVer, string pFile, string pSheet) {
            var result = new LoadExcelObject();
            try {
                // A missing file returns a failed result with a message but no exception.
                if (File.Exists(pFile)) {
                    var conStr = new ExcelConnStrings();
                    var connStr = conStr.GetConnectionString(pVer, pFile);

                    var excelConn = new OleDbConnection(connStr);

                    // A null sheet becomes empty, and "]" is stripped so the name cannot close the
                    // bracketed identifier early.
                    var sheet = (pSheet ?? "").Replace("]", "");
                    var command = new OleDbCommand();
                    // The sheet name goes into the SQL text as is; the "$" suffix makes the
                    // provider read the whole worksheet, so callers pass the bare name.
                    command.CommandText = "SELECT * FROM [" + sheet + "$]";
                    command.Connection = excelConn;
                    var adap = new OleDbDataAdapter();
                    adap.SelectCommand = command;
                    var data = new DataSet();
                    // Fill opens and closes the connection itself when it finds it closed, so no
                    // Open call is needed here.
                    adap.Fill(data, "Data");
                    // The adapter fills a single table named "Data", so index 0 is that table.
                    result.Data = data.Tables[0];

                    excelConn.Close();

                    result.Result = true;
                    result.ResultMessage = "Ok";
                } else {
                    result.Result = false;
                    result.ResultMessage = "File doesn't exists";
                }

                return result;
            } catch (Exception ex) {
                result.Result = false;
                result.ResultException = ex;
                result.ResultMessage = ex.Message;
                return result;
            }
        }

        /// <summary>
        /// Lists the workbook's tables; with pReplaceSheetChars the names are cut down to bare
        /// sheet names.
        /// </summary>
        public LoadExcelObject GetExcelSheets(ExcelConnStrings.ExcelVer pVer, string pFile, bool pReplaceSheetChars = false) {
            var result = new LoadExcelObject();
            try {
                var fileExists = File.Exists(pFile);
                if (fileExists) {
                    var conStr = new ExcelConnStrings();
                    var connStr = conStr.GetConnectionString(pVer, pFile);

                    var excelConn = new OleDbConnection(connStr);
                    excelConn.Open();

                    // The "Tables" schema has one row per worksheet or named range, with names in
                    // TABLE_NAME.
                    result.Data = excelConn.GetSchema("Tables");
                    if (pReplaceSheetChars) {
                        var res = result;
                        var resData = res.Data;
                        ReplaceCharactersSheets(ref resData);
                        res.Data = resData;
                    }

                    excelConn.Close();

                    result.Result = true;
                    result.ResultMessage = "Ok";
                } else {
                    result.Result = false;
                    result.ResultMessage = "File doesn't exists";
                }

                return result;
            } catch (Exception ex) {
                result.Result = false;
                result.ResultException = ex;
                result.ResultMessage = ex.Message;
                return result;
            }
        }

        private void ReplaceCharactersSheets(ref DataTable pTable) {
            try {
                foreach (DataRow row in pTable.Rows) {
                    var table1 = row["TABLE_NAME"].ToString();

                    // An empty TABLE_NAME makes Substring throw; the catch rethrows, and
                    // GetExcelSheets then reports failure.
                    if (table1.Substring(0, 1) == "'") table1 = table1.Substring(1, table1.Length - 1);
                    if (table1.Substring(table1.Length - 1, 1) == "'") table1 = table1.Substring(0, table1.Length - 1);
                    // Quotes come off before "$", so "'My Sheet$'" becomes "My Sheet", the form
                    // LoadExcel expects.
                    if (table1.Substring(table1.Length - 1, 1) == "$") table1 = table1.Substring(0, table1.Length - 1);

                    row["TABLE_NAME"] = table1;
                }
            } catch (Exception ex) {
                throw ex;
            }
        }
    }
}
