/*
 * Names the two values passed to AlternativeItemsServiceClass.GetDataInterface, fixed at 0 and 1.
 */
#pragma warning disable 1591

namespace TorneVoCOM
{
	[global::System.Runtime.InteropServices.GuidAttribute("D3C18255-A906-4370-9B3C-F551A3F014CD")]
	public enum AlternativeItemsServiceDataInterfaces
	{
		
		aisOriginalItem = 0,
		
		aisOriginalItemParams = 1,
	}
}

#pragma warning restore 1591
