/*
 * Carries the outcome of a workbook read back to the caller: a success flag, a message, the caught
 * exception, and the table that was read. The constructor starts it unsuccessful, with an empty
 * message and no data, so the loader must set Result itself.
 */
using System;
using System.Data;

namespace Lorsavel {
    public class LoadExcelObject {
        // Constructors
        public LoadExcelObject() {
            _Result = false;
            _ResultMessage = "";
            _ResultException = null;
            _Data = null;
        }

        private bool _Result;
        private string _ResultMessage;
        private Exception _ResultException;
        /// <summary>
        /// Holds either a sheet's rows or the sheet schema table, depending on which Loaders method
        /// filled it.
        /// </summary>
        private DataTable _Data;

        // Properties
        public bool Result {
            get { return _Result; }
            set { _Result = value; }
        }

        public string ResultMessage {
            get { return _ResultMessage; }
            set { _ResultMessage = value; }
        }

        public Exception ResultException {
            get { return _ResultException; }
            set { _ResultException = value; }
        }

        public DataTable Data {
            get { return _Data; }
            set { _Data = value; }
        }
    }
}
