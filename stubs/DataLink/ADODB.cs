// Stand-in for ADODB (no registry serves it): the connection object the Data Link dialog hands back,
// with the members this program calls.
namespace ADODB
{
    /// <summary>An ADO connection as the Data Link dialog fills it: its connection string and provider.</summary>
    public class Connection
    {
        string connectionString = "";

        /// <summary>The whole connection string, Provider included, as ADO gives it back.</summary>
        public string ConnectionString
        {
            get { return connectionString; }
            set
            {
                connectionString = value ?? "";
                string p = MSDASC.DataLinkForm.ReadProperty(connectionString, "Provider");
                if (p != "") Provider = p;
            }
        }

        /// <summary>The OLE DB provider's name.</summary>
        public string Provider { get; set; } = "";
    }
}
