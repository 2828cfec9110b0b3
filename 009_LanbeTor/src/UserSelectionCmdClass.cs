/*
 * Exposes the COM command registered under this Guid to .NET. Constructing UserSelectionCmdClass
 * creates the COM object, and each extern member, including the dialog callbacks, runs inside it.
 */
using System;
using System.Runtime.InteropServices;

namespace LanbeTor {

  [ComSourceInterfaces("LanbeTor._ICommandEvents\0\0")]
  [ClassInterface(ClassInterfaceType.None)]
  [Guid("1CB4BA40-53EE-11D2-A6E2-0060083A942D")]
  [TypeLibType(TypeLibTypeFlags.FCanCreate)]
  [ComImport()]
  public class UserSelectionCmdClass : ICommand, UserSelectionCmd, ICommand2, ICommandCPSink {
    /// <summary>
    /// DispIds 15 to 17 let late-bound callers reach Initialize, Update and Execute, and Initialize
    /// receives ContextItems as an interface pointer.
    /// </summary>
    [DispId(15)]
    public virtual extern void Initialize([In, MarshalAs(UnmanagedType.Interface)] ContextItems Context);
    [DispId(16)]
    public virtual extern void Update();
    [DispId(17)]
    public virtual extern void Execute();
    public virtual extern void OnOK([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
    public virtual extern void OnCancel([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
    public virtual extern void OnInitDialog([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
  }
}
