/*
 * Exposes a native, creatable COM collection of InventoryOpeningBalanceLine objects to .NET. Every
 * member is an extern InternalCall, so the runtime forwards each call to the native object and no
 * C# body runs. Item is the default member at DISPID 0, which lets late-bound callers index the
 * collection directly. GetEnumerator at DISPID -4 lets foreach walk the lines. Add takes no
 * arguments and returns a line interface, so any values go onto that returned object after the
 * call. The three XML members write the collection out or return its schema, and warning 1591 is
 * off because none of these public members carries a doc comment.
 */
#pragma warning disable 1591

namespace TorneVoCOM
{
    /// <summary>
    /// ClassInterfaceType.None stops the runtime from building a class interface, so callers reach
    /// the object only through the interfaces it implements. FCanCreate and ComImport make new
    /// instantiate the native coclass named by the GUID, and DefaultMember("Item") marks Item as
    /// the default member for reflection-based callers.
    /// </summary>
    [global::System.Runtime.InteropServices.ClassInterfaceAttribute(global::System.Runtime.InteropServices.ClassInterfaceType.None)]
    [global::System.Runtime.InteropServices.TypeLibTypeAttribute(global::System.Runtime.InteropServices.TypeLibTypeFlags.FCanCreate)]
    [global::System.Runtime.InteropServices.GuidAttribute("C5D685DC-D830-41E1-B0CE-8774AB2EF786")]
    [global::System.Reflection.DefaultMemberAttribute("Item")]
    [global::System.Runtime.InteropServices.ComImportAttribute()]
    public class InventoryOpeningBalanceLinesClass : global::TorneVoCOM.IInventoryOpeningBalanceLines, global::TorneVoCOM.InventoryOpeningBalanceLines, global::System.Collections.IEnumerable
    {
        /// <summary>
        /// DISPID -4 is the standard new-enum id, and FRestricted hides the member from scripting
        /// browsers. The custom marshaler wraps the native IEnumVARIANT in an IEnumerator, which is
        /// what lets foreach work over this class.
        /// </summary>
        [global::System.Runtime.InteropServices.DispIdAttribute(-4)]
        [global::System.Runtime.InteropServices.TypeLibFuncAttribute(global::System.Runtime.InteropServices.TypeLibFuncFlags.FRestricted)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [return: global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.CustomMarshaler, MarshalType = "System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, CustomMarshalers, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")]
        public virtual extern global::System.Collections.IEnumerator GetEnumerator();
        
        /// <summary>
        /// DISPID 0 is the default-value id, so a call such as lines[1] through IDispatch lands
        /// here. The index is marshalled as a VARIANT, and the native object decides which index
        /// types and ranges it accepts.
        /// </summary>
        [global::System.Runtime.InteropServices.DispIdAttribute(0)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [return: global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Interface)]
        public virtual extern global::TorneVoCOM.InventoryOpeningBalanceLine Item([global::System.Runtime.InteropServices.InAttribute()] [global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Struct)] object vtIndex);
        
        [global::System.Runtime.InteropServices.DispIdAttribute(2)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [return: global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Interface)]
        public virtual extern global::TorneVoCOM.InventoryOpeningBalanceLine Add();
        
        /// <summary>
        /// The file name is passed as a BSTR and the native side does the writing. A failing
        /// HRESULT from it comes back as a managed exception, not as a return value.
        /// </summary>
        [global::System.Runtime.InteropServices.DispIdAttribute(3)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void ToXMLFile([global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.BStr)] [global::System.Runtime.InteropServices.InAttribute()] string bstrFileName);
        
        /// <summary>
        /// Returns the same serialized collection as a string converted from a BSTR, so nothing is
        /// written to disk.
        /// </summary>
        [global::System.Runtime.InteropServices.DispIdAttribute(4)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [return: global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.BStr)]
        public virtual extern string ToXMLString();
        
        /// <summary>
        /// Returns the XML schema text for this collection type, which callers can use to check XML
        /// before loading it elsewhere.
        /// </summary>
        [global::System.Runtime.InteropServices.DispIdAttribute(5)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [return: global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.BStr)]
        public virtual extern string GetXMLSchema();
    }
}

#pragma warning restore 1591
