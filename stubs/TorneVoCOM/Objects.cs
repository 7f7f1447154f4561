// Stand-in for the ERP's COM interop assembly: the business objects that the importer (004) fills,
// each keeping its fields in a table of the company database under the field's own name (a
// column is added the first time a field is stored), and the line collections that the importer's
// loops walk: Count is the number of lines that hold data, SetCurrentLine(i) picks one, Add()
// moves to a new empty line, and writing a field of that empty line adds it.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace TorneVoCOM
{
    public class Record
    {
        internal readonly Company Company;
        internal readonly string Table;
        internal Dictionary<string, object> V = Company.NewRow();

        internal Record(Company company, string table)
        {
            Company = company;
            Table = table;
        }

        internal virtual Dictionary<string, object> Read() { return V; }
        internal virtual Dictionary<string, object> Write() { return V; }

        internal static object At(Dictionary<string, object> row, string column)
        {
            object value;
            return row.TryGetValue(column, out value) && !(value is DBNull) ? value : null;
        }

        internal T Get<T>([CallerMemberName] string column = null)
        {
            object value = At(Read(), column);
            if (value == null) return typeof(T) == typeof(string) ? (T)(object)"" : default(T);
            if (typeof(T).IsEnum) return (T)Enum.ToObject(typeof(T), Convert.ToInt32(value));
            return (T)Convert.ChangeType(value, typeof(T), CultureInfo.InvariantCulture);
        }

        internal void Set(object value, [CallerMemberName] string column = null)
        {
            Write()[column] = value is Enum ? Convert.ToInt32(value) : value;
        }

        internal Field UserField(string name)
        {
            if (!Company.Columns(Table).Contains(name)) throw new COMException("Invalid field name: " + name);
            return new Field(() => At(Read(), name), value => Write()[name] = value);
        }
    }

    public class Lines : Record
    {
        internal List<Dictionary<string, object>> Rows = new List<Dictionary<string, object>>();
        internal int Current;
        internal Action Touch;

        internal Lines(Company company, string table) : base(company, table) { }

        internal override Dictionary<string, object> Read() { return Current < Rows.Count ? Rows[Current] : Company.NewRow(); }

        internal override Dictionary<string, object> Write()
        {
            if (Touch != null) Touch();
            if (Current >= Rows.Count)
            {
                Rows.Add(Company.NewRow());
                Current = Rows.Count - 1;
            }
            return Rows[Current];
        }

        public int Count { get { return Rows.Count; } }
        public void SetCurrentLine(int index) { Current = index; }
        public void Add() { Current = Rows.Count; }

        internal void Load(string column, object key)
        {
            Rows = Company.Rows("SELECT * FROM " + Table + " WHERE " + column + " = @p0 ORDER BY rowid", key);
            Current = 0;
        }

        // Replaces the stored lines of one owner, given as column, value[, column, value].
        internal void Save(params object[] owner)
        {
            var where = new List<string>();
            for (int i = 0; i < owner.Length; i += 2) where.Add(owner[i] + " = @p" + i / 2);
            Company.Exec("DELETE FROM " + Table + " WHERE " + string.Join(" AND ", where), owner.Where((o, i) => i % 2 == 1).ToArray());
            for (int line = 0; line < Rows.Count; line++)
            {
                for (int i = 0; i < owner.Length; i += 2) Rows[line][(string)owner[i]] = owner[i + 1];
                Rows[line]["LineNum"] = line;
                Company.Insert(Table, Rows[line]);
            }
        }
    }

    public abstract class BusinessObject : Record
    {
        readonly string key;
        readonly bool numbered;

        internal BusinessObject(Company company, string table, string key, bool numbered) : base(company, table)
        {
            this.key = key;
            this.numbered = numbered;
        }

        internal bool Load(object value)
        {
            List<Dictionary<string, object>> rows = Company.Rows("SELECT * FROM " + Table + " WHERE " + key + " = @p0", value);
            if (rows.Count == 0) return false;
            V = rows[0];
            LoadLines();
            return true;
        }

        internal int AddRecord()
        {
            return Company.Save(() =>
            {
                if (numbered) V[key] = Company.NextNumber(Table, key);
                Check(true);
                if (Company.Exists(Table, key, At(V, key))) throw new Exception(Table + " already holds " + key + " " + At(V, key));
                Company.Insert(Table, V);
                SaveLines();
                Company.NewObjectCode = Convert.ToString(V[key]);
            });
        }

        internal int UpdateRecord()
        {
            return Company.Save(() =>
            {
                if (!Company.Exists(Table, key, At(V, key))) throw new Exception("No record to update: " + Table + " " + key + " " + At(V, key));
                Check(false);
                Company.Insert(Table, V);
                SaveLines();
            });
        }

        internal virtual void Check(bool adding) { }
        internal virtual void LoadLines() { }
        internal virtual void SaveLines() { }
    }

    public class BusinessPartners : BusinessObject
    {
        public BPAddresses Addresses { get; private set; }
        public ContactEmployees ContactEmployees { get; private set; }

        internal BusinessPartners(Company company) : base(company, "OCRD", "CardCode", false)
        {
            Addresses = new BPAddresses(company);
            ContactEmployees = new ContactEmployees(company);
        }

        public string CardCode { get { return Get<string>(); } set { Set(value); } }
        public string CardName { get { return Get<string>(); } set { Set(value); } }
        public BoCardTypes CardType { get { return Get<BoCardTypes>(); } set { Set(value); } }
        public string FreeText { get { return Get<string>("Free_Text"); } set { Set(value, "Free_Text"); } }
        public string ShipToDefault { get { return Get<string>("ShipToDef"); } set { Set(value, "ShipToDef"); } }
        public string Address { get { return Get<string>(); } set { Set(value); } }
        public string Cellular { get { return Get<string>(); } set { Set(value); } }
        public string CertificateNumber { get { return Get<string>(); } set { Set(value); } }
        public string ChannelBP { get { return Get<string>(); } set { Set(value); } }
        public string City { get { return Get<string>(); } set { Set(value); } }
        public string CompanyRegistrationNumber { get { return Get<string>(); } set { Set(value); } }
        public string ContactPerson { get { return Get<string>(); } set { Set(value); } }
        public string Country { get { return Get<string>(); } set { Set(value); } }
        public string County { get { return Get<string>(); } set { Set(value); } }
        public int CreditCardCode { get { return Get<int>(); } set { Set(value); } }
        public DateTime CreditCardExpiration { get { return Get<DateTime>(); } set { Set(value); } }
        public string CreditCardNum { get { return Get<string>(); } set { Set(value); } }
        public string Currency { get { return Get<string>(); } set { Set(value); } }
        public string DebitorAccount { get { return Get<string>(); } set { Set(value); } }
        public BoYesNoEnum DeferredTax { get { return Get<BoYesNoEnum>(); } set { Set(value); } }
        public double Discount { get { return Get<double>(); } set { Set(value); } }
        public string EmailAddress { get { return Get<string>(); } set { Set(value); } }
        public string FatherCard { get { return Get<string>(); } set { Set(value); } }
        public string Fax { get { return Get<string>(); } set { Set(value); } }
        public string FederalTaxID { get { return Get<string>(); } set { Set(value); } }
        public BoYesNoEnum Frozen { get { return Get<BoYesNoEnum>(); } set { Set(value); } }
        public string GlobalLocationNumber { get { return Get<string>(); } set { Set(value); } }
        public int GroupCode { get { return Get<int>(); } set { Set(value); } }
        public string IBAN { get { return Get<string>(); } set { Set(value); } }
        public string MailAddress { get { return Get<string>(); } set { Set(value); } }
        public string MailCity { get { return Get<string>(); } set { Set(value); } }
        public string MailCountry { get { return Get<string>(); } set { Set(value); } }
        public string MailCounty { get { return Get<string>(); } set { Set(value); } }
        public string MailZipCode { get { return Get<string>(); } set { Set(value); } }
        public string NationalInsuranceNum { get { return Get<string>(); } set { Set(value); } }
        public string Notes { get { return Get<string>(); } set { Set(value); } }
        public string OwnerIDNumber { get { return Get<string>(); } set { Set(value); } }
        public string Pager { get { return Get<string>(); } set { Set(value); } }
        public int PayTermsGrpCode { get { return Get<int>(); } set { Set(value); } }
        public string Phone1 { get { return Get<string>(); } set { Set(value); } }
        public string Phone2 { get { return Get<string>(); } set { Set(value); } }
        public int PriceListNum { get { return Get<int>(); } set { Set(value); } }
        public int ProjectCode { get { return Get<int>(); } set { Set(value); } }
        public string Province { get { return Get<string>(); } set { Set(value); } }
        public string ReferenceDetails { get { return Get<string>(); } set { Set(value); } }
        public string RepresentativeName { get { return Get<string>(); } set { Set(value); } }
        public int SalesPersonCode { get { return Get<int>(); } set { Set(value); } }
        public int Series { get { return Get<int>(); } set { Set(value); } }
        public int ShippingType { get { return Get<int>(); } set { Set(value); } }
        public string ShipToBuildingFloorRoom { get { return Get<string>(); } set { Set(value); } }
        public BoYesNoEnum SubjectToWithholdingTax { get { return Get<BoYesNoEnum>(); } set { Set(value); } }
        public string TaxExemptionLetterNum { get { return Get<string>(); } set { Set(value); } }
        public int Territory { get { return Get<int>(); } set { Set(value); } }
        public string VatGroup { get { return Get<string>(); } set { Set(value); } }
        public string VatGroupLatinAmerica { get { return Get<string>(); } set { Set(value); } }
        public string VatIDNum { get { return Get<string>(); } set { Set(value); } }
        public BoVatStatus VatLiable { get { return Get<BoVatStatus>(); } set { Set(value); } }
        public string VATRegistrationNumber { get { return Get<string>(); } set { Set(value); } }
        public string VerificationNumber { get { return Get<string>(); } set { Set(value); } }
        public string Website { get { return Get<string>(); } set { Set(value); } }
        public BoYesNoEnum WithholdingTaxCertified { get { return Get<BoYesNoEnum>(); } set { Set(value); } }
        public string ZipCode { get { return Get<string>(); } set { Set(value); } }

        // Properties(n), also written card(n), is kept in the column Property<n>.
        public BPProperties Properties { get { return new BPProperties(this); } }
        public BoYesNoEnum this[int index] { get { return Properties[index]; } set { Properties[index] = value; } }
        public UserFields UserFields { get { return new UserFields(this); } }

        public bool GetByKey(string cardCode) { return Load(cardCode); }
        public int Add() { return AddRecord(); }
        public int Update() { return UpdateRecord(); }

        // A partner added without a CardCode gets C<n>. BillToDef and ShipToDef name an address
        // of that type, the first one unless they already do; new contacts are numbered.
        internal override void Check(bool adding)
        {
            if (adding && CardCode == "")
            {
                int n = Convert.ToInt32(Company.Scalar("SELECT COUNT(*) FROM OCRD"));
                do CardCode = "C" + ++n; while (Company.Exists("OCRD", "CardCode", CardCode));
            }
            DefaultAddress("BillToDef", BoAddressType.bo_BillTo);
            DefaultAddress("ShipToDef", BoAddressType.bo_ShipTo);
            int next = Company.NextNumber("OCPR", "CntctCode");
            foreach (Dictionary<string, object> contact in ContactEmployees.Rows.Where(c => At(c, "CntctCode") == null)) contact["CntctCode"] = next++;
        }

        void DefaultAddress(string column, BoAddressType type)
        {
            List<string> names = Addresses.Rows.Where(a => Convert.ToInt32(At(a, "AddressType")) == (int)type)
                .Select(a => Convert.ToString(At(a, "AddressName"))).ToList();
            if (names.Count > 0 && !names.Contains(Convert.ToString(At(V, column)))) V[column] = names[0];
        }

        internal override void LoadLines()
        {
            Addresses.Load("CardCode", CardCode);
            ContactEmployees.Load("CardCode", CardCode);
        }

        internal override void SaveLines()
        {
            Addresses.Save("CardCode", CardCode);
            ContactEmployees.Save("CardCode", CardCode);
        }
    }

    public class BPProperties
    {
        readonly Record card;
        internal BPProperties(Record card) { this.card = card; }
        public BoYesNoEnum this[int index] { get { return card.Get<BoYesNoEnum>("Property" + index); } set { card.Set(value, "Property" + index); } }
    }

    public class BPAddresses : Lines
    {
        internal BPAddresses(Company company) : base(company, "CRD1") { }

        public string AddressName { get { return Get<string>(); } set { Set(value); } }
        public string AddressName2 { get { return Get<string>(); } set { Set(value); } }
        public string AddressName3 { get { return Get<string>(); } set { Set(value); } }
        public BoAddressType AddressType { get { return Get<BoAddressType>(); } set { Set(value); } }
        public string Block { get { return Get<string>(); } set { Set(value); } }
        public string BuildingFloorRoom { get { return Get<string>(); } set { Set(value); } }
        public string City { get { return Get<string>(); } set { Set(value); } }
        public string Country { get { return Get<string>(); } set { Set(value); } }
        public string County { get { return Get<string>(); } set { Set(value); } }
        public string FederalTaxID { get { return Get<string>(); } set { Set(value); } }
        public string GlobalLocationNumber { get { return Get<string>(); } set { Set(value); } }
        public string State { get { return Get<string>(); } set { Set(value); } }
        public string Street { get { return Get<string>(); } set { Set(value); } }
        public string StreetNo { get { return Get<string>(); } set { Set(value); } }
        public string TaxCode { get { return Get<string>(); } set { Set(value); } }
        public string ZipCode { get { return Get<string>(); } set { Set(value); } }
    }

    public class ContactEmployees : Lines
    {
        internal ContactEmployees(Company company) : base(company, "OCPR") { }

        public int InternalCode { get { return Get<int>("CntctCode"); } }
        public BoYesNoEnum Active { get { return Get<BoYesNoEnum>(); } set { Set(value); } }
        public string Address { get { return Get<string>(); } set { Set(value); } }
        public DateTime DateOfBirth { get { return Get<DateTime>(); } set { Set(value); } }
        public string E_Mail { get { return Get<string>(); } set { Set(value); } }
        public string Fax { get { return Get<string>(); } set { Set(value); } }
        public string FirstName { get { return Get<string>(); } set { Set(value); } }
        public BoGenderTypes Gender { get { return Get<BoGenderTypes>(); } set { Set(value); } }
        public string LastName { get { return Get<string>(); } set { Set(value); } }
        public string MiddleName { get { return Get<string>(); } set { Set(value); } }
        public string MobilePhone { get { return Get<string>(); } set { Set(value); } }
        public string Name { get { return Get<string>(); } set { Set(value); } }
        public string Pager { get { return Get<string>(); } set { Set(value); } }
        public string Password { get { return Get<string>(); } set { Set(value); } }
        public string Phone1 { get { return Get<string>(); } set { Set(value); } }
        public string Phone2 { get { return Get<string>(); } set { Set(value); } }
        public string PlaceOfBirth { get { return Get<string>(); } set { Set(value); } }
        public string Position { get { return Get<string>(); } set { Set(value); } }
        public string Profession { get { return Get<string>(); } set { Set(value); } }
        public string Remarks1 { get { return Get<string>(); } set { Set(value); } }
        public string Remarks2 { get { return Get<string>(); } set { Set(value); } }
        public string Title { get { return Get<string>(); } set { Set(value); } }
    }

    // Orders, invoices, drafts and the other document kinds, in the tables of Company.DocTables.
    public class Documents : BusinessObject
    {
        public DocumentLines Lines { get; private set; }
        public DocumentExpenses Expenses { get; private set; }

        internal Documents(Company company, string table) : base(company, table, "DocEntry", true)
        {
            string name = table.Substring(1);
            Lines = new DocumentLines(company, name + "1", name + "B");
            Expenses = new DocumentExpenses(company, name + "3");
        }

        public string Address { get { return Get<string>(); } set { Set(value); } }
        public string Address2 { get { return Get<string>(); } set { Set(value); } }
        public string AgentCode { get { return Get<string>(); } set { Set(value); } }
        public int BPL_IDAssignedToInvoice { get { return Get<int>(); } set { Set(value); } }
        public string CardCode { get { return Get<string>(); } set { Set(value); } }
        public string CardName { get { return Get<string>(); } set { Set(value); } }
        public string Comments { get { return Get<string>(); } set { Set(value); } }
        public BoYesNoEnum Confirmed { get { return Get<BoYesNoEnum>(); } set { Set(value); } }
        public double DiscountPercent { get { return Get<double>(); } set { Set(value); } }
        public string DocCurrency { get { return Get<string>(); } set { Set(value); } }
        public DateTime DocDate { get { return Get<DateTime>(); } set { Set(value); } }
        public DateTime DocDueDate { get { return Get<DateTime>(); } set { Set(value); } }
        public int DocNum { get { return Get<int>(); } set { Set(value); } }
        public BoObjectTypes DocObjectCode { get { return Get<BoObjectTypes>(); } set { Set(value); } }
        public double DocTotal { get { return Get<double>(); } set { Set(value); } }
        public double DocTotalFc { get { return Get<double>(); } set { Set(value); } }
        public int DocumentsOwner { get { return Get<int>(); } set { Set(value); } }
        public string FromWarehouse { get { return Get<string>(); } set { Set(value); } }
        public BoYesNoEnum HandWritten { get { return Get<BoYesNoEnum>(); } set { Set(value); } }
        public string NumAtCard { get { return Get<string>(); } set { Set(value); } }
        public int PaymentGroupCode { get { return Get<int>(); } set { Set(value); } }
        public string PaymentMethod { get { return Get<string>(); } set { Set(value); } }
        public string PayToCode { get { return Get<string>(); } set { Set(value); } }
        public BoYesNoEnum Pick { get { return Get<BoYesNoEnum>(); } set { Set(value); } }
        public string PickRemark { get { return Get<string>(); } set { Set(value); } }
        public PrintStatusEnum Printed { get { return Get<PrintStatusEnum>(); } set { Set(value); } }
        public int RequesterBranch { get { return Get<int>(); } set { Set(value); } }
        public DateTime RequriedDate { get { return Get<DateTime>(); } set { Set(value); } }
        public BoYesNoEnum Rounding { get { return Get<BoYesNoEnum>(); } set { Set(value); } }
        public double RoundingDiffAmount { get { return Get<double>(); } set { Set(value); } }
        public int SalesPersonCode { get { return Get<int>(); } set { Set(value); } }
        public int Series { get { return Get<int>(); } set { Set(value); } }
        public string ShipToCode { get { return Get<string>(); } set { Set(value); } }
        public string ToWarehouse { get { return Get<string>(); } set { Set(value); } }
        public BoDocWhsUpdateTypes WareHouseUpdateType { get { return Get<BoDocWhsUpdateTypes>(); } set { Set(value); } }
        public UserFields UserFields { get { return new UserFields(this); } }

        public int Add() { return AddRecord(); }

        // The partner and every line's item must be stored. A line's LineTotal, unless given, is
        // Quantity (1 if not given) times Price (or UnitPrice, or PriceAfterVAT) less its
        // DiscountPercent; DocTotal, unless given, is their sum less the document's DiscountPercent
        // plus the expenses' LineTotal. The stand-in knows no tax rates: VatSum and VatPercent are 0.
        internal override void Check(bool adding)
        {
            if (!Company.Exists("OCRD", "CardCode", CardCode)) throw new Exception("Business partner not found: " + CardCode);
            double total = 0;
            foreach (Dictionary<string, object> line in Lines.Rows)
            {
                if (!Company.Exists("OITM", "ItemCode", At(line, "ItemCode"))) throw new Exception("Item not found: " + At(line, "ItemCode"));
                if (At(line, "LineTotal") == null)
                    line["LineTotal"] = Convert.ToDouble(At(line, "Quantity") ?? 1.0) * Convert.ToDouble(At(line, "Price") ?? At(line, "UnitPrice") ?? At(line, "PriceAfterVAT"))
                        * (1 - Convert.ToDouble(At(line, "DiscountPercent")) / 100);
                total += Convert.ToDouble(line["LineTotal"]);
            }
            total = total * (1 - DiscountPercent / 100) + Expenses.Rows.Sum(e => Convert.ToDouble(At(e, "LineTotal")));
            if (At(V, "DocNum") == null) V["DocNum"] = Company.NextNumber(Table, "DocNum");
            if (At(V, "DocTotal") == null) V["DocTotal"] = Math.Round(total, 2);
            V["VatSum"] = 0.0;
            V["VatPercent"] = 0.0;
        }

        internal override void SaveLines()
        {
            Lines.Save("DocEntry", V["DocEntry"]);
            Expenses.Save("DocEntry", V["DocEntry"]);
            foreach (var batches in Lines.Batches) batches.Value.Save("DocEntry", V["DocEntry"], "DocLine", batches.Key);
        }
    }

    public class DocumentLines : Lines
    {
        readonly string batchTable;
        internal readonly Dictionary<int, BatchNumbers> Batches = new Dictionary<int, BatchNumbers>();

        internal DocumentLines(Company company, string table, string batchTable) : base(company, table) { this.batchTable = batchTable; }

        // The batch numbers of the current line.
        public BatchNumbers BatchNumbers
        {
            get
            {
                int line = Math.Min(Current, Rows.Count);
                BatchNumbers batches;
                if (!Batches.TryGetValue(line, out batches)) Batches[line] = batches = new BatchNumbers(Company, batchTable) { Touch = () => Write() };
                return batches;
            }
        }

        public string AccountCode { get { return Get<string>(); } set { Set(value); } }
        public BoYesNoEnum BackOrder { get { return Get<BoYesNoEnum>(); } set { Set(value); } }
        public int BaseEntry { get { return Get<int>(); } set { Set(value); } }
        public int BaseLine { get { return Get<int>(); } set { Set(value); } }
        public int BaseType { get { return Get<int>(); } set { Set(value); } }
        public string COGSAccountCode { get { return Get<string>(); } set { Set(value); } }
        public double CommisionPercent { get { return Get<double>(); } set { Set(value); } }
        public string CostingCode { get { return Get<string>(); } set { Set(value); } }
        public string CostingCode2 { get { return Get<string>(); } set { Set(value); } }
        public string CostingCode3 { get { return Get<string>(); } set { Set(value); } }
        public string CostingCode4 { get { return Get<string>(); } set { Set(value); } }
        public string CostingCode5 { get { return Get<string>(); } set { Set(value); } }
        public string Currency { get { return Get<string>(); } set { Set(value); } }
        public BoYesNoEnum DeferredTax { get { return Get<BoYesNoEnum>(); } set { Set(value); } }
        public double DiscountPercent { get { return Get<double>(); } set { Set(value); } }
        public string ExLineNo { get { return Get<string>(); } set { Set(value); } }
        public string FreeText { get { return Get<string>(); } set { Set(value); } }
        public string FromWarehouseCode { get { return Get<string>(); } set { Set(value); } }
        public double GrossProfitTotalBasePrice { get { return Get<double>(); } set { Set(value); } }
        public double Height1 { get { return Get<double>(); } set { Set(value); } }
        public double Height2 { get { return Get<double>(); } set { Set(value); } }
        public double InventoryQuantity { get { return Get<double>(); } set { Set(value); } }
        public string ItemCode { get { return Get<string>(); } set { Set(value); } }
        public string ItemDescription { get { return Get<string>(); } set { Set(value); } }
        public string ItemDetails { get { return Get<string>(); } set { Set(value); } }
        public double LineTotal { get { return Get<double>(); } set { Set(value); } }
        public int LocationCode { get { return Get<int>(); } set { Set(value); } }
        public string MeasureUnit { get { return Get<string>(); } set { Set(value); } }
        public double Price { get { return Get<double>(); } set { Set(value); } }
        public double PriceAfterVAT { get { return Get<double>(); } set { Set(value); } }
        public double Quantity { get { return Get<double>(); } set { Set(value); } }
        public double Rate { get { return Get<double>(); } set { Set(value); } }
        public DateTime RequiredDate { get { return Get<DateTime>(); } set { Set(value); } }
        public int SalesPersonCode { get { return Get<int>(); } set { Set(value); } }
        public string SerialNum { get { return Get<string>(); } set { Set(value); } }
        public DateTime ShipDate { get { return Get<DateTime>(); } set { Set(value); } }
        public int ShippingMethod { get { return Get<int>(); } set { Set(value); } }
        public string ShipToCode { get { return Get<string>(); } set { Set(value); } }
        public string ShipToDescription { get { return Get<string>(); } set { Set(value); } }
        public double UnitPrice { get { return Get<double>(); } set { Set(value); } }
        public double UnitsOfMeasurment { get { return Get<double>(); } set { Set(value); } }
        public string Usage { get { return Get<string>(); } set { Set(value); } }
        public BoYesNoEnum UseBaseUnits { get { return Get<BoYesNoEnum>(); } set { Set(value); } }
        public string VatGroup { get { return Get<string>(); } set { Set(value); } }
        public double Volume { get { return Get<double>(); } set { Set(value); } }
        public int VolumeUnit { get { return Get<int>(); } set { Set(value); } }
        public string WarehouseCode { get { return Get<string>(); } set { Set(value); } }
        public double Weight1 { get { return Get<double>(); } set { Set(value); } }
        public int Weight1Unit { get { return Get<int>(); } set { Set(value); } }
        public double Weight2 { get { return Get<double>(); } set { Set(value); } }
        public int Weight2Unit { get { return Get<int>(); } set { Set(value); } }
        public UserFields UserFields { get { return new UserFields(this); } }
    }

    public class DocumentExpenses : Lines
    {
        internal DocumentExpenses(Company company, string table) : base(company, table) { }

        public int ExpenseCode { get { return Get<int>(); } set { Set(value); } }
        public double LineTotal { get { return Get<double>(); } set { Set(value); } }
        public string Project { get { return Get<string>(); } set { Set(value); } }
        public string Remarks { get { return Get<string>(); } set { Set(value); } }
        public string TaxCode { get { return Get<string>(); } set { Set(value); } }
        public string VatGroup { get { return Get<string>(); } set { Set(value); } }
    }

    public class BatchNumbers : Lines
    {
        internal BatchNumbers(Company company, string table) : base(company, table) { }

        public string BatchNumber { get { return Get<string>(); } set { Set(value); } }
        public string Location { get { return Get<string>(); } set { Set(value); } }
        public double Quantity { get { return Get<double>(); } set { Set(value); } }
    }

    // Incoming payments: ORCT, with checks in RCT1, invoices in RCT2 and credit cards in RCT3.
    public class Payments : BusinessObject
    {
        public PaymentChecks Checks { get; private set; }
        public PaymentInvoices Invoices { get; private set; }
        public PaymentCreditCards CreditCards { get; private set; }

        internal Payments(Company company) : base(company, "ORCT", "DocEntry", true)
        {
            Checks = new PaymentChecks(company);
            Invoices = new PaymentInvoices(company);
            CreditCards = new PaymentCreditCards(company);
        }

        public string CardCode { get { return Get<string>(); } set { Set(value); } }
        public string Remarks { get { return Get<string>(); } set { Set(value); } }
        public UserFields UserFields { get { return new UserFields(this); } }

        public int Add() { return AddRecord(); }

        internal override void Check(bool adding)
        {
            if (!Company.Exists("OCRD", "CardCode", CardCode)) throw new Exception("Business partner not found: " + CardCode);
            V["DocNum"] = V["DocEntry"];
        }

        internal override void SaveLines()
        {
            foreach (Lines lines in new Lines[] { Checks, Invoices, CreditCards }) lines.Save("PaymentEntry", V["DocEntry"]);
        }
    }

    public class PaymentChecks : Lines
    {
        internal PaymentChecks(Company company) : base(company, "RCT1") { }

        public string BankCode { get { return Get<string>(); } set { Set(value); } }
        public string Branch { get { return Get<string>(); } set { Set(value); } }
        public string CheckAccount { get { return Get<string>(); } set { Set(value); } }
        public int CheckNumber { get { return Get<int>(); } set { Set(value); } }
        public double CheckSum { get { return Get<double>(); } set { Set(value); } }
        public string Details { get { return Get<string>(); } set { Set(value); } }
        public DateTime DueDate { get { return Get<DateTime>(); } set { Set(value); } }
    }

    public class PaymentInvoices : Lines
    {
        internal PaymentInvoices(Company company) : base(company, "RCT2") { }

        public int DocEntry { get { return Get<int>(); } set { Set(value); } }
        public int InvoiceType { get { return Get<int>(); } set { Set(value); } }
    }

    public class PaymentCreditCards : Lines
    {
        internal PaymentCreditCards(Company company) : base(company, "RCT3") { }

        public DateTime CardValidUntil { get { return Get<DateTime>(); } set { Set(value); } }
        public int CreditCard { get { return Get<int>(); } set { Set(value); } }
        public string CreditCardNumber { get { return Get<string>(); } set { Set(value); } }
        public double CreditSum { get { return Get<double>(); } set { Set(value); } }
        public string VoucherNum { get { return Get<string>(); } set { Set(value); } }
    }

    // Items: OITM, with their price lists in ITM1.
    public class Items : BusinessObject
    {
        public ItemPrices PriceList { get; private set; }

        internal Items(Company company) : base(company, "OITM", "ItemCode", false) { PriceList = new ItemPrices(company); }

        public bool GetByKey(string itemCode) { return Load(itemCode); }
        public int Update() { return UpdateRecord(); }

        internal override void LoadLines() { PriceList.Load("ItemCode", V["ItemCode"]); }
        internal override void SaveLines() { PriceList.Save("ItemCode", V["ItemCode"]); }
    }

    public class ItemPrices : Lines
    {
        internal ItemPrices(Company company) : base(company, "ITM1") { }

        public int PriceList { get { return Get<int>(); } set { Set(value); } }
        public double Price { get { return Get<double>(); } set { Set(value); } }
        public string Currency { get { return Get<string>(); } set { Set(value); } }
    }

    // Activities (OCLG), as the activities service hands them out. An interface, as a class cannot
    // have a member named like itself; Contacts below is the older object over the same table.
    public interface Activity
    {
        BoActivities Activity { get; set; }
        DateTime ActivityDate { get; set; }
        DateTime ActivityTime { get; set; }
        int ActivityType { get; set; }
        string CardCode { get; set; }
        string City { get; set; }
        DateTime CloseDate { get; set; }
        BoYesNoEnum Closed { get; set; }
        int ContactPersonCode { get; set; }
        string Country { get; set; }
        string Details { get; set; }
        string DocEntry { get; set; }
        int DocType { get; set; }
        string DocTypeEx { get; set; }
        double Duration { get; set; }
        BoDurations DurationType { get; set; }
        DateTime EndDuedate { get; set; }
        DateTime EndTime { get; set; }
        string Fax { get; set; }
        int HandledBy { get; set; }
        int HandledByEmployee { get; set; }
        string Notes { get; set; }
        BoYesNoEnum Personalflag { get; set; }
        string Phone { get; set; }
        BoMsgPriorities Priority { get; set; }
        BoYesNoEnum Reminder { get; set; }
        double ReminderPeriod { get; set; }
        BoDurations ReminderType { get; set; }
        string Room { get; set; }
        int SalesEmployee { get; set; }
        DateTime StartDate { get; set; }
        DateTime StartTime { get; set; }
        int Status { get; set; }
        string Street { get; set; }
        int Subject { get; set; }
        BoYesNoEnum Tentativeflag { get; set; }
        UserFields UserFields { get; }
    }

    public class ActivityClass : BusinessObject, Activity
    {
        internal ActivityClass(Company company) : base(company, "OCLG", "ClgCode", true) { }

        public BoActivities Activity { get { return Get<BoActivities>(); } set { Set(value); } }
        public DateTime ActivityDate { get { return Get<DateTime>(); } set { Set(value); } }
        public DateTime ActivityTime { get { return Get<DateTime>(); } set { Set(value); } }
        public int ActivityType { get { return Get<int>(); } set { Set(value); } }
        public string CardCode { get { return Get<string>(); } set { Set(value); } }
        public string City { get { return Get<string>(); } set { Set(value); } }
        public DateTime CloseDate { get { return Get<DateTime>(); } set { Set(value); } }
        public BoYesNoEnum Closed { get { return Get<BoYesNoEnum>(); } set { Set(value); } }
        public int ContactPersonCode { get { return Get<int>(); } set { Set(value); } }
        public string Country { get { return Get<string>(); } set { Set(value); } }
        public string Details { get { return Get<string>(); } set { Set(value); } }
        public string DocEntry { get { return Get<string>(); } set { Set(value); } }
        public int DocType { get { return Get<int>(); } set { Set(value); } }
        public string DocTypeEx { get { return Get<string>(); } set { Set(value); } }
        public double Duration { get { return Get<double>(); } set { Set(value); } }
        public BoDurations DurationType { get { return Get<BoDurations>(); } set { Set(value); } }
        public DateTime EndDuedate { get { return Get<DateTime>(); } set { Set(value); } }
        public DateTime EndTime { get { return Get<DateTime>(); } set { Set(value); } }
        public string Fax { get { return Get<string>(); } set { Set(value); } }
        public int HandledBy { get { return Get<int>(); } set { Set(value); } }
        public int HandledByEmployee { get { return Get<int>(); } set { Set(value); } }
        public string Notes { get { return Get<string>(); } set { Set(value); } }
        public BoYesNoEnum Personalflag { get { return Get<BoYesNoEnum>(); } set { Set(value); } }
        public string Phone { get { return Get<string>(); } set { Set(value); } }
        public BoMsgPriorities Priority { get { return Get<BoMsgPriorities>(); } set { Set(value); } }
        public BoYesNoEnum Reminder { get { return Get<BoYesNoEnum>(); } set { Set(value); } }
        public double ReminderPeriod { get { return Get<double>(); } set { Set(value); } }
        public BoDurations ReminderType { get { return Get<BoDurations>(); } set { Set(value); } }
        public string Room { get { return Get<string>(); } set { Set(value); } }
        public int SalesEmployee { get { return Get<int>(); } set { Set(value); } }
        public DateTime StartDate { get { return Get<DateTime>(); } set { Set(value); } }
        public DateTime StartTime { get { return Get<DateTime>(); } set { Set(value); } }
        public int Status { get { return Get<int>(); } set { Set(value); } }
        public string Street { get { return Get<string>(); } set { Set(value); } }
        public int Subject { get { return Get<int>(); } set { Set(value); } }
        public BoYesNoEnum Tentativeflag { get { return Get<BoYesNoEnum>(); } set { Set(value); } }
        public UserFields UserFields { get { return new UserFields(this); } }
    }

    public class Contacts : ActivityClass
    {
        internal Contacts(Company company) : base(company) { }

        public DateTime ContactDate { get { return Get<DateTime>("ActivityDate"); } set { Set(value, "ActivityDate"); } }
        public DateTime Recontact { get { return Get<DateTime>(); } set { Set(value); } }

        public bool GetByKey(int code) { return Load(code); }
        public int Add() { return AddRecord(); }
        public int Update() { return UpdateRecord(); }
    }
}
