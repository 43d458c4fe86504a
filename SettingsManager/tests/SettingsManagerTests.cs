/*
 * Checks that settingsManager loads its preferences from the SecAttr registry key and the popup
 * choices from employee 1's tblEmployees row, and that SaveSettings writes both back so that a new
 * instance reads the saved values.
 */
using System.Data.SqlClient;
using Microsoft.Win32;
using Xunit;

namespace SettingsManager.Tests
{
    public class SettingsManagerTests
    {
        const string KeyPath = "Software\\Dormetro\\SecAttr";

        [Fact]
        public void SavedPreferencesAreReadBackFromTheRegistry()
        {
            using (RegistryKey key = Registry.CurrentUser.CreateSubKey(KeyPath))
            {
                // The values are stored as strings, which settingsManager reads as the number 45,
                // the direction FromOutlookOnly and true.
                key.SetValue("RemindersDelay", "45");
                key.SetValue("OutlookDirection", "1");
                key.SetValue("EnableOutlook", "True");
            }
            settingsManager settings = new settingsManager();
            Assert.Equal(45, settings.RemindersDelay);
            Assert.Equal(settingsManager.SyncDirection.FromOutlookOnly, settings.OutlookDirection);
            Assert.True(settings.EnableOutlook);

            settings.RemindersDelay = 10;
            settings.ContactDetail = settingsManager.SyncDetail.Full;
            settings.ContactCategory = "Clients";
            // A GUID in the sound path makes sure the reloaded value comes from this save.
            string balloon = "C:\\Sounds\\" + System.Guid.NewGuid().ToString("N") + ".wav";
            settings.BalloonSound = balloon;
            settings.SaveSettings();

            settingsManager reloaded = new settingsManager();
            Assert.Equal(10, reloaded.RemindersDelay);
            Assert.Equal(settingsManager.SyncDetail.Full, reloaded.ContactDetail);
            Assert.Equal("Clients", reloaded.ContactCategory);
            Assert.Equal(balloon, reloaded.BalloonSound);
        }

        [Fact]
        public void PopupChoicesAreReadFromAndSavedToTheEmployeeRow()
        {
            using (SqlConnection conn = new SqlConnection("Data Source=localhost;Initial Catalog=OfficeToolsPro;User ID=sa;Password=sa"))
            {
                conn.Open();
                new SqlCommand("UPDATE tblEmployees SET fldEmpPopupCall = 0, fldEmpPopupTodo = NULL, fldEmpPopupSched = 1 WHERE fldEmployeeID = 1", conn).ExecuteNonQuery();
                settingsManager settings = new settingsManager();
                Assert.False(settings.ShowForCalls);
                Assert.True(settings.ShowForToDos);
                Assert.True(settings.ShowForAppointments);

                settings.ShowForAppointments = false;
                // SaveSettings writes the cleared appointment choice back to the row, where it
                // reads as a false bit.
                settings.SaveSettings();
                object sched = new SqlCommand("SELECT fldEmpPopupSched FROM tblEmployees WHERE fldEmployeeID = 1", conn).ExecuteScalar();
                Assert.Equal(false, sched);
            }
        }
    }
}
