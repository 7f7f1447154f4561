using System;
using System.Collections.Generic;
using System.Data;
using System.IO;
using System.Linq;
using System.Text;
using System.Web.Script.Serialization;
using System.Xml.Serialization;
using GPCommon;
using Xunit;

namespace SQLCloudPlugin.Tests
{
    // The importer's online jobs on pushed XML files, through ODBC (unixODBC with SQLite's driver).
    public class ImporterTests
    {
        static readonly string Dir = AppDomain.CurrentDomain.BaseDirectory;
        static readonly string Db = Path.Combine(Dir, "odbc.db");

        // Writes a pushed file named <id>.xml and answers the Base64 of its path, as the server hands it on.
        static string Push(string id, string statement, Dictionary<string, string> settings, params string[][] rows)
        {
            var ds = new DataSet();
            var settingsTable = ds.Tables.Add("settings_table");
            settingsTable.Columns.Add("key");
            settingsTable.Columns.Add("value");
            foreach (var pair in settings)
                settingsTable.Rows.Add(pair.Key, pair.Value);
            var trn = ds.Tables.Add("trn_table");
            foreach (string column in new[] { "BellatroID", "ItemCode", "Qty" })
                trn.Columns.Add(column);
            foreach (string[] row in rows)
                trn.Rows.Add(row);
            var sql = ds.Tables.Add("sql_settings");
            sql.Columns.Add("statement");
            sql.Columns.Add("connection");
            sql.Columns.Add("client_type");
            sql.Rows.Add(statement, "Driver=SQLite3;Database=" + Db, "ODBC");
            string file = Path.Combine(Dir, id + ".xml");
            ds.WriteXml(file);
            return Convert.ToBase64String(Encoding.UTF8.GetBytes(file));
        }

        static Dictionary<string, string> Markers()
        {
            return new Dictionary<string, string>
            {
                { "lines_place_holder", "#LINES#" },
                { "fields_place_holder_1", "[[" }, { "fields_place_holder_2", "]]" },
                { "fields_settings_place_holder_1", "{{" }, { "fields_settings_place_holder_2", "}}" },
            };
        }

        [Fact]
        public void CommitRemoteTransactionRunsParsedScriptWritesResultAndPostsIt()
        {
            File.Delete(Db);
            var settings = Markers();
            settings["doc_prefix"] = "SO-";
            settings["signalr_response_url"] = Environment.GetEnvironmentVariable("WEBAPI_URL") + "/TransactionResponse";
            string script = "CREATE TABLE lines(doc TEXT, item TEXT, qty INT)\nGO\n" +
                "#LINES#INSERT INTO lines VALUES('[[BellatroID]]', '[[ItemCode]]', [[Qty]])\nGO\n#LINES#" +
                "SELECT 1, '{{doc_prefix}}' || sum(qty) || '-' || group_concat(item) FROM lines WHERE doc = '[[BellatroID]]'";

            new Importer().CommitRemoteTransaction(Push("ORD-7", script, settings,
                new[] { "ORD-7", "A1", "2" }, new[] { "ORD-7", "B2", "5" }));

            string xml = File.ReadAllText(Dir + "result.xml");
            var response = (TransactionResponse)new XmlSerializer(typeof(TransactionResponse)).Deserialize(new StringReader(xml));
            Assert.Equal(TransactionResponse.ResultType.SUCCESS, response.Result);
            Assert.Equal("SO-7-A1,B2", response.TxnNumber);
            Assert.Equal("ORD-7", response.ZendanorID);
            var posted = File.ReadAllLines(Path.Combine(Environment.GetEnvironmentVariable("WEBAPI_DIR"), "requests.log"))
                .Select(line => new JavaScriptSerializer().Deserialize<Dictionary<string, string>>(line))
                .Last(request => request["Path"] == "/TransactionResponse");
            Assert.Equal("POST", posted["Method"]);
            Assert.Equal(xml, posted["Body"]);
        }

        [Fact]
        public void CommitRemoteTransactionWithResponseFailsWithMessageOfLastResult()
        {
            var response = new Importer().CommitRemoteTransactionWithResponse(Push("ORD-8",
                "SELECT 1, 'first'\nGO\nSELECT 0, 'credit limit exceeded'", Markers(), new[] { "ORD-8", "A1", "1" }));

            Assert.Equal(TransactionResponse.ResultType.OnlineResponse_Failure, response.Result);
            Assert.Equal("credit limit exceeded", response.Message);
        }

        [Fact]
        public void CommitRemoteTransactionWithResponseFailsWithDatabaseError()
        {
            var response = new Importer().CommitRemoteTransactionWithResponse(Push("ORD-9",
                "SELECT 1, item FROM no_such_table", Markers(), new[] { "ORD-9", "A1", "1" }));

            Assert.Equal(TransactionResponse.ResultType.FAIL, response.Result);
            Assert.Contains("no such table: no_such_table", response.Message);
        }

        [Fact]
        public void EmptyMarkersLeavePlaceholdersInScript()
        {
            var settings = new Dictionary<string, string> { { "doc_prefix", "SO-" } };

            var response = new Importer().CommitRemoteTransactionWithResponse(Push("ORD-10",
                "SELECT 1, '[[BellatroID]]{{doc_prefix}}#LINES#'", settings, new[] { "ORD-10", "A1", "1" }, new[] { "ORD-10", "B2", "1" }));

            Assert.Equal(TransactionResponse.ResultType.SUCCESS, response.Result);
            Assert.Equal("[[BellatroID]]{{doc_prefix}}#LINES#", response.TxnNumber);
        }
    }
}
