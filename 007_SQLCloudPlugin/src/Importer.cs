/*
 * Executes a transaction against a SQL database and reports the outcome as a TransactionResponse.
 * In the remote path, InitRemoteSetteings decodes a Base64 file path and loads the XML dataset at
 * that path into shared fields. The parameterless CommitTransaction then expands the script held
 * in sql_settings with Parser, runs each resulting statement, and reads success from the last
 * result table. The overload with arguments instead calls a configured stored procedure with a
 * table-valued parameter and reads its output parameters. Every step goes through WriteDebugLog
 * into a shared HTML debug string, which is copied into the response.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Xml;
using System.IO;
using System.Data;
using System.Data.Common;
using System.Text;
using System.Data.SqlClient;
using System.Data.OleDb;
using System.Data.Odbc;
using GPCommon;
using System.Net;
using System.Xml.Serialization;

namespace SQLCloudPlugin
{
    
    /// <summary>
    /// Holds per-instance state: the loaded dataset tables, the settings object and the debug text.
    /// The parameterless CommitTransaction needs InitRemoteSetteings to have run first, because it
    /// reads those fields.
    /// </summary>
    public class Importer: BaseImporter
    {
        /// <summary>
        /// Built up by WriteDebugLog with &lt;br&gt; separators. Nothing in the shown code clears
        /// it, so it keeps growing across calls on the same instance.
        /// </summary>
        private string debugMessage = "";
        /// <summary>
        /// Runs the full remote cycle: load settings, commit, serialize the response to XML, save
        /// it as result.xml in the application base directory, then POST it to the
        /// signalr_response_url setting. ZendanorID is taken from the file name, so a path ending
        /// in ab12.xml gives "ab12". SendXML catches its own exceptions and returns their text, and
        /// this method ignores that return value.
        /// </summary>
        public void CommitRemoteTransaction(string Base64SettingFilePath)
        {
            Common.log.Debug("entered CommitRemoteTransaction");
            InitRemoteSetteings(Base64SettingFilePath);
            TransactionResponse RemoteResponse = CommitTransaction();
            RemoteResponse.ZendanorID = Path.GetFileNameWithoutExtension(CurrentOnlineFile);
            // The serializer uses the runtime type, so any fields of a subclass of
            // TransactionResponse would also be written.
            XmlSerializer xsSubmit = new XmlSerializer(RemoteResponse.GetType());
            // A plain StringWriter reports UTF-16, which would make the XML declaration say
            // utf-16. This writer reports UTF-8, so the declaration matches the encoding used to
            // send the text.
            var sww = new ExtentedStringWriter(Encoding.UTF8);
            xsSubmit.Serialize(sww, RemoteResponse);
            string response = sww.ToString();
            File.WriteAllText(AppDomain.CurrentDomain.BaseDirectory + "result.xml", response);
            SendXML(settingObj.GetSettingsFromDbOrConfig("signalr_response_url", "", false), response, "POST");
            Common.log.Debug("ended CommitRemoteTransaction");
        }

        /// <summary>
        /// Does the same load and commit as CommitRemoteTransaction but hands the response back. It
        /// does not set ZendanorID, write result.xml or post anything.
        /// </summary>
        public TransactionResponse CommitRemoteTransactionWithResponse(string Base64SettingFilePath)
        {
            Common.log.Debug("entered CommitRemoteTransaction");
            InitRemoteSetteings(Base64SettingFilePath);
            TransactionResponse RemoteResponse = CommitTransaction();
            Common.log.Debug("ended CommitRemoteTransaction");
            return RemoteResponse;
        }
        /// <summary>
        /// Replaced by a fresh DataSet on every InitRemoteSetteings call.
        /// </summary>
        DataSet OnlineFullDataSet = new DataSet();


        /// <summary>
        /// Shared by both commit paths. The overload with arguments overwrites it with settings
        /// built from its SettingTable argument.
        /// </summary>
        GPCommon.MainSettings settingObj;
        private string CurrentOnlineFile;
        private DataTable OnlineSettingsTbl;
        private DataTable OnlineTrnTable;
        private DataTable SQLTable;
        /// <summary>
        /// The argument is the Base64 of a UTF-8 file path, not the file contents. For example,
        /// "YS54bWw=" becomes the path "a.xml", which is then read as a DataSet. Invalid Base64
        /// throws FormatException before any field changes.
        /// </summary>
        private void InitRemoteSetteings(string Base64SettingFilePath)
        {
            Common.log.Debug("entered InitRemoteSettings");
            byte[] data = System.Convert.FromBase64String(Base64SettingFilePath);
            CurrentOnlineFile = System.Text.Encoding.UTF8.GetString(data);
            Common.log.Debug(CurrentOnlineFile);
            OnlineFullDataSet = new DataSet();
            OnlineFullDataSet.ReadXml(CurrentOnlineFile);
            // A lookup by a name that is absent yields null. The later steps then fail when they
            // read these tables.
            OnlineSettingsTbl = OnlineFullDataSet.Tables["settings_table"];
            OnlineTrnTable = OnlineFullDataSet.Tables["trn_table"];
            SQLTable = OnlineFullDataSet.Tables["sql_settings"];
            settingObj = new GPCommon.MainSettings(OnlineSettingsTbl, true, "");
            Common.log.Debug("ended InitRemoteSettings");
        }
        /// <summary>
        /// Precondition: OnlineTrnTable must be set, because the ID lookup runs before the try
        /// block and any exception there reaches the caller. The ID prefers BellatroID over
        /// InternalID, stays empty when neither column exists, and is only logged.
        /// </summary>
        public TransactionResponse CommitTransaction()
        {
            WriteDebugLog("Starting Transaciton");
            WriteDebugLog("================================");
            string ZendanorID = "";
            if (OnlineTrnTable.Columns.Contains("BellatroID"))
                ZendanorID = OnlineTrnTable.Rows[0]["BellatroID"].ToString();
            else if (OnlineTrnTable.Columns.Contains("InternalID"))
                ZendanorID = OnlineTrnTable.Rows[0]["InternalID"].ToString();
            string strTransactionID = "Transaction ID: " + ZendanorID; 
            WriteDebugLog(strTransactionID);
            WriteDebugLog("================================");
            TransactionResponse _Response = new TransactionResponse();
            try
            {
                // Exceptions from parsing or from any single statement land in the catch blocks
                // below and become a FAIL response.
                DataTable resTable = CommitAllSQLCommands();
                // Success means the first cell of the last result reads exactly "1". A result row
                // ("1","TX-77") gives SUCCESS with TxnNumber "TX-77". A single "1" cell gives
                // SUCCESS with an empty TxnNumber.
                if (resTable.Rows.Count > 0 && resTable.Columns.Count > 0 && resTable.Rows[0][0].ToString() == "1")
                {
                    WriteDebugLog("transaction approved.");
                    _Response.Result = TransactionResponse.ResultType.SUCCESS;
                    _Response.Message = "";
                    _Response.TxnNumber = resTable.Columns.Count > 1 ? resTable.Rows[0][1].ToString() : "";
                }
                else
                {
                    WriteDebugLog("transaction failed. reason returned from SQL query ");
                    string errorMessage = "";
                    // The second column carries the reason. Row ("0","Out of stock") gives FAIL
                    // with "Out of stock". A result with no rows or only one column gives "no
                    // error is specified".
                    if (resTable.Rows.Count > 0 && resTable.Columns.Count>1)
                    {
                        errorMessage = resTable.Rows[0][1].ToString();
                    }
                    else
                        errorMessage = "no error is specified";
                    _Response.Result = TransactionResponse.ResultType.FAIL;
                    _Response.Message = errorMessage;
                    _Response.TxnNumber = "";
                }
            }
            catch (SqlException sqlEx)
            {
                if (sqlEx.Number == 1205)
                {
                    WriteDebugLog("exception of type retry occurred. details: ");
                    WriteDebugLog(sqlEx.ToString());
                    _Response.Result = TransactionResponse.ResultType.FAIL;
                    //code = 1205 means DeadLock
                    _Response.IsRetry = true;
                    _Response.Message = sqlEx.ToString();
                    _Response.TxnNumber = "";
                }
                else
                {
                    WriteDebugLog("exception occurred. details: ");
                    WriteDebugLog(sqlEx.ToString());
                    _Response.Result = TransactionResponse.ResultType.FAIL;
                    _Response.Message = sqlEx.ToString();
                    _Response.TxnNumber = "";
                }
            }
            catch (Exception ex)
            {
                WriteDebugLog("exception occurred. details: ");
                WriteDebugLog(ex.ToString());
                _Response.Result = TransactionResponse.ResultType.FAIL;
                _Response.Message = ex.ToString();
                _Response.TxnNumber = "";
            }
            finally
            {
                // Logs the transaction data minus the two settings tables, then copies the debug
                // text into the response. If either table is missing, Remove throws, the empty
                // catch absorbs it, and DebugMessage stays unset.
                try
                {
                    // Works on a copy so the Remove calls do not change the loaded dataset that
                    // OnlineTrnTable belongs to.
                    DataSet DS = OnlineTrnTable.DataSet.Copy();
                    DS.Tables.Remove("settings_table");
                    DS.Tables.Remove("sql_settings");
                    DS.AcceptChanges();
                    System.IO.StringWriter tableWriter = new System.IO.StringWriter();
                    DS.WriteXml(tableWriter);
                    WriteDebugLog("================================");
                    WriteDebugLog("DataSet XML :");
                    WriteDebugLog("================================");
                    // The debug text uses <br> markup, so raw XML is HTML-encoded to appear as
                    // text rather than tags.
                    WriteDebugLog(System.Web.HttpUtility.HtmlEncode(tableWriter.ToString()));
                    WriteDebugLog("================================");
                    _Response.DebugMessage = debugMessage;
                }
                catch (Exception)
                {

                }
            }
            return _Response;
        }

        /// <summary>
        /// Opens a connection from the sql_connection setting and calls the stored procedure named
        /// by sponline_name. It passes the rows of TransactionTable as a table parameter and
        /// returns the approval flag and message from two output parameters. It also replaces
        /// settingObj with settings built from SettingTable.
        /// </summary>
        public TransactionResponse CommitTransaction(System.Xml.XmlDocument TransactionXML, DataTable TransactionTable, DataTable SettingTable, Hashtable MappingTables, int TransactionType)
        {
            Common.log.Debug("entered CommitTransaction");
            string ZendanorID = "";
            if (TransactionTable.Columns.Contains("BellatroID"))
                ZendanorID = TransactionTable.Rows[0]["BellatroID"].ToString();
            else if (TransactionTable.Columns.Contains("InternalID"))
                ZendanorID = TransactionTable.Rows[0]["InternalID"].ToString();
            WriteDebugLog("ZendanorId: " + ZendanorID);
            // Assumes TransactionTable belongs to a DataSet, because the whole set is written to
            // the log.
            DataSet DS = TransactionTable.DataSet;
            System.IO.StringWriter tableWriter = new System.IO.StringWriter();
            DS.WriteXml(tableWriter);
            if (TransactionXML != null)
            {
                WriteDebugLog("Original XML :");
                WriteDebugLog(System.Web.HttpUtility.HtmlEncode(TransactionXML.InnerXml));
            }
            WriteDebugLog("================================");
            WriteDebugLog("================================");
            WriteDebugLog("DataSet XML :");
            WriteDebugLog(System.Web.HttpUtility.HtmlEncode(tableWriter.ToString()));
            // Must run before the try block's lookups, since every setting below is read through
            // this object.
            settingObj = new GPCommon.MainSettings(SettingTable, true, "");
            TransactionResponse _Response = new TransactionResponse();
            SqlConnection conn = null;
            try
            {
                string connString = settingObj.GetSettingsFromDbOrConfig("sql_connection", "", false);
                conn = new SqlConnection(connString);
                WriteDebugLog("opening connection.." + DateTime.Now.ToString());
                conn.Open();
                WriteDebugLog("connection is opened" + DateTime.Now.ToString());
                string strSPName = settingObj.GetSettingsFromDbOrConfig("sponline_name", "", false);
                SqlCommand cmd = new SqlCommand(strSPName, conn);
                string strTimeout = settingObj.GetSettingsFromDbOrConfig("commandtimeout", "300", false);
                // When the setting is missing, "300" is passed as the default. A non-numeric value
                // makes int.Parse throw, and the general catch turns that into a FAIL.
                cmd.CommandTimeout = int.Parse(strTimeout);
                WriteDebugLog("stored procedure name : " + strSPName);
                WriteDebugLog("command timeout : " + strTimeout);
                cmd.CommandType = CommandType.StoredProcedure;
                string strTableFields = settingObj.GetSettingsFromDbOrConfig("sponline_table_fields", "", false);
                // Builds the table-valued argument from the comma-separated column list, for
                // example "Sku, Qty".
                DataTable fieldsTable = GetDataTableForSP(strTableFields, TransactionTable);
                WriteDebugLog("table fields: " + strTableFields);
                string strTableParam = settingObj.GetSettingsFromDbOrConfig("sponline_table_param", "", false);
                // Setting values hold bare names; the "@" prefix is added here. A DataTable value
                // makes ADO.NET send the parameter as a structured (table-valued) type.
                cmd.Parameters.AddWithValue("@" + strTableParam, fieldsTable);
                WriteDebugLog("table parameters: " + strTableParam);
                string strIsApprovedParam = settingObj.GetSettingsFromDbOrConfig("sponline_approved_param", "", false);
                SqlParameter isApprovedParam =
              new SqlParameter("@" + strIsApprovedParam, SqlDbType.Bit);
                isApprovedParam.Direction = ParameterDirection.Output;
                cmd.Parameters.Add(isApprovedParam);
                WriteDebugLog("out is_approved parameter : " + strIsApprovedParam);
                string strHTMLParam = settingObj.GetSettingsFromDbOrConfig("sponline_html_param", "", false);
                SqlParameter htmlParam =
              new SqlParameter("@" + strHTMLParam, SqlDbType.NVarChar, -1);
                htmlParam.Direction = ParameterDirection.Output;
                cmd.Parameters.Add(htmlParam);

                WriteDebugLog("out HTML  parameter : " + strHTMLParam);

                WriteDebugLog("started executing sql.." + DateTime.Now.ToString());
                cmd.ExecuteNonQuery();
               
                WriteDebugLog("finished executing sql.." + DateTime.Now.ToString());
                // If the procedure leaves this output as DBNull, the cast throws
                // InvalidCastException and the general catch returns FAIL.
                if ((bool)isApprovedParam.Value)
                {
                    WriteDebugLog("transaction approved.");
                    _Response.Result = TransactionResponse.ResultType.SUCCESS;
                    _Response.Message = "";
                    _Response.DebugMessage = debugMessage;
                    // The transaction number is a fresh GUID made here, not a value returned by
                    // the procedure.
                    _Response.TxnNumber = System.Guid.NewGuid().ToString();
                }
                else
                {
                    WriteDebugLog("transaction failed. reason  returned from Stored Procedure: ");
                    WriteDebugLog(htmlParam.Value.ToString());
                    _Response.Result = TransactionResponse.ResultType.FAIL;
                    _Response.Message = htmlParam.Value.ToString();
                    _Response.DebugMessage = debugMessage;
                    _Response.TxnNumber = "";
                }
            }
            catch (SqlException sqlEx)
            {
                if (sqlEx.Number == 1205)
                {
                    WriteDebugLog("exception of type retry occurred. details: ");
                    WriteDebugLog(sqlEx.ToString());
                    _Response.Result = TransactionResponse.ResultType.FAIL;
                    //code = 1205 means DeadLock
                    _Response.IsRetry = true;
                    _Response.Message = sqlEx.ToString();
                    _Response.DebugMessage = debugMessage;
                    _Response.TxnNumber = "";
                }
                else
                {
                    WriteDebugLog("exception occurred. details: ");
                    WriteDebugLog(sqlEx.ToString());
                    _Response.Result = TransactionResponse.ResultType.FAIL;
                    _Response.Message = sqlEx.ToString();
                    _Response.DebugMessage = debugMessage;
                    _Response.TxnNumber = "";
                }
            }
            catch (Exception ex)
            {
                WriteDebugLog("exception occurred. details: ");
                WriteDebugLog(ex.ToString());
                _Response.Result = TransactionResponse.ResultType.FAIL;
                _Response.Message = ex.ToString();
                _Response.DebugMessage = debugMessage;
                _Response.TxnNumber = "";
            }
            finally
            {
                // Disposing closes the connection on every path, including a failed Open.
                if (conn != null)
                    conn.Dispose();
            }
            return _Response;
        }

        /// <summary>
        /// Takes the script from the statement column of the first sql_settings row and expands it
        /// with Parser, configured with five placeholder settings. It then splits the result into
        /// statements and runs them one by one. Each run replaces results, so only the last
        /// statement's table is returned. With no statements, an empty table comes back and
        /// CommitTransaction reports FAIL.
        /// </summary>
        private DataTable CommitAllSQLCommands()
        {
            Common.log.Debug("entered CommitAllSQLCommands");
            DataTable results = new DataTable();
            string WrapperScript = SQLTable.Rows[0]["statement"].ToString();
            WriteDebugLog("================================");
            WriteDebugLog("entire text before parsing: ");
            WriteDebugLog("================================");
            WriteDebugLog(WrapperScript);
            WriteDebugLog("================================");
            Parser par = new Parser(
              settingObj.GetSettingsFromDbOrConfig("lines_place_holder", "", false),
              settingObj.GetSettingsFromDbOrConfig("fields_place_holder_1", "", false),
              settingObj.GetSettingsFromDbOrConfig("fields_place_holder_2", "", false),
              settingObj.GetSettingsFromDbOrConfig("fields_settings_place_holder_1", "", false),
              settingObj.GetSettingsFromDbOrConfig("fields_settings_place_holder_2", "", false)
               );

            WrapperScript = par.GetParsedTransaction(WrapperScript, OnlineTrnTable, OnlineSettingsTbl, "");
            WriteDebugLog("================================");
            WriteDebugLog("all sql queries after parsing : ");
            WriteDebugLog("================================");
            WriteDebugLog(WrapperScript);
            WriteDebugLog("================================");

            Dictionary<string, string> statements = par.GetSQLCommand(WrapperScript);

            // Logs every parsed statement before running any, so the debug text shows the full set
            // even if an early one throws.
            foreach (string SQLcommand in statements.Values)
            {
                WriteDebugLog("================================");
                WriteDebugLog("prepare single sql command after parsing : ");
                WriteDebugLog("================================");
                WriteDebugLog(SQLcommand);
                WriteDebugLog("================================");
            }
            


            // Each statement runs on its own connection and is not enclosed in a shared
            // transaction here. An exception stops the remaining statements and propagates to
            // CommitTransaction.
            foreach (string SQLcommand in statements.Values)
            {
                WriteDebugLog("<b>================================");
                WriteDebugLog("execute single sql command after parsing : ");
                WriteDebugLog("================================");
                WriteDebugLog(SQLcommand);
                WriteDebugLog("================================</b>");
                results = GetDataTableFromSQLQuery(SQLcommand);
            }
            return results;
        }

        

        /// <summary>
        /// Runs one statement and returns its first result set as a DataTable. The connection
        /// string comes from the sql_settings row, falling back to the sql_connection setting when
        /// empty. client_type "SQL" uses SqlClient and "ODBC" uses the ODBC provider. Any other
        /// value returns an empty table with no columns.
        /// </summary>
        private DataTable GetDataTableFromSQLQuery(string sqlCommand)
        {
            Common.log.Debug("entered GetDataTableFromSQLQuery");
            string conn = SQLTable.Rows[0]["connection"].ToString();
            // Logged before the fallback, so an empty column is logged as an empty string.
            WriteDebugLog("Connection string : " + HideConnectionSecrets(conn));
            if (conn == "")
                conn = settingObj.GetSettingsFromDbOrConfig("sql_connection", "", false);
            DataSet ds = new DataSet();
            DataTable dt = new DataTable();
            ds.Tables.Add(dt);
            // Disabled so that keys or non-null rules taken from the reader's schema cannot make
            // Load throw a ConstraintException.
            ds.EnforceConstraints = false;
            if (SQLTable.Rows[0]["client_type"].ToString() == "SQL")
            {
                SqlCommand tablesCmd = new SqlCommand(sqlCommand, new SqlConnection(conn));
                // An empty timeout setting means 300 seconds. A non-numeric value throws
                // FormatException.
                tablesCmd.CommandTimeout = String.IsNullOrEmpty(settingObj.GetSettingsFromDbOrConfig("commandtimeout", "", false)) ? 300 : int.Parse(settingObj.GetSettingsFromDbOrConfig("commandtimeout", "", false));
                tablesCmd.Connection.Open();
                // The finally block closes the connection even when execution or loading fails.
                try { dt.Load(tablesCmd.ExecuteReader()); }
                finally { tablesCmd.Connection.Close(); }
            }
            else if (SQLTable.Rows[0]["client_type"].ToString() == "ODBC")
            {
                OdbcCommand tablesCmd = new OdbcCommand(sqlCommand, new OdbcConnection(conn));
                tablesCmd.CommandTimeout = String.IsNullOrEmpty(settingObj.GetSettingsFromDbOrConfig("commandtimeout", "", false)) ? 300 : int.Parse(settingObj.GetSettingsFromDbOrConfig("commandtimeout", "", false));
                tablesCmd.Connection.Open();
                try { dt.Load(tablesCmd.ExecuteReader()); }
                finally { tablesCmd.Connection.Close(); }
            }

                        
            // Load can mark columns read-only or non-nullable from the source schema. These flags
            // are relaxed so the returned table can be edited freely.
            foreach (DataColumn col in dt.Columns)
            {
                col.ReadOnly = false;
                col.AllowDBNull = true;
            }

            Common.log.Debug("ended GetDataTableFromSQLQuery");
            return dt;
        }

        /// <summary>
        /// Masks the values of the password and pwd keys, matched without regard to case. For
        /// example, Server=s;Pwd=p keeps Server, and its Pwd value becomes *****. A string the
        /// builder cannot parse returns "(hidden)" rather than the raw text.
        /// </summary>
        private static string HideConnectionSecrets(string connectionString)
        {
            try
            {
                DbConnectionStringBuilder builder = new DbConnectionStringBuilder();
                builder.ConnectionString = connectionString;
                foreach (string key in new[] { "password", "pwd" })
                {
                    if (builder.ContainsKey(key))
                        builder[key] = "*****";
                }
                return builder.ConnectionString;
            }
            catch (Exception)
            {
                return "(hidden)";
            }
        }

        /// <summary>
        /// Copies only the listed columns from every source row into a new table whose columns are
        /// all strings. Spaces are removed before splitting, so "Sku, Qty" yields the columns Sku
        /// and Qty. A listed column missing from the source throws. With zero source rows, the
        /// result has no columns at all.
        /// </summary>
        private DataTable GetDataTableForSP(string strCols, DataTable OriginDt)
        {
          DataTable dt = new DataTable();
          strCols = strCols.Replace(" ", "");
          string[] columns = strCols.Split(',');
          DataColumn dc;


          foreach (DataRow dr in OriginDt.Rows)
          {
            // The row is added before its columns exist on the first pass. Columns added
            // afterwards extend the existing rows.
            DataRow tempRow = dt.Rows.Add();
            foreach (string col in columns)
            {
              if (!dt.Columns.Contains(col))
              {
                dc = dt.Columns.Add(col);
                dc.DataType = typeof(string);
              }
              tempRow[col] = dr[col];
            }
            // Marks the copied rows as Unchanged.
            dt.AcceptChanges();
          }
          return dt;
        }

        /// <summary>
        /// Sends the XML as UTF-8, writing a body only for POST, and returns the response text. On
        /// any failure it returns the exception text instead, so callers receive a string in both
        /// cases.
        /// </summary>
        public string SendXML(string url, string XMLContent, string httpMethod)
        {
            string result = "";
            try
            {
                WriteDebugLog("sending data to : " + url);
                WriteDebugLog("content  : " + XMLContent);
                HttpWebRequest req = (HttpWebRequest)WebRequest.Create(url);
                req.Method = httpMethod;
                req.Accept = "application/xml";
                req.ContentType = "application/xml";
                UTF8Encoding encoding = new UTF8Encoding();
                byte[] sentData = encoding.GetBytes(XMLContent);
                // The length is set from the encoded bytes, not the character count, because
                // multi-byte characters make them differ.
                req.ContentLength = sentData.Length;
                if (httpMethod == "POST")
                {
                    using (Stream sendStream = req.GetRequestStream())
                    {
                        sendStream.Write(sentData, 0, sentData.Length);
                    }
                }
                using (System.Net.HttpWebResponse res = (System.Net.HttpWebResponse)req.GetResponse())
                {
                    StreamReader sr = new StreamReader(res.GetResponseStream());
                    result = sr.ReadToEnd();
                    sr.Close();
                    WriteDebugLog("result returned from web service: " + result);

                    return result;
                }

            }
            catch (Exception ex)
            {
                WriteDebugLog(ex.ToString());
                result = ex.ToString();
            }
            return result;
        }


        /// <summary>
        /// Writes each entry to the logger and appends it to debugMessage as HTML. On Windows,
        /// "a\r\nb" is appended as "&lt;br&gt;\r\na&lt;br&gt;b".
        /// </summary>
        private void WriteDebugLog(string strLog)
        {
            Common.log.Debug(strLog);
            debugMessage += "<br>" + Environment.NewLine + strLog.Replace(Environment.NewLine, "<br>");
        }
    }

    /// <summary>
    /// A StringWriter that reports a chosen encoding instead of UTF-16, so serializers write a
    /// matching XML declaration. The text itself is still held as a .NET string.
    /// </summary>
    public sealed class ExtentedStringWriter : StringWriter
    {
        private readonly Encoding stringWriterEncoding;

        public ExtentedStringWriter(Encoding desiredEncoding)
        {
            this.stringWriterEncoding = desiredEncoding;
        }

        public override Encoding Encoding
        {
            get { return this.stringWriterEncoding; }
        }
    }
}
