using System;
using System.Collections.Generic;
using System.Data;
using System.Data.Odbc;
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
            return Push(id, statement, "Driver=SQLite3;Database=" + Db, "ODBC", Tables(settings, rows));
        }

        static string Push(string id, string statement, string connection, string clientType, DataSet ds)
        {
            var sql = ds.Tables.Add("sql_settings");
            sql.Columns.Add("statement");
            sql.Columns.Add("connection");
            sql.Columns.Add("client_type");
            sql.Rows.Add(statement, connection, clientType);
            string file = Path.Combine(Dir, id + ".xml");
            ds.WriteXml(file);
            return Convert.ToBase64String(Encoding.UTF8.GetBytes(file));
        }

        // The settings_table and trn_table of a pushed file, as the importer reads them into one DataSet.
        static DataSet Tables(Dictionary<string, string> settings, params string[][] rows)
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
            return ds;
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
                new[] { "ORD-7", "A1", "2" }, new[] { "ORD-7", "{{doc_prefix}}B2", "5" }));

            string xml = File.ReadAllText(Dir + "result.xml");
            var response = (TransactionResponse)new XmlSerializer(typeof(TransactionResponse)).Deserialize(new StringReader(xml));
            Assert.Equal(TransactionResponse.ResultType.SUCCESS, response.Result);
            Assert.Equal("SO-7-A1,{{doc_prefix}}B2", response.TxnNumber);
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
        public void CommitRemoteTransactionWithResponseApprovesResultWithoutNumber()
        {
            var response = new Importer().CommitRemoteTransactionWithResponse(Push("ORD-14", "SELECT 1", Markers(), new[] { "ORD-14", "A1", "1" }));

            Assert.Equal(TransactionResponse.ResultType.SUCCESS, response.Result);
            Assert.Equal("", response.TxnNumber);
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

        // The SQL Server stand-in's database Plugin (a SQLite file in SQLSERVER_DATA) with a table
        // orders (kept: pooled connections hold it open), and a SQL login for it; answers the connection string.
        static string PluginDatabase()
        {
            string data = Environment.GetEnvironmentVariable("SQLSERVER_DATA");
            Sqlite(Path.Combine(data, "master.db"), "CREATE TABLE IF NOT EXISTS logins(name, password)");
            Sqlite(Path.Combine(data, "master.db"), "INSERT INTO logins SELECT 'plugin', 'pw' WHERE NOT EXISTS (SELECT 1 FROM logins WHERE name = 'plugin')");
            Sqlite(Path.Combine(data, "Plugin.db"), "CREATE TABLE IF NOT EXISTS orders(doc TEXT, item TEXT, qty INT)");
            return "Data Source=127.0.0.1," + Environment.GetEnvironmentVariable("SQLSERVER_PORT") + ";Initial Catalog=Plugin;User ID=plugin;Password=pw";
        }

        static DataTable Sqlite(string file, string sql)
        {
            using (var connection = new OdbcConnection("Driver=SQLite3;Database=" + file))
            {
                connection.Open();
                var table = new DataTable();
                table.Load(new OdbcCommand(sql, connection).ExecuteReader());
                return table;
            }
        }

        [Fact]
        public void CommitRemoteTransactionWithResponseRunsScriptOnSqlServer()
        {
            string connection = PluginDatabase();
            string script = "#LINES#INSERT INTO dbo.orders VALUES (N'[[BellatroID]]', N'[[ItemCode]]', [[Qty]])\nGO\n#LINES#" +
                "SELECT 1, COUNT(*) FROM [dbo].[orders] WHERE doc = N'[[BellatroID]]'";

            var response = new Importer().CommitRemoteTransactionWithResponse(Push("ORD-11", script, connection, "SQL",
                Tables(Markers(), new[] { "ORD-11", "A1", "2" }, new[] { "ORD-11", "B2", "5" })));

            Assert.Equal(TransactionResponse.ResultType.SUCCESS, response.Result);
            Assert.Equal("2", response.TxnNumber);
        }

        // The stored procedure sponline_name gets the transaction's rows as its table parameter and
        // approves them when their quantities add up to 10 or less.
        static TransactionResponse CommitThroughProcedure(params string[][] rows)
        {
            return CommitThroughProcedure("", rows);
        }

        static TransactionResponse CommitThroughProcedure(string connectionOptions, params string[][] rows)
        {
            File.WriteAllText(Path.Combine(Environment.GetEnvironmentVariable("SQLSERVER_DATA"), "sp_commit_order.sql"),
                "INSERT INTO orders SELECT c1, c2, c3 FROM lines WHERE (SELECT SUM(c3) FROM lines) <= 10;\n" +
                "SELECT SUM(c3) <= 10 AS is_approved, CASE WHEN SUM(c3) <= 10 THEN '' ELSE 'quantity over 10' END AS html FROM lines");
            var settings = new Dictionary<string, string>
            {
                { "sql_connection", PluginDatabase() + connectionOptions }, { "sponline_name", "sp_commit_order" },
                { "sponline_table_fields", "BellatroID, ItemCode, Qty" }, { "sponline_table_param", "lines" },
                { "sponline_approved_param", "is_approved" }, { "sponline_html_param", "html" },
            };
            DataSet ds = Tables(settings, rows);
            return new Importer().CommitTransaction(null, ds.Tables["trn_table"], ds.Tables["settings_table"], null, 0);
        }

        [Fact]
        public void CommitTransactionApprovedByStoredProcedure()
        {
            var response = CommitThroughProcedure(new[] { "ORD-12", "A1", "2" }, new[] { "ORD-12", "B2", "5" });

            Assert.Equal(TransactionResponse.ResultType.SUCCESS, response.Result);
            Assert.True(Guid.TryParse(response.TxnNumber, out _));
            var orders = Sqlite(Path.Combine(Environment.GetEnvironmentVariable("SQLSERVER_DATA"), "Plugin.db"), "SELECT doc || ':' || item || ':' || qty FROM orders WHERE doc = 'ORD-12'");
            Assert.Equal(new[] { "ORD-12:A1:2", "ORD-12:B2:5" }, orders.Rows.Cast<DataRow>().Select(row => row[0].ToString()));
        }

        [Fact]
        public void CommitTransactionGivesBackItsConnection()
        {
            // A pool of one connection: the second call gets it only when the first has given it back.
            foreach (string doc in new[] { "ORD-15", "ORD-16" })
                Assert.Equal(TransactionResponse.ResultType.SUCCESS,
                    CommitThroughProcedure(";Max Pool Size=1;Connect Timeout=3", new[] { doc, "A1", "1" }).Result);
        }

        [Fact]
        public void CommitTransactionRefusedByStoredProcedure()
        {
            var response = CommitThroughProcedure(new[] { "ORD-13", "A1", "20" });

            Assert.Equal(TransactionResponse.ResultType.OnlineResponse_Failure, response.Result);
            Assert.Equal("quantity over 10", response.Message);
        }
    }
}
