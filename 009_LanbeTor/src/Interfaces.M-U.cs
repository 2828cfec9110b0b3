/*
 * Declares managed views of native COM objects: message, profile, version, progress, search and
 * security dialogs, a portable update service, and a command object, so the program can drive them
 * through the runtime's interop layer. None of these types holds managed logic. Every member is an
 * InternalCall, so each call is marshaled across to the COM object: strings as BSTR, variants
 * through UnmanagedType.Struct, bools as VARIANT_BOOL, and window handles as 32-bit ints. The two
 * CPSink interfaces describe callback contracts, and ImportCmdClass implements one of them
 * alongside its command interfaces. No interface here sets an InterfaceType, so each is treated as
 * dual, and member declaration order fixes the vtable slots the calls go through.
 */
namespace LanbeTor
{
    /// <summary>
    /// The runtime creates a wrapper for this interface only when a COM object answers
    /// QueryInterface for its GUID. Because the interface is dual by default, Show sits in the
    /// first slot after the IUnknown and IDispatch entries.
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("86BBDB39-C12F-4A4A-BA72-2D393BA6F792")]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(4160)))]
    public interface IMessageDlg
    {
        /// <summary>
        /// InternalCall with no body hands the call to the runtime's COM interop layer. The parent
        /// window handle goes across as a 32-bit int. The returned button value is an
        /// LanbeTor.MessageDlgButton enum value from the native dialog.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(11)]
        LanbeTor.MessageDlgButton Show([System.Runtime.InteropServices.InAttribute()] int ParentWnd);
    }
    
    /// <summary>
    /// OptionChecked is an indexed property split into set_ and get_ accessors that share DispId 3.
    /// The setter is declared first, so it takes the vtable slot before the getter. Swapping the
    /// two declarations would send reads to the write entry.
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("8C6EB91A-C37A-4C15-8205-98E5B54FA765")]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(4160)))]
    public interface IMessageDlg2
    {
        /// <summary>
        /// Writes the checked state for the option at index, passing the bool as VARIANT_BOOL. A
        /// failing HRESULT comes back as a managed exception, because PreserveSig is not set.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.CompilerServices.SpecialNameAttribute()]
        [System.Runtime.InteropServices.DispIdAttribute(3)]
        void set_OptionChecked([System.Runtime.InteropServices.InAttribute()] int index, [System.Runtime.InteropServices.InAttribute()] bool pVal);
        
        /// <summary>
        /// The bool result is read from the native out-parameter only after the HRESULT has been
        /// checked. A failure throws instead of returning false.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.CompilerServices.SpecialNameAttribute()]
        [System.Runtime.InteropServices.DispIdAttribute(3)]
        bool get_OptionChecked([System.Runtime.InteropServices.InAttribute()] int index);
    }
    
    /// <summary>
    /// Has the same member shape as INewVersionDlg below, but GetAttributeTextByID uses DispId 14
    /// here and 11 there. Late-bound callers therefore cannot treat the two interfaces as
    /// interchangeable, even though their managed signatures match.
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("1E6A8841-54C8-11D2-A6E2-0060083A942D")]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(4160)))]
    public interface INewProfileDlg
    {
        /// <summary>
        /// Takes the owner window handle as a 32-bit int, so a caller holding an IntPtr must
        /// convert it first, for example with ToInt32.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1)]
        void Show([System.Runtime.InteropServices.InAttribute()] int ParentWindow);
        
        /// <summary>
        /// Returns the attribute as a VARIANT converted to a managed object. A VT_EMPTY result
        /// arrives as null, and numeric or string variants arrive as boxed .NET values, so check
        /// the runtime type before casting.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(5)]
        [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)]
        object GetAttributeByID([System.Runtime.InteropServices.InAttribute()] IManage.AttributeID field);
        
        /// <summary>
        /// newVal becomes a VARIANT whose type follows the managed value: an int becomes VT_I4, a
        /// string VT_BSTR, and null VT_EMPTY. What flag does is decided by the native object.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(6)]
        void SetAttributeValueByID([System.Runtime.InteropServices.InAttribute()] IManage.AttributeID field, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object newVal, [System.Runtime.InteropServices.InAttribute()] bool flag);
        
        /// <summary>
        /// The marshaler copies the returned BSTR into a managed string and frees the native
        /// buffer. A null BSTR arrives as null.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(14)]
        [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)]
        string GetAttributeTextByID([System.Runtime.InteropServices.InAttribute()] IManage.AttributeID field);
    }
    
    /// <summary>
    /// Callback contract implemented by ImportCmdClass below, so the same COM object that carries
    /// the command members also carries these handlers. DispIds 1 to 5 follow declaration order.
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("064A4892-273D-447B-9DB9-2131525D8615")]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(4160)))]
    public interface INewProfileDlgCPSink
    {
        /// <summary>
        /// pMyInterface is marshaled as an IDispatch pointer and reaches managed code as a runtime
        /// callable wrapper. It can be cast to another interface only if the COM object answers
        /// QueryInterface for it.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1)]
        void OnOK([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.IDispatch)] object pMyInterface);
        
        /// <summary>
        /// Has the same parameter shape as OnOK; only DispId 2 and the vtable slot differ.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(2)]
        void OnCancel([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.IDispatch)] object pMyInterface);
        
        /// <summary>
        /// Its position between OnCancel and OnChange fixes it as the third sink slot. Moving it
        /// would shift every later handler.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(3)]
        void OnInitDialog([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.IDispatch)] object pMyInterface);
        
        /// <summary>
        /// Besides the object, passes which attribute changed as an AttributeID, marshaled as its
        /// underlying integer. It has no In attribute, but a by-value enum is in-only by default.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(4)]
        void OnChange([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.IDispatch)] object pMyInterface, IManage.AttributeID field);
        
        /// <summary>
        /// Last sink slot, DispId 5. ImportCmdClass implements it twice: publicly for this
        /// interface and explicitly for _IImportCmdExtraEvents.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(5)]
        void PostOnInitDialog([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.IDispatch)] object pMyInterface);
    }
    
    /// <summary>
    /// Mirrors INewProfileDlg member for member under its own GUID. Only GetAttributeTextByID's
    /// DispId differs (11 here instead of 14).
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("1E6A8845-54C8-11D2-A6E2-0060083A942D")]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(4160)))]
    public interface INewVersionDlg
    {
        /// <summary>
        /// The window handle crosses as a 32-bit int, as in the profile dialog.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1)]
        void Show([System.Runtime.InteropServices.InAttribute()] int ParentWindow);
        
        /// <summary>
        /// VT_EMPTY comes back as null, and other variant types come back as their boxed managed
        /// equivalents.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(5)]
        [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)]
        object GetAttributeByID([System.Runtime.InteropServices.InAttribute()] IManage.AttributeID field);
        
        /// <summary>
        /// newVal is converted to a VARIANT from its managed type; for example, true becomes
        /// VT_BOOL and a double becomes VT_R8.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(6)]
        void SetAttributeValueByID([System.Runtime.InteropServices.InAttribute()] IManage.AttributeID field, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object newVal, [System.Runtime.InteropServices.InAttribute()] bool flag);
        
        /// <summary>
        /// DispId 11 here versus 14 in INewProfileDlg. Late-bound code that hard-codes the number
        /// must use the one for the interface it holds.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(11)]
        [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)]
        string GetAttributeTextByID([System.Runtime.InteropServices.InAttribute()] IManage.AttributeID field);
    }
    
    /// <summary>
    /// Shares DispIds 2 and 8 to 13 with IProgressDlg for the same members, and adds
    /// ResetProgressBar, ResetLastMode, SetCurrentMode and AppendDetailMessage. The two are
    /// unrelated managed types, so code written against IProgressDlg does not accept this
    /// interface.
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("4A1D068E-008B-4D12-A6B7-A06E6A3181C6")]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(4160)))]
    public interface IOfflineProgressDlg
    {
        /// <summary>
        /// retval is passed by reference, but the explicit In attribute makes it in-only. Anything
        /// the native side writes back is not copied into the caller's variable.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.CompilerServices.SpecialNameAttribute()]
        [System.Runtime.InteropServices.DispIdAttribute(2)]
        void set_Clip([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] ref object retval);
        
        /// <summary>
        /// Shares DispId 2 with the setter above. Because the setter is declared first, it takes
        /// the earlier vtable slot.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.CompilerServices.SpecialNameAttribute()]
        [System.Runtime.InteropServices.DispIdAttribute(2)]
        [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)]
        object get_Clip();
        
        /// <summary>
        /// Create, Destroy, Show, Hide, Pause and Continue carry DispIds 8 to 13 in sequence,
        /// matching IProgressDlg's numbering.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(8)]
        void Create([System.Runtime.InteropServices.InAttribute()] int ParentWnd);
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(9)]
        void Destroy();
        
        /// <summary>
        /// Delay is a plain int, not a window handle; its unit is set by the native object.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(10)]
        void Show([System.Runtime.InteropServices.InAttribute()] int Delay);
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(11)]
        void Hide();
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(12)]
        void Pause();
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(13)]
        void Continue();
        
        /// <summary>
        /// DispIds jump from 13 to 15 and later to 22. These numbers identify members only for late
        /// binding; vtable order still comes from declaration order alone.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(15)]
        void ResetProgressBar();
        
        /// <summary>
        /// Mode is a bare int with no managed enum, so any value reaches the native object without
        /// managed range checking.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(16)]
        void ResetLastMode([System.Runtime.InteropServices.InAttribute()] int Mode);
        
        /// <summary>
        /// Takes the same kind of bare int Mode as ResetLastMode, with the next DispId, 17.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(17)]
        void SetCurrentMode([System.Runtime.InteropServices.InAttribute()] int Mode);
        
        /// <summary>
        /// Message is copied into a BSTR allocated for the call and freed after it returns. A null
        /// string is passed as a null BSTR.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(22)]
        void AppendDetailMessage([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string Message);
    }
    
    /// <summary>
    /// Exposes only Show with DispId 1, like IRegisterServerDlg, ISecTemplateDlg, ISelectionDlg,
    /// ISynchronizeDlg and IUsrGrpSecurityDlg. These six interfaces are distinguished solely by
    /// their GUIDs.
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("CB0E9638-E6C4-11D2-A6EF-0060083A942D")]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(4160)))]
    public interface IPasswordChangeDlg
    {
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1)]
        void Show([System.Runtime.InteropServices.InAttribute()] int ParentWindow);
    }
    
    /// <summary>
    /// Database and document objects cross as interface pointers (UnmanagedType.Interface) rather
    /// than IDispatch, so the native side receives the specific interface the managed type maps to.
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("FF3470FF-F1D2-11D2-BFF9-00C04F6803E0")]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(4160)))]
    public interface IPortableUpdate
    {
        /// <summary>
        /// WriteCaptions and WriteForms take the same database parameter and differ only in DispId
        /// and slot. Swapping their declarations would make each call run the other's native code.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1)]
        void WriteCaptions([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)] [System.Runtime.InteropServices.InAttribute()] IManage.INRTDatabase db);
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(2)]
        void WriteForms([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)] [System.Runtime.InteropServices.InAttribute()] IManage.INRTDatabase db);
        
        /// <summary>
        /// Maps a path string to a document object. A null interface pointer from the native side
        /// comes back as null, so check the result before using it.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(3)]
        [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)]
        IManage.NRTDocument GetDocumentFromPath([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] [System.Runtime.InteropServices.InAttribute()] string docPath);
        
        /// <summary>
        /// Returns the attribute as a VARIANT and fills docExists through an out parameter
        /// marshaled as VARIANT_BOOL. Callers can read docExists before relying on the returned
        /// value.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(4)]
        [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)]
        object GetDocAttributeFromPath([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] [System.Runtime.InteropServices.InAttribute()] string docPath, [System.Runtime.InteropServices.InAttribute()] IManage.AttributeID attrID, out bool docExists);
        
        /// <summary>
        /// Takes a single document as an interface pointer. The managed reference is only borrowed
        /// for the call.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(5)]
        void MoveToEcho([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)] [System.Runtime.InteropServices.InAttribute()] IManage.NRTDocument doc);
        
        /// <summary>
        /// bEcho crosses as VARIANT_BOOL, so only true or false reaches the native object; its
        /// effect is defined there.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(6)]
        void CreateLocalDocument([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)] [System.Runtime.InteropServices.InAttribute()] IManage.NRTDocument pDoc, [System.Runtime.InteropServices.InAttribute()] bool bEcho);
        
        /// <summary>
        /// Answers for a whole database with one bool. No per-document detail comes back through
        /// this member.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(7)]
        bool AreDocumentsCheckedout([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)] [System.Runtime.InteropServices.InAttribute()] IManage.INRTDatabase pDatabase);
        
        /// <summary>
        /// Same document-plus-bEcho signature as CreateLocalDocument, but DispId 8 versus 6.
        /// Calling the wrong one compiles without complaint.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(8)]
        void UpdateDocumentProfile([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)] [System.Runtime.InteropServices.InAttribute()] IManage.NRTDocument pDoc, [System.Runtime.InteropServices.InAttribute()] bool bEcho);
    }
    
    /// <summary>
    /// Holds the subset of IOfflineProgressDlg's members, with the same DispIds 2 and 8 to 13.
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("31723ACF-2965-11D2-8BC8-00A0C970A730")]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(4160)))]
    public interface IProgressDlg
    {
        /// <summary>
        /// In-only by reference, as in the offline variant: any write-back to retval is discarded.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.CompilerServices.SpecialNameAttribute()]
        [System.Runtime.InteropServices.DispIdAttribute(2)]
        void set_Clip([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] ref object retval);
        
        /// <summary>
        /// Returns the Clip VARIANT as a managed object, or null for VT_EMPTY.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.CompilerServices.SpecialNameAttribute()]
        [System.Runtime.InteropServices.DispIdAttribute(2)]
        [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)]
        object get_Clip();
        
        /// <summary>
        /// The parent window handle arrives as a 32-bit int.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(8)]
        void Create([System.Runtime.InteropServices.InAttribute()] int ParentWnd);
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(9)]
        void Destroy();
        
        /// <summary>
        /// Delay is an int whose unit is defined by the native object.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(10)]
        void Show([System.Runtime.InteropServices.InAttribute()] int Delay);
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(11)]
        void Hide();
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(12)]
        void Pause();
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(13)]
        void Continue();
    }
    
    /// <summary>
    /// Single-member interface; only its GUID tells it apart from the other Show-only dialogs.
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("308FCDFC-7A44-44E1-928D-D3B7E6EEB0EF")]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(4160)))]
    public interface IRegisterServerDlg
    {
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1)]
        void Show([System.Runtime.InteropServices.InAttribute()] int ParentWindow);
    }
    
    /// <summary>
    /// The first three handlers receive an IDispatch object, like the profile sink. The remaining
    /// six receive only a BSTR name, and DispIds 1 to 9 run in declaration order.
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("9045BB03-CB7B-11D3-AA8D-00C04F6803D1")]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(4160)))]
    public interface IRegisterServerDlgCPSink
    {
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1)]
        void OnOK([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.IDispatch)] object pMyInterface);
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(2)]
        void OnCancel([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.IDispatch)] object pMyInterface);
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(3)]
        void OnInitDialog([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.IDispatch)] object pMyInterface);
        
        /// <summary>
        /// bstrName has no In attribute, yet a by-value string is still marshaled in-only, so edits
        /// on the native side never reach the caller.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(4)]
        void OnAdd([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string bstrName);
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(5)]
        void OnDelete([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string bstrName);
        
        /// <summary>
        /// The parameter is named bstrServerName while its neighbours use bstrName. Only position
        /// and BSTR type matter to the marshaler.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(6)]
        void OnLogon([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string bstrServerName);
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(7)]
        void OnLogoff([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string bstrName);
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(8)]
        void OnProperties([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string bstrName);
        
        /// <summary>
        /// Declared last with DispId 9, after OnProperties. Its vtable position comes from that
        /// declaration order.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(9)]
        void OnBeforeLogoff([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string bstrName);
    }
    
    /// <summary>
    /// Attribute access here uses DispIds 12, 13 and 18 instead of the 5 and 6 used by the profile
    /// dialogs. It adds setters keyed by imProfileAttributeID and imFullTextSearchLocation.
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("27A2338F-74AB-11D5-8150-00C04F610E2C")]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(4160)))]
    public interface ISearchDlg
    {
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1)]
        void Show([System.Runtime.InteropServices.InAttribute()] int ParentWindow);
        
        /// <summary>
        /// Returns a 16-bit count, so the largest value it can carry is 32767.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(2)]
        short GetOCXCounts();
        
        /// <summary>
        /// pstr is passed by ref but marked In, so the BSTR goes in and any native change to it is
        /// not copied back. The result is an IDispatch wrapper, or null for a null pointer.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(3)]
        [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.IDispatch)]
        object GetOCXByName([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] ref string pstr);
        
        /// <summary>
        /// The parameter is named AttributeNumber here, but it has the same AttributeID type as
        /// field in the other attribute members.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(12)]
        [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)]
        object GetAttributeByID([System.Runtime.InteropServices.InAttribute()] IManage.AttributeID AttributeNumber);
        
        /// <summary>
        /// Same three-argument shape as the profile dialogs' setter, under DispId 13 instead of 6.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(13)]
        void SetAttributeValueByID([System.Runtime.InteropServices.InAttribute()] IManage.AttributeID field, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object newVal, [System.Runtime.InteropServices.InAttribute()] bool flag);
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(15)]
        void ClearAll();
        
        /// <summary>
        /// Keyed by imProfileAttributeID rather than AttributeID. The two enums are distinct
        /// managed types, so moving a value between them needs an explicit cast.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(18)]
        void SetAttributeValueByIDEx([System.Runtime.InteropServices.InAttribute()] IManage.imProfileAttributeID id, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object newVal, [System.Runtime.InteropServices.InAttribute()] bool flag);
        
        /// <summary>
        /// Same three-argument shape again, keyed by imFullTextSearchLocation. newVal still becomes
        /// a VARIANT, so true becomes VT_BOOL.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(19)]
        void SetFullTextOptionsByID([System.Runtime.InteropServices.InAttribute()] IManage.imFullTextSearchLocation id, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object newVal, [System.Runtime.InteropServices.InAttribute()] bool flag);
    }
    
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("A81AC2D3-F286-11D2-AD21-00C04F6803D0")]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(4160)))]
    public interface ISecTemplateDlg
    {
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1)]
        void Show([System.Runtime.InteropServices.InAttribute()] int ParentWindow);
    }
    
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("D39F5949-C805-11D5-817E-00C04F610E2C")]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(4160)))]
    public interface ISelectionDlg
    {
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1)]
        void Show([System.Runtime.InteropServices.InAttribute()] int ParentWindow);
    }
    
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("C86A9755-0499-11D3-AD2A-00C04F6803D0")]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(4160)))]
    public interface ISynchronizeDlg
    {
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1)]
        void Show([System.Runtime.InteropServices.InAttribute()] int ParentWindow);
    }
    
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("C412C75D-7FEA-11D5-8151-00C04F610E2C")]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(4160)))]
    public interface IUsrGrpSecurityDlg
    {
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1)]
        void Show([System.Runtime.InteropServices.InAttribute()] int ParentWindow);
    }
    
    /// <summary>
    /// new ImportCmdClass() asks COM to create the object with the CLSID in its Guid attribute, and
    /// each extern member forwards to the matching interface on that object.
    /// ClassInterfaceType.None means no class interface is generated. The ComSourceInterfaces
    /// string is a null-separated list ending in a double null, naming _ICommandEvents as the event
    /// source.
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.None)]
    [System.Runtime.InteropServices.GuidAttribute("AEF5633C-77ED-11D2-A6E4-0060083A942D")]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(2)))]
    [System.Runtime.InteropServices.ComSourceInterfacesAttribute("LanbeTor._ICommandEvents\0\0")]
    public class ImportCmdClass : ICommand, ImportCmd, ICommand2, INewProfileDlgCPSink, _IImportCmdExtraEvents
    {
        /// <summary>
        /// Initialize, Update and Execute carry DispIds 15 to 17. Initialize receives a
        /// ContextItems object as an interface pointer.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(15)]
        public virtual extern void Initialize([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)] ContextItems Context);
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(16)]
        public virtual extern void Update();
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(17)]
        public virtual extern void Execute();
        
        /// <summary>
        /// The sink handlers from here down have no DispId of their own. Each satisfies the
        /// INewProfileDlgCPSink member with the same signature, and calls made through that
        /// interface use its DispIds.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void OnOK([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.IDispatch)] object pMyInterface);
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void OnCancel([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.IDispatch)] object pMyInterface);
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void OnInitDialog([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.IDispatch)] object pMyInterface);
        
        /// <summary>
        /// The AttributeID parameter matches the sink's OnChange, so this public method implements
        /// that member implicitly.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void OnChange([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.IDispatch)] object pMyInterface, IManage.AttributeID field);
        
        /// <summary>
        /// This public method serves INewProfileDlgCPSink, and the explicit one below serves
        /// _IImportCmdExtraEvents. Which one a call lands on depends on the interface type the
        /// caller holds.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void PostOnInitDialog([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.IDispatch)] object pMyInterface);
        
        /// <summary>
        /// Reachable only through an _IImportCmdExtraEvents reference. Without this explicit
        /// member, that interface's PostOnInitDialog would bind to the public method above instead.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        extern void LanbeTor._IImportCmdExtraEvents.PostOnInitDialog([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.IDispatch)] object pMyInterface);
    }
}
