/*
 * Binds a creatable COM class to managed code, so constructing AlternateCatNumClass asks COM for
 * an instance and each method call runs in the COM server rather than in managed code. None of the
 * methods has a body; the runtime forwards each call through the implemented interfaces and
 * marshals string arguments and results as BSTRs. GetByKey takes three string keys and returns a
 * bool, Add, Update and Remove take no input and return an int, and the remaining members exchange
 * XML text or a file name.
 */
#pragma warning disable 1591

namespace TorneVoCOM
{
	/// <summary>
	/// ComImport with this GUID makes `new` perform COM activation for that class ID instead of
	/// running a managed constructor. ClassInterfaceType.None exposes no class interface of its
	/// own, so callers reach the members only through the listed interfaces.
	/// </summary>
	[global::System.Runtime.InteropServices.ComImportAttribute()]
	[global::System.Runtime.InteropServices.GuidAttribute("BBC625E2-17DA-4434-83D6-56FE0401D9A6")]
	[global::System.Runtime.InteropServices.ClassInterfaceAttribute(global::System.Runtime.InteropServices.ClassInterfaceType.None)]
	[global::System.Runtime.InteropServices.TypeLibTypeAttribute(global::System.Runtime.InteropServices.TypeLibTypeFlags.FCanCreate)]
	public class AlternateCatNumClass : IAlternateCatNum, AlternateCatNum
	{
		
		/// <summary>
		/// PreserveSig is not set, so the int is the COM method's return value, and a failing
		/// HRESULT is thrown as a COMException instead of being returned.
		/// </summary>
		[global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[global::System.Runtime.InteropServices.DispIdAttribute(1)]
		public virtual extern int Add();
		
		/// <summary>
		/// In plus Out on a ref BSTR sends the file name to the server and copies back whatever
		/// string the server leaves in the parameter, so the caller's variable can change after the
		/// call.
		/// </summary>
		[global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[global::System.Runtime.InteropServices.DispIdAttribute(5)]
		public virtual extern void SaveXML([global::System.Runtime.InteropServices.InAttribute()] [global::System.Runtime.InteropServices.OutAttribute()] [global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.BStr)] ref string FileName);
		
		[global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[global::System.Runtime.InteropServices.DispIdAttribute(9)]
		public virtual extern int Update();
		
		[global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[global::System.Runtime.InteropServices.DispIdAttribute(10)]
		public virtual extern int Remove();
		
		/// <summary>
		/// The three keys go over as separate BSTRs in the order ItemCode, CardCode, Substitute,
		/// and swapping two arguments still compiles because all three are strings. The bool return
		/// marshals as a COM VARIANT_BOOL, and any nonzero value becomes true.
		/// </summary>
		[global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[global::System.Runtime.InteropServices.DispIdAttribute(11)]
		public virtual extern bool GetByKey([global::System.Runtime.InteropServices.InAttribute()] [global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.BStr)] string ItemCode, [global::System.Runtime.InteropServices.InAttribute()] [global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.BStr)] string CardCode, [global::System.Runtime.InteropServices.InAttribute()] [global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.BStr)] string Substitute);
		
		[global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[global::System.Runtime.InteropServices.DispIdAttribute(12)]
		[return: global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.BStr)]
		public virtual extern string GetAsXML();
		
		/// <summary>
		/// SaveToFile takes the file name by value, unlike the ref parameter of SaveXML, so the
		/// caller's string is never changed.
		/// </summary>
		[global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[global::System.Runtime.InteropServices.DispIdAttribute(13)]
		public virtual extern void SaveToFile([global::System.Runtime.InteropServices.InAttribute()] [global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.BStr)] string FileName);
	}
}

#pragma warning restore 1591
