using System;
using Xunit;
public class Probe
{
    [Fact]
    public void OleDbCtorThenGc()
    {
        try { new System.Data.OleDb.OleDbConnection(""); } catch (NotImplementedException) { }
        GC.Collect(); GC.WaitForPendingFinalizers();
        Console.WriteLine("survived; config=" + AppDomain.CurrentDomain.SetupInformation.ConfigurationFile + " exe=" + System.Diagnostics.Process.GetCurrentProcess().MainModule.FileName);
    }
}
