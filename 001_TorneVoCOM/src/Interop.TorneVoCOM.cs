/*
 * Declares managed wrappers and enumerations for a group of COM classes covering resources,
 * employees, fixed assets, daily capacities and capacity parameters. Each class is a COM import.
 * Constructing one asks the runtime to create the COM object registered under that class's Guid.
 * Each extern method call is then forwarded to that object through a runtime callable wrapper,
 * with strings passed as BSTRs. Seven single-object classes share one five-member XML surface:
 * write to a file or a string, read the schema, and load from a file or a string. The three
 * collection classes add indexing, Add and enumeration, and two of them add Remove.
 */
namespace TorneVoCOM
{
	using System.Runtime.InteropServices;
	using System;
	using System.Collections;

	/// <summary>
	/// ComImport plus the Guid make `new ResourceCapacityClass()` create the COM object with that
	/// class identifier. If nothing is registered under it, construction throws a COMException and
	/// no object is returned. Because ClassInterfaceType.None generates no class interface, callers
	/// reach the members through IResourceCapacity or ResourceCapacity.
	/// </summary>
	[System.Runtime.InteropServices.ComImportAttribute()]
	[System.Runtime.InteropServices.GuidAttribute("E06E79EC-C8C2-4315-8A88-84F321DB8E3D")]
	[System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FCanCreate)]
	[System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.None)]
	public class ResourceCapacityClass : IResourceCapacity, ResourceCapacity
	{
		/// <summary>
		/// The extern body with InternalCall is supplied by the runtime, which marshals the call to
		/// the COM object. A failing HRESULT comes back as a thrown exception, not as a return
		/// value. The file name is marked In, so nothing the COM side does to the BSTR flows back
		/// into the managed string.
		/// </summary>
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[System.Runtime.InteropServices.DispIdAttribute(1)]
		public virtual extern void ToXMLFile([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string bstrFileName);

		/// <summary>
		/// The interop layer copies the BSTR the COM object returns into a new managed string and
		/// then frees the BSTR. The caller therefore owns only an ordinary .NET string.
		/// </summary>
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[System.Runtime.InteropServices.DispIdAttribute(2)]
		[return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)]
		public virtual extern string ToXMLString();

		/// <summary>
		/// Takes no input. If the COM object hands back a null BSTR, the caller receives null
		/// rather than an empty string, so check for both before parsing.
		/// </summary>
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[System.Runtime.InteropServices.DispIdAttribute(3)]
		[return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)]
		public virtual extern string GetXMLSchema();

		/// <summary>
		/// Returns nothing, so success shows only as the absence of an exception. Callers that need
		/// to detect a failed load must catch the exception raised from a failing HRESULT.
		/// </summary>
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[System.Runtime.InteropServices.DispIdAttribute(4)]
		public virtual extern void FromXMLFile([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string bstrFileName);

		/// <summary>
		/// The loaders sit at DispIds 4 and 5, after the writers at 1 to 3. A late-bound caller
		/// going through IDispatch finds members by these ids. Changing a DispIdAttribute value
		/// would therefore break such callers even if the method name stayed the same.
		/// </summary>
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[System.Runtime.InteropServices.DispIdAttribute(5)]
		public virtual extern void FromXMLString([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string bstrXML);
	}

	/// <summary>
	/// The zero member is rcmsUnknown. A default-initialised field of this type, or the result
	/// Enum.TryParse leaves after a failed parse, reads as rcmsUnknown.
	/// </summary>
	[System.Runtime.InteropServices.GuidAttribute("D7D1E8E0-696F-4B0A-966B-E457805F933D")]
	public enum ResourceCapacityMemoSourceEnum
	{
		rcmsUnknown = 0,
		rcmsResourceCapacityForm = 1,
		/// <summary>
		/// Values run 0 to 2 without gaps. Enum.IsDefined rejects 3 and above, while a plain cast
		/// such as (ResourceCapacityMemoSourceEnum)3 succeeds silently and yields an unnamed value.
		/// </summary>
		rcmsSetDailyInternalCapacitiesForm = 2,
	}

	/// <summary>
	/// Members are declared out of numeric order and with gaps: 0, 202, 60, 59. Code that walks
	/// this enum by a numeric range, or assumes the last-declared member is the largest, gets it
	/// wrong. Enum.GetValues returns them sorted by value as 0, 59, 60, 202.
	/// </summary>
	[System.Runtime.InteropServices.GuidAttribute("46BEF670-1ECA-470A-BADD-24FF71F51B96")]
	public enum ResourceCapacityOwningTypeEnum
	{
		/// <summary>
		/// As the zero member, rcotNone is what an unset field of this type holds.
		/// </summary>
		rcotNone = 0,
		/// <summary>
		/// ResourceCapacitySourceTypeEnum.rcstProductionOrder has the same value, 202. So
		/// (ResourceCapacitySourceTypeEnum)(int)rcotProductionOrder yields rcstProductionOrder.
		/// </summary>
		rcotProductionOrder = 202,
		/// <summary>
		/// The value 60 also appears in ResourceCapacitySourceTypeEnum and
		/// ResourceCapacityRevertedTypeEnum. An int cast between any two of these three enums keeps
		/// the IssueForProduction member.
		/// </summary>
		rcotIssueForProduction = 60,
		/// <summary>
		/// The value 59 has a counterpart in ResourceCapacitySourceTypeEnum but not in
		/// ResourceCapacityRevertedTypeEnum. Cast into the latter, it becomes an undefined value
		/// whose ToString prints "59".
		/// </summary>
		rcotReceiptFromProduction = 59,
	}

	/// <summary>
	/// ResourceCapacityParamsCollectionClass.Item and Add return ResourceCapacityParams interface
	/// references. This class is a creatable implementation of that interface, made directly with
	/// new and bound to its own class Guid rather than to ResourceCapacityClass's.
	/// </summary>
	[System.Runtime.InteropServices.ComImportAttribute()]
	[System.Runtime.InteropServices.GuidAttribute("1B175B25-B52C-45B0-8E3B-67D2D1643203")]
	[System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FCanCreate)]
	[System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.None)]
	public class ResourceCapacityParamsClass : IResourceCapacityParams, ResourceCapacityParams
	{
		/// <summary>
		/// A null bstrFileName is passed as a null BSTR. How the COM object reacts is up to it, and
		/// any failing HRESULT reaches the caller as an exception.
		/// </summary>
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[System.Runtime.InteropServices.DispIdAttribute(1)]
		public virtual extern void ToXMLFile([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string bstrFileName);

		/// <summary>
		/// Each call crosses the interop boundary and builds a fresh managed string. Code that
		/// needs the same XML more than once should keep the first result rather than call again.
		/// </summary>
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[System.Runtime.InteropServices.DispIdAttribute(2)]
		[return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)]
		public virtual extern string ToXMLString();

		/// <summary>
		/// Same DispId and BSTR return as on ResourceCapacityClass. A null BSTR from the COM side
		/// arrives as null.
		/// </summary>
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[System.Runtime.InteropServices.DispIdAttribute(3)]
		[return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)]
		public virtual extern string GetXMLSchema();

		/// <summary>
		/// The file path is given as plain text to the COM object. Any path handling happens on
		/// that side, not in .NET.
		/// </summary>
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[System.Runtime.InteropServices.DispIdAttribute(4)]
		public virtual extern void FromXMLFile([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string bstrFileName);

		/// <summary>
		/// As with the other loaders, the method returns void, so an exception is the only failure
		/// signal a caller receives.
		/// </summary>
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[System.Runtime.InteropServices.DispIdAttribute(5)]
		public virtual extern void FromXMLString([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string bstrXML);
	}

	/// <summary>
	/// DefaultMemberAttribute("Item") together with DispId 0 on Item makes Item the default member.
	/// Late-bound callers can therefore index the object directly. C# code still has to call
	/// Item(...), because no indexer is declared. Implementing System.Collections.IEnumerable is
	/// what lets foreach run over an instance.
	/// </summary>
	[System.Runtime.InteropServices.ComImportAttribute()]
	[System.Runtime.InteropServices.GuidAttribute("D8ECF13F-3C0F-4D60-B009-30B4B71183B9")]
	[System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FCanCreate)]
	[System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.None)]
	[System.Reflection.DefaultMemberAttribute("Item")]
	public class ResourceCapacityParamsCollectionClass : IResourceCapacityParamsCollection, ResourceCapacityParamsCollection, System.Collections.IEnumerable
	{
		/// <summary>
		/// DispId -4 is the standard identifier for obtaining a new enumerator. The custom
		/// marshaler wraps the IEnumVARIANT returned by the COM object as a .NET IEnumerator, so
		/// foreach works. FRestricted hides the member from type library browsers. Elements arrive
		/// typed as object, so loop code must cast them to the interface it expects.
		/// </summary>
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[System.Runtime.InteropServices.DispIdAttribute(-4)]
		[System.Runtime.InteropServices.TypeLibFuncAttribute(System.Runtime.InteropServices.TypeLibFuncFlags.FRestricted)]
		[return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.CustomMarshaler, MarshalType = "System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, CustomMarshalers, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")]
		public virtual extern System.Collections.IEnumerator GetEnumerator();

		/// <summary>
		/// vtIndex is marshalled as a VARIANT, so an int, a string or another VARIANT-compatible
		/// value reaches the COM object with its type intact. Which kinds of index and which index
		/// base it accepts are decided on the COM side. An index it rejects comes back as an
		/// exception.
		/// </summary>
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[System.Runtime.InteropServices.DispIdAttribute(0)]
		[return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)]
		public virtual extern ResourceCapacityParams Item([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object vtIndex);

		/// <summary>
		/// Takes no arguments. The new element therefore starts with whatever state the COM object
		/// gives it and is returned as a ResourceCapacityParams reference, wrapped by the runtime.
		/// </summary>
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[System.Runtime.InteropServices.DispIdAttribute(2)]
		[return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)]
		public virtual extern ResourceCapacityParams Add();

		/// <summary>
		/// In the collection classes the XML members begin at DispId 3, because 0 and 2 are taken
		/// by Item and Add. The same-named methods on single objects use 1 and 2. A DispId cached
		/// for one class must not be reused on another.
		/// </summary>
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[System.Runtime.InteropServices.DispIdAttribute(3)]
		public virtual extern void ToXMLFile([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string bstrFileName);

		/// <summary>
		/// Writes the collection as a single string, the same way the single-object classes do for
		/// themselves.
		/// </summary>
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[System.Runtime.InteropServices.DispIdAttribute(4)]
		[return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)]
		public virtual extern string ToXMLString();

		/// <summary>
		/// Unlike ResourceDailyCapacitiesClass and ResourceEmployeesClass, this class declares no
		/// Remove. Like them, it declares no FromXMLFile or FromXMLString. Through this wrapper the
		/// collection can be grown with Add and written out, but not shrunk or reloaded.
		/// </summary>
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[System.Runtime.InteropServices.DispIdAttribute(5)]
		[return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)]
		public virtual extern string GetXMLSchema();
	}

	/// <summary>
	/// Only two members exist, 0 and 60. Any other int cast into this type is undefined, and its
	/// ToString prints the raw number.
	/// </summary>
	[System.Runtime.InteropServices.GuidAttribute("B14CA5B5-4C1D-47D8-926E-D6AFF2D12241")]
	public enum ResourceCapacityRevertedTypeEnum
	{
		rcrtNone = 0,
		rcrtIssueForProduction = 60,
	}

	/// <summary>
	/// Holds the same four values as ResourceCapacityOwningTypeEnum, member for member, with rcst
	/// in place of rcot. The two types therefore convert through int without loss in either
	/// direction.
	/// </summary>
	[System.Runtime.InteropServices.GuidAttribute("944BB202-6AD4-4B74-94C7-7C47AF7257DD")]
	public enum ResourceCapacitySourceTypeEnum
	{
		rcstNone = 0,
		rcstProductionOrder = 202,
		rcstIssueForProduction = 60,
		rcstReceiptFromProduction = 59,
	}

	/// <summary>
	/// Values run 0 to 3 without gaps. Because rctInternal is the zero member, an unset field of
	/// this type reads as rctInternal. Code that must tell "not set" apart from Internal has to
	/// track that separately.
	/// </summary>
	[System.Runtime.InteropServices.GuidAttribute("CBAAD783-D9E9-47E6-96A0-3F2231448426")]
	public enum ResourceCapacityTypeEnum
	{
		rctInternal = 0,
		rctOrdered = 1,
		rctCommitted = 2,
		/// <summary>
		/// rctConsumed is the top value. Enum.IsDefined is false for 4 and above, although a cast
		/// from such an int still compiles and runs.
		/// </summary>
		rctConsumed = 3,
	}

	/// <summary>
	/// Another creatable COM import with the same five XML members and DispIds 1 to 5 as
	/// ResourceCapacityParamsClass, but bound to its own class Guid.
	/// </summary>
	[System.Runtime.InteropServices.ComImportAttribute()]
	[System.Runtime.InteropServices.GuidAttribute("1183CF39-932C-4F8F-B537-3C88DAA65742")]
	[System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FCanCreate)]
	[System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.None)]
	public class ResourceCapacityWithFilterParamsClass : IResourceCapacityWithFilterParams, ResourceCapacityWithFilterParams
	{
		/// <summary>
		/// A failure to write the file on the COM side surfaces as an exception from the failing
		/// HRESULT.
		/// </summary>
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[System.Runtime.InteropServices.DispIdAttribute(1)]
		public virtual extern void ToXMLFile([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string bstrFileName);

		/// <summary>
		/// The caller receives a managed copy, and the BSTR it was copied from is released by the
		/// marshaler.
		/// </summary>
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[System.Runtime.InteropServices.DispIdAttribute(2)]
		[return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)]
		public virtual extern string ToXMLString();

		/// <summary>
		/// Returned as a managed string like the other schema getters. The text is whatever the COM
		/// object produces for this class.
		/// </summary>
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[System.Runtime.InteropServices.DispIdAttribute(3)]
		[return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)]
		public virtual extern string GetXMLSchema();

		/// <summary>
		/// Marked In, like every string parameter here, so the managed argument is never changed by
		/// the call.
		/// </summary>
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[System.Runtime.InteropServices.DispIdAttribute(4)]
		public virtual extern void FromXMLFile([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string bstrFileName);

		/// <summary>
		/// Takes XML text directly instead of a path. Strings are sent as BSTRs, which carry their
		/// own length.
		/// </summary>
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[System.Runtime.InteropServices.DispIdAttribute(5)]
		public virtual extern void FromXMLString([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string bstrXML);
	}

	/// <summary>
	/// Creates the COM object registered under this Guid. Without a registration, new throws before
	/// any member can be called.
	/// </summary>
	[System.Runtime.InteropServices.ComImportAttribute()]
	[System.Runtime.InteropServices.GuidAttribute("815E79B2-27A1-4552-8402-B55253C88BA9")]
	[System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FCanCreate)]
	[System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.None)]
	public class ResourceClass : IResource, Resource
	{
		/// <summary>
		/// Part of the five-member XML surface at DispIds 1 to 5 that all seven single-object
		/// classes here share.
		/// </summary>
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[System.Runtime.InteropServices.DispIdAttribute(1)]
		public virtual extern void ToXMLFile([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string bstrFileName);

		/// <summary>
		/// Each call makes a new managed string from the returned BSTR.
		/// </summary>
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[System.Runtime.InteropServices.DispIdAttribute(2)]
		[return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)]
		public virtual extern string ToXMLString();

		/// <summary>
		/// A null BSTR from the COM object is returned as null.
		/// </summary>
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[System.Runtime.InteropServices.DispIdAttribute(3)]
		[return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)]
		public virtual extern string GetXMLSchema();

		/// <summary>
		/// Void return: success or failure is known only by whether an exception is thrown.
		/// </summary>
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[System.Runtime.InteropServices.DispIdAttribute(4)]
		public virtual extern void FromXMLFile([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string bstrFileName);

		/// <summary>
		/// Passing null sends a null BSTR, and the COM object decides the outcome.
		/// </summary>
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[System.Runtime.InteropServices.DispIdAttribute(5)]
		public virtual extern void FromXMLString([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string bstrXML);
	}

	/// <summary>
	/// Has the same collection layout as ResourceCapacityParamsCollectionClass, with Item as the
	/// default member, Add and the XML writers. It adds Remove at DispId 6. Enumeration and
	/// indexing work as described for that class.
	/// </summary>
	[System.Runtime.InteropServices.ComImportAttribute()]
	[System.Runtime.InteropServices.GuidAttribute("DDEBF5BF-1BC1-4D2A-A64C-F416A0C3A8B2")]
	[System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FCanCreate)]
	[System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.None)]
	[System.Reflection.DefaultMemberAttribute("Item")]
	public class ResourceDailyCapacitiesClass : IResourceDailyCapacities, ResourceDailyCapacities, System.Collections.IEnumerable
	{
		/// <summary>
		/// Attribute order differs from the params collection, but the effect is the same: DispId
		/// -4, hidden from browsers, and an IEnumVARIANT wrapped as a .NET IEnumerator for foreach.
		/// </summary>
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[System.Runtime.InteropServices.TypeLibFuncAttribute(System.Runtime.InteropServices.TypeLibFuncFlags.FRestricted)]
		[System.Runtime.InteropServices.DispIdAttribute(-4)]
		[return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.CustomMarshaler, MarshalType = "System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, CustomMarshalers, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")]
		public virtual extern System.Collections.IEnumerator GetEnumerator();

		/// <summary>
		/// Returns a ResourceDailyCapacity interface reference. The VARIANT index is interpreted by
		/// the COM object.
		/// </summary>
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[System.Runtime.InteropServices.DispIdAttribute(0)]
		[return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)]
		public virtual extern ResourceDailyCapacity Item([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object vtIndex);

		/// <summary>
		/// Returns the new element as a ResourceDailyCapacity reference. The caller receives a
		/// runtime-wrapped COM interface pointer.
		/// </summary>
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[System.Runtime.InteropServices.DispIdAttribute(2)]
		[return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)]
		public virtual extern ResourceDailyCapacity Add();

		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[System.Runtime.InteropServices.DispIdAttribute(3)]
		public virtual extern void ToXMLFile([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string bstrFileName);

		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[System.Runtime.InteropServices.DispIdAttribute(4)]
		[return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)]
		public virtual extern string ToXMLString();

		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[System.Runtime.InteropServices.DispIdAttribute(5)]
		[return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)]
		public virtual extern string GetXMLSchema();

		/// <summary>
		/// Takes the same VARIANT-typed index as Item. An index the COM object rejects comes back
		/// as an exception from the failing HRESULT.
		/// </summary>
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[System.Runtime.InteropServices.DispIdAttribute(6)]
		public virtual extern void Remove([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object vtIndex);
	}

	/// <summary>
	/// The single-object counterpart to the ResourceDailyCapacity references that
	/// ResourceDailyCapacitiesClass hands out, and creatable directly with new.
	/// </summary>
	[System.Runtime.InteropServices.ComImportAttribute()]
	[System.Runtime.InteropServices.GuidAttribute("3D339930-6F4C-44F8-9449-52BFB8653D7E")]
	[System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FCanCreate)]
	[System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.None)]
	public class ResourceDailyCapacityClass : IResourceDailyCapacity, ResourceDailyCapacity
	{
		/// <summary>
		/// Same signature and DispId as the other ToXMLFile members on single objects.
		/// </summary>
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[System.Runtime.InteropServices.DispIdAttribute(1)]
		public virtual extern void ToXMLFile([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string bstrFileName);

		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[System.Runtime.InteropServices.DispIdAttribute(2)]
		[return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)]
		public virtual extern string ToXMLString();

		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[System.Runtime.InteropServices.DispIdAttribute(3)]
		[return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)]
		public virtual extern string GetXMLSchema();

		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[System.Runtime.InteropServices.DispIdAttribute(4)]
		public virtual extern void FromXMLFile([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string bstrFileName);

		/// <summary>
		/// Loads from XML text. Failure is reported only through an exception.
		/// </summary>
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[System.Runtime.InteropServices.DispIdAttribute(5)]
		public virtual extern void FromXMLString([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string bstrXML);
	}

	/// <summary>
	/// Seven consecutive values, 0 to 6, named only by ordinal. Nothing here ties rdcwFirst to a
	/// calendar day. System.DayOfWeek numbers Sunday as 0, so a direct cast between the two maps by
	/// number, not by day name.
	/// </summary>
	[System.Runtime.InteropServices.GuidAttribute("08BB3F92-45ED-4018-A61F-E8FCE769E6D3")]
	public enum ResourceDailyCapacityWeekdayEnum
	{
		rdcwFirst = 0,
		rdcwSecond = 1,
		rdcwThird = 2,
		rdcwFourth = 3,
		rdcwFifth = 4,
		rdcwSixth = 5,
		/// <summary>
		/// rdcwSeventh is the top value. (int)rdcwSeventh + 1 gives 7, which is not a member;
		/// taking % 7 lands on 0, rdcwFirst.
		/// </summary>
		rdcwSeventh = 6,
	}

	/// <summary>
	/// Creatable COM import with the same five XML members as the other single-object classes.
	/// ResourceEmployeesClass returns ResourceEmployee references, and this class is created
	/// directly with new.
	/// </summary>
	[System.Runtime.InteropServices.ComImportAttribute()]
	[System.Runtime.InteropServices.GuidAttribute("A8EDE96E-17E3-4E28-A533-53960D395B17")]
	[System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FCanCreate)]
	[System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.None)]
	public class ResourceEmployeeClass : IResourceEmployee, ResourceEmployee
	{
		/// <summary>
		/// Path and failure handling are as on the other ToXMLFile members: the path is sent as an
		/// In BSTR, and a failing HRESULT becomes an exception.
		/// </summary>
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[System.Runtime.InteropServices.DispIdAttribute(1)]
		public virtual extern void ToXMLFile([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string bstrFileName);

		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[System.Runtime.InteropServices.DispIdAttribute(2)]
		[return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)]
		public virtual extern string ToXMLString();

		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[System.Runtime.InteropServices.DispIdAttribute(3)]
		[return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)]
		public virtual extern string GetXMLSchema();

		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[System.Runtime.InteropServices.DispIdAttribute(4)]
		public virtual extern void FromXMLFile([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string bstrFileName);

		/// <summary>
		/// Sends the XML as an In BSTR and returns nothing.
		/// </summary>
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[System.Runtime.InteropServices.DispIdAttribute(5)]
		public virtual extern void FromXMLString([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string bstrXML);
	}

	/// <summary>
	/// Follows the same collection pattern as ResourceDailyCapacitiesClass, including Remove at
	/// DispId 6. Its elements are typed as ResourceEmployee.
	/// </summary>
	[System.Runtime.InteropServices.ComImportAttribute()]
	[System.Runtime.InteropServices.GuidAttribute("8C8A0013-018F-4EC2-8C8B-3431C6ABCDE8")]
	[System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FCanCreate)]
	[System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.None)]
	[System.Reflection.DefaultMemberAttribute("Item")]
	public class ResourceEmployeesClass : IResourceEmployees, ResourceEmployees, System.Collections.IEnumerable
	{
		/// <summary>
		/// The custom marshaler turns the COM enumerator into an IEnumerator, which is what the
		/// IEnumerable implementation on this class exposes to foreach.
		/// </summary>
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[System.Runtime.InteropServices.TypeLibFuncAttribute(System.Runtime.InteropServices.TypeLibFuncFlags.FRestricted)]
		[System.Runtime.InteropServices.DispIdAttribute(-4)]
		[return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.CustomMarshaler, MarshalType = "System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, CustomMarshalers, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")]
		public virtual extern System.Collections.IEnumerator GetEnumerator();

		/// <summary>
		/// DispId 0 makes this the default member for late-bound callers. C# still calls it by
		/// name.
		/// </summary>
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[System.Runtime.InteropServices.DispIdAttribute(0)]
		[return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)]
		public virtual extern ResourceEmployee Item([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object vtIndex);

		/// <summary>
		/// Creates and returns a new ResourceEmployee reference without taking any input.
		/// </summary>
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[System.Runtime.InteropServices.DispIdAttribute(2)]
		[return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)]
		public virtual extern ResourceEmployee Add();

		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[System.Runtime.InteropServices.DispIdAttribute(3)]
		public virtual extern void ToXMLFile([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string bstrFileName);

		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[System.Runtime.InteropServices.DispIdAttribute(4)]
		[return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)]
		public virtual extern string ToXMLString();

		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[System.Runtime.InteropServices.DispIdAttribute(5)]
		[return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)]
		public virtual extern string GetXMLSchema();

		/// <summary>
		/// Accepts any VARIANT-compatible index. What an unknown index does is decided by the COM
		/// object, and a failing HRESULT arrives as an exception.
		/// </summary>
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[System.Runtime.InteropServices.DispIdAttribute(6)]
		public virtual extern void Remove([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object vtIndex);
	}

	/// <summary>
	/// The last single-object wrapper here. It has its own class Guid and the same five-member XML
	/// surface.
	/// </summary>
	[System.Runtime.InteropServices.ComImportAttribute()]
	[System.Runtime.InteropServices.GuidAttribute("B8B78256-2D54-45D7-9999-EE61F92B4BF9")]
	[System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FCanCreate)]
	[System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.None)]
	public class ResourceFixedAssetClass : IResourceFixedAsset, ResourceFixedAsset
	{
		/// <summary>
		/// Sends the file name as an In BSTR.
		/// </summary>
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[System.Runtime.InteropServices.DispIdAttribute(1)]
		public virtual extern void ToXMLFile([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string bstrFileName);

		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[System.Runtime.InteropServices.DispIdAttribute(2)]
		[return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)]
		public virtual extern string ToXMLString();

		/// <summary>
		/// Returns the schema text as a managed string.
		/// </summary>
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[System.Runtime.InteropServices.DispIdAttribute(3)]
		[return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)]
		public virtual extern string GetXMLSchema();

		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[System.Runtime.InteropServices.DispIdAttribute(4)]
		public virtual extern void FromXMLFile([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string bstrFileName);

		/// <summary>
		/// Loads from XML text. Like every loader here it returns void, so callers detect failure
		/// only by catching an exception.
		/// </summary>
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[System.Runtime.InteropServices.DispIdAttribute(5)]
		public virtual extern void FromXMLString([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string bstrXML);
	}

}
