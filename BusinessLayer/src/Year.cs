/*
 * Supplies the year segment of a document path: a nonzero year becomes its digits plus a
 * backslash, and 0, the default, gives an empty segment.
 */
namespace BusinessLayer
{
    /// <summary>
    /// A year folder of a document path; 0 means no year.
    /// </summary>
    public class Year
    {
        int yearValue;
        public Year()
        {
        }
        public string PathFriendlyYear
        {
            get
            {
                if (yearValue != 0)
                {
                    // Example: YearValue 2026 gives "2026\".
                    return yearValue.ToString() + "\\";
                }
                else
                {
                    return "";
                }
            }
        }
        public int YearValue
        {
            get
            {
                return yearValue;
            }
            set
            {
                yearValue = value;
            }
        }
    }
}
