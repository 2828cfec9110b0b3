/*
 * Declares COM interop types for the command objects, dialogs and two enums of one registered COM
 * server. No member has a managed body, so the runtime routes every call to the COM object created
 * from the class's Guid. Each command class has Initialize, which receives a ContextItems, plus
 * parameterless Update and Execute. All command classes except RSDMSCmdClass also have OnOK,
 * OnCancel and OnInitDialog, which take a dialog interface. RegisterServerCmdClass adds callbacks
 * that carry a name, and SearchDlgClass exposes attribute setters and four events. Values such as
 * the Clip setting and attribute values travel as VARIANTs boxed in object.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace LanbeTor
{
	/// <summary>
	/// ComImport with no method bodies means every member here is supplied by the registered COM
	/// server at run time; the Guid must match that server's class id or creation fails with a
	/// class-not-registered error.
	/// </summary>
	[Guid("31723AD0-2965-11D2-8BC8-00A0C970A730"), ComImport, TypeLibType(TypeLibTypeFlags.FCanCreate), ClassInterface(ClassInterfaceType.None)]
	public class ProgressDlgClass : IProgressDlg, ProgressDlg
	{
		/// <summary>
		/// The Clip value crosses as a VARIANT (UnmanagedType.Struct), so callers get and pass a
		/// boxed object rather than a ProgressDlgClip; cast the result and box the argument
		/// yourself.
		/// </summary>
		[return: MarshalAs(UnmanagedType.Struct)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		[DispId(2)]
		public virtual extern object get_Clip();
		/// <summary>
		/// get_Clip and set_Clip share DispId 2 because they are the two halves of one COM
		/// property; giving them different ids would split the property for late-bound callers.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		[DispId(2)]
		public virtual extern void set_Clip([In][MarshalAs(UnmanagedType.Struct)] ref object retval);
		
		/// <summary>
		/// ParentWnd is a window handle passed as a 32-bit int, so on a 64-bit process a handle
		/// wider than 32 bits would be truncated.
		/// </summary>
		[DispId(8)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		public virtual extern void Create([In] int ParentWnd);
		
		/// <summary>
		/// Destroy returns void and is declared without PreserveSig, like every method here, so a
		/// failing HRESULT from the server surfaces as a COMException rather than as a return
		/// value.
		/// </summary>
		[DispId(9)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		public virtual extern void Destroy();

		/// <summary>
		/// Show takes Delay instead of a parent window; the parent handle is passed only to Create,
		/// never to Show.
		/// </summary>
		[DispId(10)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		public virtual extern void Show([In] int Delay);
		
		/// <summary>
		/// Hide is DispId 11, between Show at 10 and Pause at 12; the ids of the window methods run
		/// 8 to 13 without gaps, apart from the Clip property at 2.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		[DispId(11)]
		public virtual extern void Hide();

		[DispId(12)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		public virtual extern void Pause();

		/// <summary>
		/// Continue compiles as a method name because C# keywords are lower-case; late-bound
		/// callers reach it by DispId 13.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		[DispId(13)]
		public virtual extern void Continue();
	}
	/// <summary>
	/// Values 0 to 3 are the clip modes stored through Clip; nrClipCount (4) is the number of
	/// modes, not a mode itself, and is the upper bound when looping over them.
	/// </summary>
	public enum ProgressDlgClip
	{
		/// <summary>
		/// nrNoClip is 0, so default(ProgressDlgClip) and any unassigned field of this type hold
		/// the no-clip mode.
		/// </summary>
		nrNoClip = 0,
		nrCopyClip = 1,
		nrRecycleClip = 2,
		nrDeleteClip = 3,
		nrClipCount = 4
	}

	/// <summary>
	/// Each command class raises its events through _ICommandEvents, named in ComSourceInterfaces;
	/// the doubled "\0\0" terminator is the form the runtime expects for that list.
	/// </summary>
	[Guid("5C65DA6C-9154-11D2-A6E6-0060083A942D"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate), ComSourceInterfaces("LanbeTor._ICommandEvents\0\0"), ComImport]
	public class PropertiesCmdClass : ICommand, PropertiesCmd, ICommand2, ICommandCPSink
	{
		/// <summary>
		/// DispIds 15, 16 and 17 for Initialize, Update and Execute are the same in every command
		/// class, so late-bound code can drive any of them the same way.
		/// </summary>
		[DispId(15)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		public virtual extern void Initialize([In][MarshalAs(UnmanagedType.Interface)] ContextItems Context);
		
		/// <summary>
		/// Update and Execute take no arguments, so any input they use comes from state the object
		/// already holds, such as what Initialize received.
		/// </summary>
		[DispId(16)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		public virtual extern void Update();

		/// <summary>
		/// Execute returns void, so a caller learns the outcome only through a COMException on a
		/// failing HRESULT or through callbacks.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		[DispId(17)]
		public virtual extern void Execute();

		/// <summary>
		/// OnOK, OnCancel and OnInitDialog implement ICommandCPSink; the command's dialog calls
		/// them back with its own interface as pMyInterface, passed as IDispatch.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		public virtual extern void OnOK([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);

		/// <summary>
		/// pMyInterface is marshalled as IDispatch, so on the managed side it is a late-bound
		/// object that must be cast, or used through dynamic, to reach its members.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		public virtual extern void OnCancel([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
		
		/// <summary>
		/// These three methods carry no DispId because ClassInterfaceType.None generates no class
		/// interface; COM clients reach them only through ICommandCPSink.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		public virtual extern void OnInitDialog([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
	}

	/// <summary>
	/// Has the same interfaces and members as PropertiesCmdClass and differs only in the Guid and
	/// the PurgeCmd interface, so a change to the shared command members has to be repeated in each
	/// command class.
	/// </summary>
	[Guid("5C65DA6E-9154-11D2-A6E6-0060083A942D"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate), ComSourceInterfaces("LanbeTor._ICommandEvents\0\0"), ComImport]
	public class PurgeCmdClass : ICommand, PurgeCmd, ICommand2, ICommandCPSink
	{
		/// <summary>
		/// Context crosses as a COM interface pointer; a managed object implementing ContextItems
		/// is handed to the server through a COM callable wrapper, and an existing wrapper is
		/// unwrapped to its COM object.
		/// </summary>
		[DispId(15)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		public virtual extern void Initialize([In][MarshalAs(UnmanagedType.Interface)] ContextItems Context);
		
		[DispId(16)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		public virtual extern void Update();

		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		[DispId(17)]
		public virtual extern void Execute();

		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		public virtual extern void OnOK([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);

		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		public virtual extern void OnCancel([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);

		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		public virtual extern void OnInitDialog([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
	}

	/// <summary>
	/// Creating this class with new makes the runtime activate the COM object registered under the
	/// Guid above; TypeLibTypeFlags.FCanCreate marks it as a creatable class.
	/// </summary>
	[Guid("A91E7B69-A4C1-11D2-A6E8-0060083A942D"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate), ComSourceInterfaces("LanbeTor._ICommandEvents\0\0"), ComImport]
	public class QuickViewCmdClass : ICommand, QuickViewCmd, ICommand2, ICommandCPSink
	{
		[DispId(15)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		public virtual extern void Initialize([In][MarshalAs(UnmanagedType.Interface)] ContextItems Context);
		
		[DispId(16)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		public virtual extern void Update();

		[DispId(17)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		public virtual extern void Execute();

		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		public virtual extern void OnOK([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);

		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		public virtual extern void OnCancel([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);

		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		public virtual extern void OnInitDialog([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
	}

	/// <summary>
	/// This command implements no event source or sink interface, so unlike the others it raises no
	/// _ICommandEvents and has no OnOK, OnCancel or OnInitDialog callbacks.
	/// </summary>
	[Guid("C96AD43F-6268-11D3-80D9-00C04F610D7A"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate), ComImport]
	public class RSDMSCmdClass : ICommand, RSDMSCmd, ICommand2
	{
		[DispId(15)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		public virtual extern void Initialize([In][MarshalAs(UnmanagedType.Interface)] ContextItems Context);
		
		[DispId(16)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		public virtual extern void Update();

		/// <summary>
		/// Each instance is a runtime callable wrapper, and the COM object behind it is released
		/// only when the wrapper is collected unless the caller calls Marshal.ReleaseComObject or
		/// Marshal.FinalReleaseComObject.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		[DispId(17)]
		public virtual extern void Execute();
	}

	/// <summary>
	/// This command raises _IRegisterServerDlgEvents instead of _ICommandEvents, so its handlers
	/// receive server names rather than a dialog interface.
	/// </summary>
	[Guid("9CBA2693-C53C-11D3-AA85-00C04F6803D1"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate), ComSourceInterfaces("LanbeTor._IRegisterServerDlgEvents\0\0"), ComImport]
	public class RegisterServerCmdClass : ICommand, RegisterServerCmd, ICommand2, IRegisterServerDlgCPSink
	{
		/// <summary>
		/// Initialize, Update and Execute keep ids 15, 16 and 17 here even though this class raises
		/// a different event interface.
		/// </summary>
		[DispId(15)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		public virtual extern void Initialize([In][MarshalAs(UnmanagedType.Interface)] ContextItems Context);

		[DispId(16)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		public virtual extern void Update();

		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		[DispId(17)]
		public virtual extern void Execute();

		/// <summary>
		/// This class lists IRegisterServerDlgCPSink, not ICommandCPSink, so its OnOK, OnCancel and
		/// OnInitDialog keep the same signatures as elsewhere but are exposed only through the
		/// interfaces it does list.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		public virtual extern void OnOK([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);

		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		public virtual extern void OnCancel([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);

		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		public virtual extern void OnInitDialog([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);

		/// <summary>
		/// The server and entry names in these callbacks arrive as BSTRs and are marshalled to
		/// managed strings for each call.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		public virtual extern void OnAdd([MarshalAs(UnmanagedType.BStr)] string bstrName);

		/// <summary>
		/// Each name callback takes a single string and returns void, so no return value carries a
		/// result back to the caller of the callback.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		public virtual extern void OnDelete([MarshalAs(UnmanagedType.BStr)] string bstrName);

		/// <summary>
		/// Only OnLogon names its parameter bstrServerName while the others use bstrName; the
		/// difference matters to C# callers that pass arguments by name.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		public virtual extern void OnLogon([MarshalAs(UnmanagedType.BStr)] string bstrServerName);

		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		public virtual extern void OnLogoff([MarshalAs(UnmanagedType.BStr)] string bstrName);

		/// <summary>
		/// A null string and a null BSTR map to each other across this boundary, so null and an
		/// empty name stay distinct values here.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		public virtual extern void OnProperties([MarshalAs(UnmanagedType.BStr)] string bstrName);

		/// <summary>
		/// OnBeforeLogoff is a separate callback from OnLogoff, so handlers can run before the
		/// logoff as well as after it.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		public virtual extern void OnBeforeLogoff([MarshalAs(UnmanagedType.BStr)] string bstrName);
	}

	/// <summary>
	/// Show is the only member declared on this class; it has DispId 1 and the same signature as
	/// SearchDlgClass.Show.
	/// </summary>
	[Guid("6696E0F1-C53C-11D3-AA85-00C04F6803D1"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate), ComImport]
	public class RegisterServerDlgClass : IRegisterServerDlg, RegisterServerDlg, INRTHelp, IRegisterServerDlg2
	{
		/// <summary>
		/// ParentWindow is a window handle passed as a 32-bit int, the same as
		/// ProgressDlgClass.Create.
		/// </summary>
		[DispId(1)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		public virtual extern void Show([In] int ParentWindow);
	}

	[Guid("5AECD702-7FE5-11D2-A6E4-0060083A942D"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate), ComSourceInterfaces("LanbeTor._ICommandEvents\0\0"), ComImport]
	public class RelatedDocsCmdClass : ICommand, RelatedDocsCmd, ICommand2, ICommandCPSink
	{
		[DispId(15)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		public virtual extern void Initialize([In][MarshalAs(UnmanagedType.Interface)] ContextItems Context);

		[DispId(16)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		public virtual extern void Update();

		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		[DispId(17)]
		public virtual extern void Execute();

		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		public virtual extern void OnOK([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);

		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		public virtual extern void OnCancel([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);

		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		public virtual extern void OnInitDialog([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
	}
	/// <summary>
	/// imCancel is -1 so that any value of zero or above means a save choice was made; imLocal is
	/// 9, not 4, so the values are not a dense range and cannot index an array.
	/// </summary>
	public enum SaveAsDisposition
	{
		/// <summary>
		/// default(SaveAsDisposition) is imNewVersion, 0, not imCancel, so an unassigned field of
		/// this type reads as a new-version choice rather than a cancel.
		/// </summary>
		imCancel = -1,
		imNewVersion = 0,
		imNewDocument = 1,
		imReplaceOriginal = 2,
		imReplaceDocumentOnly = 3,
		/// <summary>
		/// Casting an int from 4 to 8 to this enum yields a value with no name; for example,
		/// Enum.IsDefined returns false for (SaveAsDisposition)5.
		/// </summary>
		imLocal = 9
	}

	[Guid("25788508-989C-11D4-8106-00C04F610E2C"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate), ComSourceInterfaces("LanbeTor._ICommandEvents\0\0"), ComImport]
	public class SaveAsOptionCmdClass : ICommand, SaveAsOptionCmd, ICommand2, ICommandCPSink
	{
		[DispId(15)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		public virtual extern void Initialize([In][MarshalAs(UnmanagedType.Interface)] ContextItems Context);

		[DispId(16)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		public virtual extern void Update();

		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		[DispId(17)]
		public virtual extern void Execute();

		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		public virtual extern void OnOK([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);

		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		public virtual extern void OnCancel([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);

		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		public virtual extern void OnInitDialog([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
	}

	/// <summary>
	/// Here Update lists DispId before MethodImpl and Execute the reverse; the order of attributes
	/// changes neither the id nor the call.
	/// </summary>
	[Guid("09CEF501-A470-11D4-B96C-00C04F093D23"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate), ComSourceInterfaces("LanbeTor._ICommandEvents\0\0"), ComImport]
	public class SaveEmailCmdClass : ICommand, SaveEmailCmd, ICommand2, ICommandCPSink
	{
		[DispId(15)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		public virtual extern void Initialize([In][MarshalAs(UnmanagedType.Interface)] ContextItems Context);

		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		[DispId(16)]
		public virtual extern void Update();

		[DispId(17)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		public virtual extern void Execute();

		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		public virtual extern void OnOK([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);

		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		public virtual extern void OnCancel([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);

		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		public virtual extern void OnInitDialog([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
	}

	/// <summary>
	/// This Guid differs from SearchDlgClass's Guid only in the last character of its first group,
	/// C against A, so it is easy to confuse the two when editing either class.
	/// </summary>
	[Guid("740C51BC-4837-11D2-A6DD-0060083A942D"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate), ComSourceInterfaces("LanbeTor._ICommandEvents\0\0"), ComImport]
	public class SearchCmdClass : ICommand, SearchCmd, ICommand2, ICommandCPSink
	{
		[DispId(15)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		public virtual extern void Initialize([In][MarshalAs(UnmanagedType.Interface)] ContextItems Context);

		[DispId(16)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		public virtual extern void Update();

		[DispId(17)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		public virtual extern void Execute();

		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		public virtual extern void OnOK([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);

		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		public virtual extern void OnCancel([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
		
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		public virtual extern void OnInitDialog([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
	}

	/// <summary>
	/// The search dialog raises its own _ISearchDlgEvents, not the command events.
	/// </summary>
	[Guid("740C51BA-4837-11D2-A6DD-0060083A942D"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate), ComSourceInterfaces("LanbeTor._ISearchDlgEvents\0\0"), ComImport]
	public class SearchDlgClass : ISearchDlg, SearchDlg, _ISearchDlgEvents_Event, INRTHelp, ISearchDlgExtra
	{
		[DispId(1)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		public virtual extern void Show([In] int ParentWindow);

		/// <summary>
		/// The count comes back as a 16-bit short, so it cannot exceed 32767; widen it to int
		/// before arithmetic that could go past that.
		/// </summary>
		[DispId(2)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		public virtual extern short GetOCXCounts();

		/// <summary>
		/// pstr is passed by ref but marked [In], so the name is marshalled inbound only and any
		/// change the server makes is not copied back to the caller's string; the result is an
		/// IDispatch-backed object.
		/// </summary>
		[return: MarshalAs(UnmanagedType.IDispatch)]
		[DispId(3)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		public virtual extern object GetOCXByName([In][MarshalAs(UnmanagedType.BStr)] ref string pstr);

		/// <summary>
		/// The VARIANT result is unboxed to object, so its runtime type depends on the attribute
		/// asked for; a VT_EMPTY result arrives as null.
		/// </summary>
		[DispId(12)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		[return: MarshalAs(UnmanagedType.Struct)]
		public virtual extern object GetAttributeByID([In] IManage.AttributeID AttributeNumber);

		/// <summary>
		/// newVal is boxed into a VARIANT, so a C# int arrives as VT_I4 and a string as VT_BSTR;
		/// flag is a bool, which COM interop marshals as VARIANT_BOOL by default.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		[DispId(13)]
		public virtual extern void SetAttributeValueByID([In] IManage.AttributeID field, [In][MarshalAs(UnmanagedType.Struct)] object newVal, [In] bool flag);

		/// <summary>
		/// ClearAll takes no argument, so it cannot be limited to one attribute; the setters are
		/// the way to change single values.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		[DispId(15)]
		public virtual extern void ClearAll();
		
		/// <summary>
		/// Has the same shape as SetAttributeValueByID but keys the value by imProfileAttributeID,
		/// so an AttributeID value needs an explicit cast to be passed here.
		/// </summary>
		[DispId(18)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		public virtual extern void SetAttributeValueByIDEx([In] IManage.imProfileAttributeID id, [In][MarshalAs(UnmanagedType.Struct)] object newVal, [In] bool flag);

		/// <summary>
		/// Full-text options use a third id type, imFullTextSearchLocation, with the same VARIANT
		/// value and bool flag.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		[DispId(19)]
		public virtual extern void SetFullTextOptionsByID([In] IManage.imFullTextSearchLocation id, [In][MarshalAs(UnmanagedType.Struct)] object newVal, [In] bool flag);
		/// <summary>
		/// These events come from _ISearchDlgEvents: adding a handler connects a sink to the
		/// dialog's connection point and removing it disconnects that sink, so a handler left
		/// attached keeps its target reachable.
		/// </summary>
		public virtual extern event _ISearchDlgEvents_OnOKEventHandler OnOK;
		public virtual extern event _ISearchDlgEvents_OnCancelEventHandler OnCancel;
		public virtual extern event _ISearchDlgEvents_OnInitDialogEventHandler OnInitDialog;
		/// <summary>
		/// Here OnOK, OnCancel and OnInitDialog are events raised to managed handlers, not the
		/// extern sink methods of the same names on the command classes, and OnChange has no
		/// counterpart among those sink methods.
		/// </summary>
		public virtual extern event _ISearchDlgEvents_OnChangeEventHandler OnChange;
	}

	/// <summary>
	/// Each ComSourceInterfaces string names its event interface together with the LanbeTor
	/// namespace; the compiler does not check the string, so renaming either one without updating
	/// it makes event hookup fail at run time.
	/// </summary>
	[Guid("A81AC2D6-F286-11D2-AD21-00C04F6803D0"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate), ComSourceInterfaces("LanbeTor._ICommandEvents\0\0"), ComImport]
	public class SecTemplateCmdClass : ICommand, SecTemplateCmd, ICommand2, ICommandCPSink
	{
		[DispId(15)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		public virtual extern void Initialize([In][MarshalAs(UnmanagedType.Interface)] ContextItems Context);

		[DispId(16)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		public virtual extern void Update();

		[DispId(17)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		public virtual extern void Execute();

		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		public virtual extern void OnOK([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);

		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		public virtual extern void OnCancel([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);

		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		public virtual extern void OnInitDialog([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
	}
}
