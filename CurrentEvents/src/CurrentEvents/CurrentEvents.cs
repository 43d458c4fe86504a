/*
 * Fetches an employee's current event reminders through a Reminders instance and keeps the
 * returned list in evList.
 */
using System.Collections.Generic;
using System.Data.SqlClient;
using CurrentEvents.My;

namespace CurrentEvents
{
	public class CurrentEvents 
	{		
		public SqlConnection conn;
		public List<Reminders> evList;
		public Reminders Reminder;

		public CurrentEvents() 
		{			
			this.conn = new SqlConnection();
			this.evList = new List<Reminders>();
			this.Reminder = new Reminders();
		}
		/// <summary>
		/// Returns the same list now stored in evList, typed as object, so callers must cast it to
		/// List&lt;Reminders&gt; to use it.
		/// </summary>
		public object GetCurrentEvents(int EmployeeID)
		{

			evList = new List<Reminders>();
			evList = Reminder.GetCurrentEvents(EmployeeID);

			return evList;
		}
		public object Dismiss()
		{
			object Success = null;
			return Success;
		}
		public object DismissAll()
		{
			object Success = null;
			return Success;
		}
		private object Update()
		{
			object Success = null;
			return Success;
		}
		public void GoToEvent()
		{
		}
	}
}
