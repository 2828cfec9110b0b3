/*
 * Imports a native message dialog object; Show displays it under a parent window handle and
 * returns a MessageDlgButton value, and OptionChecked is read and written by index.
 */
namespace LanbeTor
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [ClassInterface(ClassInterfaceType.None), Guid("31723ACE-2965-11D2-8BC8-00A0C970A730"), TypeLibType((short) 2), ComImport]
    public class MessageDlgClass : IMessageDlg, MessageDlg, IMessageDlg2
    {
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(11)]
        public virtual extern LanbeTor.MessageDlgButton Show([In] int ParentWnd);
        /// <summary>
        /// C# cannot declare an indexed COM property, so its setter and getter appear as the
        /// methods set_OptionChecked and get_OptionChecked.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void set_OptionChecked([In] int index, [In] bool pVal);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool get_OptionChecked([In] int index);
    }
}
