// GPCommon: the base class of the importer plugins.
namespace GPCommon
{
    public class BaseImporter
    {
    }
}
