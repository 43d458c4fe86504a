/*
 * Exercises document filing, time card recording, pay period ends and the string helpers against a
 * live OfficeToolsPro database reached through Db.Run. Each test first rewrites the
 * tblMyCompanyInfo settings it depends on. It then finds its own rows again by a GUID used as the
 * file name or note, so rows left from earlier runs do not disturb the checks.
 */
using System;
using System.IO;
using Xunit;

namespace BusinessLayer.Tests
{
    public class ExcelDocumentTests
    {
        [Fact]
        public void TheWorkbookIsFiledUnderClientYearProjectAndSubfolderAndRecorded()
        {
            // The root is unique per run. It uses backslashes because path segments are joined
            // with "\\", and it ends in one because segments are appended directly.
            string root = Path.Combine(Path.GetTempPath(), "docs" + Guid.NewGuid().ToString("N")).Replace('/', '\\') + "\\";
            // Scheme 3 with file type 1 gives the full client, year, project and subfolder path
            // checked below.
            Db.Run("UPDATE tblMyCompanyInfo SET fldDocumentManageFoldersPath = @root, fldDocumentManageFoldersSelection = 3, fldDocManageFileType = 1", "@root", root);
            string name = "Budget" + Guid.NewGuid().ToString("N");
            ExcelDocument doc = new ExcelDocument(new Microsoft.Office.Interop.Excel.Application(), name);
            // The expected "Acme Inc" shows that the colon and period are dropped from the folder
            // name.
            doc.setClient = new Client { clientID = 900007, clientName = "Acme: Inc." };
            doc.setYear = new Year { YearValue = 2026 };
            doc.setProject = new Project { projectID = 3, projectName = "Audit" };
            doc.setSubFolder = new SubFolder { subFolderID = 2, subFolderName = "Sheets" };
            doc.docNote = "note";

            Assert.True(doc.SaveToOTP());

            // filePath has no extension, while the saved file and the recorded link carry ".xlsx".
            string expected = root + "Acme Inc\\2026\\Audit\\Sheets\\" + name;
            Assert.Equal(expected, doc.filePath);
            Assert.True(File.Exists(expected.Replace('\\', '/') + ".xlsx"));
            // The stored link is "name.ext#path.ext#". Index 1 of the split is the path part, and
            // "#" is put back before comparing.
            Assert.Equal(expected + ".xlsx#", ((string)Db.Run("SELECT fldDocumentPath FROM tblDocuments WHERE fldDocumentFileName = @n", "@n", name)).Split('#')[1] + "#");
            Assert.Equal(".xlsx", Db.Run("SELECT fldDocumentFileExtension FROM tblDocuments WHERE fldDocumentFileName = @n", "@n", name));
        }

        [Fact]
        public void TheFolderSchemeDecidesWhichFoldersThePathHas()
        {
            // Scheme 2 with file type 0 keeps client and project, and leaves out the year and
            // subfolder even though both are set.
            Db.Run("UPDATE tblMyCompanyInfo SET fldDocumentManageFoldersPath = 'R\\', fldDocumentManageFoldersSelection = 2, fldDocManageFileType = 0");
            ExcelDocument doc = new ExcelDocument(new Microsoft.Office.Interop.Excel.Application(), "f");
            doc.setClient = new Client { clientName = "C" };
            doc.setYear = new Year { YearValue = 2026 };
            doc.setProject = new Project { projectName = "P" };
            doc.setSubFolder = new SubFolder { subFolderName = "S" };
            Assert.Equal("R\\C\\P\\f", doc.filePath);
            // filePath rereads the settings on each access, so changing the scheme on the same
            // document changes the result.
            Db.Run("UPDATE tblMyCompanyInfo SET fldDocumentManageFoldersSelection = 1");
            Assert.Equal("R\\C\\f", doc.filePath);
            Db.Run("UPDATE tblMyCompanyInfo SET fldDocumentManageFoldersSelection = NULL");
            // A NULL scheme makes filePath throw FormatException.
            Assert.Throws<FormatException>(() => doc.filePath);
        }
    }

    public class TimeCardTests
    {
        static int NewProject(int clientID)
        {
            // SCOPE_IDENTITY returns the new project's ID, converted to int in SQL before it is
            // read.
            return Convert.ToInt32(Db.Run("INSERT INTO tblProject (fldProjectContactID) VALUES (@c); SELECT CONVERT(Int, SCOPE_IDENTITY())", "@c", clientID));
        }

        static object Card(string note, string column)
        {
            return Db.Run("SELECT " + column + " FROM tblTimeCard WHERE fldTimeCardNote = @n", "@n", note);
        }

        [Fact]
        public void TimeOnAProjectIsRecordedWithItsRateAndCodeAndPushedToTheBudget()
        {
            // Weekly periods end on weekday 6, Friday. The budget flag is on so the hours also
            // reach fldProjectActualHours.
            Db.Run("UPDATE tblMyCompanyInfo SET fldPayPeriodID = 1, fldPeriodEndingWeekDay = 6, fldProjectBudgetUsesTimeCards = 1");
            int project = NewProject(900005);
            // This is a project rate for employee 1 and work code 9, so the first rate lookup
            // finds 80.
            Db.Run("INSERT INTO tblProjectRates (fldProjectID, fldWorkCodeID, fldEmployeeID, fldStaffRate) VALUES (@p, 9, 1, 80)", "@p", project);
            Db.Run("UPDATE tblProject SET fldProjectInvoiceCodeID = 2 WHERE fldProjectID = @p", "@p", project);
            string note = Guid.NewGuid().ToString("N");

            // The times 9:00:59 to 10:30:10 are 89 minutes 11 seconds, which the expected 1.5
            // hours shows is not stored as its exact 1.486.
            new TimeCard().Create(new Client { clientID = 900005 }, new Project { projectID = project }, new WorkCode { workCodeID = 9 }, note,
                new DateTime(2026, 3, 2, 9, 0, 59), new DateTime(2026, 3, 2, 10, 30, 10), new DateTime(2026, 3, 2), true);

            Assert.Equal(1.5, Convert.ToDouble(Card(note, "fldTimeCardTotalTime")));
            Assert.Equal(1.5, Convert.ToDouble(Card(note, "fldTimeCardBillableTime")));
            Assert.Equal(80.0, Convert.ToDouble(Card(note, "fldTimeCardBillableRate")));
            Assert.Equal(2, Card(note, "fldTimeCardInvoiceCodeID"));
            // 2 March 2026 is a Monday, so the Friday period end is 6 March.
            Assert.Equal(new DateTime(2026, 3, 6), Card(note, "fldTimeCardPayPeriod"));
            Assert.Equal(1.5, Convert.ToDouble(Db.Run("SELECT fldProjectActualHours FROM tblProject WHERE fldProjectID = @p", "@p", project)));
        }

        [Fact]
        public void WithoutAProjectRateTheStaffRateThenTheBurdenIsUsedAndNonBillableTimeIsZero()
        {
            Db.Run("UPDATE tblMyCompanyInfo SET fldPayPeriodID = 1, fldPeriodEndingWeekDay = 6");
            // Only work code 41 gets a staff rate, so the card on work code 42 falls through to
            // the burden of 30.
            Db.Run("INSERT INTO tblEmployeeBillingRates (fldBillingRateWorkCodeID, fldBillingRateEmployeeID, fldStaffRate) VALUES (41, 1, 55)");
            Db.Run("UPDATE tblEmployees SET fldEmployeeBurden = 30 WHERE fldEmployeeID = 1");
            string staff = Guid.NewGuid().ToString("N"), burden = Guid.NewGuid().ToString("N");
            // Non-billable time stores 0 billable hours though 2 are worked. Without a project,
            // the invoice code is 4 when work code 41 has none.
            new TimeCard().Create(new Client { clientID = 900005 }, new WorkCode { workCodeID = 41 }, staff, 2f, new DateTime(2026, 3, 2), false);
            // The trailing 3 and 77 are the source and source ID.
            new TimeCard().Create(new Client { clientID = 900005 }, new WorkCode { workCodeID = 42 }, burden, 2f, new DateTime(2026, 3, 2), true, 3, 77);
            Assert.Equal(55.0, Convert.ToDouble(Card(staff, "fldTimeCardBillableRate")));
            Assert.Equal(0.0, Convert.ToDouble(Card(staff, "fldTimeCardBillableTime")));
            Assert.Equal(4, Card(staff, "fldTimeCardInvoiceCodeID"));
            Assert.Equal(30.0, Convert.ToDouble(Card(burden, "fldTimeCardBillableRate")));
            Assert.Equal(77, Card(burden, "fldTimeCardSourceID"));
        }

        /// <summary>
        /// Each row gives the pay period type, ending weekday, anchor end date, semi-monthly
        /// starts, card date and expected end. Bi-weekly: from 9 January, 6 March is 56 days, an
        /// even 8 weeks, so it ends a period. The next Friday after 10 March is 13 March, 63 days
        /// or 9 weeks, so 20 March is the end.
        /// </summary>
        [Theory]
        [InlineData(1, 6, null, 0, 0, "2026-03-04", "2026-03-06")] // weekly, Friday end
        [InlineData(1, 6, null, 0, 0, "2026-03-07", "2026-03-13")] // Saturday rolls to next Friday
        [InlineData(1, 1, null, 0, 0, "2026-03-08", "2026-03-08")] // Sunday end, Sunday card
        [InlineData(1, 1, null, 0, 0, "2026-03-09", "2026-03-15")] // Sunday end, Monday card
        [InlineData(2, 6, "2026-01-09", 0, 0, "2026-03-04", "2026-03-06")] // bi-weekly, even gap
        [InlineData(2, 6, "2026-01-09", 0, 0, "2026-03-10", "2026-03-20")] // bi-weekly, odd gap
        [InlineData(2, 6, "2026-12-25", 0, 0, "2027-01-06", "2027-01-08")] // bi-weekly, even gap across a year
        [InlineData(3, 6, "2026-01-15", 0, 0, "2026-03-20", "2026-04-15")] // monthly, after the end day
        [InlineData(3, 6, "2025-11-30", 0, 0, "2026-01-10", "2026-01-30")] // monthly, across a year
        [InlineData(4, 6, null, 1, 16, "2026-03-03", "2026-03-15")] // semi-monthly, first half
        [InlineData(4, 6, null, 1, 16, "2026-03-20", "2026-03-31")] // semi-monthly, second half
        public void ThePayPeriodEndFollowsThePayrollSettings(int type, int weekday, string anchor, int first, int second, string date, string expected)
        {
            // A missing anchor is passed as DBNull.Value because Db.Run does not convert null
            // itself.
            Db.Run("UPDATE tblMyCompanyInfo SET fldPayPeriodID = @t, fldPeriodEndingWeekDay = @w, fldPayRollEndDate = @a, fldPeriod1stBegin = @f, fldPeriod2ndBegin = @s",
                "@t", type, "@w", weekday, "@a", anchor == null ? (object)DBNull.Value : DateTime.Parse(anchor), "@f", first, "@s", second);
            string note = Guid.NewGuid().ToString("N");
            new TimeCard().Create(new Client { clientID = 900005 }, new WorkCode { workCodeID = 9 }, note, 1f, DateTime.Parse(date), true);
            Assert.Equal(DateTime.Parse(expected), Card(note, "fldTimeCardPayPeriod"));
        }

        [Fact]
        public void TheEmployeeNameIsTheRegistryEmployees()
        {
            // The name comes from the registry employee's tblEmployees row, first and last joined
            // by a space.
            Assert.Equal("Office Manager", new TimeCard().getEmpName());
        }
    }

    public class HelperTests
    {
        [Fact]
        public void StringHelpersAndPriorities()
        {
            Strings s = new Strings();
            Assert.Equal("a, b", s.ConcatenateStrings("a", "b", ", "));
            Assert.Equal("b", s.ConcatenateStrings(null, "b", ", "));
            Assert.Equal("x", s.nz(null, "x"));
            Assert.Equal("cd", s.rightString("abcd", 2));
            Assert.Equal("ab", s.leftString("abcd", 2));
            Assert.True(s.IsNumeric("12"));
            Assert.False(s.IsNumeric("2.5"));
            PriorityManager priorities = new PriorityManager();
            Assert.Equal(5, priorities.Count);
            Assert.Equal("Immediate", ((Priority)((System.Collections.IList)priorities)[0]).Desc);
        }
    }
}
