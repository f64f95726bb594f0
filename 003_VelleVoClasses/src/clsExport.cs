/*
 * Exports a DevExpress grid control or pivot grid to a file in the format selected by a
 * clsConstants.FormatTypes value, then offers to open the file. Both public entry points take a
 * target path: a non-empty path is written directly, otherwise ShowSaveFileDialog asks the user,
 * and an empty answer ends the call with nothing written. After an export a success box is shown
 * and OpenFile asks whether to launch the file. Grid exports to Xls and Xlsx temporarily change
 * the views' print options and column editors, with SaveColumnEdits and RestoreColumnEdits around
 * those changes. Pivot grid exports all write one printing-system document that is built before
 * the format is chosen.
 */
using System;
using System.Collections.Generic;
using DevExpress.XtraGrid;
using DevExpress.XtraPivotGrid;
using System.Windows.Forms;
using DevExpress.XtraExport;
using DevExpress.XtraPrinting;
using DevExpress.XtraEditors;
using DevExpress.XtraEditors.Repository;
using DevExpress.XtraGrid.Columns;
using DevExpress.XtraGrid.Views.Grid;
using DevExpress.XtraPrintingLinks;
using DevExpress.XtraGrid.Export;

namespace VelleVo.Classes
{
    public static partial class clsExport
    {
        #region Private Member Functions

        /// <summary>
        /// Returns the path picked in a save dialog, or an empty string when the dialog ends with
        /// anything other than OK. Every caller treats that empty string as "do nothing", so
        /// cancelling never reaches an export call.
        /// </summary>
        private static string ShowSaveFileDialog(string title, string filter)
        {
            // A new dialog is created on every call, so no folder or name from an earlier export
            // carries over through this object.
            System.Windows.Forms.SaveFileDialog sfd = new System.Windows.Forms.SaveFileDialog();            

            // Suggests the last dot-separated part of the product name as the file name. For
            // "Alpha.Beta", LastIndexOf gives 5, ndxPos is 6 and Substring(6, 4) yields "Beta".
            // With no dot, LastIndexOf returns -1, ndxPos becomes 0, the test fails and the whole
            // name is kept. A trailing dot leaves an empty suggestion.
            string FilePath = System.Windows.Forms.Application.ProductName;
            int ndxPos = FilePath.LastIndexOf(".") + 1;
            if (ndxPos > 0)
            {
                FilePath = FilePath.Substring(ndxPos, FilePath.Length - ndxPos);
            }

            // The title gets the caller's format label after "Export To ", and the filter string
            // limits which files the dialog lists.
            sfd.Title = "Export To " + title;
            sfd.FileName = FilePath;
            sfd.Filter = filter;

            // Only OK returns the chosen name. Cancel or closing the window falls through to the
            // empty string.
            if (sfd.ShowDialog() == DialogResult.OK)
                return sfd.FileName;
            return "";
        }

        /// <summary>
        /// Records the current ColumnEdit of every column in every GridView of the main view's
        /// ViewRepository, so the Excel paths can swap in a memo editor and later put each column's
        /// own editor back. Columns without an editor are stored with null and restored to null.
        /// The indexer assignment keeps a single entry per column even if a column were met twice.
        /// </summary>
        private static Dictionary<GridColumn, RepositoryItem> SaveColumnEdits(GridControl grid)
        {
            Dictionary<GridColumn, RepositoryItem> edits = new Dictionary<GridColumn, RepositoryItem>();
            foreach (object item in grid.MainView.ViewRepository.Views)
            {
                // The as-cast skips views that are not GridView, such as card views, instead of
                // throwing, so only grid-style columns are captured.
                GridView view = item as GridView;
                if (view == null)
                    continue;
                foreach (GridColumn gc in view.Columns)
                    edits[gc] = gc.ColumnEdit;
            }
            return edits;
        }

        /// <summary>
        /// Writes each recorded editor back onto its column, undoing the memo editor assignments.
        /// Only columns captured by SaveColumnEdits are touched, so a column added after the
        /// snapshot keeps whatever editor it has.
        /// </summary>
        private static void RestoreColumnEdits(Dictionary<GridColumn, RepositoryItem> edits)
        {
            foreach (KeyValuePair<GridColumn, RepositoryItem> kv in edits)
                kv.Key.ColumnEdit = kv.Value;
        }

        /// <summary>
        /// Asks whether to open the exported file and, on Yes, starts it by name with the Open verb
        /// so the system picks the program for its extension. On No it returns without doing
        /// anything.
        /// </summary>
        private static void OpenFile(string fileName)
        {
            // The question box uses clsConstants.ProductName as its caption, which is separate
            // from the Application.ProductName used for the suggested file name.
            if (MessageBox.Show("Do you want to open this file?", clsConstants.ProductName,
                MessageBoxButtons.YesNo, MessageBoxIcon.Question) == DialogResult.Yes)
            {
                try
                {
                    // Only the file name and verb are set. No program path or arguments are given,
                    // so which application opens the file depends on the system's association for
                    // that extension.
                    System.Diagnostics.Process process = new System.Diagnostics.Process();
                    process.StartInfo.FileName = fileName;
                    process.StartInfo.Verb = "Open";
                    process.StartInfo.WindowStyle = System.Diagnostics.ProcessWindowStyle.Normal;
                    process.Start();
                }
                catch
                {
                    // Any exception from starting the process, for example when no program is
                    // registered for the file type, ends up here and is shown as this error box. A
                    // failed launch therefore never propagates to the export methods.
                    MessageBox.Show("Cannot find an application on your system suitable for openning the file with exported data.",
                        clsConstants.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error);
                }
            }
        }

        #endregion       

        #region Grid Control Export

        /// <summary>
        /// Exports the whole GridControl in the requested format. A non-empty ExName is the target
        /// path and skips the dialog. Html, Txt, PDF, MHT and RTF are written in one call. Xls and
        /// XLSX ask whether groups should be expanded and adjust print options and editors around
        /// the export. XML asks the same question and passes an ExportXmlProvider to ExportTo. The
        /// success box appears only after the export call returns, so a throwing export reaches the
        /// caller without it.
        /// </summary>
        public static void Win_HpcViewExport(GridControl hpcView, clsConstants.FormatTypes type, string ExName)
        {           
            string FilePath;

            switch (type)
            {
                // HTML export uses the control's own ExportToHtml, so the grid's print options and
                // editors are left as they are.
                case clsConstants.FormatTypes.Html: 
                    {                        
                        // A non-empty ExName is used as the output path without any dialog. The
                        // same two-way choice between ExName and the save dialog repeats in every
                        // case below.
                        if (!string.IsNullOrEmpty(ExName))
                        {
                            hpcView.ExportToHtml(ExName);

                            // Reached only when ExportToHtml returned without throwing. OpenFile
                            // then asks about opening the same path.
                            MessageBox.Show("Report Exported Successfully");

                            OpenFile(ExName);
                        }
                        else
                        {
                            // An empty result means the user cancelled, and the case then ends
                            // with no file and no message.
                            FilePath = ShowSaveFileDialog("HTML Document", "HTML Documents|*.html");
                            if (!string.IsNullOrEmpty(FilePath))
                            {
                                if (FilePath != string.Empty)
                                {
                                    hpcView.ExportToHtml(FilePath);

                                    MessageBox.Show("Report Exported Successfully");

                                    OpenFile(FilePath);
                                }
                            }
                        }

                        break;
                    }
                // Xls export. The editors are captured before the try so the finally block can put
                // them back whichever way the try ends.
                case clsConstants.FormatTypes.Xls:
                    {
                        // The two Suppress flags turn off the exporter's warnings for data beyond
                        // the XLS limits of 256 columns and 65,536 rows, so large grids export
                        // without those prompts.
                        XlsExportOptions Options = new XlsExportOptions();
                        Options.Suppress256ColumnsWarning = true;
                        Options.Suppress65536RowsWarning = true;
                        Dictionary<GridColumn, RepositoryItem> columnEdits = SaveColumnEdits(hpcView);
                        try
                        {
                            if (!string.IsNullOrEmpty(ExName))
                            {
                                // Yes exports with all groups and detail views expanded. No
                                // exports them collapsed but still with details included. Cancel,
                                // or a main view that is not a GridView, goes to the last branch
                                // and exports the view as it stands.
                                DialogResult DSResult = MessageBox.Show("Do you want to Export Report with expanded group?", "Export Report", MessageBoxButtons.YesNoCancel);

                                if (DSResult == DialogResult.Yes && hpcView.MainView is GridView)
                                {
                                    // The three OptionsPrint values are read before they are
                                    // overwritten and written back after the export, so the main
                                    // view's own print settings stay as they were before the call.
                                    bool expandsetting = ((DevExpress.XtraGrid.Views.Grid.GridView)hpcView.MainView).OptionsPrint.PrintDetails;
                                    bool expanddetails = ((DevExpress.XtraGrid.Views.Grid.GridView)hpcView.MainView).OptionsPrint.ExpandAllDetails;
                                    bool expandgroup = ((DevExpress.XtraGrid.Views.Grid.GridView)hpcView.MainView).OptionsPrint.ExpandAllGroups;

                                    ((DevExpress.XtraGrid.Views.Grid.GridView)hpcView.MainView).OptionsPrint.ExpandAllDetails = true;
                                    ((DevExpress.XtraGrid.Views.Grid.GridView)hpcView.MainView).OptionsPrint.ExpandAllGroups = true;
                                    ((DevExpress.XtraGrid.Views.Grid.GridView)hpcView.MainView).OptionsPrint.PrintDetails = true;
                                    // One memo editor is registered in the control's repository
                                    // and assigned to every column of every view, so all cells are
                                    // exported through the same multi-line text editor. It has to
                                    // be in RepositoryItems while the columns use it, and it is
                                    // removed again once the export returns.
                                    RepositoryItemMemoEdit memoEdit = new RepositoryItemMemoEdit();                                    
                                    hpcView.RepositoryItems.Add(memoEdit);

                                    foreach (GridView view in hpcView.MainView.ViewRepository.Views)
                                    {
                                        // AutoWidth off keeps each column at its own width instead
                                        // of fitting all columns to the page width, and
                                        // RowAutoHeight lets rows grow to the height of their memo
                                        // text.
                                        view.OptionsPrint.AutoWidth = false;
                                        view.OptionsView.RowAutoHeight = true;

                                        foreach (GridColumn gc in  view.Columns)
                                        {
                                            gc.ColumnEdit = memoEdit;
                                        }                                        
                                    }
                                    // The export goes through MainView with the options object.
                                    // After it returns, the memo editor is removed and the print
                                    // options are reset, but the columns still point to the memo
                                    // editor until the finally block calls RestoreColumnEdits.
                                    hpcView.MainView.ExportToXls(ExName, Options);
                                    hpcView.RepositoryItems.Remove(memoEdit);
                                    ((DevExpress.XtraGrid.Views.Grid.GridView)hpcView.MainView).OptionsPrint.PrintDetails = expandsetting;
                                    ((DevExpress.XtraGrid.Views.Grid.GridView)hpcView.MainView).OptionsPrint.ExpandAllDetails = expanddetails;
                                    ((DevExpress.XtraGrid.Views.Grid.GridView)hpcView.MainView).OptionsPrint.ExpandAllGroups = expandgroup;
                                }
                                else if (DSResult == DialogResult.No && hpcView.MainView is GridView)
                                {
                                    // Same steps as the Yes branch, except that ExpandAllDetails
                                    // and ExpandAllGroups are false. PrintDetails is still forced
                                    // on, so detail views stay in the output in collapsed form.
                                    bool expandsetting = ((DevExpress.XtraGrid.Views.Grid.GridView)hpcView.MainView).OptionsPrint.PrintDetails;
                                    bool expanddetails = ((DevExpress.XtraGrid.Views.Grid.GridView)hpcView.MainView).OptionsPrint.ExpandAllDetails;
                                    bool expandgroup = ((DevExpress.XtraGrid.Views.Grid.GridView)hpcView.MainView).OptionsPrint.ExpandAllGroups;

                                    ((DevExpress.XtraGrid.Views.Grid.GridView)hpcView.MainView).OptionsPrint.ExpandAllDetails = false;
                                    ((DevExpress.XtraGrid.Views.Grid.GridView)hpcView.MainView).OptionsPrint.ExpandAllGroups = false;
                                    ((DevExpress.XtraGrid.Views.Grid.GridView)hpcView.MainView).OptionsPrint.PrintDetails = true;
                                    RepositoryItemMemoEdit memoEdit = new RepositoryItemMemoEdit();
                                    hpcView.RepositoryItems.Add(memoEdit);

                                    foreach (GridView view in hpcView.MainView.ViewRepository.Views)
                                    {
                                        view.OptionsPrint.AutoWidth = false;
                                        view.OptionsView.RowAutoHeight = true;
                                        foreach (GridColumn gc in view.Columns)
                                        {
                                            gc.ColumnEdit = memoEdit;
                                        }
                                    }
                                    hpcView.MainView.ExportToXls(ExName, Options);
                                    hpcView.RepositoryItems.Remove(memoEdit);
                                    ((DevExpress.XtraGrid.Views.Grid.GridView)hpcView.MainView).OptionsPrint.PrintDetails = expandsetting;
                                    ((DevExpress.XtraGrid.Views.Grid.GridView)hpcView.MainView).OptionsPrint.ExpandAllDetails = expanddetails;
                                    ((DevExpress.XtraGrid.Views.Grid.GridView)hpcView.MainView).OptionsPrint.ExpandAllGroups = expandgroup;
                                }
                                else
                                {
                                    // Cancel or a non-GridView main view exports with default
                                    // settings. This call passes no XlsExportOptions, unlike the
                                    // two branches above.
                                    hpcView.MainView.ExportToXls(ExName);
                                }

                                // The message and the open prompt follow whichever of the three
                                // branches ran, including Cancel.
                                MessageBox.Show("Report Exported Successfully");

                                OpenFile(ExName);
                            }
                            else
                            {
                                // Dialog path: the expand question comes only after a path was
                                // chosen, so cancelling the dialog skips both the question and the
                                // export.
                                FilePath = ShowSaveFileDialog("Excel Document", "Excel Documents|*.xls");
                                if (!string.IsNullOrEmpty(FilePath))
                                {
                                    DialogResult DSResult = MessageBox.Show("Do you want to Export Report with expanded group?", "Export Report", MessageBoxButtons.YesNoCancel);

                                    if (DSResult == DialogResult.Yes && hpcView.MainView is GridView)
                                    {
                                        // Snapshot of the print options, taken for the same reason
                                        // as in the ExName path, before they are forced for an
                                        // expanded export.
                                        bool expandsetting = ((DevExpress.XtraGrid.Views.Grid.GridView)hpcView.MainView).OptionsPrint.PrintDetails;
                                        bool expanddetails = ((DevExpress.XtraGrid.Views.Grid.GridView)hpcView.MainView).OptionsPrint.ExpandAllDetails;
                                        bool expandgroup = ((DevExpress.XtraGrid.Views.Grid.GridView)hpcView.MainView).OptionsPrint.ExpandAllGroups;

                                        ((DevExpress.XtraGrid.Views.Grid.GridView)hpcView.MainView).OptionsPrint.ExpandAllDetails = true;
                                        ((DevExpress.XtraGrid.Views.Grid.GridView)hpcView.MainView).OptionsPrint.ExpandAllGroups = true;
                                        ((DevExpress.XtraGrid.Views.Grid.GridView)hpcView.MainView).OptionsPrint.PrintDetails = true;
                                        // Registers a fresh memo editor for this export only; it
                                        // is removed from the repository right after ExportToXls.
                                        RepositoryItemMemoEdit memoEdit = new RepositoryItemMemoEdit();
                                        hpcView.RepositoryItems.Add(memoEdit);

                                        foreach (GridView view in hpcView.MainView.ViewRepository.Views)
                                        {
                                            view.OptionsPrint.AutoWidth = false;
                                            view.OptionsView.RowAutoHeight = true;
                                            foreach (GridColumn gc in view.Columns)
                                            {
                                                gc.ColumnEdit = memoEdit;
                                            }
                                        }
                                        // Writes to the dialog path with the warning-suppressing
                                        // options, then undoes the repository and print-option
                                        // changes in the same order as the ExName path.
                                        hpcView.MainView.ExportToXls(FilePath, Options);
                                        hpcView.RepositoryItems.Remove(memoEdit);
                                        ((DevExpress.XtraGrid.Views.Grid.GridView)hpcView.MainView).OptionsPrint.PrintDetails = expandsetting;
                                        ((DevExpress.XtraGrid.Views.Grid.GridView)hpcView.MainView).OptionsPrint.ExpandAllDetails = expanddetails;
                                        ((DevExpress.XtraGrid.Views.Grid.GridView)hpcView.MainView).OptionsPrint.ExpandAllGroups = expandgroup;
                                    }
                                    else if (DSResult == DialogResult.No && hpcView.MainView is GridView)
                                    {
                                        // The No answer here collapses groups and details while
                                        // keeping PrintDetails on, matching the No branch of the
                                        // ExName path.
                                        bool expandsetting = ((DevExpress.XtraGrid.Views.Grid.GridView)hpcView.MainView).OptionsPrint.PrintDetails;
                                        bool expanddetails = ((DevExpress.XtraGrid.Views.Grid.GridView)hpcView.MainView).OptionsPrint.ExpandAllDetails;
                                        bool expandgroup = ((DevExpress.XtraGrid.Views.Grid.GridView)hpcView.MainView).OptionsPrint.ExpandAllGroups;

                                        ((DevExpress.XtraGrid.Views.Grid.GridView)hpcView.MainView).OptionsPrint.ExpandAllDetails = false;
                                        ((DevExpress.XtraGrid.Views.Grid.GridView)hpcView.MainView).OptionsPrint.ExpandAllGroups = false;
                                        ((DevExpress.XtraGrid.Views.Grid.GridView)hpcView.MainView).OptionsPrint.PrintDetails = true;
                                        RepositoryItemMemoEdit memoEdit = new RepositoryItemMemoEdit();
                                        hpcView.RepositoryItems.Add(memoEdit);

                                        foreach (GridView view in hpcView.MainView.ViewRepository.Views)
                                        {
                                            view.OptionsPrint.AutoWidth = false;
                                            view.OptionsView.RowAutoHeight = true;
                                            foreach (GridColumn gc in view.Columns)
                                            {
                                                gc.ColumnEdit = memoEdit;
                                            }
                                        }
                                        // Same ordering rule: export first, then remove the memo
                                        // editor and reset the three print options.
                                        hpcView.MainView.ExportToXls(FilePath, Options);
                                        hpcView.RepositoryItems.Remove(memoEdit);
                                        ((DevExpress.XtraGrid.Views.Grid.GridView)hpcView.MainView).OptionsPrint.PrintDetails = expandsetting;
                                        ((DevExpress.XtraGrid.Views.Grid.GridView)hpcView.MainView).OptionsPrint.ExpandAllDetails = expanddetails;
                                        ((DevExpress.XtraGrid.Views.Grid.GridView)hpcView.MainView).OptionsPrint.ExpandAllGroups = expandgroup;
                                    }
                                    else
                                    {
                                        // In the dialog path Cancel still exports, and it uses the
                                        // same options object as the other two answers while
                                        // keeping the grid's current print settings.
                                        hpcView.MainView.ExportToXls(FilePath, Options);
                                    }

                                    MessageBox.Show("Report Exported Successfully");

                                    // OpenFile gets the dialog path, so the prompt refers to the
                                    // file that was just written.
                                    OpenFile(FilePath);
                                }
                            }
                        }
                        catch (Exception ex)
                        {
                            throw ex;
                        }
                        finally
                        {
                            // Runs whether the try finished, threw, or never changed anything. It
                            // puts back every editor captured before the try, which undoes the
                            // memo editor assignments from the Yes and No branches.
                            RestoreColumnEdits(columnEdits);
                        }
                        break;
                    }
                // Plain-text export follows the same ExName-or-dialog pattern as Html and changes
                // no grid settings.
                case clsConstants.FormatTypes.Txt:
                    {                        
                        if (!string.IsNullOrEmpty(ExName))
                        {
                            // The control's own ExportToText writes the file. No options object is
                            // passed.
                            hpcView.ExportToText(ExName);

                            MessageBox.Show("Report Exported Successfully");

                            OpenFile(ExName);
                        }
                        else
                        {
                            // Cancelling the text dialog ends the case silently, like the other
                            // formats.
                            FilePath = ShowSaveFileDialog("Text Documents", "Text Documents|*.txt");
                            if (!string.IsNullOrEmpty(FilePath))
                            {
                                if (FilePath != string.Empty)
                                {
                                    hpcView.ExportToText(FilePath);
                                    MessageBox.Show("Report Exported Successfully");
                                    OpenFile(FilePath);
                                }
                            }
                        }
                        break;
                    }
                // XML output is produced by ExportTo with an ExportXmlProvider bound to the target
                // path. The first flag follows the expand answer and the second is true on every
                // path here.
                case clsConstants.FormatTypes.XML:
                    {
                        if (!string.IsNullOrEmpty(ExName))
                        {
                            // The view is identified by its full type name. Only an exact CardView
                            // skips the question and is exported with the first flag true; any
                            // other type, including a subclass, gets the prompt.
                            if (hpcView.MainView.GetType().ToString() != "DevExpress.XtraGrid.Views.Card.CardView")
                            {
                                DialogResult DSResult = MessageBox.Show("Do you want to Export Report with expanded group?", "Export Report", MessageBoxButtons.YesNoCancel);
                                // Only Yes passes true. No and Cancel both reach the else branch,
                                // so with a given ExName, Cancel still exports, collapsed like No.
                                if (DSResult == DialogResult.Yes)
                                {
                                   // The provider takes the output path at construction, so a new
                                   // one is created for each export instead of being reused.
                                   DevExpress.XtraExport.ExportXmlProvider ExportProvider = new ExportXmlProvider(ExName);
                                   ExportTo(hpcView, ExportProvider, true, true);
                                }
                                else
                                {
                                    DevExpress.XtraExport.ExportXmlProvider ExportProvider = new ExportXmlProvider(ExName);
                                    ExportTo(hpcView, ExportProvider, false, true);
                                }
                                MessageBox.Show("Report Exported Successfully");
                                OpenFile(ExName);
                            }
                            else
                            {
                                // Card views are exported with the first flag true and get no
                                // question, because the expand choice is asked only for other view
                                // types.
                                DevExpress.XtraExport.ExportXmlProvider ExportProvider = new ExportXmlProvider(ExName);
                                ExportTo(hpcView, ExportProvider, true, true);
                                MessageBox.Show("Report Exported Successfully");
                                OpenFile(ExName);
                            }
                        }
                        else
                        {
                            // The XML dialog path asks the expand question only after a file name
                            // was chosen.
                            FilePath = ShowSaveFileDialog("XML Document", "XML Documents|*.xml");
                            if (!string.IsNullOrEmpty(FilePath))
                            {
                                if (hpcView.MainView.GetType().ToString() != "DevExpress.XtraGrid.Views.Card.CardView")
                                {
                                    DialogResult DSResult = MessageBox.Show("Do you want to Export Report with expanded group?", "Export Report", MessageBoxButtons.YesNoCancel);
                                    // In the dialog path Cancel writes nothing and shows no
                                    // message, unlike the ExName path above, where Cancel exports
                                    // like No.
                                    if ((DSResult == DialogResult.Yes) || (DSResult == DialogResult.No))
                                    {
                                        if (DSResult == DialogResult.Yes)
                                        {                                            
                                            // Yes: ExportTo is called with the first flag true.
                                            ExportXmlProvider ExportProvider = new ExportXmlProvider(FilePath);
                                            ExportTo(hpcView, ExportProvider, true, true);
                                        }

                                        if (DSResult == DialogResult.No)
                                        {
                                            // No: the same call with the first flag false.
                                            ExportXmlProvider ExportProvider = new ExportXmlProvider(FilePath);
                                            ExportTo(hpcView, ExportProvider, false, true);
                                        }
                                        MessageBox.Show("Report Exported Successfully");
                                        OpenFile(FilePath);
                                    }
                                }
                                else
                                {                                    
                                    // Card views in the dialog path follow the same rule as with
                                    // ExName: no question and the first flag true.
                                    ExportXmlProvider ExportProvider = new ExportXmlProvider(FilePath);
                                    ExportTo(hpcView, ExportProvider, true, true);
                                    MessageBox.Show("Report Exported Successfully");
                                    OpenFile(FilePath);
                                }
                            }
                        }                        
                        break;
                    }
                // PDF export is a single call on the control, so nothing needs saving or restoring
                // around it.
                case clsConstants.FormatTypes.PDF:
                    {                        
                        if (!string.IsNullOrEmpty(ExName))
                        {
                            // If ExportToPdf throws, the message and the open prompt are skipped
                            // and the exception reaches the caller.
                            hpcView.ExportToPdf(ExName);

                            MessageBox.Show("Report Exported Successfully");

                            OpenFile(ExName);
                        }
                        else
                        {
                            // The PDF filter lists only .pdf files. An empty answer ends the case
                            // without a message.
                            FilePath = ShowSaveFileDialog("PDF Document", "PDF Documents|*.pdf");
                            if (!string.IsNullOrEmpty(FilePath))
                            {
                                if (FilePath != string.Empty)
                                {
                                    hpcView.ExportToPdf(FilePath);

                                    MessageBox.Show("Report Exported Successfully");

                                    OpenFile(FilePath);
                                }
                            }
                        }
                        break;
                    }
                // MHT writes a single-file web archive (MIME HTML). The flow is the same as for
                // Html.
                case clsConstants.FormatTypes.MHT:
                    {                        
                        if (!string.IsNullOrEmpty(ExName))
                        {
                            hpcView.ExportToMht(ExName);

                            MessageBox.Show("Report Exported Successfully");

                            OpenFile(ExName);
                        }
                        else
                        {
                            // The MHT dialog uses its own title and filter. Everything after the
                            // dialog matches the other single-call formats.
                            FilePath = ShowSaveFileDialog("MHT Document", "MHT Documents|*.mht");
                            if (!string.IsNullOrEmpty(FilePath))
                            {
                                if (FilePath != string.Empty)
                                {
                                    hpcView.ExportToMht(FilePath);

                                    MessageBox.Show("Report Exported Successfully");

                                    OpenFile(FilePath);
                                }
                            }
                        }
                        break;
                    }
                // RTF export, again one call on the control, with no changes to the grid's
                // options.
                case clsConstants.FormatTypes.RTF:
                    {                        
                        if (!string.IsNullOrEmpty(ExName))
                        {
                            hpcView.ExportToRtf(ExName);

                            MessageBox.Show("Report Exported Successfully");

                            OpenFile(ExName);
                        }
                        else
                        {
                            // Cancelling the RTF dialog returns an empty string, which skips the
                            // export, the message and the open prompt.
                            FilePath = ShowSaveFileDialog("RTF Documents", "RTF Documents|*.rtf");
                            if (!string.IsNullOrEmpty(FilePath))
                            {
                                if (FilePath != string.Empty)
                                {
                                    hpcView.ExportToRtf(FilePath);

                                    MessageBox.Show("Report Exported Successfully");

                                    OpenFile(FilePath);
                                }
                            }
                        }
                        break;
                    }
                case clsConstants.FormatTypes.XLS:
	                break;
                case clsConstants.FormatTypes.CSV:
	                break;
                case clsConstants.FormatTypes.XLT:
	                break;
                case clsConstants.FormatTypes.XLTX:
	                break;
                case clsConstants.FormatTypes.TXT:
	                break;
                // Xlsx export. Editors are captured here and restored after both the ExName and
                // dialog paths, including when the dialog was cancelled.
                case clsConstants.FormatTypes.XLSX:
                    {
                        Dictionary<GridColumn, RepositoryItem> columnEdits = SaveColumnEdits(hpcView);
                        if (!string.IsNullOrEmpty(ExName))
                        {
                            DialogResult DSResult = MessageBox.Show("Do you want to Export Report with expanded group?", "Export Report", MessageBoxButtons.YesNoCancel);

                            // With a given ExName, Yes and No share one branch. ExpandAllDetails
                            // and ExpandAllGroups are set to whether the answer was Yes, so Yes
                            // expands and No collapses, while PrintDetails is forced on. Cancel,
                            // or a main view that is not a GridView, exports the view as it
                            // stands.
                            if (((DSResult == DialogResult.Yes) || (DSResult == DialogResult.No)) && hpcView.MainView is GridView)
                            {
                                // Print options saved for the restore after ExportToXlsx, as in
                                // the Xls case.
                                bool expandsetting = ((DevExpress.XtraGrid.Views.Grid.GridView)hpcView.MainView).OptionsPrint.PrintDetails;
                                bool expanddetails = ((DevExpress.XtraGrid.Views.Grid.GridView)hpcView.MainView).OptionsPrint.ExpandAllDetails;
                                bool expandgroup = ((DevExpress.XtraGrid.Views.Grid.GridView)hpcView.MainView).OptionsPrint.ExpandAllGroups;

                                ((DevExpress.XtraGrid.Views.Grid.GridView)hpcView.MainView).OptionsPrint.ExpandAllDetails = DSResult == DialogResult.Yes;
                                ((DevExpress.XtraGrid.Views.Grid.GridView)hpcView.MainView).OptionsPrint.ExpandAllGroups = DSResult == DialogResult.Yes;
                                ((DevExpress.XtraGrid.Views.Grid.GridView)hpcView.MainView).OptionsPrint.PrintDetails = true;

                                // The memo editor is added to the repository only for the length
                                // of this export.
                                RepositoryItemMemoEdit memoEdit = new RepositoryItemMemoEdit();
                                hpcView.RepositoryItems.Add(memoEdit);

                                foreach (GridView view in hpcView.MainView.ViewRepository.Views)
                                {
                                    view.OptionsPrint.AutoWidth = false;
                                    view.OptionsView.RowAutoHeight = true;
                                    foreach (GridColumn gc in view.Columns)
                                    {
                                        gc.ColumnEdit = memoEdit;
                                    }
                                }
                                // ExportToXlsx takes no options object here. The memo editor is
                                // removed and the print options reset only after it returns.
                                hpcView.MainView.ExportToXlsx(ExName);
                                hpcView.RepositoryItems.Remove(memoEdit);
                                ((DevExpress.XtraGrid.Views.Grid.GridView)hpcView.MainView).OptionsPrint.PrintDetails = expandsetting;
                                ((DevExpress.XtraGrid.Views.Grid.GridView)hpcView.MainView).OptionsPrint.ExpandAllDetails = expanddetails;
                                ((DevExpress.XtraGrid.Views.Grid.GridView)hpcView.MainView).OptionsPrint.ExpandAllGroups = expandgroup;
                            }
                            else
                            {
                                hpcView.MainView.ExportToXlsx(ExName);
                            }

                            MessageBox.Show("Report Exported Successfully");

                            OpenFile(ExName);
                        }
                        else
                        {
                            FilePath = ShowSaveFileDialog("Excel Document", "Excel Documents|*.xlsx");
                            if (!string.IsNullOrEmpty(FilePath))
                            {
                                // The expand question is asked only once a path was chosen in the
                                // dialog.
                                DialogResult DSResult = MessageBox.Show("Do you want to Export Report with expanded group?", "Export Report", MessageBoxButtons.YesNoCancel);

                                // The dialog path splits Yes and No into separate branches that do
                                // the same work as the combined branch above, each with its fixed
                                // expand value.
                                if (DSResult == DialogResult.Yes && hpcView.MainView is GridView)
                                {
                                    bool expandsetting = ((DevExpress.XtraGrid.Views.Grid.GridView)hpcView.MainView).OptionsPrint.PrintDetails;
                                    bool expanddetails = ((DevExpress.XtraGrid.Views.Grid.GridView)hpcView.MainView).OptionsPrint.ExpandAllDetails;
                                    bool expandgroup = ((DevExpress.XtraGrid.Views.Grid.GridView)hpcView.MainView).OptionsPrint.ExpandAllGroups;

                                    ((DevExpress.XtraGrid.Views.Grid.GridView)hpcView.MainView).OptionsPrint.ExpandAllDetails = true;
                                    ((DevExpress.XtraGrid.Views.Grid.GridView)hpcView.MainView).OptionsPrint.ExpandAllGroups = true;
                                    ((DevExpress.XtraGrid.Views.Grid.GridView)hpcView.MainView).OptionsPrint.PrintDetails = true;

                                    RepositoryItemMemoEdit memoEdit = new RepositoryItemMemoEdit();
                                    hpcView.RepositoryItems.Add(memoEdit);

                                    foreach (GridView view in hpcView.MainView.ViewRepository.Views)
                                    {
                                        view.OptionsPrint.AutoWidth = false;
                                        view.OptionsView.RowAutoHeight = true;
                                        foreach (GridColumn gc in view.Columns)
                                        {
                                            gc.ColumnEdit = memoEdit;
                                        }
                                    }
                                    // Export with everything expanded, then the memo editor is
                                    // removed and the three saved options are written back.
                                    hpcView.MainView.ExportToXlsx(FilePath);
                                    hpcView.RepositoryItems.Remove(memoEdit);
                                    ((DevExpress.XtraGrid.Views.Grid.GridView)hpcView.MainView).OptionsPrint.PrintDetails = expandsetting;
                                    ((DevExpress.XtraGrid.Views.Grid.GridView)hpcView.MainView).OptionsPrint.ExpandAllDetails = expanddetails;
                                    ((DevExpress.XtraGrid.Views.Grid.GridView)hpcView.MainView).OptionsPrint.ExpandAllGroups = expandgroup;
                                }
                                else if (DSResult == DialogResult.No && hpcView.MainView is GridView)
                                {
                                    // The No branch saves the same three options before collapsing
                                    // groups and details.
                                    bool expandsetting = ((DevExpress.XtraGrid.Views.Grid.GridView)hpcView.MainView).OptionsPrint.PrintDetails;
                                    bool expanddetails = ((DevExpress.XtraGrid.Views.Grid.GridView)hpcView.MainView).OptionsPrint.ExpandAllDetails;
                                    bool expandgroup = ((DevExpress.XtraGrid.Views.Grid.GridView)hpcView.MainView).OptionsPrint.ExpandAllGroups;

                                    ((DevExpress.XtraGrid.Views.Grid.GridView)hpcView.MainView).OptionsPrint.ExpandAllDetails = false;
                                    ((DevExpress.XtraGrid.Views.Grid.GridView)hpcView.MainView).OptionsPrint.ExpandAllGroups = false;
                                    ((DevExpress.XtraGrid.Views.Grid.GridView)hpcView.MainView).OptionsPrint.PrintDetails = true;
                                    RepositoryItemMemoEdit memoEdit = new RepositoryItemMemoEdit();
                                    hpcView.RepositoryItems.Add(memoEdit);

                                    foreach (GridView view in hpcView.MainView.ViewRepository.Views)
                                    {
                                        view.OptionsPrint.AutoWidth = false;
                                        view.OptionsView.RowAutoHeight = true;
                                        foreach (GridColumn gc in view.Columns)
                                        {
                                            gc.ColumnEdit = memoEdit;
                                        }
                                    }
                                    // Collapsed export, followed by the same cleanup order as the
                                    // Yes branch.
                                    hpcView.MainView.ExportToXlsx(FilePath);
                                    hpcView.RepositoryItems.Remove(memoEdit);
                                    ((DevExpress.XtraGrid.Views.Grid.GridView)hpcView.MainView).OptionsPrint.PrintDetails = expandsetting;
                                    ((DevExpress.XtraGrid.Views.Grid.GridView)hpcView.MainView).OptionsPrint.ExpandAllDetails = expanddetails;
                                    ((DevExpress.XtraGrid.Views.Grid.GridView)hpcView.MainView).OptionsPrint.ExpandAllGroups = expandgroup;
                                }
                                else
                                {
                                    // Cancel, or a view that is not a GridView, still exports to
                                    // the chosen path with the grid unchanged.
                                    hpcView.MainView.ExportToXlsx(FilePath);
                                }

                                MessageBox.Show("Report Exported Successfully");

                                OpenFile(FilePath);
                            }
                        }
                        // Restores the editors captured at the start of the case. When nothing was
                        // changed, it simply reassigns each column's current editor.
                        RestoreColumnEdits(columnEdits);
                        break;
                    }
                default:
	                break;
            }

        }              

        public static void link_Progress(object sender, ProgressEventArgs e)
        {
            if (e.Phase == ExportPhase.PreExport)
            {
                ProgressBarControl pb = new ProgressBarControl();
                pb.Update();
            }
        }

        #endregion

        #region Cube Control Export

        /// <summary>
        /// Exports a PivotGridControl by wrapping it in a PrintableComponentLink on a new
        /// PrintingSystem and building the document before the format switch, so every supported
        /// format writes the same rendered pages. ExName and the save dialog work as in the grid
        /// export, and none of the pivot grid's own settings are changed.
        /// </summary>
        public static void Win_HpcCubeExport(PivotGridControl hpcCube, clsConstants.FormatTypes type, string ExName)
        {            
            // Each call creates its own printing system and link, so no document from an earlier
            // export is reused.
            PrintingSystem ps = new PrintingSystem();
            PrintableComponentLink link = new PrintableComponentLink(ps);
            link.Component = hpcCube;
            // The document must be created before any PrintingSystem export call, because those
            // calls write the pages this step produces. It is built once, before the format is
            // known.
            link.CreateDocument();                        
            string FilePath;

            switch (type)
            {
                case clsConstants.FormatTypes.Html:
                    {                        
                        // A non-empty ExName is written directly. The file then contains the pages
                        // produced by CreateDocument above.
                        if (!string.IsNullOrEmpty(ExName))
                        {
                            link.PrintingSystem.ExportToHtml(ExName);
                            MessageBox.Show("Report Exported Successfully");
                            OpenFile(ExName);
                        }
                        else
                        {
                            // An empty dialog result ends the case with no file and no message.
                            FilePath = ShowSaveFileDialog("HTML Document", "HTML Documents|*.html");
                            if (!string.IsNullOrEmpty(FilePath))
                            {
                                if (FilePath != string.Empty)
                                {
                                    link.PrintingSystem.ExportToHtml(FilePath);
                                    OpenFile(FilePath);
                                    MessageBox.Show("Report Exported Successfully");
                                }
                            }
                        }
                        break;
                    }

                // The pivot grid's Xls export goes through the printing system, so it needs none
                // of the editor or print-option handling used for the grid control.
                case clsConstants.FormatTypes.Xls:
                    {                        
                        if (!string.IsNullOrEmpty(ExName))
                        {
                            link.PrintingSystem.ExportToXls(ExName);
                            MessageBox.Show("Report Exported Successfully");
                            OpenFile(ExName);
                        }
                        else
                        {
                            // Same dialog rule as the grid export: only a non-empty path leads to
                            // ExportToXls.
                            FilePath = ShowSaveFileDialog("Excel Document", "Excel Documents|*.xls");
                            if (!string.IsNullOrEmpty(FilePath))
                            {
                                if (FilePath != string.Empty)
                                {
                                    link.PrintingSystem.ExportToXls(FilePath);
                                    MessageBox.Show("Report Exported Successfully");
                                    OpenFile(FilePath);
                                }
                            }
                        }
                        break;

                    }

                // The text export writes the rendered document pages through the printing system.
                case clsConstants.FormatTypes.Txt:
                    {
                        if (!string.IsNullOrEmpty(ExName))
                        {
                            link.PrintingSystem.ExportToText(ExName);
                            MessageBox.Show("Report Exported Successfully");
                            OpenFile(ExName);
                        }
                        else
                        {
                            // Cancelling the text dialog skips the export, the message and the
                            // open prompt.
                            FilePath = ShowSaveFileDialog("Text Documents", "Text Documents|*.txt");
                            if (!string.IsNullOrEmpty(FilePath))
                            {
                                if (FilePath != string.Empty)
                                {
                                    link.PrintingSystem.ExportToText(FilePath);
                                    MessageBox.Show("Report Exported Successfully");
                                    OpenFile(FilePath);
                                }
                            }
                        }
                        break;
                    }
                case clsConstants.FormatTypes.XML:
                    break;
                // PDF export of the pivot grid document built before the switch.
                case clsConstants.FormatTypes.PDF:
                    {                        
                        if (!string.IsNullOrEmpty(ExName))
                        {
                            link.PrintingSystem.ExportToPdf(ExName);
                            MessageBox.Show("Report Exported Successfully");
                            OpenFile(ExName);
                        }
                        else
                        {
                            // The PDF dialog result is checked for emptiness before anything is
                            // written.
                            FilePath = ShowSaveFileDialog("PDF Document", "PDF Documents|*.pdf");
                            if (!string.IsNullOrEmpty(FilePath))
                            {
                                if (FilePath != string.Empty)
                                {
                                    link.PrintingSystem.ExportToPdf(FilePath);
                                    OpenFile(FilePath);
                                    MessageBox.Show("Report Exported Successfully");
                                }
                            }
                        }
                        break;
                    }
                // MHT export of the same pre-built document, following the ExName-or-dialog
                // pattern.
                case clsConstants.FormatTypes.MHT:
                    {
                        if (!string.IsNullOrEmpty(ExName))
                        {
                            link.PrintingSystem.ExportToMht(ExName);
                            MessageBox.Show("Report Exported Successfully");
                            OpenFile(ExName);
                        }
                        else
                        {
                            // Only a chosen path leads to ExportToMht and the follow-up prompts.
                            FilePath = ShowSaveFileDialog("MHT Document", "MHT Documents|*.mht");
                            if (!string.IsNullOrEmpty(FilePath))
                            {
                                if (FilePath != string.Empty)
                                {
                                    link.PrintingSystem.ExportToMht(FilePath);
                                    MessageBox.Show("Report Exported Successfully");
                                    OpenFile(FilePath);
                                }
                            }
                        }
                        break;
                    }
                // RTF export through the printing system, with the same flow as the other
                // single-call formats.
                case clsConstants.FormatTypes.RTF:
                    {                        
                        if (!string.IsNullOrEmpty(ExName))
                        {
                            link.PrintingSystem.ExportToRtf(ExName);
                            MessageBox.Show("Report Exported Successfully");
                            OpenFile(ExName);
                        }
                        else
                        {
                            // An empty dialog answer ends the RTF case silently.
                            FilePath = ShowSaveFileDialog("RTF Documents", "RTF Documents|*.rtf");
                            if (!string.IsNullOrEmpty(FilePath))
                            {
                                if (FilePath != string.Empty)
                                {
                                    link.PrintingSystem.ExportToRtf(FilePath);
                                    MessageBox.Show("Report Exported Successfully");
                                    OpenFile(FilePath);
                                }
                            }
                        }
                        break;
                    }
                case clsConstants.FormatTypes.XLS:
	                break;
                case clsConstants.FormatTypes.CSV:
	                break;
                case clsConstants.FormatTypes.XLT:
	                break;
                case clsConstants.FormatTypes.XLTX:
	                break;
                case clsConstants.FormatTypes.TXT:
	                break;
                // The Xlsx export for the pivot grid asks no expand question. It writes the
                // document exactly as CreateDocument rendered it.
                case clsConstants.FormatTypes.XLSX:
                    {                        
                        if (!string.IsNullOrEmpty(ExName))
                        {
                            link.PrintingSystem.ExportToXlsx(ExName);
                            MessageBox.Show("Report Exported Successfully");
                            OpenFile(ExName);
                        }
                        else
                        {
                            // The Xlsx dialog filter lists only .xlsx files. A chosen path is
                            // exported, confirmed with the success box, and offered to OpenFile.
                            FilePath = ShowSaveFileDialog("Excel Document", "Excel Documents|*.xlsx");
                            if (!string.IsNullOrEmpty(FilePath))
                            {
                                if (FilePath != string.Empty)
                                {
                                    link.PrintingSystem.ExportToXlsx(FilePath);
                                    MessageBox.Show("Report Exported Successfully");
                                    OpenFile(FilePath);
                                }
                            }
                        }
                        break;

                    }
                default:
	                break;
            }           

        }
        #endregion

    }

}
