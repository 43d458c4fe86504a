/*
 * Holds an assignment's numeric ID and description text as plain get/set properties, with no
 * checks or logic of its own.
 */
namespace BusinessLayer
{
    public class Assignment
    {
        #region Properties

        int _AssignmentID;
        public int AssignmentID
        {
            get { return _AssignmentID; }
            set { _AssignmentID = value; }
        }
        string _AssignmentDesc;
        public string AssignmentDesc
        {
            get { return _AssignmentDesc; }
            set { _AssignmentDesc = value; }
        }
        #endregion
    }
}
