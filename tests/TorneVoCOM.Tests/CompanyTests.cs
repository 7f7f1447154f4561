// Calls shaped like the importer's (004 frmMain.*.vb) against the TorneVoCOM stand-in, until the
// importer's own tests take them over. Each test gets a fresh company database.
using System;
using System.IO;
using System.Runtime.InteropServices;
using TorneVoCOM;
using Xunit;

public class CompanyTests
{
    static Company Connect(string name)
    {
        string folder = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "companies");
        Directory.CreateDirectory(folder);
        File.WriteAllBytes(Path.Combine(folder, name + ".db"), new byte[0]);
        Environment.SetEnvironmentVariable("TORNEVOCOM_DATA", folder);
        var company = new Company { CompanyDB = name, DbServerType = BoDataServerTypes.dst_MSSQL2014 };
        Assert.Equal(0, company.Connect());
        return company;
    }

    static Recordset Query(Company company, string sql)
    {
        var rs = (Recordset)company.GetBusinessObject(BoObjectTypes.BoRecordset);
        rs.DoQuery(sql);
        return rs;
    }

    static void AddPartner(Company company, string code)
    {
        var card = (BusinessPartners)company.GetBusinessObject(BoObjectTypes.oBusinessPartners);
        card.CardCode = code;
        Assert.Equal(0, card.Add());
    }

    static Documents Order(Company company, BoObjectTypes type, string cardCode)
    {
        Query(company, "INSERT INTO OITM (ItemCode) VALUES ('I1')");
        var doc = (Documents)company.GetBusinessObject(type);
        doc.CardCode = cardCode;
        foreach (double quantity in new[] { 2.0, 3.0 })
        {
            doc.Lines.ItemCode = "I1";
            doc.Lines.Price = 10;
            doc.Lines.Quantity = quantity;
            doc.Lines.Add();
        }
        return doc;
    }

    [Fact]
    public void PartnerWithAddressAndContactReadsBackByKeyAndInBothDialects()
    {
        Company company = Connect("Partner");
        var card = (BusinessPartners)company.GetBusinessObject(BoObjectTypes.oBusinessPartners);
        card.CardCode = "C100";
        card.FreeText = "W-1";
        card.Addresses.AddressType = BoAddressType.bo_BillTo;
        card.Addresses.AddressName = "Pep.Addresses.BillTo";
        card.Addresses.Add();
        card.ContactEmployees.Name = "Ann";
        Assert.Equal(0, card.Add());

        var read = (BusinessPartners)company.GetBusinessObject(BoObjectTypes.oBusinessPartners);
        Assert.True(read.GetByKey("C100"));
        Assert.Equal(1, read.Addresses.Count);
        Assert.Equal("Ann", read.ContactEmployees.Name);
        Assert.Equal(1, read.ContactEmployees.InternalCode);
        Assert.Equal("C100", Query(company, "Select CardCode FROM OCRD where CAST(CardCode As nvarchar(200))  = N'x' OR CAST(Free_Text as nvarchar(200)) = N'W-1'").Fields.Item(0).Value);
        Assert.Equal("C100", Query(company, "SELECT OCRD.\"CardCode\" FROM OCRD WHERE CAST(OCRD.\"CardCode\" AS NVARCHAR) = 'x' OR CAST(OCRD.\"Free_Text\" AS NVARCHAR) = 'W-1'").Fields.Item(0).Value);
        Assert.Equal("Pep.Addresses.BillTo", Query(company, "Select OCRD.BillToDef FROM OCRD where CAST(CardCode As nvarchar(200))  = N'C100'").Fields.Item(0).Value);
    }

    [Fact]
    public void PartnerAddedWithoutCodeGetsOne()
    {
        Company company = Connect("NoCode");
        var card = (BusinessPartners)company.GetBusinessObject(BoObjectTypes.oBusinessPartners);
        card.FreeText = "W-2";
        Assert.Equal(0, card.Add());
        string code;
        company.GetNewObjectCode(out code);
        Assert.Equal(code, Query(company, "SELECT CardCode FROM OCRD where CAST(Free_Text as nvarchar(200)) = N'W-2'").Fields.Item(0).Value);
    }

    [Fact]
    public void ContactUpdateKeepsItsCode()
    {
        Company company = Connect("Contact");
        var card = (BusinessPartners)company.GetBusinessObject(BoObjectTypes.oBusinessPartners);
        card.CardCode = "C1";
        card.ContactEmployees.Name = "Ann";
        card.ContactEmployees.Add();
        card.ContactEmployees.Name = "Bob";
        Assert.Equal(0, card.Add());

        Assert.True(card.GetByKey("C1"));
        for (int index = 0; index < card.ContactEmployees.Count; index++)
        {
            card.ContactEmployees.SetCurrentLine(index);
            if (card.ContactEmployees.InternalCode == 2) break;
        }
        card.ContactEmployees.Phone1 = "555";
        Assert.Equal(0, card.Update());
        Assert.Equal("555", Query(company, "Select Phone1 FROM OCPR WHERE CardCode=N'C1' AND CntctCode=2 ORDER BY CntctCode ASC").Fields.Item(0).Value);
        Assert.Equal(2L, Query(company, "SELECT COUNT(*) FROM OCPR").Fields.Item(0).Value);
    }

    [Fact]
    public void OrderTotalComesFromItsLinesAndExpenses()
    {
        Company company = Connect("Order");
        AddPartner(company, "C1");
        company.StartTransaction();
        Documents doc = Order(company, BoObjectTypes.oOrders, "C1");
        doc.DiscountPercent = 10;
        if (doc.Expenses.Count == 0) doc.Expenses.Add();
        doc.Expenses.LineTotal = 7.5;
        Assert.Equal(0, doc.Add());
        company.EndTransaction(BoWfTransOpt.wf_Commit);

        string entry;
        company.GetNewObjectCode(out entry);
        Recordset rs = Query(company, "SELECT DocNum, DocTotal , VatSum, VatPercent FROM ORDR WHERE DocEntry=" + entry);
        Assert.Equal(1L, rs.Fields.Item(0).Value);
        Assert.Equal(52.5, rs.Fields.Item(1).Value);
        Assert.Equal(52.5, Query(company, "SELECT ORDR.\"DocNum\", ORDR.\"DocTotal\" FROM ORDR WHERE ORDR.\"DocEntry\" = " + entry).Fields.Item(1).Value);
        Assert.Equal(2, Query(company, "SELECT LineTotal FROM RDR1 WHERE DocEntry=" + entry).RecordCount);
    }

    [Fact]
    public void DraftKeepsItsKindOutsideTheOrders()
    {
        Company company = Connect("Draft");
        AddPartner(company, "C1");
        Documents doc = Order(company, BoObjectTypes.oDrafts, "C1");
        doc.DocObjectCode = BoObjectTypes.oOrders;
        Assert.Equal(0, doc.Add());
        Assert.Equal((long)BoObjectTypes.oOrders, Query(company, "SELECT DocObjectCode FROM ODRF").Fields.Item(0).Value);
        Assert.Equal(2, Query(company, "SELECT * FROM DRF1").RecordCount);
        Assert.Equal(0, Query(company, "SELECT * FROM ORDR").RecordCount);
    }

    [Fact]
    public void BatchNumbersAreKeptPerLine()
    {
        Company company = Connect("Batch");
        AddPartner(company, "C1");
        Query(company, "INSERT INTO OITM (ItemCode) VALUES ('I1')");
        var doc = (Documents)company.GetBusinessObject(BoObjectTypes.oInvoices);
        doc.CardCode = "C1";
        foreach (string batch in new[] { "B1", "B2" })
        {
            doc.Lines.ItemCode = "I1";
            doc.Lines.BatchNumbers.BatchNumber = batch;
            doc.Lines.BatchNumbers.Add();
            doc.Lines.Add();
        }
        Assert.Equal(0, doc.Add());
        Assert.Equal("B2", Query(company, "SELECT BatchNumber FROM INVB WHERE DocLine = 1").Fields.Item(0).Value);
    }

    [Fact]
    public void RollbackLeavesNothingStored()
    {
        Company company = Connect("Rollback");
        company.StartTransaction();
        AddPartner(company, "C1");
        company.EndTransaction(BoWfTransOpt.wf_RollBack);
        Assert.False(company.InTransaction);
        Assert.False(((BusinessPartners)company.GetBusinessObject(BoObjectTypes.oBusinessPartners)).GetByKey("C1"));
    }

    [Fact]
    public void FailedAddTellsWhyAndEndsTheTransaction()
    {
        Company company = Connect("Failed");
        AddPartner(company, "C1");
        company.StartTransaction();
        Documents doc = Order(company, BoObjectTypes.oOrders, "C404");
        Assert.NotEqual(0, doc.Add());
        Assert.Contains("C404", company.GetLastErrorDescription());
        Assert.False(company.InTransaction);
        Assert.Equal(0, Query(company, "SELECT * FROM ORDR").RecordCount);
    }

    [Fact]
    public void ConnectFailsOnMissingCompany()
    {
        Connect("Other");
        var company = new Company { CompanyDB = "Missing" };
        Assert.NotEqual(0, company.Connect());
        Assert.Contains("Missing.db", company.GetLastErrorDescription());
        Assert.Contains("not connected", Assert.Throws<COMException>(() => company.StartTransaction()).Message);
    }

    [Fact]
    public void UserFieldMustBeAColumnOfTheTable()
    {
        Company company = Connect("UserField");
        Documents doc = Order(company, BoObjectTypes.oOrders, "C1");
        Assert.Throws<COMException>(() => doc.Lines.UserFields.Fields.Item("U_Color"));
        Query(company, "ALTER TABLE RDR1 ADD COLUMN U_Color TEXT");
        doc.Lines.SetCurrentLine(0);
        doc.Lines.UserFields.Fields.Item("U_Color").Value = "red";
        AddPartner(company, "C1");
        Assert.Equal(0, doc.Add());
        Assert.Equal("red", Query(company, "SELECT U_Color FROM RDR1 WHERE LineNum = 0").Fields.Item(0).Value);
    }

    [Fact]
    public void ActivityAddedThroughTheServiceIsFoundAndUpdated()
    {
        Company company = Connect("Activity");
        var service = (ActivitiesService)company.GetCompanyService().GetBusinessService(ServiceTypes.ActivitiesService);
        var activity = (Activity)service.GetDataInterface(ActivitiesServiceDataInterfaces.asActivity);
        activity.Activity = BoActivities.cn_Meeting;
        int code = service.AddActivity(activity).ActivityCode;
        Assert.Equal(1, Query(company, "SELECT OCLG.\"ClgCode\" FROM OCLG WHERE OCLG.\"ClgCode\" = " + code).RecordCount);

        var key = (ActivityParams)service.GetDataInterface(ActivitiesServiceDataInterfaces.asActivityParams);
        key.ActivityCode = code;
        activity = service.GetActivity(key);
        activity.Notes = "called";
        service.UpdateActivity(activity);
        var old = (Contacts)company.GetBusinessObject(BoObjectTypes.oContacts);
        Assert.True(old.GetByKey(code));
        Assert.Equal("called", old.Notes);
        Assert.Equal(BoActivities.cn_Meeting, old.Activity);
    }

    [Fact]
    public void PaymentAddedGetsItsCode()
    {
        Company company = Connect("Payment");
        AddPartner(company, "C1");
        var payment = (Payments)company.GetBusinessObject(BoObjectTypes.oIncomingPayments);
        payment.CardCode = "C1";
        payment.Invoices.DocEntry = 7;
        payment.CreditCards.CreditSum = 12.5;
        Assert.Equal(0, payment.Add());
        string code;
        company.GetNewObjectCode(out code);
        Assert.Equal("1", code);
        Assert.Equal(7L, Query(company, "SELECT DocEntry FROM RCT2 WHERE PaymentEntry = 1").Fields.Item(0).Value);
    }

    [Fact]
    public void PriceListLineIsUpdated()
    {
        Company company = Connect("Prices");
        Query(company, "INSERT INTO OITM (ItemCode) VALUES ('I1')");
        Query(company, "INSERT INTO ITM1 (ItemCode, PriceList, Price) VALUES ('I1', 1, 1), ('I1', 2, 2)");
        var item = (Items)company.GetBusinessObject(BoObjectTypes.oItems);
        Assert.True(item.GetByKey("I1"));
        for (int i = 0; i < item.PriceList.Count; i++)
        {
            item.PriceList.SetCurrentLine(i);
            if (item.PriceList.PriceList == 2) break;
        }
        item.PriceList.Price = 9.5;
        Assert.Equal(0, item.Update());
        Assert.Equal(9.5, Query(company, "SELECT Price FROM ITM1 WHERE PriceList = 2").Fields.Item(0).Value);
    }
}
