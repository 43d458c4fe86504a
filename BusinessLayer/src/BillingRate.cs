using System;
using DataAccessLayer;

namespace BusinessLayer
{
    /// <summary>
    /// The hourly rate of the current employee's time, found as LinqLayer finds it: the
    /// project's rate for the work code and staff member, the staff member's rate on the project,
    /// the staff member's rate for the work code, then the staff member's burden; a rate of 0
    /// counts as unset. Rounded to cents.
    /// </summary>
    public class BillingRate
    {
        public double getBillingRate(Client c, Project p, WorkCode wc)
        {
            int employeeID = DataFactory.EmployeeID();
            double rate = Rate("SELECT fldStaffRate FROM tblProjectRates WHERE fldProjectID = @ProjectID AND fldWorkCodeID = @WorkCodeID AND fldEmployeeID = @EmployeeID", p.projectID, wc.workCodeID, employeeID);
            if (rate == 0)
            {
                rate = Rate("SELECT fldStaffRate FROM tblProjectAssignStaff WHERE fldProjectID = @ProjectID AND fldEmployeeID = @EmployeeID", p.projectID, wc.workCodeID, employeeID);
            }
            return rate == 0 ? getBillingRate(c, wc) : Math.Round(rate, 2);
        }

        public double getBillingRate(Client c, WorkCode wc)
        {
            int employeeID = DataFactory.EmployeeID();
            double rate = Rate("SELECT fldStaffRate FROM tblEmployeeBillingRates WHERE fldBillingRateWorkCodeID = @WorkCodeID AND fldBillingRateEmployeeID = @EmployeeID", 0, wc.workCodeID, employeeID);
            if (rate == 0)
            {
                rate = Rate("SELECT fldEmployeeBurden FROM tblEmployees WHERE fldEmployeeID = @EmployeeID", 0, wc.workCodeID, employeeID);
            }
            return Math.Round(rate, 2);
        }

        private static double Rate(string sql, int projectID, int workCodeID, int employeeID)
        {
            object value = DataFactory.Scalar(sql, "@ProjectID", projectID, "@WorkCodeID", workCodeID, "@EmployeeID", employeeID);
            return value == null || value == DBNull.Value ? 0 : Convert.ToDouble(value);
        }
    }
}
