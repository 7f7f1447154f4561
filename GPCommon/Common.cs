// GPCommon: the logger that the plugins write to; the program's log4net configuration decides where.
using log4net;

namespace GPCommon
{
    public static class Common
    {
        public static readonly ILog log = LogManager.GetLogger(typeof(Common));
    }
}
