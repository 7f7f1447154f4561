// GPCommon: fills a SQL script template from a transaction's rows and settings, and splits it into
// the single commands that are run one after another.
using System;
using System.Collections.Generic;
using System.Data;
using System.Text;
using System.Text.RegularExpressions;

namespace GPCommon
{
    public class Parser
    {
        private readonly string linesMarker, fieldStart, fieldEnd, settingStart, settingEnd;

        // An empty marker turns its substitution off.
        public Parser(string linesPlaceHolder, string fieldsPlaceHolder1, string fieldsPlaceHolder2, string settingsPlaceHolder1, string settingsPlaceHolder2)
        {
            linesMarker = linesPlaceHolder;
            fieldStart = fieldsPlaceHolder1;
            fieldEnd = fieldsPlaceHolder2;
            settingStart = settingsPlaceHolder1;
            settingEnd = settingsPlaceHolder2;
        }

        // The part between two lines markers is written once for each row of trnTable that rowFilter
        // selects ("" selects all); field placeholders take that row's values there and the first
        // row's values elsewhere; settings placeholders take the value of that key in settingsTable.
        // A placeholder that names no column or key stays as it is.
        public string GetParsedTransaction(string script, DataTable trnTable, DataTable settingsTable, string rowFilter)
        {
            DataRow[] rows = trnTable.Select(rowFilter);
            script = Fill(script, settingStart, settingEnd, key =>
            {
                foreach (DataRow row in settingsTable.Rows)
                    if (row["key"].ToString() == key)
                        return row["value"].ToString();
                return null;
            });
            string[] parts = linesMarker == "" ? new[] { script } : script.Split(new[] { linesMarker }, StringSplitOptions.None);
            var result = new StringBuilder();
            for (int i = 0; i < parts.Length; i++)
            {
                if (i % 2 == 0)
                    result.Append(rows.Length > 0 ? FillFields(parts[i], rows[0]) : parts[i]);
                else
                    foreach (DataRow row in rows)
                        result.Append(FillFields(parts[i], row));
            }
            return result.ToString();
        }

        // Splits the script at each line that holds only GO, SQL Server's batch separator; the
        // commands are keyed by their number, in order, and empty ones are left out.
        public Dictionary<string, string> GetSQLCommand(string script)
        {
            var commands = new Dictionary<string, string>();
            foreach (string command in Regex.Split(script, @"^[ \t]*GO[ \t]*\r?$", RegexOptions.Multiline | RegexOptions.IgnoreCase))
                if (command.Trim() != "")
                    commands.Add((commands.Count + 1).ToString(), command.Trim());
            return commands;
        }

        private string FillFields(string text, DataRow row)
        {
            return Fill(text, fieldStart, fieldEnd, name => row.Table.Columns.Contains(name) ? row[name].ToString() : null);
        }

        private static string Fill(string text, string start, string end, Func<string, string> valueOf)
        {
            if (start == "" || end == "")
                return text;
            return Regex.Replace(text, Regex.Escape(start) + "(.*?)" + Regex.Escape(end), m => valueOf(m.Groups[1].Value) ?? m.Value);
        }
    }
}
