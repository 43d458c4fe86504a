namespace BusinessLayer
{
    /// <summary>
    /// A project (tblProject); its name is a folder of a document path.
    /// </summary>
    public class Project
    {
        int ProjectID;
        string ProjectName;
        public Project()
        {
        }
        public string PathFriendlyProjectName
        {
            get
            {
                // With no name set, the segment is empty so the path skips this level.
                if (ProjectName != null)
                {
                    return Strings.PathFriendly(ProjectName) + "\\";
                }
                else
                {
                    return "";
                }
            }
        }
        public int projectID
        {
            get
            {
                return ProjectID;
            }
            set
            {
                ProjectID = value;
            }
        }
        public string projectName
        {
            get
            {
                return ProjectName;
            }
            set
            {
                ProjectName = value;
            }
        }
    }
}
