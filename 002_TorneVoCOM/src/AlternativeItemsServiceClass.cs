/*
 * Binds a creatable COM service that works on OriginalItem and OriginalItemParams objects held by
 * the COM server. AddItem takes an OriginalItem and returns an OriginalItemParams, while
 * DeleteItem and GetItem take an OriginalItemParams, so the object returned by AddItem has exactly
 * the type those two calls accept. The three GetDataInterface members return plain IDispatch
 * objects that the caller must cast: one takes an AlternativeItemsServiceDataInterfaces value, and
 * the others take an XML file name or an XML string.
 */
#pragma warning disable 1591

namespace TorneVoCOM
{
	[global::System.Runtime.InteropServices.ComImportAttribute()]
	[global::System.Runtime.InteropServices.GuidAttribute("1CFBF8AA-ED92-4452-9DBE-4E8BCA68731C")]
	[global::System.Runtime.InteropServices.ClassInterfaceAttribute(global::System.Runtime.InteropServices.ClassInterfaceType.None)]
	[global::System.Runtime.InteropServices.TypeLibTypeAttribute(global::System.Runtime.InteropServices.TypeLibTypeFlags.FCanCreate)]
	public class AlternativeItemsServiceClass : IAlternativeItemsService, AlternativeItemsService
	{
		
		/// <summary>
		/// The enum crosses as its underlying int, so aisOriginalItem is sent as 0 and
		/// aisOriginalItemParams as 1. The result is marshaled as IDispatch and typed object, so
		/// cast it to the interface you need; a cast to an interface the returned object does not
		/// support throws InvalidCastException.
		/// </summary>
		[global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[global::System.Runtime.InteropServices.DispIdAttribute(1)]
		[return: global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.IDispatch)]
		public virtual extern object GetDataInterface([global::System.Runtime.InteropServices.InAttribute()] AlternativeItemsServiceDataInterfaces enumMSDI);
		
		/// <summary>
		/// Gives the same untyped IDispatch result as GetDataInterface, but takes the BSTR name of
		/// an XML file instead of an enum value.
		/// </summary>
		[global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[global::System.Runtime.InteropServices.DispIdAttribute(2)]
		[return: global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.IDispatch)]
		public virtual extern object GetDataInterfaceFromXMLFile([global::System.Runtime.InteropServices.InAttribute()] [global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.BStr)] string bstrFileName);
		
		/// <summary>
		/// The whole XML document is passed as one BSTR; the returned object still needs a cast
		/// before use.
		/// </summary>
		[global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[global::System.Runtime.InteropServices.DispIdAttribute(3)]
		[return: global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.IDispatch)]
		public virtual extern object GetDataInterfaceFromXMLString([global::System.Runtime.InteropServices.InAttribute()] [global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.BStr)] string bstrXMLString);
		
		/// <summary>
		/// The item crosses as an interface pointer, so the server sees the same object the caller
		/// holds. The returned OriginalItemParams is itself a COM object and is the form DeleteItem
		/// and GetItem take.
		/// </summary>
		[global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[global::System.Runtime.InteropServices.DispIdAttribute(10)]
		[return: global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Interface)]
		public virtual extern OriginalItemParams AddItem([global::System.Runtime.InteropServices.InAttribute()] [global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Interface)] OriginalItem pIOriginalItem);
		
		/// <summary>
		/// UpdateItem returns nothing, so the server's outcome is visible only as success or as a
		/// COMException.
		/// </summary>
		[global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[global::System.Runtime.InteropServices.DispIdAttribute(11)]
		public virtual extern void UpdateItem([global::System.Runtime.InteropServices.InAttribute()] [global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Interface)] OriginalItem pIOriginalItem);
		
		/// <summary>
		/// DeleteItem takes params and not an item, so a caller that holds only an OriginalItem
		/// needs matching OriginalItemParams first, such as the object AddItem returned.
		/// </summary>
		[global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[global::System.Runtime.InteropServices.DispIdAttribute(12)]
		public virtual extern void DeleteItem([global::System.Runtime.InteropServices.InAttribute()] [global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Interface)] OriginalItemParams pIOriginalItemParams);
		
		/// <summary>
		/// GetItem reverses AddItem's types: params go in and an OriginalItem interface comes back.
		/// </summary>
		[global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[global::System.Runtime.InteropServices.DispIdAttribute(13)]
		[return: global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Interface)]
		public virtual extern OriginalItem GetItem([global::System.Runtime.InteropServices.InAttribute()] [global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Interface)] OriginalItemParams pIOriginalItemParams);
	}
}

#pragma warning restore 1591
