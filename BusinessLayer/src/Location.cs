/*
 * Holds a location's numeric ID and description as plain get/set properties, with no behavior of
 * its own.
 */
namespace BusinessLayer
{
    public class Location
    {
        #region Properties

        int _LocationID;
        public int LocationID
        {
            get { return _LocationID; }
            set { _LocationID = value; }
        }
        string _LocationDesc;
        public string LocationDesc
        {
            get { return _LocationDesc; }
            set { _LocationDesc = value; }
        }
        #endregion
    }
}
