// Stand-in for the ERP's COM interop assembly (there is no COM and no ERP here): the Company with
// its connection, transactions and errors, the Recordset and the activities service. A company is
// the SQLite file <TORNEVOCOM_DATA>/<CompanyDB>.db; Connect opens it and creates the tables that
// the business objects use (see the README) when they are missing.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Runtime.InteropServices;
using System.Text.RegularExpressions;
using Mono.Data.Sqlite;

namespace TorneVoCOM
{
    public class Company
    {
        public BoDataServerTypes DbServerType { get; set; }
        public string Server { get; set; }
        public string LicenseServer { get; set; }
        public string DbUserName { get; set; }
        public string DbPassword { get; set; }
        public bool UseTrusted { get; set; }
        public string CompanyDB { get; set; }
        public string UserName { get; set; }
        public string Password { get; set; }
        public int language { get; set; }

        // Header table of each document kind; its lines, expenses and batch numbers are kept in
        // the tables named like it without the leading O, ending 1, 3 and B (ORDR: RDR1, RDR3, RDRB).
        internal static readonly Dictionary<BoObjectTypes, string> DocTables = new Dictionary<BoObjectTypes, string>
        {
            { BoObjectTypes.oOrders, "ORDR" }, { BoObjectTypes.oQuotations, "OQUT" }, { BoObjectTypes.oReturns, "ORDN" },
            { BoObjectTypes.oInvoices, "OINV" }, { BoObjectTypes.oDeliveryNotes, "ODLN" }, { BoObjectTypes.oCreditNotes, "ORIN" },
            { BoObjectTypes.oPurchaseOrders, "OPOR" }, { BoObjectTypes.oPurchaseInvoices, "OPCH" }, { BoObjectTypes.oPurchaseRequest, "OPRQ" },
            { BoObjectTypes.oPurchaseQuotations, "OPQT" }, { BoObjectTypes.oPurchaseReturns, "ORPD" }, { BoObjectTypes.oStockTransfer, "OWTR" },
            { BoObjectTypes.oInventoryTransferRequest, "OWTQ" }, { BoObjectTypes.oServiceCalls, "OSCL" }, { BoObjectTypes.oDrafts, "ODRF" },
        };

        SqliteConnection db;
        SqliteTransaction tx;
        int errorCode;
        string errorText = "";
        internal string NewObjectCode = "";

        public int Connect()
        {
            errorCode = 0;
            errorText = "";
            string path = Path.Combine(Environment.GetEnvironmentVariable("TORNEVOCOM_DATA") ?? "", (CompanyDB ?? "") + ".db");
            if (!File.Exists(path)) return Fail("Company database not found: " + Path.GetFullPath(path));
            try
            {
                db = new SqliteConnection("Data Source=" + path);
                db.Open();
                foreach (string table in Tables()) Exec("CREATE TABLE IF NOT EXISTS " + table);
                return 0;
            }
            catch (Exception e)
            {
                Disconnect();
                return Fail(e.Message);
            }
        }

        static IEnumerable<string> Tables()
        {
            yield return "OCRD(CardCode TEXT PRIMARY KEY, CardName TEXT, CardType INTEGER, Free_Text TEXT, BillToDef TEXT, ShipToDef TEXT)";
            yield return "CRD1(CardCode TEXT, LineNum INTEGER, AddressName TEXT, AddressType INTEGER)";
            yield return "OCPR(CntctCode INTEGER PRIMARY KEY, CardCode TEXT, LineNum INTEGER, Name TEXT)";
            yield return "OCLG(ClgCode INTEGER PRIMARY KEY, CardCode TEXT)";
            yield return "OITM(ItemCode TEXT PRIMARY KEY, ItemName TEXT)";
            yield return "ITM1(ItemCode TEXT, LineNum INTEGER, PriceList INTEGER, Price FLOAT, Currency TEXT)";
            yield return "ORCT(DocEntry INTEGER PRIMARY KEY, DocNum INTEGER, CardCode TEXT)";
            foreach (string lines in new[] { "RCT1", "RCT2", "RCT3" }) yield return lines + "(PaymentEntry INTEGER, LineNum INTEGER)";
            foreach (string header in DocTables.Values)
            {
                string name = header.Substring(1);
                yield return header + "(DocEntry INTEGER PRIMARY KEY, DocNum INTEGER, CardCode TEXT, DocTotal FLOAT, VatSum FLOAT, VatPercent FLOAT)";
                yield return name + "1(DocEntry INTEGER, LineNum INTEGER, ItemCode TEXT, Quantity FLOAT, Price FLOAT, LineTotal FLOAT)";
                yield return name + "3(DocEntry INTEGER, LineNum INTEGER, LineTotal FLOAT)";
                yield return name + "B(DocEntry INTEGER, DocLine INTEGER, LineNum INTEGER, BatchNumber TEXT, Quantity FLOAT)";
            }
        }

        public void Disconnect()
        {
            tx = null;
            if (db != null) db.Dispose();
            db = null;
        }

        public object GetBusinessObject(BoObjectTypes type)
        {
            Open();
            switch (type)
            {
                case BoObjectTypes.BoRecordset: return new Recordset(this);
                case BoObjectTypes.oBusinessPartners: return new BusinessPartners(this);
                case BoObjectTypes.oContacts: return new Contacts(this);
                case BoObjectTypes.oIncomingPayments: return new Payments(this);
                case BoObjectTypes.oItems: return new Items(this);
                default: return new Documents(this, DocTables[type]);
            }
        }

        public CompanyService GetCompanyService()
        {
            Open();
            return new CompanyService(this);
        }

        public bool InTransaction { get { return tx != null; } }

        public void StartTransaction()
        {
            if (tx != null) throw new COMException("A transaction is already open");
            tx = Open().BeginTransaction();
        }

        public void EndTransaction(BoWfTransOpt option)
        {
            if (tx == null) throw new COMException("No transaction is open");
            if (option == BoWfTransOpt.wf_Commit) tx.Commit(); else tx.Rollback();
            tx = null;
        }

        public void GetNewObjectCode(out string code) { code = NewObjectCode; }
        public int GetLastErrorCode() { return errorCode; }
        public string GetLastErrorDescription() { return errorText; }

        int Fail(string text)
        {
            errorCode = -1;
            errorText = text;
            return errorCode;
        }

        // Runs one Add or Update as a whole: 0, or -1 with the reason as the last error. A failed
        // one also rolls back the open transaction, so that the next StartTransaction can begin.
        internal int Save(Action save)
        {
            errorCode = 0;
            errorText = "";
            Exec("SAVEPOINT save");
            try
            {
                save();
                Exec("RELEASE save");
                return 0;
            }
            catch (Exception e)
            {
                Exec("ROLLBACK TO save");
                Exec("RELEASE save");
                if (tx != null) tx.Rollback();
                tx = null;
                return Fail(e.Message);
            }
        }

        SqliteConnection Open()
        {
            if (db == null) throw new COMException("You are not connected to a company");
            return db;
        }

        SqliteCommand Command(string sql, object[] args)
        {
            SqliteCommand cmd = Open().CreateCommand();
            cmd.CommandText = sql;
            cmd.Transaction = tx;
            for (int i = 0; i < args.Length; i++) cmd.Parameters.AddWithValue("@p" + i, args[i] ?? DBNull.Value);
            return cmd;
        }

        internal void Exec(string sql, params object[] args)
        {
            using (SqliteCommand cmd = Command(sql, args)) cmd.ExecuteNonQuery();
        }

        internal List<object[]> Query(string sql, out string[] names, params object[] args)
        {
            var rows = new List<object[]>();
            using (SqliteCommand cmd = Command(sql, args))
            using (SqliteDataReader reader = cmd.ExecuteReader())
            {
                names = Enumerable.Range(0, reader.FieldCount).Select(reader.GetName).ToArray();
                while (reader.Read())
                {
                    var row = new object[reader.FieldCount];
                    reader.GetValues(row);
                    rows.Add(row);
                }
            }
            return rows;
        }

        internal static Dictionary<string, object> NewRow() { return new Dictionary<string, object>(StringComparer.OrdinalIgnoreCase); }

        internal List<Dictionary<string, object>> Rows(string sql, params object[] args)
        {
            string[] names;
            return Query(sql, out names, args).Select(values =>
            {
                Dictionary<string, object> row = NewRow();
                for (int i = 0; i < names.Length; i++) row[names[i]] = values[i];
                return row;
            }).ToList();
        }

        internal object Scalar(string sql, params object[] args)
        {
            string[] names;
            List<object[]> rows = Query(sql, out names, args);
            return rows.Count > 0 ? rows[0][0] : null;
        }

        internal bool Exists(string table, string column, object value) { return Scalar("SELECT 1 FROM " + table + " WHERE " + column + " = @p0", value) != null; }
        internal int NextNumber(string table, string column) { return Convert.ToInt32(Scalar("SELECT IFNULL(MAX(" + column + "), 0) + 1 FROM " + table)); }

        internal HashSet<string> Columns(string table)
        {
            return new HashSet<string>(Rows("PRAGMA table_info(" + table + ")").Select(c => (string)c["name"]), StringComparer.OrdinalIgnoreCase);
        }

        // Stores a row; a field that the table has no column for yet gets one.
        internal void Insert(string table, Dictionary<string, object> row)
        {
            HashSet<string> columns = Columns(table);
            foreach (var field in row.Where(f => !columns.Contains(f.Key)))
                Exec("ALTER TABLE " + table + " ADD COLUMN \"" + field.Key + "\" " + (field.Value is string ? "TEXT" : field.Value is DateTime ? "DATETIME" : field.Value is double ? "FLOAT" : "INTEGER"));
            List<string> names = row.Keys.ToList();
            Exec("INSERT OR REPLACE INTO " + table + " (\"" + string.Join("\", \"", names) + "\") VALUES (" + string.Join(", ", names.Select((n, i) => "@p" + i)) + ")",
                names.Select(n => row[n]).ToArray());
        }
    }

    public class Recordset
    {
        readonly Company company;
        List<object[]> rows = new List<object[]>();

        internal Recordset(Company company) { this.company = company; }

        public int RecordCount { get { return rows.Count; } }

        public Fields Fields { get { return new Fields(index => new Field(() => rows[0][Convert.ToInt32(index)], null)); } }

        // Takes both dialects that the importer writes: SQL Server's N'...' literals and [names]
        // are rewritten for SQLite; HANA's "quoted" names and CAST(... AS NVARCHAR) run as they are.
        public void DoQuery(string sql)
        {
            string[] names;
            sql = Regex.Replace(sql, @"('(?:[^']|'')*')|\bN(?=')|\[([^\]]*)\]",
                m => m.Groups[1].Success ? m.Value : m.Groups[2].Success ? "\"" + m.Groups[2].Value + "\"" : "", RegexOptions.IgnoreCase);
            rows = company.Query(sql, out names);
        }
    }

    public class Field
    {
        readonly Func<object> get;
        readonly Action<object> set;

        internal Field(Func<object> get, Action<object> set)
        {
            this.get = get;
            this.set = set;
        }

        public object Value
        {
            get { object value = get(); return value is DBNull ? null : value; }
            set { set(value); }
        }
    }

    public class Fields
    {
        readonly Func<object, Field> item;
        internal Fields(Func<object, Field> item) { this.item = item; }
        public Field Item(object index) { return item(index); }
    }

    // User fields are the columns named in the mapping that the object's table already has
    // (a try adds one with ALTER TABLE ... ADD COLUMN U_name); another name fails.
    public class UserFields
    {
        readonly Record record;
        internal UserFields(Record record) { this.record = record; }
        public Fields Fields { get { return new Fields(name => record.UserField(Convert.ToString(name))); } }
        public Field Item(object name) { return Fields.Item(name); }
    }

    public class CompanyService
    {
        readonly Company company;
        internal CompanyService(Company company) { this.company = company; }
        public object GetBusinessService(ServiceTypes type) { return new ActivitiesService(company); }
    }

    public class ActivitiesService
    {
        readonly Company company;
        internal ActivitiesService(Company company) { this.company = company; }

        public object GetDataInterface(ActivitiesServiceDataInterfaces type)
        {
            return type == ActivitiesServiceDataInterfaces.asActivity ? (object)new ActivityClass(company) : new ActivityParams();
        }

        public Activity GetActivity(ActivityParams key)
        {
            var activity = new ActivityClass(company);
            if (!activity.Load(key.ActivityCode)) throw new COMException("Activity " + key.ActivityCode + " not found");
            return activity;
        }

        public ActivityParams AddActivity(Activity activity)
        {
            var record = (ActivityClass)activity;
            Check(record.AddRecord());
            return new ActivityParams { ActivityCode = record.Get<int>("ClgCode") };
        }

        public void UpdateActivity(Activity activity) { Check(((ActivityClass)activity).UpdateRecord()); }

        void Check(int result)
        {
            if (result != 0) throw new COMException(company.GetLastErrorDescription());
        }
    }

    public class ActivityParams
    {
        public int ActivityCode { get; set; }
    }
}
