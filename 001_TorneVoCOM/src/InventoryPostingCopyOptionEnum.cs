/*
 * Lists the copy options for an inventory posting as integers 0 to 6. Zero is ipcoNoCountersDiff,
 * 1 to 5 select individual counters one to five, and 6 selects the team count.
 */
#pragma warning disable 1591

namespace TorneVoCOM
{
    /// <summary>
    /// The GUID ties this enum to its type-library entry, so its values must match the native
    /// definition.
    /// </summary>
    [global::System.Runtime.InteropServices.GuidAttribute("CA71F671-582B-468E-9F74-209E6ED74818")]
    public enum InventoryPostingCopyOptionEnum
    {
        ipcoNoCountersDiff = 0,
        ipcoIndividual1CountedQuantity = 1,
        ipcoIndividual2CountedQuantity = 2,
        ipcoIndividual3CountedQuantity = 3,
        ipcoIndividual4CountedQuantity = 4,
        ipcoIndividual5CountedQuantity = 5,
        ipcoTeamCountedQuantity = 6,
    }
}

#pragma warning restore 1591
