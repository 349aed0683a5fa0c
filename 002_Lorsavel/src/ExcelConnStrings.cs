/*
 * Builds an OLE DB connection string for a workbook path, using the Jet 4.0 provider for Excel8
 * and the ACE 12.0 provider for Excel12.
 */
using System;

namespace Lorsavel {
    public class ExcelConnStrings {
        public enum ExcelVer {
            Excel8 = 8,
            Excel12 = 12
        }

        // Constructors
        public ExcelConnStrings() { }

        // Methods
        public string GetConnectionString(ExcelVer pVer, string pFile) {
            try {
                switch (pVer) {
                case ExcelVer.Excel8:
                    return "Provider=Microsoft.Jet.OleDb.4.0;Data Source=" + pFile + ";Extended Properties='Excel 8.0;IMEX=1'";
                case ExcelVer.Excel12:
                    return "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" + pFile + ";Extended Properties='Excel 12.0 Xml;HDR=YES;IMEX=1'";
                }

                // Any other value, such as an integer cast to ExcelVer, returns an empty string
                // rather than throwing.
                return "";
            } catch (Exception) {
                return "";
            }
        }
    }
}
