/*
 * Selects which data object the opening-balances service's GetDataInterface returns, with values 0
 * to 2 matching its balance, params-collection and params types.
 */
#pragma warning disable 1591

namespace TorneVoCOM
{
    [global::System.Runtime.InteropServices.GuidAttribute("D36411CE-C39B-498B-B6E0-FE15332A64F6")]
    public enum InventoryOpeningBalancesServiceDataInterfaces
    {
        iobsInventoryOpeningBalance = 0,
        iobsInventoryOpeningBalanceParamsCollection = 1,
        iobsInventoryOpeningBalanceParams = 2,
    }
}

#pragma warning restore 1591
