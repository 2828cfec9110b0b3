namespace LanbeTor
{
    using System.Runtime.InteropServices;

    // Interfaces the classes list whose GUIDs these declarations do not carry; they hold only
    // what a class or caller here uses.

    /// <summary>
    /// Context handed to ICommand.Initialize.
    /// </summary>
    [TypeLibType((short) 4160)]
    public interface ContextItems
    {
    }

    [TypeLibType((short) 4160)]
    public interface ICommand2
    {
    }

    [TypeLibType((short) 4160)]
    public interface INRTHelp
    {
    }

    [TypeLibType((short) 4160)]
    public interface ICheckinDlgSaveAsFormat
    {
    }

    [TypeLibType((short) 4160)]
    public interface IEditProfileExtra
    {
    }

    [TypeLibType((short) 4160)]
    public interface IFakeCallingObjHwnd
    {
    }

    [TypeLibType((short) 4160)]
    public interface IFolderACLObject
    {
    }

    [TypeLibType((short) 4160)]
    public interface INewProfileExtra
    {
    }

    [TypeLibType((short) 4160)]
    public interface IRegisterServerDlg2
    {
    }

    [TypeLibType((short) 4160)]
    public interface ISearchDlgExtra
    {
    }

    [TypeLibType((short) 4160)]
    public interface ISelectionDlg2
    {
    }
}
