/*
 * Wraps a native, creatable COM object of type InventoryOpeningBalanceParams whose shown members
 * only move its state to and from XML. Each extern InternalCall is dispatched by the runtime to
 * the native object. ToXMLFile and ToXMLString write state out, GetXMLSchema returns the schema,
 * and FromXMLFile and FromXMLString load state in from a path or from the text itself. The
 * opening-balances service passes this type both ways: its Add returns one, and its Get takes one.
 * Warning 1591 is suppressed for the undocumented public members.
 */
#pragma warning disable 1591

namespace TorneVoCOM
{
    /// <summary>
    /// With ClassInterfaceType.None no class interface is produced, so members are reached through
    /// the implemented interfaces. FCanCreate together with ComImport lets new create the native
    /// coclass with this GUID.
    /// </summary>
    [global::System.Runtime.InteropServices.ClassInterfaceAttribute(global::System.Runtime.InteropServices.ClassInterfaceType.None)]
    [global::System.Runtime.InteropServices.TypeLibTypeAttribute(global::System.Runtime.InteropServices.TypeLibTypeFlags.FCanCreate)]
    [global::System.Runtime.InteropServices.GuidAttribute("3D7A76C8-8974-4E0B-80DC-336A3E976E2A")]
    [global::System.Runtime.InteropServices.ComImportAttribute()]
    public class InventoryOpeningBalanceParamsClass : global::TorneVoCOM.IInventoryOpeningBalanceParams, global::TorneVoCOM.InventoryOpeningBalanceParams
    {
        /// <summary>
        /// DISPIDs 1 to 5 must match the native type library, because late-bound callers invoke
        /// members by these ids rather than by name.
        /// </summary>
        [global::System.Runtime.InteropServices.DispIdAttribute(1)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void ToXMLFile([global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.BStr)] [global::System.Runtime.InteropServices.InAttribute()] string bstrFileName);
        
        [global::System.Runtime.InteropServices.DispIdAttribute(2)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [return: global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.BStr)]
        public virtual extern string ToXMLString();
        
        /// <summary>
        /// Returns the schema text for this object's XML, not any instance data.
        /// </summary>
        [global::System.Runtime.InteropServices.DispIdAttribute(3)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [return: global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.BStr)]
        public virtual extern string GetXMLSchema();
        
        /// <summary>
        /// Reads state from the file whose path is passed as a BSTR. Parse or I/O failures arrive
        /// as a failing HRESULT, which the runtime raises as an exception.
        /// </summary>
        [global::System.Runtime.InteropServices.DispIdAttribute(4)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void FromXMLFile([global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.BStr)] [global::System.Runtime.InteropServices.InAttribute()] string bstrFileName);
        
        /// <summary>
        /// Takes the XML text itself rather than a path, so it matches the output of ToXMLString.
        /// </summary>
        [global::System.Runtime.InteropServices.DispIdAttribute(5)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void FromXMLString([global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.BStr)] [global::System.Runtime.InteropServices.InAttribute()] string bstrXML);
    }
}

#pragma warning restore 1591
