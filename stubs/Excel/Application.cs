// Stand-in for Microsoft.Office.Interop.Excel's Application and Workbooks. Excel is a host program
// and is not rebuilt here: the workbook itself is opened through NPOI (see Workbook.cs), and Excel's
// own process is stood for by a small child process, whose id is the Hwnd that user32's
// GetWindowThreadProcessId stand-in (user32.c) turns into the process id.
using System.Diagnostics;

namespace Microsoft.Office.Interop.Excel
{
    public class Application
    {
        private readonly Process mProcess;

        public Application()
        {
            // Stands for Excel's process: it waits while this program runs and ends by itself once
            // the program is gone, so nothing is left behind; Quit ends it earlier.
            int parent = Process.GetCurrentProcess().Id;
            mProcess = Process.Start(new ProcessStartInfo("sh",
                "-c \"while kill -0 " + parent + " 2>/dev/null; do sleep 1; done\"")
            { UseShellExecute = false, CreateNoWindow = true });
            Workbooks = new Workbooks();
        }

        public bool Visible { get; set; }
        public bool ScreenUpdating { get; set; }
        public Workbooks Workbooks { get; }

        // The window handle names the stand-in process, never this program's own process.
        public int Hwnd => mProcess.Id;

        public void Quit()
        {
            if (!mProcess.HasExited)
                mProcess.Kill();
            mProcess.WaitForExit();
        }
    }

    public class Workbooks
    {
        public Workbook Open(string Filename) => new Workbook(Filename);
    }
}
