namespace LanbeTor {
    using System.Reflection;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    
    
    /// <summary>
    /// ICancelable
    /// </summary>
    [TypeLibType(4304)]
    [ComImport()]
    [Guid("99C7044B-CE1F-11D5-8185-00C04F610E2C")]
    public interface ICancelable {
        /// <summary>
        /// Start
        /// </summary>
        [DispId(1)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void Start();

        /// <summary>
        /// End
        /// </summary>
        [DispId(2)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void End([In()] bool Succeeded);
    }

    /// <summary>
    /// ICheckedoutInfoDlg
    /// </summary>
    [TypeLibType(4160)]
    [Guid("714A4B91-1849-11D3-AD2D-00C04F6803D0")]
    [ComImport()]
    public interface ICheckedoutInfoDlg {
        /// <summary>
        /// Show
        /// </summary>
        [DispId(1)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void Show([In()] int ParentWindow);
    }

    /// <summary>
    /// ICheckinDlg
    /// </summary>
    [TypeLibType(4160)]
    [Guid("740C51BD-4837-11D2-A6DD-0060083A942D")]
    [ComImport()]
    public interface ICheckinDlg {
        /// <summary>
        /// Show
        /// </summary>
        [DispId(1)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void Show([In()] int ParentWindow);
    }

    /// <summary>
    /// ICheckoutDlg
    /// </summary>
    [TypeLibType(4160)]
    [Guid("740C51B5-4837-11D2-A6DD-0060083A942D")]
    [ComImport()]
    public interface ICheckoutDlg {
        /// <summary>
        /// Show
        /// </summary>
        [DispId(1)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void Show([In()] int ParentWindow);
    }

    /// <summary>
    /// ICommand
    /// </summary>
    [TypeLibType(4160)]
    [Guid("62F8CCF7-3C71-11D2-8B38-00A0C970A730")]
    [ComImport()]
    public interface ICommand {
        /// <summary>
        /// Initialize
        /// </summary>
        [DispId(15)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void Initialize([MarshalAs(UnmanagedType.Interface), In()] ContextItems Context);

        /// <summary>
        /// Update
        /// </summary>
        [DispId(16)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void Update();

        /// <summary>
        /// Execute
        /// </summary>
        [DispId(17)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void Execute();
    }

    /// <summary>
    /// ICommandCPSink
    /// </summary>
    [TypeLibType(4160)]
    [Guid("31679F05-3EBD-11D2-A6DD-0060083A942D")]
    [ComImport()]
    public interface ICommandCPSink {
        /// <summary>
        /// OnOK
        /// </summary>
        [DispId(1)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void OnOK([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);

        /// <summary>
        /// OnCancel
        /// </summary>
        [DispId(2)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void OnCancel([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);

        /// <summary>
        /// OnInitDialog
        /// </summary>
        [DispId(3)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void OnInitDialog([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
    }

    /// <summary>
    /// ICommandIdentity
    /// </summary>
    [TypeLibType(16)]
    [InterfaceType(ComInterfaceType.InterfaceIsIUnknown)]
    [Guid("05473A21-CDA0-11D2-8315-00A0C932328D")]
    [ComImport()]
    public interface ICommandIdentity {
        /// <summary>
        /// GetCommandClassID
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        System.Guid GetCommandClassID();
    }

    /// <summary>
    /// ICommandMgr
    /// </summary>
    [TypeLibType(4160)]
    [Guid("62F8CCEF-3C71-11D2-8B38-00A0C970A730")]
    [ComImport()]
    public interface ICommandMgr {
        /// <summary>
        /// Load
        /// </summary>
        [DispId(3)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void Load([MarshalAs(UnmanagedType.Struct), In()] object Source);

        /// <summary>
        /// Update
        /// </summary>
        [DispId(4)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void Update();
    }

    /// <summary>
    /// ICommands
    /// </summary>
    [DefaultMemberAttribute("Item")]
    [TypeLibType(4160)]
    [Guid("62F8CCF1-3C71-11D2-8B38-00A0C970A730")]
    [ComImport()]
    public interface ICommands : System.Collections.IEnumerable {
        /// <summary>
        /// Item
        /// </summary>
        [DispId(0)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.Interface)]
        ICommand Item([MarshalAs(UnmanagedType.BStr), In()] string Name);

        /// <summary>
        /// Add
        /// </summary>
        [DispId(2)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void Add([MarshalAs(UnmanagedType.Interface), In()] ICommand Command, [MarshalAs(UnmanagedType.BStr), In()] string AddBefore);

        /// <summary>
        /// Remove
        /// </summary>
        [DispId(3)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void Remove([MarshalAs(UnmanagedType.BStr), In()] string Name);

        /// <summary>
        /// _NewEnum
        /// </summary>
        [DispId(-4)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalType="System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler" +
            ", CustomMarshalers, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d5" +
            "0a3a")]
        new System.Collections.IEnumerator GetEnumerator();
    }

    /// <summary>
    /// IEditProfileDlg
    /// </summary>
    [TypeLibType(4160)]
    [Guid("1E6A883D-54C8-11D2-A6E2-0060083A942D")]
    [ComImport()]
    public interface IEditProfileDlg {
        /// <summary>
        /// Show
        /// </summary>
        [DispId(1)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void Show([In()] int ParentWindow);

        /// <summary>
        /// GetAttributeByID
        /// </summary>
        [DispId(5)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.Struct)]
        object GetAttributeByID([In()] IManage.AttributeID AttributeNumber);

        /// <summary>
        /// SetAttributeValueByID
        /// </summary>
        [DispId(8)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void SetAttributeValueByID([In()] IManage.AttributeID field, [MarshalAs(UnmanagedType.Struct), In()] object newVal, [In()] bool flag);

        /// <summary>
        /// GetAttributeTextByID
        /// </summary>
        [DispId(11)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string GetAttributeTextByID([In()] IManage.AttributeID field);
    }

    /// <summary>
    /// IExportDlg
    /// </summary>
    [TypeLibType(4160)]
    [Guid("FAB05273-EC51-11D2-AD20-00C04F6803D0")]
    [ComImport()]
    public interface IExportDlg {
        /// <summary>
        /// Show
        /// </summary>
        [DispId(1)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void Show([In()] int ParentWindow);
    }

    /// <summary>
    /// IFakeCallingObj
    /// </summary>
    [TypeLibType(4160)]
    [Guid("4D8501CD-43D9-470C-9860-AE0142BC8E53")]
    [ComImport()]
    public interface IFakeCallingObj {
        /// <summary>
        /// GetAttributeByID
        /// </summary>
        [DispId(1)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.Struct)]
        object GetAttributeByID([In()] IManage.imProfileAttributeID id);

        /// <summary>
        /// SetAttributeValueByID
        /// </summary>
        [DispId(2)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void SetAttributeValueByID([In()] IManage.imProfileAttributeID id, [MarshalAs(UnmanagedType.Struct), In()] object newVal, [In()] bool flag);
    }

    /// <summary>
    /// IFindListDlg
    /// </summary>
    [TypeLibType(4160)]
    [Guid("1CB4BA39-53EE-11D2-A6E2-0060083A942D")]
    [ComImport()]
    public interface IFindListDlg {
        /// <summary>
        /// Show
        /// </summary>
        [DispId(1)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void Show([In()] int ParentWindow);

        /// <summary>
        /// AddSearchString
        /// </summary>
        [DispId(6)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void AddSearchString([MarshalAs(UnmanagedType.BStr)] string bstrSearchString, int index);

        /// <summary>
        /// DeleteSearchString
        /// </summary>
        [DispId(7)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void DeleteSearchString(int index);

        /// <summary>
        /// FindNext
        /// </summary>
        [DispId(9)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void FindNext(int hWnd);
    }

    /// <summary>
    /// IFolderACLDlg
    /// </summary>
    [TypeLibType(4160)]
    [Guid("A91E7B5D-A4C1-11D2-A6E8-0060083A942D")]
    [ComImport()]
    public interface IFolderACLDlg {
        /// <summary>
        /// Show
        /// </summary>
        [DispId(1)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void Show([In()] int ParentWindow);
    }

    /// <summary>
    /// IHistoryDlg
    /// </summary>
    [TypeLibType(4160)]
    [Guid("8B1D59E7-4F14-11D2-A6E1-0060083A942D")]
    [ComImport()]
    public interface IHistoryDlg {
        /// <summary>
        /// Show
        /// </summary>
        [DispId(1)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void Show([In()] int ParentWindow);
    }

    /// <summary>
    /// ILocalAppDlg
    /// </summary>
    [TypeLibType(4160)]
    [Guid("BC0F70C5-03E0-11D3-AD29-00C04F6803D0")]
    [ComImport()]
    public interface ILocalAppDlg {
        /// <summary>
        /// Show
        /// </summary>
        [DispId(1)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void Show([In()] int ParentWindow);
    }

    /// <summary>
    /// ILoginDlg
    /// </summary>
    [TypeLibType(4160)]
    [Guid("7583B928-3857-11D2-ACDF-00A0C970F49D")]
    [ComImport()]
    public interface ILoginDlg {
        /// <summary>
        /// Show
        /// </summary>
        [DispId(1)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void Show([In()] int ParentWnd);
    }
}
