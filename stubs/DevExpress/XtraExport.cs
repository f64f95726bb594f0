// Stand-in for DevExpress's XML export provider (no registry serves DevExpress): it writes a table, schema and
// rows, into its XML file.
using System.Data;

namespace DevExpress.XtraExport
{
    public partial class ExportXmlProvider
    {
        public ExportXmlProvider(string fileName) { FileName = fileName; }
        public string FileName { get; }

        /// <summary>Writes the table (its schema and rows) to the file.</summary>
        public void Write(DataTable table)
        {
            table.WriteXml(FileName, XmlWriteMode.WriteSchema);
        }
    }
}
