/*
 * Records time cards. Each Create overload works out the hours, billing rate, invoice code,
 * billable hours and pay-period end date, then passes them with the caller's values to one
 * database insert. The overloads differ in whether a project is given, whether time comes from
 * start and end times or as a ready total, and whether a source and source ID are stored.
 * Overloads with a project also push the time into project budget figures when the settings say
 * budgets use time cards. The invoice-code and pay-period helpers return fallback values on error,
 * so the insert still runs.
 */
using System;
using System.Data;
using System.Windows.Forms;
using DataAccessLayer;

namespace BusinessLayer
{
    public class TimeCard
    {
        public TimeCard()
        {
        }
        #region Create
        public string getEmpName()
        {
            DataFactory df = new DataFactory();
            return df.dbGetEmployeeName();
        }
        /// <summary>
        /// getTotalTime is computed once for the hours column and again for billable hours; the
        /// rate and invoice code are looked up by client, project and work code.
        /// </summary>
        public void Create(Client c, Project p, WorkCode wc, string Note, DateTime StartTime, DateTime EndTime, DateTime Date, bool Billable)
        {
            DataFactory df = new DataFactory();
            BillingRate br = new BillingRate();
            LinqLayer.ProjectBudgetInfo BI = new LinqLayer.ProjectBudgetInfo();

            df.dbCreateTimeCardRecord(c.clientID, Note, StartTime, EndTime, p.projectID, wc.workCodeID, getTotalTime(StartTime, EndTime), Date, br.getBillingRate(c, p, wc), Billable, getInvoiceCodeID(c, p, wc), getBillableTime(getTotalTime(StartTime, EndTime), Billable), getPayPeriod(Date));
            // Both pushes run only when the settings flag is set, and only after the record has
            // been written.
            if (df.dbProjectBudgetUsesTimeCards())
            {
                BI.PushTimeCardTimeToStaff(p.projectID);
                BI.PushStaffActualToProject(p.projectID);
            }
        }
        /// <summary>
        /// No project is stored and no budget push runs; the rate and invoice code are looked up by
        /// client and work code only.
        /// </summary>
        public void Create(Client c, WorkCode wc, string Note, DateTime StartTime, DateTime EndTime, DateTime Date, bool Billable)
        {
            DataFactory df = new DataFactory();
            BillingRate br = new BillingRate();

            df.dbCreateTimeCardRecord(c.clientID, Note, StartTime, EndTime, wc.workCodeID, getTotalTime(StartTime, EndTime), Date, br.getBillingRate(c, wc), Billable, getInvoiceCodeID(c, wc), getBillableTime(getTotalTime(StartTime, EndTime), Billable), getPayPeriod(Date));
        }
        /// <summary>
        /// TotalTime is stored as given, without start or end times, and also becomes the billable
        /// hours when Billable is true.
        /// </summary>
        public void Create(Client c, WorkCode wc, string Note, float TotalTime, DateTime Date, bool Billable)
        {
            DataFactory df = new DataFactory();
            BillingRate br = new BillingRate();

            df.dbCreateTimeCardRecord(c.clientID, Note, wc.workCodeID, TotalTime, Date, br.getBillingRate(c, wc), Billable, getInvoiceCodeID(c, wc), getBillableTime(TotalTime, Billable), getPayPeriod(Date));
        }
        /// <summary>
        /// The project goes to the insert and to the budget push, while the rate and invoice code
        /// are looked up by client and work code.
        /// </summary>
        public void Create(Client c, Project p, WorkCode wc, string Note, float TotalTime, DateTime Date, bool Billable)
        {
            DataFactory df = new DataFactory();
            BillingRate br = new BillingRate();
            LinqLayer.ProjectBudgetInfo BI = new LinqLayer.ProjectBudgetInfo();

            df.dbCreateTimeCardRecord(c.clientID, Note, p.projectID, wc.workCodeID, TotalTime, Date, br.getBillingRate(c, wc), Billable, getInvoiceCodeID(c, wc), getBillableTime(TotalTime, Billable), getPayPeriod(Date));
            if (df.dbProjectBudgetUsesTimeCards())
            {
                BI.PushTimeCardTimeToStaff(p.projectID);
                BI.PushStaffActualToProject(p.projectID);
            }
        }
        /// <summary>
        /// Matches the project overload that takes start and end times, and also stores Source and
        /// SourceID.
        /// </summary>
        public void Create(Client c, Project p, WorkCode wc, string Note, DateTime StartTime, DateTime EndTime, DateTime Date, bool Billable, int Source, int SourceID)
        {
            DataFactory df = new DataFactory();
            BillingRate br = new BillingRate();
            LinqLayer.ProjectBudgetInfo BI = new LinqLayer.ProjectBudgetInfo();

            df.dbCreateTimeCardRecord(c.clientID, Note, StartTime, EndTime, p.projectID, wc.workCodeID, getTotalTime(StartTime, EndTime), Date, br.getBillingRate(c, p, wc), Billable, getInvoiceCodeID(c, p, wc), getBillableTime(getTotalTime(StartTime, EndTime), Billable), getPayPeriod(Date), Source, SourceID);
            if (df.dbProjectBudgetUsesTimeCards())
            {
                BI.PushTimeCardTimeToStaff(p.projectID);
                BI.PushStaffActualToProject(p.projectID);
            }
        }
        /// <summary>
        /// Matches the no-project overload that takes start and end times, plus Source and
        /// SourceID.
        /// </summary>
        public void Create(Client c, WorkCode wc, string Note, DateTime StartTime, DateTime EndTime, DateTime Date, bool Billable, int Source, int SourceID)
        {
            DataFactory df = new DataFactory();
            BillingRate br = new BillingRate();

            df.dbCreateTimeCardRecord(c.clientID, Note, StartTime, EndTime, wc.workCodeID, getTotalTime(StartTime, EndTime), Date, br.getBillingRate(c, wc), Billable, getInvoiceCodeID(c, wc), getBillableTime(getTotalTime(StartTime, EndTime), Billable), getPayPeriod(Date), Source, SourceID);
        }
        public void Create(Client c, WorkCode wc, string Note, float TotalTime, DateTime Date, bool Billable, int Source, int SourceID)
        {
            DataFactory df = new DataFactory();
            BillingRate br = new BillingRate();

            df.dbCreateTimeCardRecord(c.clientID, Note, wc.workCodeID, TotalTime, Date, br.getBillingRate(c, wc), Billable, getInvoiceCodeID(c, wc), getBillableTime(TotalTime, Billable), getPayPeriod(Date), Source, SourceID);
        }
        /// <summary>
        /// Matches the project total-time overload, including its budget push, plus Source and
        /// SourceID.
        /// </summary>
        public void Create(Client c, Project p, WorkCode wc, string Note, float TotalTime, DateTime Date, bool Billable, int Source, int SourceID)
        {
            DataFactory df = new DataFactory();
            BillingRate br = new BillingRate();
            LinqLayer.ProjectBudgetInfo BI = new LinqLayer.ProjectBudgetInfo();

            df.dbCreateTimeCardRecord(c.clientID, Note, p.projectID, wc.workCodeID, TotalTime, Date, br.getBillingRate(c, wc), Billable, getInvoiceCodeID(c, wc), getBillableTime(TotalTime, Billable), getPayPeriod(Date), Source, SourceID);
            if (df.dbProjectBudgetUsesTimeCards())
            {
                BI.PushTimeCardTimeToStaff(p.projectID);
                BI.PushStaffActualToProject(p.projectID);
            }
        }
        #endregion
        #region private functions
        /// <summary>
        /// A failed lookup shows a message and returns 0, so the card is still written with invoice
        /// code 0.
        /// </summary>
        private int getInvoiceCodeID(Client c, Project p, WorkCode wc)
        {
            try
            {
                DataFactory df = new DataFactory();
                return df.dbGetInvoiceCodeID(c.clientID, p.projectID, wc.workCodeID);
            }
            catch (Exception Ex)
            {
                MessageBox.Show(Ex.Message + " getinvoiceid");
                return 0;
            }
        }
        private int getInvoiceCodeID(Client c, WorkCode wc)
        {
            try
            {
                DataFactory df = new DataFactory();
                return df.dbGetInvoiceCodeID(c.clientID, wc.workCodeID);
            }
            catch (Exception Ex)
            {
                MessageBox.Show(Ex.Message + " getinvoiceid");
                return 0;
            }
        }
        /// <summary>
        /// Returns the end date of the pay period that holds the card date, using the first row of
        /// pay-period settings. fldPayPeriodID picks the rule: 1 is weekly, 2 is every other week
        /// from an anchor end date, 3 is monthly from that anchor, and 4 is two periods a month
        /// split at two begin days.
        /// </summary>
        private DateTime getPayPeriod(DateTime TimeCardDate)
        {
            try
            {
                DataFactory df = new DataFactory();
                DataTable dbPayInfo = new DataTable();
                dbPayInfo = df.dbGetPayPeriodInfo();
                // An empty settings table throws here, which ends in the catch and returns today's
                // date.
                DataRow r = dbPayInfo.Rows[0];
                #region check payroll info in the database
                //check that payroll information is present
                if (r["fldpayrollenddate"].ToString().Length < 1) 
                {
                    // Rules 2 and 3 read the anchor end date, so a blank one stops them; rules 1
                    // and 4 never read it.
                    if (int.Parse(r["fldpayperiodid"].ToString()) == 2 || int.Parse(r["fldpayperiodid"].ToString()) == 3)
                    {
                        throw new Exception("Payroll information missing in Office Tools Pro");
                    }
                }
                #endregion

                DateTime NextPayPeriod;
                // The stored weekday counts from 1 for Sunday, while DayOfWeek counts from 0, so
                // every value shifts down by one and 1 becomes 0, Sunday.
                int PayPeriodEnding = int.Parse(r["fldPeriodEndingWeekDay"].ToString());
                if (PayPeriodEnding == 1)
                {
                    PayPeriodEnding = 0;
                }
                else
                {
                    PayPeriodEnding--;
                }
                // NextPayPeriod is the first date on or after the card date that falls on the
                // ending weekday. With Friday (5) as the end, a Saturday (6) card moves 5 + 7 - 6
                // = 6 days and a Tuesday (2) card moves 3 days.
                if ((int)TimeCardDate.DayOfWeek == PayPeriodEnding)
                {
                    NextPayPeriod = TimeCardDate;
                }
                else if ((int)TimeCardDate.DayOfWeek > PayPeriodEnding)
                {
                    NextPayPeriod = TimeCardDate.AddDays(PayPeriodEnding + 7 - (int)TimeCardDate.DayOfWeek);
                }
                else
                {
                    NextPayPeriod = TimeCardDate.AddDays(PayPeriodEnding - (int)TimeCardDate.DayOfWeek);
                }
                int NumOfWeeks;
                switch (int.Parse(r["fldPayPeriodID"].ToString()))
                {
                    case 1:
                        return NextPayPeriod;
                    case 2: //Bi Weekly Pay Period on Odd weeks
                        // The weeks between the anchor end date and this end date are counted,
                        // and an odd gap moves the end date forward one week.
                        NumOfWeeks = Math.Abs((NextPayPeriod.Date - DateTime.Parse(r["fldpayrollenddate"].ToString()).Date).Days) / 7;
                        // Integer division drops partial weeks, and Math.Abs lets the anchor lie
                        // on either side. A gap of 14 days is 2 weeks, which is even, so the date
                        // is kept; 21 days is 3 weeks, which is odd, so it moves a week on.
                        if (NumOfWeeks % 2 == 1)
                        {
                            return NextPayPeriod.AddDays(7);
                        }
                        else
                        {
                            return NextPayPeriod;
                        }
                    case 3:
                        // Despite its name, NumOfWeeks holds a month difference here, years
                        // included, used to move the anchor end date by whole months. A card after
                        // that month's end day belongs to the next month's period.
                        NumOfWeeks = (TimeCardDate.Year - DateTime.Parse(r["fldpayrollenddate"].ToString()).Year) * 12 + TimeCardDate.Month - DateTime.Parse(r["fldpayrollenddate"].ToString()).Month;
                        // Take an anchor two months before the card's month with anchor day 15: a
                        // card on day 10 gets anchor + 2 months, and one on day 20 gets anchor +
                        // 3. AddMonths clips to the last day of shorter months.
                        if (DateTime.Parse(r["fldPayRollEndDate"].ToString()).Day >= TimeCardDate.Day)
                        {
                            return DateTime.Parse(r["fldPayRollEndDate"].ToString()).AddMonths(NumOfWeeks);
                        }
                        else
                        {
                            return DateTime.Parse(r["fldPayRollEndDate"].ToString()).AddMonths(NumOfWeeks + 1);
                        }
                    // Period one runs from fldPeriod1stBegin to the day before fldPeriod2ndBegin,
                    // and period two runs to the day before the next first begin. Both pay days
                    // are built first, so a begin day the month lacks throws even when the first
                    // branch would apply.
                    case 4: DateTime NextMonthPayDay, CurrMonthPayDay;
                        NextMonthPayDay = new DateTime(TimeCardDate.AddMonths(1).Year, TimeCardDate.AddMonths(1).Month, int.Parse(r["fldPeriod1stBegin"].ToString()));
                        CurrMonthPayDay = new DateTime(TimeCardDate.Year, TimeCardDate.Month, int.Parse(r["fldPeriod1stBegin"].ToString()));
                        if (TimeCardDate.Day >= int.Parse(r["fldperiod1stbegin"].ToString()) && TimeCardDate.Day < int.Parse(r["fldPeriod2ndBegin"].ToString()))
                        {
                            // With begins 1 and 16, a card on day 10 moves 16 - 10 - 1 = 5 days,
                            // to day 15.
                            return TimeCardDate.AddDays(int.Parse(r["fldperiod2ndbegin"].ToString()) - TimeCardDate.Day - 1);
                        }
                        else if (TimeCardDate.Day >= int.Parse(r["fldperiod1stbegin"].ToString()))
                        {
                            // Day 20 with begins 1 and 16 ends the day before the next month's
                            // 1st, which is the current month's last day.
                            return NextMonthPayDay.AddDays(-1);
                        }
                        else
                        {
                            // A day before the first begin, for example day 3 with begins 5 and
                            // 20, ends on day 4 of the same month.
                            return CurrMonthPayDay.AddDays(-1);
                        }
                    default:
                        // DateTime.Now keeps the time of day, unlike the DateTime.Today fallback
                        // in the catch.
                        return DateTime.Now;
                }
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message + " getpayperiod");
                return DateTime.Today;
            }

        }
        private float getTotalTime(DateTime StartTime, DateTime EndTime)
        {
            // Rebuilding from short date and time strings drops the seconds in the usual
            // short-time formats, so 9:00:45 to 10:30:10 gives 1.5 hours. Formatting and parsing
            // both use the current culture, and an end before the start gives a negative total.
            StartTime = DateTime.Parse(StartTime.ToShortDateString() + " " + StartTime.ToShortTimeString());
            EndTime = DateTime.Parse(EndTime.ToShortDateString() + " " + EndTime.ToShortTimeString());
            return float.Parse(EndTime.Subtract(StartTime).TotalHours.ToString());
        }
        private float getBillableTime(float TotalTime, bool Billable)
        {
            try
            {
                // Non-billable cards get 0 billable hours, and billable cards get the full total.
                if (Billable)
                {
                    return TotalTime;
                }
                else
                {
                    return 0;
                }
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message + " getbillabletime");
                return 0;
            }
        }
        #endregion
    }
}
