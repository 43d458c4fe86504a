/*
 * Inserts five GUID-tagged events and checks that each employee gets back only its own events that
 * are open and already due.
 */
using System;
using System.Collections.Generic;
using System.Data.SqlClient;
using System.Linq;
using Xunit;

namespace CurrentEvents.Tests
{
    public class CurrentEventsTests
    {
        [Fact]
        public void OnlyTheEmployeesOpenEventsWhoseReminderHasComeAreCurrent()
        {
            string tag = Guid.NewGuid().ToString("N");
            using (SqlConnection conn = new SqlConnection("Data Source=localhost;Initial Catalog=OfficeToolsPro;User ID=sa;Password=sa"))
            {
                conn.Open();
                SqlCommand insert = new SqlCommand("INSERT INTO tblCurrentEvents (fldEmployeeID, fldDesc, fldDate, fldReminderDate, fldDone, fldDismissed) VALUES (@emp, @desc, @date, @reminder, @done, @dismissed)", conn);
                // Each row is employee, description suffix, reminder offset in days from now, done
                // and dismissed.
                foreach (object[] row in new[] {
                    new object[] { 1, "due", -1, false, false }, new object[] { 1, "later", 2, false, false },
                    new object[] { 1, "done", -1, true, false }, new object[] { 1, "dismissed", -1, false, true },
                    new object[] { 2, "other staff", -1, false, false } })
                {
                    // The same command is reused for every row, so the previous row's parameters
                    // are cleared first.
                    insert.Parameters.Clear();
                    insert.Parameters.AddWithValue("@emp", row[0]);
                    insert.Parameters.AddWithValue("@desc", tag + row[1]);
                    insert.Parameters.AddWithValue("@date", DateTime.Today);
                    insert.Parameters.AddWithValue("@reminder", DateTime.Now.AddDays((int)row[2]));
                    insert.Parameters.AddWithValue("@done", row[3]);
                    insert.Parameters.AddWithValue("@dismissed", row[4]);
                    insert.ExecuteNonQuery();
                }
            }
            List<Reminders> current = (List<Reminders>)new CurrentEvents().GetCurrentEvents(1);
            // Filtering on the tag ignores other rows in the table, leaving only "due" for
            // employee 1.
            Assert.Equal(new[] { tag + "due" }, current.Select(r => r.Description).Where(d => d.StartsWith(tag)).ToArray());
            current = (List<Reminders>)new CurrentEvents().GetCurrentEvents(2);
            Assert.Equal(new[] { tag + "other staff" }, current.Select(r => r.Description).Where(d => d.StartsWith(tag)).ToArray());
        }
    }
}
