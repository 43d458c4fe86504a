/*
 * Reads one employee's due reminders from tblCurrentEvents, using a connection built from the
 * SecAttr registry key. Each row becomes a Reminders object with defaults for NULL columns, and
 * the list comes back ordered by reminder date.
 */
using System;
using System.Collections.Generic;
using System.Data.SqlClient;
using Microsoft.Win32;
using CurrentEvents.My;

namespace CurrentEvents
{
	/// <summary>
	/// One current reminder: an event of tblCurrentEvents that belongs to the given employee, is
	/// neither done nor dismissed, and whose reminder date has come.
	/// </summary>
	public class Reminders
	{
		public int EventID;
		public int EventTypeID;
		public int ContactID;
		public string CompanyName;
		public string Description;
		public string Notes;
		public DateTime EventDate;
		public DateTime ReminderDate;
		public int Priority;

		public List<Reminders> GetCurrentEvents(int EmployeeID)
		{
			List<Reminders> list = new List<Reminders>();
			RegistryKey key = new MyComputer().Registry.CurrentUser.OpenSubKey("Software\\Dormetro\\SecAttr");
			using (SqlConnection conn = new SqlConnection(ConnectionString(key)))
			{
				conn.Open();
				// ISNULL counts a NULL done or dismissed flag as open. Only reminders at or before
				// the local time of the call are returned, oldest first.
				SqlCommand cmd = new SqlCommand("SELECT fldEventID, fldEventTypeID, fldContactID, fldCompanyName, fldDesc, fldEventNotes, fldDate, fldReminderDate, fldPriority FROM tblCurrentEvents WHERE fldEmployeeID = @EmployeeID AND ISNULL(fldDone, 0) = 0 AND ISNULL(fldDismissed, 0) = 0 AND fldReminderDate <= @Now ORDER BY fldReminderDate", conn);
				cmd.Parameters.AddWithValue("@EmployeeID", EmployeeID);
				cmd.Parameters.AddWithValue("@Now", DateTime.Now);
				using (SqlDataReader reader = cmd.ExecuteReader())
				{
					while (reader.Read())
					{
						Reminders r = new Reminders();
						r.EventID = reader.GetInt32(0);
						r.EventTypeID = reader.IsDBNull(1) ? 0 : reader.GetInt32(1);
						r.ContactID = reader.IsDBNull(2) ? 0 : reader.GetInt32(2);
						r.CompanyName = reader.IsDBNull(3) ? "" : reader.GetString(3);
						r.Description = reader.IsDBNull(4) ? "" : reader.GetString(4);
						r.Notes = reader.IsDBNull(5) ? "" : reader.GetString(5);
						r.EventDate = reader.IsDBNull(6) ? DateTime.MinValue : reader.GetDateTime(6);
						// No NULL check is needed because a NULL fldReminderDate fails the <= test
						// and never reaches the reader.
						r.ReminderDate = reader.GetDateTime(7);
						// A NULL priority reads as 3.
						r.Priority = reader.IsDBNull(8) ? 3 : reader.GetInt32(8);
						list.Add(r);
					}
				}
			}
			// The key is closed only after the connection and reader are disposed.
			key.Close();
			return list;
		}

		// The same connection the other parts build from the registry: "server" when no instance
		// is set, else "server\instance".
		private static string ConnectionString(RegistryKey key)
		{
			string instance = (string)key.GetValue("Instance", "");
			string server = (string)key.GetValue("SQLServer", "LocalHost");
			return "Data Source=" + (instance == "" ? server : server + "\\" + instance) + ";Initial Catalog=" + key.GetValue("Database", "OfficeToolsPro")
				+ ";User ID=" + key.GetValue("SQLUser", "") + ";Password=" + key.GetValue("SQLPass", "") + ";";
		}
	}
}
