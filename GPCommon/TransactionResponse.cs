// GPCommon: the outcome of a transaction, as a plugin answers it and as it is sent back (XmlSerializer).
namespace GPCommon
{
    public class TransactionResponse
    {
        public ResultType Result;
        public string Message;
        public string TxnNumber;
        public string DebugMessage;
        public bool IsRetry;
        public string ZendanorID;

        // The plugins write SUCCESS and FAIL, the importer reads the same results under its own names.
        public enum ResultType
        {
            SUCCESS = 1,
            FAIL = 2,
            OnlineResponse_Success = 1,
            OnlineResponse_Failure = 2,
            OnlineResponse_Warning = 3
        }
    }
}
