/*
 * Checks Loaders against a workbook read from a data folder under the test's base directory. The
 * tests list its sheets with and without trimming the provider's sheet names, load one sheet with
 * its header row, and cover the failures for an unknown sheet and a missing file. Each call
 * returns a result object, and the asserts inspect its Result flag, ResultMessage, ResultException
 * and Data table.
 */
using System;
using System.IO;
using System.Linq;
using Xunit;

namespace Lorsavel.Tests {
    public class LoadersTests {
        private static readonly string Workbook = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data", "sheets.xlsx");
        private readonly Loaders _loaders = new Loaders();

        [Fact]
        public void GetExcelSheetsListsBareSheetNames() {
            // With the third argument set to true, the provider's names are expected trimmed in
            // column 2: "Sheet1$" becomes "Sheet1", and the quoted "'My Sheet$'" becomes "My
            // Sheet".
            var result = _loaders.GetExcelSheets(ExcelConnStrings.ExcelVer.Excel12, Workbook, true);

            Assert.True(result.Result, result.ResultMessage);
            Assert.Equal(new[] { "Sheet1", "My Sheet" }, result.Data.Rows.Cast<System.Data.DataRow>().Select(r => (string)r[2]));
        }

        [Fact]
        public void GetExcelSheetsKeepsProviderNamesUnlessAskedToCut() {
            var result = _loaders.GetExcelSheets(ExcelConnStrings.ExcelVer.Excel12, Workbook);

            Assert.Equal(new[] { "Sheet1$", "'My Sheet$'" }, result.Data.Rows.Cast<System.Data.DataRow>().Select(r => (string)r["TABLE_NAME"]));
        }

        [Fact]
        public void LoadExcelReadsASheetWithItsHeaderRow() {
            var result = _loaders.LoadExcel(ExcelConnStrings.ExcelVer.Excel12, Workbook, "Sheet1");

            Assert.True(result.Result, result.ResultMessage);
            Assert.Equal(new[] { "Code", "Qty" }, result.Data.Columns.Cast<System.Data.DataColumn>().Select(c => c.ColumnName));
            // The header row names the columns, so only the two rows under it count as data.
            Assert.Equal(2, result.Data.Rows.Count);
            // A numeric cell is expected as a double, and an empty cell is expected as DBNull, not
            // as null or an empty string.
            Assert.Equal(1.0, result.Data.Rows[0]["Qty"]);
            Assert.Equal(DBNull.Value, result.Data.Rows[1]["Qty"]);
        }

        [Fact]
        public void LoadExcelFailsOnASheetThatIsNotThere() {
            var result = _loaders.LoadExcel(ExcelConnStrings.ExcelVer.Excel12, Workbook, "Nope");

            // An unknown sheet does not throw out of LoadExcel; the failure is reported through
            // Result and ResultException.
            Assert.False(result.Result);
            Assert.NotNull(result.ResultException);
        }

        [Fact]
        public void AMissingFileIsReported() {
            var missing = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "missing.xlsx");

            // Both methods check that the file exists before opening anything, and both report the
            // same message when it does not.
            Assert.Equal("File doesn't exists", _loaders.LoadExcel(ExcelConnStrings.ExcelVer.Excel12, missing, "Sheet1").ResultMessage);
            Assert.Equal("File doesn't exists", _loaders.GetExcelSheets(ExcelConnStrings.ExcelVer.Excel12, missing).ResultMessage);
        }
    }
}
