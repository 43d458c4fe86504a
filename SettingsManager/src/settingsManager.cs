/*
 * Loads and saves a set of user options. Most of them are kept as strings under one registry key
 * in the current user's hive, and the eight pop-up flags (the ShowFor properties and GoToEvent)
 * are kept in an employee row of a SQL Server database. Construction calls GetSettings, which
 * reads the employee row first and then the registry values. SaveSettings writes the registry
 * values and then updates the employee row. Both database paths build their connection string from
 * the same registry key and quietly give up when the connection cannot be opened.
 */
using System;
using System.Data;
using System.Data.SqlClient;
using System.IO;
using Microsoft.Win32;

namespace SettingsManager
{
	public class settingsManager
	{
        /// <summary>
        /// The constructor's GetSettings call replaces every setting field with a registry value
        /// except the seven ShowFor flags and _GoToEvent, so the other initializers here do not
        /// survive construction.
        /// </summary>
        private bool _EnableOutlook;
        private bool _SaveNewEmails;
        private bool _AddNewEmailsToActivityList;
        private int _RemindersDelay = 30;
        private settingsManager.SyncDetail _ContactDetail;
        private settingsManager.SyncDetail _TaskDetail;
        private settingsManager.SyncDetail _ScheduleDetail;
        private bool _ContactAcctMgr;
        private bool _TaskCompleted;
        private bool _ScheduleCompleted;
        /// <summary>
        /// When no value is stored, the registry default 0 (ToOutlookOnly) replaces this
        /// BothDirections initializer, so BothDirections is not the effective default.
        /// </summary>
        private settingsManager.SyncDirection _OutlookDirection = settingsManager.SyncDirection.BothDirections;
        /// <summary>
        /// These seven flags and _GoToEvent come only from the employee row; if the database cannot
        /// be reached or has no matching row, these initializers stay in effect (flags on,
        /// GoToEvent off).
        /// </summary>
        private bool _ShowForCalls = true;
        private bool _ShowForToDos = true;
        private bool _ShowForAppointments = true;
        private bool _ShowForReviews = true;
        private bool _ShowForDeadlines = true;
        private bool _ShowForStatuses = true;
        private bool _ShowForEstimates = true;
        private bool _GoToEvent;
        private string _ContactCategory = "";
        private string _ScheduleCategory = "";
        private string _TaskCategory = "";
        private string _BalloonSound = "C:\\Program Files\\Office Tools\\fingrpop.wav";
        private string _MessageSound = "C:\\Program Files\\Office Tools\\cuckoo.wav";
        private string _AlertSound = "C:\\Program Files\\Office Tools\\doorbell.wav";
        private bool _EnableSounds = true;
        private int _MessengerWidth = 250;
        private int _MessengerHeight = 140;
        private FileInfo settingsini = new FileInfo("C:\\Program Files\\Office Tools\\Settings.xml");

        /// <summary>
        /// Loads everything at construction; a missing registry key or a non-string value under it
        /// makes this constructor throw.
        /// </summary>
        public settingsManager()
        {
            GetSettings();
        }

        /// <summary>
        /// nz never falls back for a boxed bool, int or enum, so this getter and the other
        /// value-type getters simply return the field and their fallback arguments are never used.
        /// </summary>
        public bool EnableOutlook
        {
            get
            {
                return (bool)nz(_EnableOutlook, false);
            }
            set
            {
                _EnableOutlook = value;
            }
        }

        public bool SaveNewEmails
        {
            get
            {
                return (bool)nz(_SaveNewEmails, false);
            }
            set
            {
                _SaveNewEmails = value;
            }
        }

        public bool AddNewEmailsToActivityList
        {
            get
            {
                return (bool)nz(_AddNewEmailsToActivityList, false);
            }
            set
            {
                _AddNewEmailsToActivityList = value;
            }
        }

        public int RemindersDelay
        {
            get
            {
                return (int)nz(_RemindersDelay, 30);
            }
            set
            {
                _RemindersDelay = value;
            }
        }

        public settingsManager.SyncDetail ContactDetail
        {
            get
            {
                return (settingsManager.SyncDetail)nz(_ContactDetail, settingsManager.SyncDetail.Simple);
            }
            set
            {
                _ContactDetail = value;
            }
        }

        public settingsManager.SyncDetail TaskDetail
        {
            get
            {
                return (settingsManager.SyncDetail)nz(_TaskDetail, settingsManager.SyncDetail.Simple);
            }
            set
            {
                _TaskDetail = value;
            }
        }

        public settingsManager.SyncDetail ScheduleDetail
        {
            get
            {
                return (settingsManager.SyncDetail)nz(_ScheduleDetail, settingsManager.SyncDetail.Simple);
            }
            set
            {
                _ScheduleDetail = value;
            }
        }

        public bool ContactAcctMgr
        {
            get
            {
                return (bool)nz(_ContactAcctMgr, false);
            }
            set
            {
                _ContactAcctMgr = value;
            }
        }

        public bool TaskCompleted
        {
            get
            {
                return (bool)nz(_TaskCompleted, false);
            }
            set
            {
                _TaskCompleted = value;
            }
        }

        public bool ScheduleCompleted
        {
            get
            {
                return (bool)nz(_ScheduleCompleted, false);
            }
            set
            {
                _ScheduleCompleted = value;
            }
        }

        public settingsManager.SyncDirection OutlookDirection
        {
            get
            {
                return (settingsManager.SyncDirection)nz(_OutlookDirection, settingsManager.SyncDirection.ToOutlookOnly);
            }
            set
            {
                _OutlookDirection = value;
            }
        }

        public bool ShowForCalls
        {
            get
            {
                return (bool)nz(_ShowForCalls, false);
            }
            set
            {
                _ShowForCalls = value;
            }
        }

        public bool ShowForToDos
        {
            get
            {
                return (bool)nz(_ShowForToDos, false);
            }
            set
            {
                _ShowForToDos = value;
            }
        }

        public bool ShowForAppointments
        {
            get
            {
                return (bool)nz(_ShowForAppointments, false);
            }
            set
            {
                _ShowForAppointments = value;
            }
        }

        public bool ShowForReviews
        {
            get
            {
                return (bool)nz(_ShowForReviews, true);
            }
            set
            {
                _ShowForReviews = value;
            }
        }

        public bool ShowForDeadlines
        {
            get
            {
                return (bool)nz(_ShowForDeadlines, false);
            }
            set
            {
                _ShowForDeadlines = value;
            }
        }

        public bool ShowForStatuses
        {
            get
            {
                return (bool)nz(_ShowForStatuses, false);
            }
            set
            {
                _ShowForStatuses = value;
            }
        }

        public bool ShowForEstimates
        {
            get
            {
                return (bool)nz(_ShowForEstimates, false);
            }
            set
            {
                _ShowForEstimates = value;
            }
        }

        /// <summary>
        /// For the string properties the fallback applies only when the field has been set to null;
        /// for example, setting ContactCategory to null makes the getter return the empty string.
        /// </summary>
        public string ContactCategory
        {
            get
            {
                return (string)nz(this._ContactCategory, "");
            }
            set
            {
                _ContactCategory = value;
            }
        }

        public string ScheduleCategory
        {
            get
            {
                return (string)nz(this._ScheduleCategory, "");
            }
            set
            {
                _ScheduleCategory = value;
            }
        }

        public string TaskCategory
        {
            get
            {
                return (string)nz(this._TaskCategory, "");
            }
            set
            {
                _TaskCategory = value;
            }
        }

        public bool GoToEvent
        {
            get
            {
                return (bool)nz(_GoToEvent, false);
            }
            set
            {
                _GoToEvent = value;
            }
        }

        public string BalloonSound
        {
            get
            {
                return (string)nz(this._BalloonSound, "C:\\Program Files\\Office Tools\\fingrpop.wav");
            }
            set
            {
                _BalloonSound = value;
            }
        }

        public string MessageSound
        {
            get
            {
                return (string)nz(this._MessageSound, "C:\\Program Files\\Office Tools\\doorbell.wav");
            }
            set
            {
                _MessageSound = value;
            }
        }

        public string AlertSound
        {
            get
            {
                return (string)nz(this._AlertSound, "C:\\Program Files\\Office Tools\\cuckoo.wav");
            }
            set
            {
                _AlertSound = value;
            }
        }

        public bool EnableSounds
        {
            get
            {
                return (bool)nz(_EnableSounds, false);
            }
            set
            {
                _EnableSounds = value;
            }
        }

        public int MessengerWidth
        {
            get
            {
                return (int)nz(_MessengerWidth, 600);
            }
            set
            {
                _MessengerWidth = value;
            }
        }

        public int MessengerHeight
        {
            get
            {
                return (int)nz(_MessengerHeight, 467);
            }
            set
            {
                _MessengerHeight = value;
            }
        }

        /// <summary>
        /// Reads the employee row first, then the registry key; the registry reads never touch the
        /// pop-up flags, so those keep whatever the database step set. Every registry value is
        /// stored as a string and parsed, matching what SaveSettings writes.
        /// </summary>
        public void GetSettings()
        {
            GetEmployeeOptions();

            // OpenSubKey returns null when the key does not exist, and the next line would then
            // throw; the key is opened read-only.
            RegistryKey key = Registry.CurrentUser.OpenSubKey("Software\\Dormetro\\SecAttr");
			
            // The (string) casts require string-typed registry values; bool.Parse accepts True or
            // False in any letter case and throws on anything else, including an empty string.
            _EnableOutlook = bool.Parse((string)key.GetValue("EnableOutlook", "False"));
            _SaveNewEmails = bool.Parse((string)key.GetValue("SaveNewEmails", "False"));
            _AddNewEmailsToActivityList = bool.Parse((string)key.GetValue("AddNewEmailsToActivityList", "False"));
            // int.Parse throws on non-numeric text; the default 30 matches the field initializer.
            _RemindersDelay = int.Parse((string)key.GetValue("RemindersDelay", "30"));
            // The integer is cast to the enum without a range check, so a stored 5, for example,
            // yields an undefined SyncDetail value rather than an error.
            _ContactDetail = (settingsManager.SyncDetail)int.Parse((string)key.GetValue("ContactDetail", "0"));
            _TaskDetail = (settingsManager.SyncDetail)int.Parse((string)key.GetValue("TaskDetail", "0"));
            _ScheduleDetail = (settingsManager.SyncDetail)int.Parse((string)key.GetValue("ScheduleDetail", "0"));
            _ContactAcctMgr = bool.Parse((string)key.GetValue("ContactAcctMgr", "False"));
            _TaskCompleted = bool.Parse((string)key.GetValue("TaskCompleted", "False"));
            _ScheduleCompleted = bool.Parse((string)key.GetValue("ScheduleCompleted", "False"));
            // With no stored value this yields 0, which is ToOutlookOnly.
            _OutlookDirection = (settingsManager.SyncDirection)int.Parse((string)key.GetValue("OutlookDirection", "0"));
            // Category strings are taken as stored; an absent value becomes the empty string.
            _ContactCategory = (string)key.GetValue("ContactCategory", "");
            _ScheduleCategory = (string)key.GetValue("ScheduleCategory", "");
            _TaskCategory = (string)key.GetValue("TaskCategory", "");
            _AlertSound = (string)key.GetValue("AlertSound", "C:\\Program Files\\Office Tools\\doorbell.wav");
            _MessageSound = (string)key.GetValue("MessageSound", "C:\\Program Files\\Office Tools\\cuckoo.wav");
            _BalloonSound = (string)key.GetValue("BalloonSound", "C:\\Program Files\\Office Tools\\fingrpop.wav");
            _EnableSounds = bool.Parse((string)key.GetValue("EnableSounds", "True"));
            // With no stored size values the messenger size becomes 600 by 476.
            _MessengerWidth = int.Parse((string)key.GetValue("MessengerWidth", "600"));
            _MessengerHeight = int.Parse((string)key.GetValue("MessengerHeight", "476"));
            key.Close();
        }

        /// <summary>
        /// Fills the eight pop-up fields from the employee row whose ID is stored in the registry;
        /// if the connection cannot be opened it returns early and the fields keep their current
        /// values.
        /// </summary>
        private void GetEmployeeOptions()
        {
            SqlConnection connection = new SqlConnection();
            RegistryKey registry = Registry.CurrentUser.OpenSubKey("Software\\Dormetro\\SecAttr");
            string server = (string)registry.GetValue("SQLServer", "");
            string catalog = (string)registry.GetValue("Database", "");
            string instance = (string)registry.GetValue("Instance", "DormetroSystems");
            // The login comes from the registry alone; without one the connection fails below.
            string userid = (string)registry.GetValue("SQLUser", "");
            string pass = (string)registry.GetValue("SQLPass", "");
            // Builds a named-instance source of the form server\instance. With no SQLServer value
            // this becomes "\DormetroSystems".
            connection.ConnectionString = "Data Source=" + server + "\\" + instance + ";Initial Catalog=" + catalog + ";User ID=" + userid + ";Password=" + pass + ";";
            try
            {
                // Any exception from Open, for example an unreachable server or a rejected login,
                // ends the method silently.
                connection.Open();
            }
            catch (Exception)
            {
                return;
            }
            // EmployeeID must be numeric text; with no stored value the query looks up employee 0.
            int employeeId = int.Parse((string)registry.GetValue("EmployeeID", "0"));
            SqlCommand sqlCommand = new SqlCommand();
            sqlCommand.Connection = connection;
            sqlCommand.CommandType = CommandType.Text;
            sqlCommand.CommandText = "SELECT fldEmpPopupTodo, fldEmpPopupCall, fldEmpPopupSched, fldEmpPopupReview, fldEmpPopupProject, fldEmpPopupStatus, fldEmpPopupEstimate, fldDisplayBalloonsForNewEvents FROM tblEmployees WHERE fldEmployeeID = @EmployeeID";
            // The ID is bound as a parameter rather than spliced into the SQL text.
            sqlCommand.Parameters.AddWithValue("@EmployeeID", employeeId);
            SqlDataReader reader = sqlCommand.ExecuteReader();
            if (reader == null)
            {
                connection.Close();
                return;
            }
            // Only the first row is read; with no matching row the fields keep their current
            // values.
            if(reader.HasRows)
            {
                reader.Read();
                // Columns are read by name, so the order of the SELECT list does not matter. nz
                // maps a SQL NULL (DBNull) to true, so a NULL column turns the flag on, while a
                // non-null value must be a boolean or the cast throws.
                _ShowForAppointments = (bool)nz(reader["fldEmpPopupSched"], true);
                _ShowForCalls = (bool)nz(reader["fldEmpPopupCall"], true);
                _ShowForDeadlines = (bool)nz(reader["fldEmpPopupProject"], true);
                _ShowForEstimates = (bool)nz(reader["fldEmpPopupEstimate"], true);
                _ShowForReviews = (bool)nz(reader["fldEmpPopupReview"], true);
                _ShowForStatuses = (bool)nz(reader["fldEmpPopupStatus"], true);
                _ShowForToDos = (bool)nz(reader["fldEmpPopupToDo"], true);
                _GoToEvent = (bool)nz(reader["fldDisplayBalloonsForNewEvents"], true);
            }

            reader.Close();
            connection.Close();
            reader.Dispose();
            connection.Dispose();
            registry.Close();
        }

        /// <summary>
        /// Writes the non-employee settings to the registry and then pushes the pop-up flags to the
        /// employee row; a database failure is not reported, so the registry write can succeed on
        /// its own.
        /// </summary>
        public void SaveSettings()
        {           
            // Opened writable; the key must already exist, since OpenSubKey does not create it.
            RegistryKey key = Registry.CurrentUser.OpenSubKey("Software\\Dormetro\\SecAttr", true);
			
			// Values are read through the properties, so a string setting set to null is written
			// as its nz fallback; enums are written as their integer values so GetSettings can
			// parse them back.
			string enableO = EnableOutlook.ToString();
			string saveN = SaveNewEmails.ToString();
			string addN = AddNewEmailsToActivityList.ToString();
			string remindersD = RemindersDelay.ToString();
			string contactD = ((int)ContactDetail).ToString();
			string taskD = ((int)TaskDetail).ToString();
			string schedD = ((int)ScheduleDetail).ToString();
			string contactMgr = ContactAcctMgr.ToString();
			string taskC = TaskCompleted.ToString();
			string schedC = ScheduleCompleted.ToString();
			string outlookD = ((int)OutlookDirection).ToString();
			string CatContacts = ContactCategory;
			string CatSchedule = ScheduleCategory;
			string CatTasks = TaskCategory;
			string alert = AlertSound;
			string message = MessageSound;
			string balloon = BalloonSound;
			string enableS = EnableSounds.ToString();
			string messengerWidth = MessengerWidth.ToString();
			string messengerHeight = MessengerHeight.ToString();
			
			// Each value is written as a string, the type that the (string) casts in GetSettings
			// need.
			key.SetValue("EnableOutlook", enableO);
			key.SetValue("SaveNewEmails", saveN);
			key.SetValue("AddNewEmailsToActivityList", addN);
			key.SetValue("RemindersDelay", remindersD);
			key.SetValue("ContactDetail", contactD);
			key.SetValue("TaskDetail", taskD);
			key.SetValue("ScheduleDetail", schedD);
			key.SetValue("ContactAcctMgr", contactMgr);
			key.SetValue("TaskCompleted", taskC);
			key.SetValue("ScheduleCompleted", schedC);
			key.SetValue("OutlookDirection", outlookD);
			key.SetValue("ContactCategory", CatContacts);
			key.SetValue("ScheduleCategory", CatSchedule);
			key.SetValue("TaskCategory", CatTasks);
			key.SetValue("AlertSound", alert);
			key.SetValue("MessageSound", message);
			key.SetValue("BalloonSound", balloon);
			key.SetValue("EnableSounds", enableS);
			key.SetValue("MessengerWidth", messengerWidth);
			key.SetValue("MessengerHeight", messengerHeight);
			key.Close();
			// Runs after the key is closed; SetEmployeeOptions opens its own read-only handle.
			SetEmployeeOptions();
        }

        /// <summary>
        /// Updates the eight pop-up columns of the employee row with the current flag values;
        /// connection and update errors are swallowed, so callers get no sign of failure.
        /// </summary>
        private void SetEmployeeOptions()
        {
            SqlConnection connection = new SqlConnection();
            RegistryKey registry = Registry.CurrentUser.OpenSubKey("Software\\Dormetro\\SecAttr");
            string catalog;
            
            // Server and database fall back to the defaults shown when the registry has no value
            // for them.
            string server = (string)registry.GetValue("SQLServer", "LocalHost");
            
            catalog = (string)registry.GetValue("Database", "OfficeToolsPro");
            
            string instance = (string)registry.GetValue("Instance", "DormetroSystems");
            
            string userid =  (string)registry.GetValue("SQLUser", "");
            
            string pass =  (string)registry.GetValue("SQLPass", "");
            
            // This also covers an Instance value stored as an empty string, which the GetValue
            // default does not replace because that default applies only to an absent value.
            if (instance == "" || instance == null)
            {
                instance = "DormetroSystems";
            }
            
            connection.ConnectionString = "Data Source=" + server + "\\" + instance + ";Initial Catalog=" + catalog + ";User ID=" + userid + ";Password=" + pass + ";";
            try
            {
                connection.Open();
            }
            catch (Exception)
            {
                // A failed Open returns without updating the row.
                return;
            }
            int employeeId = int.Parse((string)registry.GetValue("EmployeeID", "0"));
            registry.Close();
            // The array order must match @p0 to @p8 in the UPDATE text: the seven flags in column
            // order as 0 or 1, GoToEvent for fldDisplayBalloonsForNewEvents, and the employee ID
            // last for the WHERE clause.
            object[] objArray = new object[9]{this.sqlBool(this.ShowForToDos), this.sqlBool(this.ShowForCalls), this.sqlBool(this.ShowForAppointments), this.sqlBool(this.ShowForReviews), this.sqlBool(this.ShowForDeadlines), this.sqlBool(this.ShowForStatuses), this.sqlBool(this.ShowForEstimates), this.sqlBool(this.GoToEvent), employeeId};
            SqlCommand sqlCommand = new SqlCommand();
            sqlCommand.Connection = connection;
            sqlCommand.CommandType = CommandType.Text;
            sqlCommand.CommandText = "UPDATE tblEmployees SET fldEmpPopupTodo = @p0, fldEmpPopupCall = @p1, fldEmpPopupSched = @p2, fldEmpPopupReview = @p3, fldEmpPopupProject = @p4, fldEmpPopupStatus = @p5, fldEmpPopupEstimate = @p6, fldDisplayBalloonsForNewEvents = @p7 WHERE fldEmployeeID = @p8";
            // Parameter names are built from the index, so index 3 becomes @p3 and binds
            // ShowForReviews.
            for (int index = 0; index < objArray.Length; index++)
            {
                sqlCommand.Parameters.AddWithValue("@p" + index, objArray[index]);
            }
            try
            {
                // An update that matches no row, for example employee 0 with no such employee,
                // changes nothing and raises no error; any exception here is ignored.
                sqlCommand.ExecuteNonQuery();
            }
            catch (Exception)
            {
            }
            connection.Close();
            connection.Dispose();
        }

        /// <summary>
        /// Maps true to 1 and false to 0 for the SQL parameters; the middle comparison and the
        /// final return give the same result as value ? 1 : 0.
        /// </summary>
        private int sqlBool(bool value)
        {
            bool flag = true;
            if (value == false)
                return 0;
            if (value == flag)
                return 1;
            return 0;
        }
		
		/// <summary>
		/// Returns retval when value is null or DBNull.Value and value itself otherwise; for
		/// example, nz(DBNull.Value, true) gives true and nz(false, true) gives false.
		/// </summary>
		private object nz(object value, object retval)
    	{
    		if(value == null)
    			return retval;
    		if(value == System.DBNull.Value)
    			return retval;
    		return value;
    	}


        /// <summary>
        /// Stored in the registry as its integer: Simple is 0 and Full is 1.
        /// </summary>
        public enum SyncDetail
        {
            Simple,
            Full,
        }

        /// <summary>
        /// Stored in the registry as 0, 1 or 2, in the order listed.
        /// </summary>
        public enum SyncDirection
        {
            ToOutlookOnly,
            FromOutlookOnly,
            BothDirections,
        }
	}
}
