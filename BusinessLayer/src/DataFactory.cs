/*
 * Runs the business layer's SQL Server reads and writes. Each call builds a fresh connection from
 * the current user's SecAttr registry key, binds its name/value pairs through Command, and
 * disposes the connection before returning, using Query, Scalar or Execute. Calls that need the
 * employee read its ID from the same key on every call. Company settings come through CompanyRow,
 * which picks one tblMyCompanyInfo row per employee. The time card overloads all funnel into
 * InsertTimeCard, passing null for the start and end times, project or source they do not take.
 */
using System;
using System.Data;
using System.Data.SqlClient;
using Microsoft.Win32;

namespace DataAccessLayer
{
    /// <summary>
    /// The database calls of the business layer, through SqlClient with parameters, on the
    /// database the registry names (the same connection LinqLayer builds) and for the employee
    /// the registry names.
    /// </summary>
    public class DataFactory
    {
        /// <summary>
        /// Builds the login from values under the SecAttr key, defaulting to LocalHost and
        /// OfficeToolsPro, with an empty user and password otherwise. The key is read on every
        /// call, so a changed setting applies to the next query.
        /// </summary>
        internal static string ConnectionString()
        {
            using (RegistryKey key = Registry.CurrentUser.OpenSubKey("Software\\Dormetro\\SecAttr"))
            {
                string instance = (string)key.GetValue("Instance", "");
                string server = (string)key.GetValue("SQLServer", "LocalHost");
                // With SQLServer set to SRV and Instance set to SQL1, the data source is SRV\SQL1;
                // with no Instance it is SRV alone.
                return "Data Source=" + (instance == "" ? server : server + "\\" + instance) + ";Initial Catalog=" + key.GetValue("Database", "OfficeToolsPro")
                    + ";User ID=" + key.GetValue("SQLUser", "") + ";Password=" + key.GetValue("SQLPass", "") + ";";
            }
        }

        /// <summary>
        /// A missing EmployeeID value gives 0, and a value that is not an integer makes int.Parse
        /// throw.
        /// </summary>
        internal static int EmployeeID()
        {
            using (RegistryKey key = Registry.CurrentUser.OpenSubKey("Software\\Dormetro\\SecAttr"))
            {
                return int.Parse(key.GetValue("EmployeeID", "0").ToString());
            }
        }

        /// <summary>
        /// Returns every row in a new DataTable. The connection is not opened here because
        /// SqlDataAdapter.Fill opens a closed connection itself and closes it again.
        /// </summary>
        internal static DataTable Query(string sql, params object[] nameValuePairs)
        {
            using (SqlConnection conn = new SqlConnection(ConnectionString()))
            using (SqlCommand cmd = Command(sql, conn, nameValuePairs))
            using (SqlDataAdapter adapter = new SqlDataAdapter(cmd))
            {
                DataTable table = new DataTable();
                adapter.Fill(table);
                return table;
            }
        }

        /// <summary>
        /// Returns the first column of the first row. It gives null when there are no rows and
        /// DBNull.Value when that cell is NULL, so callers check for both.
        /// </summary>
        internal static object Scalar(string sql, params object[] nameValuePairs)
        {
            using (SqlConnection conn = new SqlConnection(ConnectionString()))
            using (SqlCommand cmd = Command(sql, conn, nameValuePairs))
            {
                conn.Open();
                return cmd.ExecuteScalar();
            }
        }

        /// <summary>
        /// For inserts and other statements whose result is not read.
        /// </summary>
        private static void Execute(string sql, params object[] nameValuePairs)
        {
            using (SqlConnection conn = new SqlConnection(ConnectionString()))
            using (SqlCommand cmd = Command(sql, conn, nameValuePairs))
            {
                conn.Open();
                cmd.ExecuteNonQuery();
            }
        }

        private static SqlCommand Command(string sql, SqlConnection conn, object[] nameValuePairs)
        {
            SqlCommand cmd = new SqlCommand(sql, conn);
            // The array alternates parameter name and value, so i steps by 2 and an odd trailing
            // name is skipped. A null value is sent as DBNull.Value, because a parameter whose
            // Value is null counts as not supplied and the command fails.
            for (int i = 0; i + 1 < nameValuePairs.Length; i += 2)
            {
                cmd.Parameters.AddWithValue((string)nameValuePairs[i], nameValuePairs[i + 1] ?? DBNull.Value);
            }
            return cmd;
        }

        // The settings row of the employee's company, or the first company when it has none.
        private const string CompanyRow = "SELECT TOP 1 {0} FROM tblMyCompanyInfo ORDER BY CASE WHEN fldCompanyID = (SELECT fldCompanyID FROM tblEmployees WHERE fldEmployeeID = @EmployeeID) THEN 0 ELSE 1 END, fldCompanyID";

        /// <summary>The document root path, the folder scheme (1, 2 or 3) and whether subfolders are used.</summary>
        public DataTable dbGetMyDocumentInfo()
        {
            // The {0} in CompanyRow becomes the column list. The result is one row, or an empty
            // table when there are no company rows. Example: with companies 1 and 2 and the
            // employee in company 2, row 2 sorts as 0 and is taken.
            return Query(string.Format(CompanyRow, "fldDocumentManageFoldersPath, fldDocumentManageFoldersSelection, fldDocManageFileType"), "@EmployeeID", EmployeeID());
        }

        /// <summary>The pay period settings: type, anchor end date, ending weekday and semi-monthly starts.</summary>
        public DataTable dbGetPayPeriodInfo()
        {
            // Uses the same CompanyRow choice as the document settings, so for a given employee
            // both describe the same company.
            return Query(string.Format(CompanyRow, "fldPayRollEndDate, fldPayPeriodID, fldPeriodEndingWeekDay, fldPeriod1stBegin, fldPeriod2ndBegin"), "@EmployeeID", EmployeeID());
        }

        public bool dbProjectBudgetUsesTimeCards()
        {
            object value = Scalar(string.Format(CompanyRow, "fldProjectBudgetUsesTimeCards"), "@EmployeeID", EmployeeID());
            // Returns false when there is no company row or the flag is NULL.
            return value != null && value != DBNull.Value && Convert.ToBoolean(value);
        }

        public string dbGetEmployeeName()
        {
            // ISNULL stops one missing part from making the whole name NULL. Trim then drops the
            // joining space, so a first name alone comes back with no trailing blank. No employee
            // row gives an empty string.
            object name = Scalar("SELECT ISNULL(fldFirstName, '') + ' ' + ISNULL(fldLastName, '') FROM tblEmployees WHERE fldEmployeeID = @EmployeeID", "@EmployeeID", EmployeeID());
            return name == null ? "" : name.ToString().Trim();
        }

        /// <summary>
        /// The invoice code of time on a project: the project's own code, else the work code's,
        /// else 4, the code every new time card starts with.
        /// </summary>
        public int dbGetInvoiceCodeID(int clientID, int projectID, int workCodeID)
        {
            // The project's code counts only when the project belongs to the given client. Another
            // client's project, or a NULL code, falls through to the work code.
            object code = Scalar("SELECT fldProjectInvoiceCodeID FROM tblProject WHERE fldProjectID = @ProjectID AND fldProjectContactID = @ClientID", "@ProjectID", projectID, "@ClientID", clientID);
            if (code != null && code != DBNull.Value)
            {
                return Convert.ToInt32(code);
            }
            return dbGetInvoiceCodeID(clientID, workCodeID);
        }

        public int dbGetInvoiceCodeID(int clientID, int workCodeID)
        {
            object code = Scalar("SELECT fldWorkCodeInvoiceCodeID FROM valTblWorkCodes WHERE fldWorkCodeID = @WorkCodeID", "@WorkCodeID", workCodeID);
            // A missing work code row and a NULL code both give 4.
            return code == null || code == DBNull.Value ? 4 : Convert.ToInt32(code);
        }

        /// <summary>Records a filed document; docLink is "name.ext#path.ext#".</summary>
        public void dbCreateDocumentRecord(int clientID, string docLink, string note, int projectID, string fileType, DateTime accessedDate, DateTime modifiedDate, int subFolderID, string fileName, string fileExtension, string folder, int year)
        {
            // fldDocumentDate is today and fldDocumentStaffID is the registry employee.
            // subFolderID is stored in fldDocumentFileTypeID and folder in fldDocumentScanPath.
            Execute("INSERT INTO tblDocuments (fldDocumentCompanyID, fldDocumentPath, fldDocumentNote, fldDocumentProjectID, fldDocumentFileType, fldDocumentAccessedDate, fldDocumentModifiedDate, fldDocumentFileTypeID, fldDocumentFileName, fldDocumentFileExtension, fldDocumentScanPath, fldDocumentYear, fldDocumentDate, fldDocumentStaffID) " +
                "VALUES (@ClientID, @Link, @Note, @ProjectID, @FileType, @Accessed, @Modified, @SubFolderID, @FileName, @Extension, @Folder, @Year, @Date, @EmployeeID)",
                "@ClientID", clientID, "@Link", docLink, "@Note", note, "@ProjectID", projectID, "@FileType", fileType, "@Accessed", accessedDate, "@Modified", modifiedDate,
                "@SubFolderID", subFolderID, "@FileName", fileName, "@Extension", fileExtension, "@Folder", folder, "@Year", year, "@Date", DateTime.Today, "@EmployeeID", EmployeeID());
        }

        /// <summary>
        /// The overloads differ only in whether they take start and end time, a project, and a
        /// source with source ID. Each passes null for what it lacks, and that reaches the table as
        /// NULL.
        /// </summary>
        public void dbCreateTimeCardRecord(int clientID, string note, DateTime startTime, DateTime endTime, int projectID, int workCodeID, float totalTime, DateTime date, double rate, bool billable, int invoiceCodeID, float billableTime, DateTime payPeriod)
        {
            InsertTimeCard(clientID, note, startTime, endTime, projectID, workCodeID, totalTime, date, rate, billable, invoiceCodeID, billableTime, payPeriod, null, null);
        }
        public void dbCreateTimeCardRecord(int clientID, string note, DateTime startTime, DateTime endTime, int workCodeID, float totalTime, DateTime date, double rate, bool billable, int invoiceCodeID, float billableTime, DateTime payPeriod)
        {
            InsertTimeCard(clientID, note, startTime, endTime, null, workCodeID, totalTime, date, rate, billable, invoiceCodeID, billableTime, payPeriod, null, null);
        }
        public void dbCreateTimeCardRecord(int clientID, string note, int projectID, int workCodeID, float totalTime, DateTime date, double rate, bool billable, int invoiceCodeID, float billableTime, DateTime payPeriod)
        {
            InsertTimeCard(clientID, note, null, null, projectID, workCodeID, totalTime, date, rate, billable, invoiceCodeID, billableTime, payPeriod, null, null);
        }
        public void dbCreateTimeCardRecord(int clientID, string note, int workCodeID, float totalTime, DateTime date, double rate, bool billable, int invoiceCodeID, float billableTime, DateTime payPeriod)
        {
            InsertTimeCard(clientID, note, null, null, null, workCodeID, totalTime, date, rate, billable, invoiceCodeID, billableTime, payPeriod, null, null);
        }
        public void dbCreateTimeCardRecord(int clientID, string note, DateTime startTime, DateTime endTime, int projectID, int workCodeID, float totalTime, DateTime date, double rate, bool billable, int invoiceCodeID, float billableTime, DateTime payPeriod, int source, int sourceID)
        {
            InsertTimeCard(clientID, note, startTime, endTime, projectID, workCodeID, totalTime, date, rate, billable, invoiceCodeID, billableTime, payPeriod, source, sourceID);
        }
        public void dbCreateTimeCardRecord(int clientID, string note, DateTime startTime, DateTime endTime, int workCodeID, float totalTime, DateTime date, double rate, bool billable, int invoiceCodeID, float billableTime, DateTime payPeriod, int source, int sourceID)
        {
            InsertTimeCard(clientID, note, startTime, endTime, null, workCodeID, totalTime, date, rate, billable, invoiceCodeID, billableTime, payPeriod, source, sourceID);
        }
        public void dbCreateTimeCardRecord(int clientID, string note, int projectID, int workCodeID, float totalTime, DateTime date, double rate, bool billable, int invoiceCodeID, float billableTime, DateTime payPeriod, int source, int sourceID)
        {
            InsertTimeCard(clientID, note, null, null, projectID, workCodeID, totalTime, date, rate, billable, invoiceCodeID, billableTime, payPeriod, source, sourceID);
        }
        public void dbCreateTimeCardRecord(int clientID, string note, int workCodeID, float totalTime, DateTime date, double rate, bool billable, int invoiceCodeID, float billableTime, DateTime payPeriod, int source, int sourceID)
        {
            InsertTimeCard(clientID, note, null, null, null, workCodeID, totalTime, date, rate, billable, invoiceCodeID, billableTime, payPeriod, source, sourceID);
        }

        private void InsertTimeCard(int clientID, string note, DateTime? startTime, DateTime? endTime, int? projectID, int workCodeID, float totalTime, DateTime date, double rate, bool billable, int invoiceCodeID, float billableTime, DateTime payPeriod, int? source, int? sourceID)
        {
            Execute("INSERT INTO tblTimeCard (fldTimeCardContactID, fldTimeCardEmployeeID, fldTimeCardNote, fldTimeCardStartTime, fldTimeCardEndTime, fldTimeCardProjectID, fldTimeCardWorkCodeID, fldTimeCardTotalTime, fldTimeCardDate, fldTimeCardBillableRate, fldTimeCardBillable, fldTimeCardInvoiceCodeID, fldTimeCardBillableTime, fldTimeCardPayPeriod, fldTimeCardSource, fldTimeCardSourceID, fldCreatedDate, fldCreatedBy) " +
                "VALUES (@ClientID, @EmployeeID, @Note, @Start, @End, @ProjectID, @WorkCodeID, @Total, @Date, @Rate, @Billable, @InvoiceCodeID, @BillableTime, @PayPeriod, @Source, @SourceID, @Created, @EmployeeID)",
                "@ClientID", clientID, "@EmployeeID", EmployeeID(), "@Note", note, "@Start", startTime, "@End", endTime, "@ProjectID", projectID, "@WorkCodeID", workCodeID,
                "@Total", (double)totalTime, "@Date", date, "@Rate", rate, "@Billable", billable, "@InvoiceCodeID", invoiceCodeID, "@BillableTime", (double)billableTime,
                "@PayPeriod", payPeriod, "@Source", source, "@SourceID", sourceID, "@Created", DateTime.Now);
        }
    }
}
