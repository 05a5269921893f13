// Stand-in for the external program AuditaNET.exe (another product, started by the program with Process.Start / Shell):
// appends the arguments it was started with (tab-separated) to AuditaNET.log beside it and exits 0.
using System;
using System.IO;

static class Program
{
    static int Main(string[] args)
    {
        var dir = Path.GetDirectoryName(typeof(Program).Assembly.Location);
        File.AppendAllText(Path.Combine(dir, "AuditaNET.log"),
            DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") + "\t" + string.Join("\t", args) + Environment.NewLine);
        return 0;
    }
}
