namespace BusinessLayer
{
    /// <summary>
    /// A client (tblContacts); its name is the first folder of a document path.
    /// </summary>
    public class Client
    {
        int ClientID;
        string ClientName;
        public Client()
        {
        }
        public string PathFriendlyClientName
        {
            get
            {
                // With no name set, the segment is empty so the path skips this level.
                if (ClientName != null)
                {
                    return Strings.PathFriendly(ClientName) + "\\";
                }
                else
                {
                    return "";
                }
            }
        }
        public int clientID
        {
            get
            {
                return ClientID;
            }
            set
            {
                ClientID = value;
            }
        }
        public string clientName
        {
            get
            {
                return ClientName;
            }
            set
            {
                ClientName = value;
            }
        }
    }
}
