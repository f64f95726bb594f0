// Stand-in for more of DevExpress's printing (no registry serves DevExpress), as the pivot program calls it:
// spreadsheet exports with their options, the check that printing is at hand, the preview form's bar manager,
// a link's page orientation, and a report footer drawn under the rows.
using System.Collections.Generic;
using DevExpress.XtraBars;

namespace DevExpress.XtraPrinting
{
    public enum TextExportMode { Value, Text }
    public enum PrintingSystemCommand { None, Open, Save, Print, PrintDirect, PageSetup, ExportFile, SendFile, ClosePreview }

    public partial class XlsExportOptions
    {
        public XlsExportOptions() { }
        public XlsExportOptions(TextExportMode textExportMode) { TextExportMode = textExportMode; }
        public TextExportMode TextExportMode { get; set; }
    }

    public class XlsxExportOptions
    {
        public XlsxExportOptions() { }
        public XlsxExportOptions(TextExportMode textExportMode) { TextExportMode = textExportMode; }
        public TextExportMode TextExportMode { get; set; }
    }

    public static class ComponentPrinter
    {
        /// <summary>Printing is done by this stand-in's print document, so it is always at hand.</summary>
        public static bool IsPrintingAvailable(bool throwException) { return true; }
    }

    public partial class PrintingSystem
    {
        public void ExportToXls(string filePath, XlsExportOptions options) { ExportToXls(filePath); }
        public void ExportToXlsx(string filePath, XlsxExportOptions options) { ExportToXlsx(filePath); }
        public Preview.PrintPreviewFormEx PreviewFormEx { get; } = new Preview.PrintPreviewFormEx();
    }

    internal partial class PrintableComponentLink
    {
        readonly List<CreateAreaEventHandler> footers = new List<CreateAreaEventHandler>();
        bool footerJoined;
        public bool Landscape { get; set; }

        /// <summary>Drawn when the document is made, after the header: its lines go under the rows.</summary>
        public event CreateAreaEventHandler CreateReportFooterArea
        {
            add
            {
                footers.Add(value);
                if (footerJoined) return;
                footerJoined = true;
                CreateReportHeaderArea += (s, e) =>
                {
                    var g = new BrickGraphics();
                    foreach (CreateAreaEventHandler h in footers.ToArray()) h(this, new CreateAreaEventArgs(g));
                    if (g.Drawn.Count == 0) return;
                    PrintingSystem.Document.Rows.Add(new object[0]);
                    foreach (string line in g.Drawn) PrintingSystem.Document.Rows.Add(new object[] { line });
                };
            }
            remove { footers.Remove(value); }
        }
    }
}

namespace DevExpress.XtraPrinting.Preview
{
    /// <summary>The bars of the preview form: the code switches off their customization and hides commands.</summary>
    public class PrintBarManager
    {
        readonly Dictionary<PrintingSystemCommand, BarItem> items = new Dictionary<PrintingSystemCommand, BarItem>();
        public bool AllowCustomization { get; set; } = true;
        public bool AllowShowToolbarsPopup { get; set; } = true;
        public bool AllowQuickCustomization { get; set; } = true;
        public bool AllowMoveBarOnToolbar { get; set; } = true;
        public BarItem GetBarItemByCommand(PrintingSystemCommand command)
        {
            if (!items.TryGetValue(command, out BarItem item)) items[command] = item = new BarButtonItem { Caption = command.ToString() };
            return item;
        }
    }

    public class PrintPreviewFormEx
    {
        public PrintBarManager PrintBarManager { get; } = new PrintBarManager();
    }
}
