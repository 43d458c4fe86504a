/*
 * Holds a subfolder's ID and name and turns the name into a path segment that callers use when
 * building folder paths.
 */
namespace BusinessLayer
{
    public class SubFolder
    {
        int SubFolderID;
        string SubFolderName;
        public SubFolder()
        {
        }
        /// <summary>
        /// A set name gains a trailing backslash, so Invoices becomes Invoices\. A null name gives
        /// an empty segment, while an empty string gives a lone backslash.
        /// </summary>
        public string PathFriendlySubFolderName
        {
            get
            {
                if (SubFolderName != null)
                {
                    return SubFolderName + "\\";
                }
                else
                {
                    return "";
                }
            }
        }
        public int subFolderID
        {
            get
            {
                return SubFolderID;
            }
            set
            {
                SubFolderID = value;
            }
        }
        public string subFolderName
        {
            get
            {
                return SubFolderName;
            }
            set
            {
                SubFolderName = value;
            }
        }
    }
}
