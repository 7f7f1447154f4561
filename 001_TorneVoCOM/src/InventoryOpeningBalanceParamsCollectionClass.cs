/*
 * Exposes a native, creatable COM collection of InventoryOpeningBalanceParams objects. This is the
 * type the opening-balances service's GetList returns. Each extern InternalCall member is
 * forwarded by the runtime to the native object. Item at DISPID 0 is the default member, and the
 * Params it returns can be handed to the service's Get to fetch one balance. GetEnumerator at
 * DISPID -4 supports foreach. Add takes no arguments and returns a Params interface for the caller
 * to fill. The XML members write out the whole collection or return its schema. Warning 1591 is
 * suppressed because the public members have no doc comments.
 */
#pragma warning disable 1591

namespace TorneVoCOM
{
    /// <summary>
    /// ClassInterfaceType.None means only the implemented interfaces are exposed. FCanCreate and
    /// ComImport let new instantiate the native coclass behind this GUID, and DefaultMember("Item")
    /// makes Item the default member for reflection.
    /// </summary>
    [global::System.Runtime.InteropServices.ClassInterfaceAttribute(global::System.Runtime.InteropServices.ClassInterfaceType.None)]
    [global::System.Runtime.InteropServices.TypeLibTypeAttribute(global::System.Runtime.InteropServices.TypeLibTypeFlags.FCanCreate)]
    [global::System.Runtime.InteropServices.GuidAttribute("47F641EA-D0F1-4537-BD21-E1C353655C13")]
    [global::System.Reflection.DefaultMemberAttribute("Item")]
    [global::System.Runtime.InteropServices.ComImportAttribute()]
    public class InventoryOpeningBalanceParamsCollectionClass : global::TorneVoCOM.IInventoryOpeningBalanceParamsCollection, global::TorneVoCOM.InventoryOpeningBalanceParamsCollection, global::System.Collections.IEnumerable
    {
        /// <summary>
        /// DISPID -4 is the standard new-enum id, and FRestricted keeps it out of scripting
        /// browsers. The custom marshaler turns the native IEnumVARIANT into an IEnumerator so that
        /// foreach can iterate.
        /// </summary>
        [global::System.Runtime.InteropServices.DispIdAttribute(-4)]
        [global::System.Runtime.InteropServices.TypeLibFuncAttribute(global::System.Runtime.InteropServices.TypeLibFuncFlags.FRestricted)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [return: global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.CustomMarshaler, MarshalType = "System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, CustomMarshalers, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")]
        public virtual extern global::System.Collections.IEnumerator GetEnumerator();
        
        /// <summary>
        /// DISPID 0 makes this the default-value member. The index is marshalled as a VARIANT, so
        /// both its accepted types and its valid range are decided natively.
        /// </summary>
        [global::System.Runtime.InteropServices.DispIdAttribute(0)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [return: global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Interface)]
        public virtual extern global::TorneVoCOM.InventoryOpeningBalanceParams Item([global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Struct)] [global::System.Runtime.InteropServices.InAttribute()] object vtIndex);
        
        /// <summary>
        /// Takes no arguments, so any values are set on the returned Params interface after the
        /// call.
        /// </summary>
        [global::System.Runtime.InteropServices.DispIdAttribute(2)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [return: global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Interface)]
        public virtual extern global::TorneVoCOM.InventoryOpeningBalanceParams Add();
        
        /// <summary>
        /// The path is passed as a BSTR and written by the native object. A failing HRESULT
        /// surfaces as a managed exception.
        /// </summary>
        [global::System.Runtime.InteropServices.DispIdAttribute(3)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void ToXMLFile([global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.BStr)] [global::System.Runtime.InteropServices.InAttribute()] string bstrFileName);

        /// <summary>
        /// Returns the serialized collection as a string, so nothing is written to disk.
        /// </summary>
        [global::System.Runtime.InteropServices.DispIdAttribute(4)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [return: global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.BStr)]
        public virtual extern string ToXMLString();
        
        /// <summary>
        /// Returns the schema text for the collection's XML rather than any instance data.
        /// </summary>
        [global::System.Runtime.InteropServices.DispIdAttribute(5)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [return: global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.BStr)]
        public virtual extern string GetXMLSchema();
    }
}

#pragma warning restore 1591
