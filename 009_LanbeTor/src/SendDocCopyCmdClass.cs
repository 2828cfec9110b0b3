/*
 * Exposes a COM command to .NET: new SendDocCopyCmdClass() has the runtime create the COM class
 * registered under the Guid, and each extern member calls into that object.
 */
using System;
using System.Runtime.InteropServices;

namespace LanbeTor {

  [ComSourceInterfaces("LanbeTor._ICommandEvents\0\0")]
  [ClassInterface(ClassInterfaceType.None)]
  [Guid("9C8B85CA-E85E-11D2-A6F0-0060083A942D")]
  [TypeLibType(TypeLibTypeFlags.FCanCreate)]
  [ComImport()]
  public class SendDocCopyCmdClass : ICommand, SendDocCopyCmd, ICommand2, ICommandCPSink {
    [DispId(15)]
    public virtual extern void Initialize([In, MarshalAs(UnmanagedType.Interface)] ContextItems Context);
    [DispId(16)]
    public virtual extern void Update();
    [DispId(17)]
    public virtual extern void Execute();
    /// <summary>
    /// The three dialog sink methods receive their argument as an IDispatch pointer, so any object
    /// passed here is handed to COM through late binding.
    /// </summary>
    public virtual extern void OnOK([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
    public virtual extern void OnCancel([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
    public virtual extern void OnInitDialog([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
  }
}
