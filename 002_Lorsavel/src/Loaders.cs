/*
 * Reads workbooks through OLE DB and reports the outcome in a LoadExcelObject instead of throwing.
 * LoadExcel reads one sheet's rows, and GetExcelSheets returns the provider's table schema. When
 * asked, GetExcelSheets passes that schema through ReplaceCharactersSheets to strip quotes and the
 * trailing dollar sign from sheet names. Both methods get their connection string from
 * ExcelConnStrings and check that the file exists first. Any exception becomes Result false with
 * its message.
 */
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
                if (File.Exists(pFile)) {
                    var connStrings = new ExcelConnStrings();
                    var connStr = connStrings.GetConnectionString(pVer, pFile);

                    var excelConn = new OleDbConnection(connStr);

                    // Closing brackets are removed because the name is placed inside [ ]. A null
                    // sheet becomes an empty name, which gives the query SELECT * FROM [$].
                    var sheet = (pSheet ?? "").Replace("]", "");
                    var command = new OleDbCommand();
                    // Worksheets are addressed with a trailing dollar sign, so Sheet1 gives SELECT
                    // * FROM [Sheet1$].
                    command.CommandText = "SELECT * FROM [" + sheet + "$]";
                    command.Connection = excelConn;
                    var adap = new OleDbDataAdapter();
                    adap.SelectCommand = command;
                    var data = new DataSet();
                    // Fill opens the closed connection itself and closes it again afterwards, so
                    // this method never calls Open.
                    adap.Fill(data, "Data");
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

        public LoadExcelObject GetExcelSheets(ExcelConnStrings.ExcelVer pVer, string pFile, bool pReplaceSheetChars = false) {
            var result = new LoadExcelObject();
            try {
                if (File.Exists(pFile)) {
                    var connStrings = new ExcelConnStrings();
                    var connStr = connStrings.GetConnectionString(pVer, pFile);

                    var excelConn = new OleDbConnection(connStr);
                    excelConn.Open();

                    // Returns one row per sheet or named range, with the name in the TABLE_NAME
                    // column.
                    result.Data = excelConn.GetSchema("Tables");
                    if (pReplaceSheetChars) {
                        var sheets = result.Data;
                        ReplaceCharactersSheets(ref sheets);
                        result.Data = sheets;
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
                    var tableName = row["TABLE_NAME"].ToString();

                    // Names containing spaces come back quoted. For example, 'My Sheet$' becomes
                    // My Sheet$ after the two quote checks and My Sheet after the dollar check.
                    if (tableName.Substring(0, 1) == "'") tableName = tableName.Substring(1, tableName.Length - 1);
                    if (tableName.Substring(tableName.Length - 1, 1) == "'") tableName = tableName.Substring(0, tableName.Length - 1);
                    if (tableName.Substring(tableName.Length - 1, 1) == "$") tableName = tableName.Substring(0, tableName.Length - 1);

                    row["TABLE_NAME"] = tableName;
                }
            } catch (Exception ex) {
                // The exception goes back to GetExcelSheets, whose catch reports it. An empty
                // TABLE_NAME makes Substring throw here.
                throw ex;
            }
        }
    }
}
