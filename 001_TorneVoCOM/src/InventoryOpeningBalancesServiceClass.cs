/*
 * Wraps the native, creatable service object for inventory opening balances. Each extern
 * InternalCall member is forwarded to it by the runtime. GetDataInterface and its two XML variants
 * return a late-bound IDispatch object that the caller casts to the data type it asked for. The
 * signatures link the other types: GetList returns an InventoryOpeningBalanceParamsCollection,
 * whose items are Params that Get accepts to return an InventoryOpeningBalance. That balance can
 * be edited and passed to Update, and Add takes a balance and returns a Params. Warning 1591 is
 * suppressed for the undocumented public members.
 */
#pragma warning disable 1591

namespace TorneVoCOM
{
    /// <summary>
    /// The GUID identifies the native service coclass. FCanCreate with ComImport lets new create
    /// it, and ClassInterfaceType.None exposes only the implemented interfaces.
    /// </summary>
    [global::System.Runtime.InteropServices.GuidAttribute("19D9CE65-0032-4C78-AC17-61B3D2F632B0")]
    [global::System.Runtime.InteropServices.TypeLibTypeAttribute(global::System.Runtime.InteropServices.TypeLibTypeFlags.FCanCreate)]
    [global::System.Runtime.InteropServices.ClassInterfaceAttribute(global::System.Runtime.InteropServices.ClassInterfaceType.None)]
    [global::System.Runtime.InteropServices.ComImportAttribute()]
    public class InventoryOpeningBalancesServiceClass : global::TorneVoCOM.IInventoryOpeningBalancesService, global::TorneVoCOM.InventoryOpeningBalancesService
    {
        /// <summary>
        /// The enum argument selects which data object to build, and the result is marshalled as
        /// IDispatch, so the caller must cast it. For example, iobsInventoryOpeningBalanceParams
        /// (2) should be cast to InventoryOpeningBalanceParams.
        /// </summary>
        [global::System.Runtime.InteropServices.DispIdAttribute(1)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [return: global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.IDispatch)]
        public virtual extern object GetDataInterface([global::System.Runtime.InteropServices.InAttribute()] global::TorneVoCOM.InventoryOpeningBalancesServiceDataInterfaces enumMSDI);
        
        /// <summary>
        /// Returns a data object built from the XML in the named file. Because the result is
        /// IDispatch, its concrete type depends on the file's content and the caller must cast it.
        /// </summary>
        [global::System.Runtime.InteropServices.DispIdAttribute(2)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [return: global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.IDispatch)]
        public virtual extern object GetDataInterfaceFromXMLFile([global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.BStr)] [global::System.Runtime.InteropServices.InAttribute()] string bstrFileName);
        
        /// <summary>
        /// Same as GetDataInterfaceFromXMLFile but takes the XML text itself rather than a path.
        /// </summary>
        [global::System.Runtime.InteropServices.DispIdAttribute(3)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [return: global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.IDispatch)]
        public virtual extern object GetDataInterfaceFromXMLString([global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.BStr)] [global::System.Runtime.InteropServices.InAttribute()] string bstrXMLString);
        
        /// <summary>
        /// DISPIDs jump from 3 to 10 for the data operations, and these ids must match the native
        /// type library for late-bound calls to work. Get takes a Params object, such as one from
        /// GetList or one returned by Add, and returns the matching balance interface.
        /// </summary>
        [global::System.Runtime.InteropServices.DispIdAttribute(10)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [return: global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Interface)]
        public virtual extern global::TorneVoCOM.InventoryOpeningBalance Get([global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Interface)] [global::System.Runtime.InteropServices.InAttribute()] global::TorneVoCOM.InventoryOpeningBalanceParams pIInventoryOpeningBalanceParams);
        
        /// <summary>
        /// Takes a filled balance and returns a Params interface, which can later be passed to Get
        /// to read the same balance back.
        /// </summary>
        [global::System.Runtime.InteropServices.DispIdAttribute(11)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [return: global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Interface)]
        public virtual extern global::TorneVoCOM.InventoryOpeningBalanceParams Add([global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Interface)] [global::System.Runtime.InteropServices.InAttribute()] global::TorneVoCOM.InventoryOpeningBalance pIInventoryOpeningBalance);
        
        /// <summary>
        /// Returns nothing, so a native failure shows up only as an exception raised from a failing
        /// HRESULT.
        /// </summary>
        [global::System.Runtime.InteropServices.DispIdAttribute(12)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void Update([global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Interface)] [global::System.Runtime.InteropServices.InAttribute()] global::TorneVoCOM.InventoryOpeningBalance pIInventoryOpeningBalance);
        
        /// <summary>
        /// Takes no arguments and returns the collection of Params, whose entries feed Get.
        /// </summary>
        [global::System.Runtime.InteropServices.DispIdAttribute(13)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [return: global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Interface)]
        public virtual extern global::TorneVoCOM.InventoryOpeningBalanceParamsCollection GetList();
    }
}

#pragma warning restore 1591
