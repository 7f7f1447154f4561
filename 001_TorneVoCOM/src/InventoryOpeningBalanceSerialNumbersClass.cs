/*
 * Exposes a native, creatable COM collection of InventoryOpeningBalanceSerialNumber objects. Every
 * member is an extern InternalCall forwarded by the runtime to the native object. Item at DISPID 0
 * is the default member, so indexed access from late-bound code lands on it. GetEnumerator at
 * DISPID -4 lets foreach walk the entries. Add takes no arguments and returns a serial-number
 * interface for the caller to fill in. The XML members write out the whole collection or return
 * its schema. Warning 1591 is suppressed because the public members carry no doc comments.
 */
#pragma warning disable 1591

namespace TorneVoCOM
{
    /// <summary>
    /// ClassInterfaceType.None stops a class interface from being built. FCanCreate and ComImport
    /// let new instantiate the native coclass, and DefaultMember("Item") marks Item as the default
    /// member for reflection.
    /// </summary>
    [global::System.Runtime.InteropServices.ClassInterfaceAttribute(global::System.Runtime.InteropServices.ClassInterfaceType.None)]
    [global::System.Runtime.InteropServices.TypeLibTypeAttribute(global::System.Runtime.InteropServices.TypeLibTypeFlags.FCanCreate)]
    [global::System.Runtime.InteropServices.GuidAttribute("3EC3218F-F441-42F0-8A50-4EE47A88F0D0")]
    [global::System.Reflection.DefaultMemberAttribute("Item")]
    [global::System.Runtime.InteropServices.ComImportAttribute()]
    public class InventoryOpeningBalanceSerialNumbersClass : global::TorneVoCOM.IInventoryOpeningBalanceSerialNumbers, global::TorneVoCOM.InventoryOpeningBalanceSerialNumbers, global::System.Collections.IEnumerable
    {
        
        /// <summary>
        /// DISPID -4 is the standard new-enum id, and FRestricted hides it from scripting browsers.
        /// The custom marshaler adapts the native IEnumVARIANT to an IEnumerator.
        /// </summary>
        [global::System.Runtime.InteropServices.DispIdAttribute(-4)]
        [global::System.Runtime.InteropServices.TypeLibFuncAttribute(global::System.Runtime.InteropServices.TypeLibFuncFlags.FRestricted)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [return: global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.CustomMarshaler, MarshalType = "System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, CustomMarshalers, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")]
        public virtual extern global::System.Collections.IEnumerator GetEnumerator();

        /// <summary>
        /// The shorter MarshalAs and In attribute spellings here carry the same meaning as the full
        /// names used elsewhere. The index crosses as a VARIANT, and its valid types and range are
        /// checked natively.
        /// </summary>
        [global::System.Runtime.InteropServices.DispIdAttribute(0)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        public virtual extern InventoryOpeningBalanceSerialNumber Item([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct), System.Runtime.InteropServices.In] object vtIndex);
        
        /// <summary>
        /// Takes no arguments, so any values go onto the returned serial-number interface after the
        /// call.
        /// </summary>
        [global::System.Runtime.InteropServices.DispIdAttribute(2)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [return: global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Interface)]
        public virtual extern global::TorneVoCOM.InventoryOpeningBalanceSerialNumber Add();
        
        /// <summary>
        /// The path is passed as a BSTR and written natively. A failing HRESULT becomes a managed
        /// exception.
        /// </summary>
        [global::System.Runtime.InteropServices.DispIdAttribute(3)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void ToXMLFile([global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.BStr)] [global::System.Runtime.InteropServices.InAttribute()] string bstrFileName);
        
        /// <summary>
        /// Returns the serialized collection as a string instead of writing a file.
        /// </summary>
        [global::System.Runtime.InteropServices.DispIdAttribute(4)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [return: global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.BStr)]
        public virtual extern string ToXMLString();
        
        /// <summary>
        /// Returns the schema for this collection's XML rather than any instance data.
        /// </summary>
        [global::System.Runtime.InteropServices.DispIdAttribute(5)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [return: global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.BStr)]
        public virtual extern string GetXMLSchema();
    }
}

#pragma warning restore 1591
