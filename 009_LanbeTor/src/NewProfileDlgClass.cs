/*
 * Imports a native dialog object; callers show it under a parent window handle, read and write its
 * values by attribute id, and follow it through five events, including OnChange and
 * PostOnInitDialog.
 */
namespace LanbeTor
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [TypeLibType((short) 2), Guid("1E6A8842-54C8-11D2-A6E2-0060083A942D"), ClassInterface(ClassInterfaceType.None), ComImport, ComSourceInterfaces(typeof(_INewProfileDlgEvents))]
    public class NewProfileDlgClass : INewProfileDlg, NewProfileDlg, _INewProfileDlgEvents_Event, INRTHelp, INewProfileExtra
    {
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(1)]
        public virtual extern void Show([In] int ParentWindow);
        /// <summary>
        /// The return value is marshaled as a VARIANT and arrives as a boxed object, so check its
        /// type before casting.
        /// </summary>
        [DispId(5), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)][return: MarshalAs(UnmanagedType.Struct)]
        public virtual extern object GetAttributeByID([In] IManage.AttributeID field);
        /// <summary>
        /// This method returns the field as a BSTR, which is converted to a managed string.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)][return: MarshalAs(UnmanagedType.BStr)][DispId(14)]
        public virtual extern string GetAttributeTextByID([In] IManage.AttributeID field);
        /// <summary>
        /// newVal is passed as a VARIANT, and the native object decides what flag means.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(6)]
        public virtual extern void SetAttributeValueByID([In] IManage.AttributeID field, [In, MarshalAs(UnmanagedType.Struct)] object newVal, [In] bool flag);
        /// <summary>
        /// The five extern events attach through _INewProfileDlgEvents, the source interface named
        /// on the class.
        /// </summary>
        public virtual extern event _INewProfileDlgEvents_OnOKEventHandler OnOK;
        public virtual extern event _INewProfileDlgEvents_OnCancelEventHandler OnCancel;
        public virtual extern event _INewProfileDlgEvents_OnInitDialogEventHandler OnInitDialog;
        public virtual extern event _INewProfileDlgEvents_OnChangeEventHandler OnChange;
        public virtual extern event _INewProfileDlgEvents_PostOnInitDialogEventHandler PostOnInitDialog;
    }
}
