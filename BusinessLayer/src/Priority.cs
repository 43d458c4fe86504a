namespace BusinessLayer
{
    /// <summary>
    /// A priority level pairing a numeric rank with its display text; both fields are mutable so
    /// the type can be filled after the empty constructor.
    /// </summary>
    public class Priority
    {
        int _Value;

        /// <summary>
        /// Value of Priority Item
        /// </summary>
        public int Value
        {
            get { return _Value; }
            set { _Value = value; }
        }
        string _Desc;

        /// <summary>
        /// Description
        /// </summary>
        public string Desc
        {
            get { return _Desc; }
            set { _Desc = value; }
        }

        /// <summary>
        /// Create empty constructor for serializing
        /// </summary>
        public Priority()
        {
        }

        public Priority(int Val, string desc)
        {
            _Value = Val;
            _Desc = desc;
        }
    }
}
