/*
 * Exposes a native, creatable COM collection of InventoryPostingBatchNumber objects. Each member
 * is an extern InternalCall forwarded by the runtime to the native object. Item at DISPID 0 is the
 * default member, so late-bound indexed access reaches it. GetEnumerator at DISPID -4 lets foreach
 * iterate over the entries. Add takes no arguments and returns a batch-number interface that the
 * caller fills after the call. The XML members serialize the whole collection or return its
 * schema. Warning 1591 is suppressed because the public members have no doc comments.
 */
#pragma warning disable 1591

namespace TorneVoCOM
{
    /// <summary>
    /// ClassInterfaceType.None prevents a class interface from being built. FCanCreate and
    /// ComImport let new create the native coclass, and DefaultMember("Item") names Item as the
    /// default member for reflection.
    /// </summary>
    [global::System.Runtime.InteropServices.ClassInterfaceAttribute(global::System.Runtime.InteropServices.ClassInterfaceType.None)]
    [global::System.Runtime.InteropServices.TypeLibTypeAttribute(global::System.Runtime.InteropServices.TypeLibTypeFlags.FCanCreate)]
    [global::System.Runtime.InteropServices.GuidAttribute("D9910CB1-8F12-43EC-B533-283AC98268B5")]
    [global::System.Reflection.DefaultMemberAttribute("Item")]
    [global::System.Runtime.InteropServices.ComImportAttribute()]
    public class InventoryPostingBatchNumbersClass : global::TorneVoCOM.IInventoryPostingBatchNumbers, global::TorneVoCOM.InventoryPostingBatchNumbers, global::System.Collections.IEnumerable

    {
        /// <summary>
        /// DISPID -4 is the standard new-enum id, and FRestricted hides it from scripting browsers.
        /// The custom marshaler wraps the native IEnumVARIANT as an IEnumerator.
        /// </summary>
        [global::System.Runtime.InteropServices.DispIdAttribute(-4)]
        [global::System.Runtime.InteropServices.TypeLibFuncAttribute(global::System.Runtime.InteropServices.TypeLibFuncFlags.FRestricted)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [return: global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.CustomMarshaler, MarshalType = "System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, CustomMarshalers, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")]
        public virtual extern global::System.Collections.IEnumerator GetEnumerator();
        
        /// <summary>
        /// DISPID 0 is the default-value id. The index travels as a VARIANT, and the native object
        /// decides which types and ranges it accepts.
        /// </summary>
        [global::System.Runtime.InteropServices.DispIdAttribute(0)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [return: global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Interface)]
        public virtual extern global::TorneVoCOM.InventoryPostingBatchNumber Item([global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Struct)] [global::System.Runtime.InteropServices.InAttribute()] object vtIndex);
        
        /// <summary>
        /// Takes no arguments, so values are set on the returned batch-number interface afterwards.
        /// </summary>
        [global::System.Runtime.InteropServices.DispIdAttribute(2)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [return: global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Interface)]
        public virtual extern global::TorneVoCOM.InventoryPostingBatchNumber Add();
        
        /// <summary>
        /// The path is passed as a BSTR and written natively. A failing HRESULT surfaces as a
        /// managed exception.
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
        /// Returns the schema text for the collection's XML, not instance data.
        /// </summary>
        [global::System.Runtime.InteropServices.DispIdAttribute(5)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [return: global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.BStr)]
        public virtual extern string GetXMLSchema();
    }
} 

#pragma warning restore 1591
