/*
 * Wraps a native, creatable COM object of type InventoryOpeningBalanceSerialNumber whose shown
 * members only serialize and load its state as XML. Each extern InternalCall is routed by the
 * runtime to the native object. ToXMLFile and ToXMLString write state out, GetXMLSchema returns
 * the schema, and FromXMLFile and FromXMLString load state from a path or from XML text. Instances
 * of this type are also what the serial-numbers collection's Item and Add return. Warning 1591 is
 * suppressed for these undocumented public members.
 */
#pragma warning disable 1591

namespace TorneVoCOM
{
    /// <summary>
    /// ClassInterfaceType.None exposes the object only through its implemented interfaces.
    /// FCanCreate and ComImport let new create the native coclass with this GUID.
    /// </summary>
    [global::System.Runtime.InteropServices.ClassInterfaceAttribute(global::System.Runtime.InteropServices.ClassInterfaceType.None)]
    [global::System.Runtime.InteropServices.TypeLibTypeAttribute(global::System.Runtime.InteropServices.TypeLibTypeFlags.FCanCreate)]
    [global::System.Runtime.InteropServices.GuidAttribute("93A33735-30D0-4994-9D94-E1FB2818D797")]
    [global::System.Runtime.InteropServices.ComImportAttribute()]
    public class InventoryOpeningBalanceSerialNumberClass : global::TorneVoCOM.IInventoryOpeningBalanceSerialNumber, global::TorneVoCOM.InventoryOpeningBalanceSerialNumber
    {
        /// <summary>
        /// Late-bound callers invoke by DISPID, so ids 1 to 5 must match the native type library.
        /// </summary>
        [global::System.Runtime.InteropServices.DispIdAttribute(1)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void ToXMLFile([global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.BStr)] [global::System.Runtime.InteropServices.InAttribute()] string bstrFileName);
        
        [global::System.Runtime.InteropServices.DispIdAttribute(2)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [return: global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.BStr)]
        public virtual extern string ToXMLString();
        
        /// <summary>
        /// Returns the schema text describing this object's XML, not instance data.
        /// </summary>
        [global::System.Runtime.InteropServices.DispIdAttribute(3)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [return: global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.BStr)]
        public virtual extern string GetXMLSchema();

        /// <summary>
        /// Loads state from the file whose path is passed as a BSTR. Failures come back as a
        /// failing HRESULT, which the runtime raises as an exception.
        /// </summary>
        [global::System.Runtime.InteropServices.DispIdAttribute(4)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void FromXMLFile([global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.BStr)] [global::System.Runtime.InteropServices.InAttribute()] string bstrFileName);
        
        /// <summary>
        /// Takes the XML text directly rather than a path, which matches what ToXMLString produces.
        /// </summary>
        [global::System.Runtime.InteropServices.DispIdAttribute(5)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void FromXMLString([global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.BStr)] [global::System.Runtime.InteropServices.InAttribute()] string bstrXML);
    }
}

#pragma warning restore 1591
