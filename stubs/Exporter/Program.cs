// Stand-in for Exporter.exe, the separate program that the ExporterEditor's Run button starts
// beside itself with "$<profile>". It reads that profile from the settings files beside it and
// appends what it was asked to run to Exporter.log there; it exports nothing.
using System;
using System.Data;
using System.IO;

class Program
{
    static int Main(string[] args)
    {
        string dir = AppDomain.CurrentDomain.BaseDirectory;
        string profile = args.Length > 0 ? args[0].TrimStart('$') : "";
        var files = new DataSet();
        files.ReadXml(Path.Combine(dir, "FileSettings.xml"));
        string line = DateTime.Now.ToString("s") + " " + string.Join(" ", args);
        if (files.Tables[0].Select("name = '" + profile.Replace("'", "''") + "'").Length == 0)
        {
            File.AppendAllText(Path.Combine(dir, "Exporter.log"), line + " unknown profile" + Environment.NewLine);
            return 1;
        }
        var main = new DataSet();
        main.ReadXml(Path.Combine(dir, "MainSettings.xml"));
        DataTable settings = main.Tables.Count == 1 ? main.Tables[0] : main.Tables[profile];
        foreach (DataRow row in settings.Rows)
            if (row["value"].ToString() != "") line += " " + row["key"] + "=" + row["value"];
        File.AppendAllText(Path.Combine(dir, "Exporter.log"), line + Environment.NewLine);
        return 0;
    }
}
