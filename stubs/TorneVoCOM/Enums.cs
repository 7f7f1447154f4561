// Stand-in for the ERP's COM interop assembly: the enumerations that the importer (004) and the
// setup wizard (006) use, with only the values they name. The numbers are the stand-in's own; an
// enum field is stored in the company database as its number.
namespace TorneVoCOM
{
    public enum BoDataServerTypes { dst_MSSQL = 1, dst_MSSQL2005, dst_MSSQL2008, dst_MSSQL2012, dst_MSSQL2014, dst_MSSQL2016, dst_HANADB }

    public enum BoObjectTypes
    {
        BoRecordset = 1, oBusinessPartners, oContacts, oIncomingPayments, oItems, oDrafts,
        oOrders, oQuotations, oReturns, oInvoices, oDeliveryNotes, oCreditNotes,
        oPurchaseOrders, oPurchaseInvoices, oPurchaseRequest, oPurchaseQuotations, oPurchaseReturns,
        oStockTransfer, oInventoryTransferRequest, oServiceCalls
    }

    public enum BoWfTransOpt { wf_Commit, wf_RollBack }
    public enum BoYesNoEnum { tNO, tYES }
    public enum BoCardTypes { cCustomer, cSupplier, cLid }
    public enum BoVatStatus { vLiable, vExempted, vEC }
    public enum BoAddressType { bo_BillTo, bo_ShipTo }
    public enum BoGenderTypes { gt_Female, gt_Male }
    public enum BoActivities { cn_Conversation, cn_Meeting, cn_Task, cn_Note, cn_Campaign, cn_Other }
    public enum BoDurations { du_Days, du_Hours, du_Minuts }
    public enum BoMsgPriorities { pr_Low, pr_Normal, pr_High }
    public enum PrintStatusEnum { psNo, psYes, psAmended }
    public enum BoDocWhsUpdateTypes { dwh_No, dwh_OrdersFromVendors, dwh_CustomerOrders, dwh_Consignment, dwh_Stock }
    public enum ServiceTypes { ActivitiesService = 1 }
    public enum ActivitiesServiceDataInterfaces { asActivity, asActivityParams }
}
