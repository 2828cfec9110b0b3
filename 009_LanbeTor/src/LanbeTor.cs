namespace LanbeTor {
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    
    /// <summary>
    /// The class CoNewVersionDlg supports the coclass NewVersionDlg,
    /// which exposes the CLSID CLSID_{1E6A8846-54C8-11D2-A6E2-0060083A942D}.
    /// </summary>
    /// <remarks>
    /// Coclass NewVersionDlg
    /// </remarks>
    [ClassInterface(ClassInterfaceType.None)]
    [ComSourceInterfaces(typeof(_INewVersionDlgEvents))]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [Guid("1E6A8846-54C8-11D2-A6E2-0060083A942D")]
    [ComImport()]
    public class NewVersionDlgClass : INewVersionDlg, NewVersionDlg, _INewVersionDlgEvents_Event, INRTHelp {
        /// <param name="ParentWindow">
        /// [in] 
        /// </param>
        /// <summary>
        /// Dispatch interface MethodShow. Member of  CoClass NewVersionDlg
        /// </summary>
        [DispId(1)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Show(
                        [In] int ParentWindow);
        
        /// <param name="field">
        /// [in] 
        /// </param>
        /// <summary>
        /// Dispatch interface MethodGetAttributeByID. Member of  CoClass NewVersionDlg
        /// </summary>
        [DispId(5)]
        [return: MarshalAs(UnmanagedType.Struct)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern object GetAttributeByID(
                        [In] IManage.AttributeID field);
        
        /// <param name="field">
        /// [in] 
        /// </param>
        /// <param name="newVal">
        /// [in] VARIANT*
        /// </param>
        /// <param name="flag">
        /// [in] VARIANT_BOOL
        /// </param>
        /// <summary>
        /// Dispatch interface MethodSetAttributeValueByID. Member of  CoClass NewVersionDlg
        /// </summary>
        [DispId(6)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void SetAttributeValueByID(
                        [In] IManage.AttributeID field, 
                        [In] [MarshalAs(UnmanagedType.Struct)] 
                        object newVal, 
                        [In] bool flag);
        
        /// <param name="field">
        /// [in] 
        /// </param>
        /// <summary>
        /// Dispatch interface MethodGetAttributeTextByID. Member of  CoClass NewVersionDlg
        /// </summary>
        [DispId(11)]
        [return: MarshalAs(UnmanagedType.BStr)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern string GetAttributeTextByID(
                        [In] IManage.AttributeID field);
        public virtual extern event _INewVersionDlgEvents_OnOKEventHandler OnOK;
        public virtual extern event _INewVersionDlgEvents_OnCancelEventHandler OnCancel;
        public virtual extern event _INewVersionDlgEvents_OnInitDialogEventHandler OnInitDialog;
        public virtual extern event _INewVersionDlgEvents_OnChangeEventHandler OnChange;
    }
    
    /// <summary>
    /// The class CoO2KModeCmd supports the coclass O2KModeCmd,
    /// which exposes the CLSID CLSID_{A88DB6A5-67BB-11D3-80B6-00C04F610DBB}.
    /// </summary>
    /// <remarks>
    /// Coclass O2KModeCmd
    /// </remarks>
    [ClassInterface(ClassInterfaceType.None)]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [Guid("A88DB6A5-67BB-11D3-80B6-00C04F610DBB")]
    [ComImport()]
    public class O2KModeCmdClass : ICommand, O2KModeCmd, ICommand2 {
        /// <param name="Context">
        /// [in] ContextItems*
        /// </param>
        /// <summary>
        /// Dispatch interface MethodInitialize. Member of  CoClass O2KModeCmd
        /// </summary>
        [DispId(15)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Initialize(
                        [In] [MarshalAs(UnmanagedType.Interface)] 
                        ContextItems Context);   
        
        /// <summary>
        /// Dispatch interface MethodUpdate. Member of  CoClass O2KModeCmd
        /// </summary>
        [DispId(16)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Update();
        
        /// <summary>
        /// Dispatch interface MethodExecute. Member of  CoClass O2KModeCmd
        /// </summary>
        [DispId(17)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Execute();
    }
    
    /// <summary>
    /// The class CoOfflineProgressDlg supports the coclass OfflineProgressDlg,
    /// which exposes the CLSID CLSID_{ACCEA35B-2D24-417D-AB5E-26E5CCB609E4}.
    /// </summary>
    /// <remarks>
    /// Coclass OfflineProgressDlg
    /// </remarks>
    [ClassInterface(ClassInterfaceType.None)]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [Guid("ACCEA35B-2D24-417D-AB5E-26E5CCB609E4")]
    [ComImport()]
    public class OfflineProgressDlgClass : IOfflineProgressDlg, OfflineProgressDlg {
        /// <param name="retval">
        /// [in] 
        /// </param>
        /// <summary>
        /// Dispatch interface MethodClip. Member of  CoClass OfflineProgressDlg
        /// </summary>
        [DispId(2)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [SpecialName]
        public virtual extern void set_Clip([In] [MarshalAs(UnmanagedType.Struct)] 
                        ref object retval);
        
        /// <summary>
        /// Dispatch interface MethodClip. Member of  CoClass OfflineProgressDlg
        /// </summary>
        [DispId(2)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [SpecialName]
        [return: MarshalAs(UnmanagedType.Struct)]
        public virtual extern object get_Clip();

        /// <param name="ParentWnd">
        /// [in] 
        /// </param>
        /// <summary>
        /// Dispatch interface MethodCreate. Member of  CoClass OfflineProgressDlg
        /// </summary>
        [DispId(8)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Create(
                        [In] int ParentWnd);
        
        /// <summary>
        /// Dispatch interface MethodDestroy. Member of  CoClass OfflineProgressDlg
        /// </summary>
        [DispId(9)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Destroy();
        
        /// <param name="Delay">
        /// [in] 
        /// </param>
        /// <summary>
        /// Dispatch interface MethodShow. Member of  CoClass OfflineProgressDlg
        /// </summary>
        [DispId(10)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Show([In] int Delay);
        
        /// <summary>
        /// Dispatch interface MethodHide. Member of  CoClass OfflineProgressDlg
        /// </summary>
        [DispId(11)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Hide();
        
        /// <summary>
        /// Dispatch interface MethodPause. Member of  CoClass OfflineProgressDlg
        /// </summary>
        [DispId(12)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Pause();
        
        /// <summary>
        /// Dispatch interface MethodContinue. Member of  CoClass OfflineProgressDlg
        /// </summary>
        [DispId(13)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Continue();

        /// <summary>
        /// Dispatch interface MethodResetProgressBar. Member of  CoClass OfflineProgressDlg
        /// </summary>
        [DispId(15)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void ResetProgressBar();
        
        /// <param name="Mode">
        /// [in] 
        /// </param>
        /// <summary>
        /// Dispatch interface MethodResetLastMode. Member of  CoClass OfflineProgressDlg
        /// </summary>
        [DispId(16)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void ResetLastMode([In] int Mode);
        
        /// <param name="Mode">
        /// [in] 
        /// </param>
        /// <summary>
        /// Dispatch interface MethodSetCurrentMode. Member of  CoClass OfflineProgressDlg
        /// </summary>
        [DispId(17)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void SetCurrentMode([In] int Mode);

        /// <param name="Message">
        /// [in] 
        /// </param>
        /// <summary>
        /// Dispatch interface MethodAppendDetailMessage. Member of  CoClass OfflineProgressDlg
        /// </summary>
        [DispId(22)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void AppendDetailMessage([In] [MarshalAs(UnmanagedType.BStr)] 
                        string Message);
    }
    
    /// <summary>
    /// The class CoOpenCmd supports the coclass OpenCmd,
    /// which exposes the CLSID CLSID_{E7A3DADC-521E-11D2-A6E1-0060083A942D}.
    /// </summary>
    /// <remarks>
    /// Coclass OpenCmd
    /// </remarks>
    [ClassInterface(ClassInterfaceType.None)]
    [ComSourceInterfaces(typeof(_IOpenCommandEvents))]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [Guid("E7A3DADC-521E-11D2-A6E1-0060083A942D")]
    [ComImport()]
    public class OpenCmdClass : ICommand, OpenCmd, _IOpenCommandEvents_Event, ICommand2 {
        /// <param name="Context">
        /// [in] ContextItems*
        /// </param>
        /// <summary>
        /// Dispatch interface MethodInitialize. Member of  CoClass OpenCmd
        /// </summary>
        [DispId(15)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Initialize(
                        [In] [MarshalAs(UnmanagedType.Interface)] 
                        ContextItems Context);   
        
        /// <summary>
        /// Dispatch interface MethodUpdate. Member of  CoClass OpenCmd
        /// </summary>
        [DispId(16)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Update();
        
        /// <summary>
        /// Dispatch interface MethodExecute. Member of  CoClass OpenCmd
        /// </summary>
        [DispId(17)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Execute();
        public virtual extern event _IOpenCommandEvents_PreOnOKEventHandler PreOnOK;
        public virtual extern event _IOpenCommandEvents_PostOnOKEventHandler PostOnOK;
        public virtual extern event _IOpenCommandEvents_OnCancelEventHandler OnCancel;
        public virtual extern event _IOpenCommandEvents_DocumentBeforeOpenEventHandler DocumentBeforeOpen;
    }
    
    /// <summary>
    /// The class CoOpenNewFileCmd supports the coclass OpenNewFileCmd,
    /// which exposes the CLSID CLSID_{701450F7-610F-464F-BB2D-75B59639884A}.
    /// </summary>
    /// <remarks>
    /// Coclass OpenNewFileCmd
    /// </remarks>
    [ClassInterface(ClassInterfaceType.None)]
    [ComSourceInterfaces(typeof(_ICommandEvents))]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [Guid("701450F7-610F-464F-BB2D-75B59639884A")]
    [ComImport()]
    public class OpenNewFileCmdClass : ICommand, OpenNewFileCmd, _ICommandEvents_Event, ICommand2 {
        /// <param name="Context">
        /// [in] ContextItems*
        /// </param>
        /// <summary>
        /// Dispatch interface MethodInitialize. Member of  CoClass OpenNewFileCmd
        /// </summary>
        [DispId(15)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Initialize(
                        [In] [MarshalAs(UnmanagedType.Interface)] 
                        ContextItems Context);   
        
        /// <summary>
        /// Dispatch interface MethodUpdate. Member of  CoClass OpenNewFileCmd
        /// </summary>
        [DispId(16)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Update();
        
        /// <summary>
        /// Dispatch interface MethodExecute. Member of  CoClass OpenNewFileCmd
        /// </summary>
        [DispId(17)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Execute();
        public virtual extern event _ICommandEvents_PreOnOKEventHandler PreOnOK;
        public virtual extern event _ICommandEvents_PostOnOKEventHandler PostOnOK;
        public virtual extern event _ICommandEvents_OnCancelEventHandler OnCancel;
        public virtual extern event _ICommandEvents_OnInitDialogEventHandler OnInitDialog;
    }
    
    /// <summary>
    /// The class CoOpenROCmd supports the coclass OpenROCmd,
    /// which exposes the CLSID CLSID_{7DBAB451-F905-11D2-A6F6-0060083A942D}.
    /// </summary>
    /// <remarks>
    /// Coclass OpenROCmd
    /// </remarks>
    [ClassInterface(ClassInterfaceType.None)]
    [ComSourceInterfaces(typeof(_ICommandEvents))]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [Guid("7DBAB451-F905-11D2-A6F6-0060083A942D")]
    [ComImport()]
    public class OpenROCmdClass : ICommand, OpenROCmd, ICommand2, ICommandCPSink {
        /// <param name="Context">
        /// [in] ContextItems*
        /// </param>
        /// <summary>
        /// Dispatch interface MethodInitialize. Member of  CoClass OpenROCmd
        /// </summary>
        [DispId(15)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Initialize(
                        [In] [MarshalAs(UnmanagedType.Interface)] 
                        ContextItems Context);   
        
        /// <summary>
        /// Dispatch interface MethodUpdate. Member of  CoClass OpenROCmd
        /// </summary>
        [DispId(16)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Update();
        
        /// <summary>
        /// Dispatch interface MethodExecute. Member of  CoClass OpenROCmd
        /// </summary>
        [DispId(17)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Execute();

        /// <param name="pMyInterface">
        /// [in] IDispatch*
        /// </param>
        /// <summary>
        /// Dispatch interface MethodOnOK. Member of  CoClass OpenROCmd
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void OnOK([MarshalAs(UnmanagedType.IDispatch)] 
                        object pMyInterface);

        /// <param name="pMyInterface">
        /// [in] IDispatch*
        /// </param>
        /// <summary>
        /// Dispatch interface MethodOnCancel. Member of  CoClass OpenROCmd
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void OnCancel([MarshalAs(UnmanagedType.IDispatch)] 
                        object pMyInterface);

        /// <param name="pMyInterface">
        /// [in] IDispatch*
        /// </param>
        /// <summary>
        /// Dispatch interface MethodOnInitDialog. Member of  CoClass OpenROCmd
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void OnInitDialog([MarshalAs(UnmanagedType.IDispatch)] 
                        object pMyInterface);
    }
    
    /// <summary>
    /// The class CoOperatorLookupCmd supports the coclass OperatorLookupCmd,
    /// which exposes the CLSID CLSID_{C985EC2C-7A82-11D2-A6E4-0060083A942D}.
    /// </summary>
    /// <remarks>
    /// Coclass OperatorLookupCmd
    /// </remarks>
    [ClassInterface(ClassInterfaceType.None)]
    [ComSourceInterfaces(typeof(_ICommandEvents))]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [Guid("C985EC2C-7A82-11D2-A6E4-0060083A942D")]
    [ComImport()]
    public class OperatorLookupCmdClass : ICommand, OperatorLookupCmd, ICommand2, ICommandCPSink {
        /// <param name="Context">
        /// [in] ContextItems*
        /// </param>
        /// <summary>
        /// Dispatch interface MethodInitialize. Member of  CoClass OperatorLookupCmd
        /// </summary>
        [DispId(15)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Initialize(
                        [In] [MarshalAs(UnmanagedType.Interface)] 
                        ContextItems Context);   
        
        /// <summary>
        /// Dispatch interface MethodUpdate. Member of  CoClass OperatorLookupCmd
        /// </summary>
        [DispId(16)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Update();
        
        /// <summary>
        /// Dispatch interface MethodExecute. Member of  CoClass OperatorLookupCmd
        /// </summary>
        [DispId(17)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Execute();

        /// <param name="pMyInterface">
        /// [in] IDispatch*
        /// </param>
        /// <summary>
        /// Dispatch interface MethodOnOK. Member of  CoClass OperatorLookupCmd
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void OnOK([MarshalAs(UnmanagedType.IDispatch)] 
                        object pMyInterface);

        /// <param name="pMyInterface">
        /// [in] IDispatch*
        /// </param>
        /// <summary>
        /// Dispatch interface MethodOnCancel. Member of  CoClass OperatorLookupCmd
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void OnCancel([MarshalAs(UnmanagedType.IDispatch)] 
                        object pMyInterface);

        /// <param name="pMyInterface">
        /// [in] IDispatch*
        /// </param>
        /// <summary>
        /// Dispatch interface MethodOnInitDialog. Member of  CoClass OperatorLookupCmd
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void OnInitDialog([MarshalAs(UnmanagedType.IDispatch)] 
                        object pMyInterface);
    }
    
    /// <summary>
    /// The class CoPasswordChangeCmd supports the coclass PasswordChangeCmd,
    /// which exposes the CLSID CLSID_{1F20A1C7-E6C5-11D2-A6EF-0060083A942D}.
    /// </summary>
    /// <remarks>
    /// Coclass PasswordChangeCmd
    /// </remarks>
    [ClassInterface(ClassInterfaceType.None)]
    [ComSourceInterfaces(typeof(_ICommandEvents))]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [Guid("1F20A1C7-E6C5-11D2-A6EF-0060083A942D")]
    [ComImport()]
    public class PasswordChangeCmdClass : ICommand, PasswordChangeCmd, ICommand2, ICommandCPSink {
        /// <param name="Context">
        /// [in] ContextItems*
        /// </param>
        /// <summary>
        /// Dispatch interface MethodInitialize. Member of  CoClass PasswordChangeCmd
        /// </summary>
        [DispId(15)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Initialize(
                        [In] [MarshalAs(UnmanagedType.Interface)] 
                        ContextItems Context);   
        
        /// <summary>
        /// Dispatch interface MethodUpdate. Member of  CoClass PasswordChangeCmd
        /// </summary>
        [DispId(16)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Update();
        
        /// <summary>
        /// Dispatch interface MethodExecute. Member of  CoClass PasswordChangeCmd
        /// </summary>
        [DispId(17)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Execute();

        /// <param name="pMyInterface">
        /// [in] IDispatch*
        /// </param>
        /// <summary>
        /// Dispatch interface MethodOnOK. Member of  CoClass PasswordChangeCmd
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void OnOK([MarshalAs(UnmanagedType.IDispatch)] 
                        object pMyInterface);

        /// <param name="pMyInterface">
        /// [in] IDispatch*
        /// </param>
        /// <summary>
        /// Dispatch interface MethodOnCancel. Member of  CoClass PasswordChangeCmd
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void OnCancel([MarshalAs(UnmanagedType.IDispatch)] 
                        object pMyInterface);

        /// <param name="pMyInterface">
        /// [in] IDispatch*
        /// </param>
        /// <summary>
        /// Dispatch interface MethodOnInitDialog. Member of  CoClass PasswordChangeCmd
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void OnInitDialog([MarshalAs(UnmanagedType.IDispatch)] 
                        object pMyInterface);
    }
    
    /// <summary>
    /// The class CoPasswordChangeDlg supports the coclass PasswordChangeDlg,
    /// which exposes the CLSID CLSID_{8B01E039-E6D1-11D2-A6EF-0060083A942D}.
    /// </summary>
    /// <remarks>
    /// Coclass PasswordChangeDlg
    /// </remarks>
    [ClassInterface(ClassInterfaceType.None)]
    [ComSourceInterfaces(typeof(_IPasswordChangeDlgEvents))]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [Guid("8B01E039-E6D1-11D2-A6EF-0060083A942D")]
    [ComImport()]
    public class PasswordChangeDlgClass : IPasswordChangeDlg, PasswordChangeDlg, _IPasswordChangeDlgEvents_Event, INRTHelp {
        /// <param name="ParentWindow">
        /// [in] 
        /// </param>
        /// <summary>
        /// Dispatch interface MethodShow. Member of  CoClass PasswordChangeDlg
        /// </summary>
        [DispId(1)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Show(
                        [In] int ParentWindow);
        public virtual extern event _IPasswordChangeDlgEvents_OnOKEventHandler OnOK;
        public virtual extern event _IPasswordChangeDlgEvents_OnCancelEventHandler OnCancel;
        public virtual extern event _IPasswordChangeDlgEvents_OnInitDialogEventHandler OnInitDialog;
    }
    
    /// <summary>
    /// The class CoPortableEditProfileDlg supports the coclass PortableEditProfileDlg,
    /// which exposes the CLSID CLSID_{EA6EFF81-B793-11D2-8312-00A0C932328D}.
    /// </summary>
    /// <remarks>
    /// Coclass PortableEditProfileDlg
    /// </remarks>
    [ClassInterface(ClassInterfaceType.None)]
    [ComSourceInterfaces(typeof(_IEditProfileDlgEvents))]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [Guid("EA6EFF81-B793-11D2-8312-00A0C932328D")]
    [ComImport()]
    public class PortableEditProfileDlgClass : IEditProfileDlg, PortableEditProfileDlg, _IEditProfileDlgEvents_Event, INRTHelp {
        /// <param name="ParentWindow">
        /// [in] 
        /// </param>
        /// <summary>
        /// Dispatch interface MethodShow. Member of  CoClass PortableEditProfileDlg
        /// </summary>
        [DispId(1)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Show(
                        [In] int ParentWindow);
        
        /// <param name="AttributeNumber">
        /// [in] 
        /// </param>
        /// <summary>
        /// Dispatch interface MethodGetAttributeByID. Member of  CoClass PortableEditProfileDlg
        /// </summary>
        [DispId(5)]
        [return: MarshalAs(UnmanagedType.Struct)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern object GetAttributeByID(
                        [In] IManage.AttributeID AttributeNumber);
        
        /// <param name="field">
        /// [in] 
        /// </param>
        /// <param name="newVal">
        /// [in] VARIANT*
        /// </param>
        /// <param name="flag">
        /// [in] VARIANT_BOOL
        /// </param>
        /// <summary>
        /// Dispatch interface MethodSetAttributeValueByID. Member of  CoClass PortableEditProfileDlg
        /// </summary>
        [DispId(8)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void SetAttributeValueByID(
                        [In] IManage.AttributeID field, 
                        [In] [MarshalAs(UnmanagedType.Struct)] 
                        object newVal, 
                        [In] bool flag);
        
        /// <param name="field">
        /// [in] 
        /// </param>
        /// <summary>
        /// Dispatch interface MethodGetAttributeTextByID. Member of  CoClass PortableEditProfileDlg
        /// </summary>
        [DispId(11)]
        [return: MarshalAs(UnmanagedType.BStr)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern string GetAttributeTextByID(
                        [In] IManage.AttributeID field);
        public virtual extern event _IEditProfileDlgEvents_OnOKEventHandler OnOK;
        public virtual extern event _IEditProfileDlgEvents_OnCancelEventHandler OnCancel;
        public virtual extern event _IEditProfileDlgEvents_OnInitDialogEventHandler OnInitDialog;
        public virtual extern event _IEditProfileDlgEvents_OnChangeEventHandler OnChange;
    }
    
    /// <summary>
    /// The class CoPortableNewProfileDlg supports the coclass PortableNewProfileDlg,
    /// which exposes the CLSID CLSID_{8624F441-BF83-11D2-8313-00A0C932328D}.
    /// </summary>
    /// <remarks>
    /// Coclass PortableNewProfileDlg
    /// </remarks>
    [ClassInterface(ClassInterfaceType.None)]
    [ComSourceInterfaces(typeof(_INewProfileDlgEvents))]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [Guid("8624F441-BF83-11D2-8313-00A0C932328D")]
    [ComImport()]
    public class PortableNewProfileDlgClass : INewProfileDlg, PortableNewProfileDlg, _INewProfileDlgEvents_Event, INRTHelp {
        /// <param name="ParentWindow">
        /// [in] 
        /// </param>
        /// <summary>
        /// Dispatch interface MethodShow. Member of  CoClass PortableNewProfileDlg
        /// </summary>
        [DispId(1)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Show(
                        [In] int ParentWindow);
        
        /// <param name="field">
        /// [in] 
        /// </param>
        /// <summary>
        /// Dispatch interface MethodGetAttributeByID. Member of  CoClass PortableNewProfileDlg
        /// </summary>
        [DispId(5)]
        [return: MarshalAs(UnmanagedType.Struct)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern object GetAttributeByID(
                        [In] IManage.AttributeID field);
        
        /// <param name="field">
        /// [in] 
        /// </param>
        /// <param name="newVal">
        /// [in] VARIANT*
        /// </param>
        /// <param name="flag">
        /// [in] VARIANT_BOOL
        /// </param>
        /// <summary>
        /// Dispatch interface MethodSetAttributeValueByID. Member of  CoClass PortableNewProfileDlg
        /// </summary>
        [DispId(6)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void SetAttributeValueByID(
                        [In] IManage.AttributeID field, 
                        [In] [MarshalAs(UnmanagedType.Struct)] 
                        object newVal, 
                        [In] bool flag);
        
        /// <param name="field">
        /// [in] 
        /// </param>
        /// <summary>
        /// Dispatch interface MethodGetAttributeTextByID. Member of  CoClass PortableNewProfileDlg
        /// </summary>
        [DispId(14)]
        [return: MarshalAs(UnmanagedType.BStr)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern string GetAttributeTextByID(
                        [In] IManage.AttributeID field);
        public virtual extern event _INewProfileDlgEvents_OnOKEventHandler OnOK;
        public virtual extern event _INewProfileDlgEvents_OnCancelEventHandler OnCancel;
        public virtual extern event _INewProfileDlgEvents_OnInitDialogEventHandler OnInitDialog;
        public virtual extern event _INewProfileDlgEvents_OnChangeEventHandler OnChange;
        public virtual extern event _INewProfileDlgEvents_PostOnInitDialogEventHandler PostOnInitDialog;
    }
    
    /// <summary>
    /// The class CoPortableProfileDlg supports the coclass PortableProfileDlg,
    /// which exposes the CLSID CLSID_{66835EC3-EB8C-11D2-BFF6-00C04F6803E0}.
    /// </summary>
    /// <remarks>
    /// Coclass PortableProfileDlg
    /// </remarks>
    [ClassInterface(ClassInterfaceType.None)]
    [ComSourceInterfaces(typeof(_IEditProfileDlgEvents))]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [Guid("66835EC3-EB8C-11D2-BFF6-00C04F6803E0")]
    [ComImport()]
    public class PortableProfileDlgClass : IEditProfileDlg, PortableProfileDlg, _IEditProfileDlgEvents_Event, INRTHelp {
        /// <param name="ParentWindow">
        /// [in] 
        /// </param>
        /// <summary>
        /// Dispatch interface MethodShow. Member of  CoClass PortableProfileDlg
        /// </summary>
        [DispId(1)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Show(
                        [In] int ParentWindow);
        
        /// <param name="AttributeNumber">
        /// [in] 
        /// </param>
        /// <summary>
        /// Dispatch interface MethodGetAttributeByID. Member of  CoClass PortableProfileDlg
        /// </summary>
        [DispId(5)]
        [return: MarshalAs(UnmanagedType.Struct)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern object GetAttributeByID(
                        [In] IManage.AttributeID AttributeNumber);
        
        /// <param name="field">
        /// [in] 
        /// </param>
        /// <param name="newVal">
        /// [in] VARIANT*
        /// </param>
        /// <param name="flag">
        /// [in] VARIANT_BOOL
        /// </param>
        /// <summary>
        /// Dispatch interface MethodSetAttributeValueByID. Member of  CoClass PortableProfileDlg
        /// </summary>
        [DispId(8)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void SetAttributeValueByID(
                        [In] IManage.AttributeID field, 
                        [In] [MarshalAs(UnmanagedType.Struct)] 
                        object newVal, 
                        [In] bool flag);
        
        /// <param name="field">
        /// [in] 
        /// </param>
        /// <summary>
        /// Dispatch interface MethodGetAttributeTextByID. Member of  CoClass PortableProfileDlg
        /// </summary>
        [DispId(11)]
        [return: MarshalAs(UnmanagedType.BStr)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern string GetAttributeTextByID(
                        [In] IManage.AttributeID field);
        public virtual extern event _IEditProfileDlgEvents_OnOKEventHandler OnOK;
        public virtual extern event _IEditProfileDlgEvents_OnCancelEventHandler OnCancel;
        public virtual extern event _IEditProfileDlgEvents_OnInitDialogEventHandler OnInitDialog;
        public virtual extern event _IEditProfileDlgEvents_OnChangeEventHandler OnChange;
    }
    
    /// <summary>
    /// The class CoPortableUpdate supports the coclass PortableUpdate,
    /// which exposes the CLSID CLSID_{3F252008-E304-11D2-BFF6-00C04F6803E0}.
    /// </summary>
    /// <remarks>
    /// Coclass PortableUpdate
    /// </remarks>
    [ClassInterface(ClassInterfaceType.None)]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [Guid("3F252008-E304-11D2-BFF6-00C04F6803E0")]
    [ComImport()]
    public class PortableUpdateClass : IPortableUpdate, PortableUpdate {

        /// <param name="db">
        /// [in] INRTDatabase*
        /// </param>
        /// <summary>
        /// Dispatch interface MethodWriteCaptions. Member of  CoClass PortableUpdate
        /// </summary>
        [DispId(1)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void WriteCaptions(
                        [In] [MarshalAs(UnmanagedType.Interface)] 
                        IManage.INRTDatabase db);
        
        /// <param name="db">
        /// [in] INRTDatabase*
        /// </param>
        /// <summary>
        /// Dispatch interface MethodWriteForms. Member of  CoClass PortableUpdate
        /// </summary>
        [DispId(2)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void WriteForms(
                        [In] [MarshalAs(UnmanagedType.Interface)] 
                        IManage.INRTDatabase db);
        
        /// <param name="docPath">
        /// [in] BSTR
        /// </param>
        /// <summary>
        /// Dispatch interface MethodGetDocumentFromPath. Member of  CoClass PortableUpdate
        /// </summary>
        [DispId(3)]
        [return: MarshalAs(UnmanagedType.Interface)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern IManage.NRTDocument GetDocumentFromPath(
                        [In] [MarshalAs(UnmanagedType.BStr)] 
                        string docPath);
        
        /// <param name="docPath">
        /// [in] BSTR
        /// </param>
        /// <param name="attrID">
        /// [in] AttributeID
        /// </param>
        /// <param name="docExists">
        /// [out] VARIANT_BOOL*
        /// </param>
        /// <summary>
        /// Dispatch interface MethodGetDocAttributeFromPath. Member of  CoClass PortableUpdate
        /// </summary>
        [DispId(4)]
        [return: MarshalAs(UnmanagedType.Struct)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern object GetDocAttributeFromPath(
                        [In] [MarshalAs(UnmanagedType.BStr)] 
                        string docPath, 
                        [In] IManage.AttributeID attrID, 
                        out bool docExists);
        
        /// <param name="doc">
        /// [in] NRTDocument*
        /// </param>
        /// <summary>
        /// Dispatch interface MethodMoveToEcho. Member of  CoClass PortableUpdate
        /// </summary>
        [DispId(5)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void MoveToEcho(
                        [In] [MarshalAs(UnmanagedType.Interface)] 
                        IManage.NRTDocument doc);
        
        /// <param name="pDoc">
        /// [in] NRTDocument*
        /// </param>
        /// <param name="bEcho">
        /// [in] VARIANT_BOOL
        /// </param>
        /// <summary>
        /// Dispatch interface MethodCreateLocalDocument. Member of  CoClass PortableUpdate
        /// </summary>
        [DispId(6)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void CreateLocalDocument(
                        [In] [MarshalAs(UnmanagedType.Interface)] 
                        IManage.NRTDocument pDoc, 
                        [In] bool bEcho);
        
        /// <param name="pDatabase">
        /// [in] INRTDatabase*
        /// </param>
        /// <summary>
        /// Dispatch interface MethodAreDocumentsCheckedout. Member of  CoClass PortableUpdate
        /// </summary>
        [DispId(7)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool AreDocumentsCheckedout(
                        [In] [MarshalAs(UnmanagedType.Interface)] 
                        IManage.INRTDatabase pDatabase);
        
        /// <param name="pDoc">
        /// [in] NRTDocument*
        /// </param>
        /// <param name="bEcho">
        /// [in] VARIANT_BOOL
        /// </param>
        /// <summary>
        /// Dispatch interface MethodUpdateDocumentProfile. Member of  CoClass PortableUpdate
        /// </summary>
        [DispId(8)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void UpdateDocumentProfile(
                        [In] [MarshalAs(UnmanagedType.Interface)] 
                        IManage.NRTDocument pDoc, 
                        [In] bool bEcho);
    }
    
    /// <summary>
    /// The class CoPrintCmd supports the coclass PrintCmd,
    /// which exposes the CLSID CLSID_{64EE6948-4F1E-11D2-A6E1-0060083A942D}.
    /// </summary>
    /// <remarks>
    /// Coclass PrintCmd
    /// </remarks>
    [ClassInterface(ClassInterfaceType.None)]
    [ComSourceInterfaces(typeof(_ICommandEvents))]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [Guid("64EE6948-4F1E-11D2-A6E1-0060083A942D")]
    [ComImport()]
    public class PrintCmdClass : ICommand, PrintCmd, _ICommandEvents_Event, ICommand2 {
        /// <param name="Context">
        /// [in] ContextItems*
        /// </param>
        /// <summary>
        /// Dispatch interface MethodInitialize. Member of  CoClass PrintCmd
        /// </summary>
        [DispId(15)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Initialize(
                        [In] [MarshalAs(UnmanagedType.Interface)] 
                        ContextItems Context);   
        
        /// <summary>
        /// Dispatch interface MethodUpdate. Member of  CoClass PrintCmd
        /// </summary>
        [DispId(16)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Update();
        
        /// <summary>
        /// Dispatch interface MethodExecute. Member of  CoClass PrintCmd
        /// </summary>
        [DispId(17)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Execute();
        public virtual extern event _ICommandEvents_PreOnOKEventHandler PreOnOK;
        public virtual extern event _ICommandEvents_PostOnOKEventHandler PostOnOK;
        public virtual extern event _ICommandEvents_OnCancelEventHandler OnCancel;
        public virtual extern event _ICommandEvents_OnInitDialogEventHandler OnInitDialog;
    }
}
