/*
 * Wraps a native, creatable COM object of type InventoryPosting whose shown members only serialize
 * and load its state as XML. Each extern InternalCall is routed by the runtime to the native
 * object. ToXMLFile and ToXMLString write state out, GetXMLSchema returns the schema, and
 * FromXMLFile and FromXMLString take either a file path or XML text to load state in. Warning 1591
 * is suppressed because these public members carry no doc comments.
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
    [global::System.Runtime.InteropServices.GuidAttribute("E3D652D3-A78B-463E-A520-A9669B42C216")]
    [global::System.Runtime.InteropServices.ComImportAttribute()]
    public class InventoryPostingClass : global::TorneVoCOM.IInventoryPosting, global::TorneVoCOM.InventoryPosting
    {
        /// <summary>
        /// DISPIDs 1 to 5 must match the native type library, because late-bound callers invoke
        /// members by id.
        /// </summary>
        [global::System.Runtime.InteropServices.DispIdAttribute(1)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void ToXMLFile([global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.BStr)] [global::System.Runtime.InteropServices.InAttribute()] string bstrFileName);
        
        [global::System.Runtime.InteropServices.DispIdAttribute(2)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [return: global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.BStr)]
        public virtual extern string ToXMLString();
        
        /// <summary>
        /// Returns the schema text describing this object's XML rather than its data.
        /// </summary>
        [global::System.Runtime.InteropServices.DispIdAttribute(3)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [return: global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.BStr)]
        public virtual extern string GetXMLSchema();

        /// <summary>
        /// Reads state from the file whose path is passed as a BSTR. A failing HRESULT from the
        /// native side is raised as an exception.
        /// </summary>
        [global::System.Runtime.InteropServices.DispIdAttribute(4)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void FromXMLFile([global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.BStr)] [global::System.Runtime.InteropServices.InAttribute()] string bstrFileName);
        
        /// <summary>
        /// Takes the XML text directly, which matches the output of ToXMLString.
        /// </summary>
        [global::System.Runtime.InteropServices.DispIdAttribute(5)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void FromXMLString([global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.BStr)] [global::System.Runtime.InteropServices.InAttribute()] string bstrXML);
    }
}

#pragma warning restore 1591
