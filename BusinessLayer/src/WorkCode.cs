namespace BusinessLayer
{
    /// <summary>
    /// A work code (valTblWorkCodes) that time is recorded under.
    /// </summary>
    public class WorkCode
    {
        int WorkCodeID;
        public WorkCode()
        {
        }
        public int workCodeID
        {
            get
            {
                return WorkCodeID;
            }
            set
            {
                WorkCodeID = value;
            }
        }
    }
}
