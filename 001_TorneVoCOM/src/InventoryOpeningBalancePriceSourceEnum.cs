/*
 * Lists the three price sources an opening balance can use, as integer values 0 to 2.
 */
#pragma warning disable 1591

namespace TorneVoCOM
{
    /// <summary>
    /// The GUID ties this enum to its type-library entry, so the values must stay as the native
    /// side defines them.
    /// </summary>
    [global::System.Runtime.InteropServices.GuidAttribute("536AAC4B-8DEF-464B-A308-D2294847CB17")]
    public enum InventoryOpeningBalancePriceSourceEnum
    {
        iobpsByPriceList = 0,
        iobpsLastEvaluatedPrice = 1,
        iobpsItemCost = 2,
    }
}

#pragma warning restore 1591
