#pragma warning disable CS1591

namespace MiviTor
{
    /// <summary>
    /// The Guid is the class id the runtime activates when this type is constructed. ComImport
    /// makes the type only a proxy for that COM object. ClassInterfaceType.None builds no class
    /// interface, so callers reach the object only through the interfaces it lists, and FCanCreate
    /// marks it as creatable.
    /// </summary>
    [System.Runtime.InteropServices.GuidAttribute("F3F73455-2722-426D-99BA-B64AD0497DFF")]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FCanCreate)]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.None)]
    [System.Runtime.InteropServices.ComImportAttribute()]
    public class ConnectServersDlgClass : MiviTor.IConnectServersDlg, MiviTor.ConnectServersDlg
    {
        /// <summary>
        /// Dispatch ids are used only on late-bound IDispatch calls. A call made through an
        /// interface reference uses that interface's vtable slot, so ids here need not be
        /// consecutive: this class uses 1 and 4.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1)]
        public virtual extern void Show(int hwndParent);
        /// <summary>
        /// Cleanup passes and returns nothing. Because COM-imported methods do not preserve
        /// signatures by default, a failing HRESULT from the object surfaces as a COMException
        /// rather than as a return value.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(4)]
        public virtual extern void Cleanup();
    }

    /// <summary>
    /// Uses the same activation scheme as the dialog class but with its own class id. Its members
    /// cover the LanbeTor.ICommand properties and methods plus LargeBitmap and TextLabel.
    /// </summary>
    [System.Runtime.InteropServices.GuidAttribute("B5D4510C-BF3D-46F8-B171-51106B8D7CCC")]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FCanCreate)]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.None)]
    [System.Runtime.InteropServices.ComImportAttribute()]
    public class ConnectServersCmdClass : LanbeTor.ICommand, MiviTor.ConnectServersCmd, LanbeTor.ICommand2
    {
        /// <summary>
        /// The getter and setter share DispId 2 because a COM property's get and put are one
        /// dispatch member told apart by invoke kind. BStr marshalling converts a .NET string to a
        /// BSTR on the way in and copies, then frees, the returned BSTR on the way out.
        /// </summary>
        public virtual extern string Name
        {
            [System.Runtime.InteropServices.DispIdAttribute(2)]
            [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)]
            get;
            // InAttribute marks the value as flowing only into the COM object, so nothing is
            // copied back to the caller after the put.
            [System.Runtime.InteropServices.DispIdAttribute(2)]
            [param: System.Runtime.InteropServices.InAttribute()]
            [param: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)]
            set;
        }
        public virtual extern string Title
        {
            [System.Runtime.InteropServices.DispIdAttribute(3)]
            [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)]
            get;
            [System.Runtime.InteropServices.DispIdAttribute(3)]
            [param: System.Runtime.InteropServices.InAttribute()]
            [param: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)]
            set;
        }
        public virtual extern LanbeTor.CommandType Type
        {
            [System.Runtime.InteropServices.DispIdAttribute(4)]
            get;
            [System.Runtime.InteropServices.DispIdAttribute(4)]
            [param: System.Runtime.InteropServices.InAttribute()]
            set;
        }
        /// <summary>
        /// Status and Options cross as plain 32-bit ints by value. Which values or bits they accept
        /// is decided by the COM object, not by this declaration.
        /// </summary>
        public virtual extern int Status
        {
            [System.Runtime.InteropServices.DispIdAttribute(5)]
            get;
            [System.Runtime.InteropServices.DispIdAttribute(5)]
            [param: System.Runtime.InteropServices.InAttribute()]
            set;
        }
        public virtual extern int Options
        {
            [System.Runtime.InteropServices.DispIdAttribute(6)]
            get;
            [System.Runtime.InteropServices.DispIdAttribute(6)]
            [param: System.Runtime.InteropServices.InAttribute()]
            set;
        }
        public virtual extern string MenuText
        {
            [System.Runtime.InteropServices.DispIdAttribute(7)]
            [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)]
            get;
            [System.Runtime.InteropServices.DispIdAttribute(7)]
            [param: System.Runtime.InteropServices.InAttribute()]
            [param: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)]
            set;
        }
        /// <summary>
        /// Struct on an object parameter marshals it as a VARIANT. Bitmap can therefore carry
        /// whatever the COM side stores there, unwrapped into the matching .NET type when read: an
        /// integer variant becomes a boxed int, an interface pointer a COM object wrapper.
        /// </summary>
        public virtual extern object Bitmap
        {
            [System.Runtime.InteropServices.DispIdAttribute(8)]
            [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)]
            get;
            [System.Runtime.InteropServices.DispIdAttribute(8)]
            [param: System.Runtime.InteropServices.InAttribute()]
            [param: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)]
            set;
        }
        public virtual extern int Accelerator
        {
            [System.Runtime.InteropServices.DispIdAttribute(9)]
            get;
            [System.Runtime.InteropServices.DispIdAttribute(9)]
            [param: System.Runtime.InteropServices.InAttribute()]
            set;
        }
        public virtual extern string HelpText
        {
            [System.Runtime.InteropServices.DispIdAttribute(10)]
            [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)]
            get;
            [System.Runtime.InteropServices.DispIdAttribute(10)]
            [param: System.Runtime.InteropServices.InAttribute()]
            [param: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)]
            set;
        }
        public virtual extern string HelpFile
        {
            [System.Runtime.InteropServices.DispIdAttribute(11)]
            [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)]
            get;
            [System.Runtime.InteropServices.DispIdAttribute(11)]
            [param: System.Runtime.InteropServices.InAttribute()]
            [param: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)]
            set;
        }
        public virtual extern int HelpID
        {
            [System.Runtime.InteropServices.DispIdAttribute(12)]
            get;
            [System.Runtime.InteropServices.DispIdAttribute(12)]
            [param: System.Runtime.InteropServices.InAttribute()]
            set;
        }
        /// <summary>
        /// Context has a getter only, so managed code can read it through this class but not assign
        /// it; Initialize is the member here that accepts a ContextItems. Interface marshalling
        /// hands over the COM interface pointer itself rather than a copy of the data behind it.
        /// </summary>
        public virtual extern LanbeTor.ContextItems Context
        {
            [System.Runtime.InteropServices.DispIdAttribute(13)]
            [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)]
            get;
        }
        public virtual extern LanbeTor.Commands SubCommands
        {
            [System.Runtime.InteropServices.DispIdAttribute(14)]
            [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)]
            get;
            [System.Runtime.InteropServices.DispIdAttribute(14)]
            [param: System.Runtime.InteropServices.InAttribute()]
            [param: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)]
            set;
        }
        /// <summary>
        /// Initialize receives its argument as an interface pointer under dispatch id 15. The
        /// parameter shares the name Context with the property, but inside this signature the name
        /// means only the argument.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(15)]
        public virtual extern void Initialize([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)] LanbeTor.ContextItems Context);
        /// <summary>
        /// Update and Execute take no arguments and return nothing, so they can act only on what
        /// the COM object already holds.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(16)]
        public virtual extern void Update();
        [System.Runtime.InteropServices.DispIdAttribute(17)]
        public virtual extern void Execute();
        /// <summary>
        /// LargeBitmap and TextLabel carry no DispIdAttribute, so this class fixes no dispatch id
        /// for them. LargeBitmap crosses as a VARIANT like Bitmap, and TextLabel as a BSTR like
        /// Name.
        /// </summary>
        public virtual extern object LargeBitmap
        {
            [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)]
            get;
            [param: System.Runtime.InteropServices.InAttribute()]
            [param: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)]
            set;
        }
        public virtual extern string TextLabel
        {
            [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)]
            get;
            [param: System.Runtime.InteropServices.InAttribute()]
            [param: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)]
            set;
        }
    }

    /// <summary>
    /// ComSourceInterfaces takes a list of event interface names separated by null characters and
    /// ended by a double null. Here that list holds the single name LanbeTor._ICommandEvents, and
    /// the runtime uses it to connect managed event handlers to the object's connection points.
    /// </summary>
    [System.Runtime.InteropServices.GuidAttribute("EBF70984-09D8-47B4-9D35-8D2F5D73B6B9")]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FCanCreate)]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.None)]
    [System.Runtime.InteropServices.ComSourceInterfaces("LanbeTor._ICommandEvents\0\0")]
    [System.Runtime.InteropServices.ComImportAttribute()]
    public class AppExitSyncCmdClass : LanbeTor.ICommand, MiviTor.AppExitSyncCmd, LanbeTor.ICommand2, LanbeTor.ICommandCPSink
    {
        /// <summary>
        /// Members repeat ConnectServersCmdClass with the same DispIds, because both implement
        /// LanbeTor.ICommand and must present identical ids.
        /// </summary>
        public virtual extern string Name
        {
            [System.Runtime.InteropServices.DispIdAttribute(2)]
            [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)]
            get;
            [System.Runtime.InteropServices.DispIdAttribute(2)]
            [param: System.Runtime.InteropServices.InAttribute()]
            [param: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)]
            set;
        }
        public virtual extern string Title
        {
            [System.Runtime.InteropServices.DispIdAttribute(3)]
            [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)]
            get;
            [System.Runtime.InteropServices.DispIdAttribute(3)]
            [param: System.Runtime.InteropServices.InAttribute()]
            [param: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)]
            set;
        }
        /// <summary>
        /// Type is declared without MarshalAs on either accessor, so it crosses with the default
        /// marshalling for LanbeTor.CommandType.
        /// </summary>
        public virtual extern LanbeTor.CommandType Type
        {
            [System.Runtime.InteropServices.DispIdAttribute(4)]
            get;
            [System.Runtime.InteropServices.DispIdAttribute(4)]
            [param: System.Runtime.InteropServices.InAttribute()]
            set;
        }
        public virtual extern int Status
        {
            [System.Runtime.InteropServices.DispIdAttribute(5)]
            get;
            [System.Runtime.InteropServices.DispIdAttribute(5)]
            [param: System.Runtime.InteropServices.InAttribute()]
            set;
        }
        public virtual extern int Options
        {
            [System.Runtime.InteropServices.DispIdAttribute(6)]
            get;
            [System.Runtime.InteropServices.DispIdAttribute(6)]
            [param: System.Runtime.InteropServices.InAttribute()]
            set;
        }
        public virtual extern string MenuText
        {
            [System.Runtime.InteropServices.DispIdAttribute(7)]
            [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)]
            get;
            [System.Runtime.InteropServices.DispIdAttribute(7)]
            [param: System.Runtime.InteropServices.InAttribute()]
            [param: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)]
            set;
        }
        public virtual extern object Bitmap
        {
            [System.Runtime.InteropServices.DispIdAttribute(8)]
            [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)]
            get;
            [System.Runtime.InteropServices.DispIdAttribute(8)]
            [param: System.Runtime.InteropServices.InAttribute()]
            [param: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)]
            set;
        }
        public virtual extern int Accelerator
        {
            [System.Runtime.InteropServices.DispIdAttribute(9)]
            get;
            [System.Runtime.InteropServices.DispIdAttribute(9)]
            [param: System.Runtime.InteropServices.InAttribute()]
            set;
        }
        public virtual extern string HelpText
        {
            [System.Runtime.InteropServices.DispIdAttribute(10)]
            [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)]
            get;
            [System.Runtime.InteropServices.DispIdAttribute(10)]
            [param: System.Runtime.InteropServices.InAttribute()]
            [param: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)]
            set;
        }
        public virtual extern string HelpFile
        {
            [System.Runtime.InteropServices.DispIdAttribute(11)]
            [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)]
            get;
            [System.Runtime.InteropServices.DispIdAttribute(11)]
            [param: System.Runtime.InteropServices.InAttribute()]
            [param: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)]
            set;
        }
        public virtual extern int HelpID
        {
            [System.Runtime.InteropServices.DispIdAttribute(12)]
            get;
            [System.Runtime.InteropServices.DispIdAttribute(12)]
            [param: System.Runtime.InteropServices.InAttribute()]
            set;
        }
        /// <summary>
        /// As in the other command class, Context is get-only here. A caller that treats both
        /// classes as LanbeTor.ICommand sees the same read-only shape.
        /// </summary>
        public virtual extern LanbeTor.ContextItems Context
        {
            [System.Runtime.InteropServices.DispIdAttribute(13)]
            [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)]
            get;
        }
        public virtual extern LanbeTor.Commands SubCommands
        {
            [System.Runtime.InteropServices.DispIdAttribute(14)]
            [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)]
            get;
            [System.Runtime.InteropServices.DispIdAttribute(14)]
            [param: System.Runtime.InteropServices.InAttribute()]
            [param: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)]
            set;
        }
        /// <summary>
        /// Initialize has the same signature and dispatch id here as in the other command class.
        /// One LanbeTor.ICommand reference can therefore initialize either object without knowing
        /// which class it holds.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(15)]
        public virtual extern void Initialize([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)] LanbeTor.ContextItems Context);
        [System.Runtime.InteropServices.DispIdAttribute(16)]
        public virtual extern void Update();
        [System.Runtime.InteropServices.DispIdAttribute(17)]
        public virtual extern void Execute();
        /// <summary>
        /// LargeBitmap and TextLabel again carry no DispIdAttribute. This class leaves their ids
        /// unfixed just as the other command class does.
        /// </summary>
        public virtual extern object LargeBitmap
        {
            [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)]
            get;
            [param: System.Runtime.InteropServices.InAttribute()]
            [param: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)]
            set;
        }
        public virtual extern string TextLabel
        {
            [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)]
            get;
            [param: System.Runtime.InteropServices.InAttribute()]
            [param: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)]
            set;
        }
        /// <summary>
        /// OnOK takes one object marshalled as an IDispatch pointer, so the argument must be an
        /// object that can be exposed through IDispatch. Like the two callbacks after it, it has no
        /// DispIdAttribute and returns nothing.
        /// </summary>
        public virtual extern void OnOK([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.IDispatch)] object pMyInterface);
        /// <summary>
        /// OnCancel takes the same single IDispatch argument as OnOK. A failing HRESULT from the
        /// COM side again surfaces as an exception.
        /// </summary>
        public virtual extern void OnCancel([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.IDispatch)] object pMyInterface);
        /// <summary>
        /// OnInitDialog has the same one-argument shape. These three callbacks, together with the
        /// ICommandCPSink interface and the event source declared on the class, are the only
        /// members beyond the ICommand and ICommand2 set shared with the other command class.
        /// </summary>
        public virtual extern void OnInitDialog([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.IDispatch)] object pMyInterface);
    }
}
