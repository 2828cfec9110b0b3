/*
 * Declares coclass interfaces, so that `new` on an interface name creates the class named in its
 * CoClass attribute, and the result can be used through every interface it inherits. Seven of the
 * ten interfaces carry the same Guid and differ only in the class they create and the interfaces
 * they list.
 */
namespace MiviTor
{
    using System.Runtime.InteropServices;

    // Coclass interfaces: each carries its default interface's GUID and names the class to create.
    [ComImport, Guid("62F8CCF7-3C71-11D2-8B38-00A0C970A730"), CoClass(typeof(SendLatestVerCmdClass))]
    public interface SendLatestVerCmd : LanbeTor.ICommand, LanbeTor.ICommand2, LanbeTor.ICommandCPSink
    {
    }

    /// <summary>
    /// Because this Guid matches the other command interfaces, a cast to any of them performs the
    /// same QueryInterface, and the cast succeeds on any object that supports that interface, not
    /// only on the class named here.
    /// </summary>
    [ComImport, Guid("62F8CCF7-3C71-11D2-8B38-00A0C970A730"), CoClass(typeof(SendRecipientVerCmdClass))]
    public interface SendRecipientVerCmd : LanbeTor.ICommand, LanbeTor.ICommand2, LanbeTor.ICommandCPSink
    {
    }

    [ComImport, Guid("D7E9C6E7-6046-43E9-BB9C-C9CFE18555A7"), CoClass(typeof(ConnectServersDlgClass))]
    public interface ConnectServersDlg : MiviTor.IConnectServersDlg
    {
    }

    /// <summary>
    /// ConnectServersCmd and OffsiteSyncOptionsCmd list ICommand and ICommand2 without
    /// ICommandCPSink, so casting them to that interface is not declared here.
    /// </summary>
    [ComImport, Guid("62F8CCF7-3C71-11D2-8B38-00A0C970A730"), CoClass(typeof(ConnectServersCmdClass))]
    public interface ConnectServersCmd : LanbeTor.ICommand, LanbeTor.ICommand2
    {
    }

    [ComImport, Guid("62F8CCF7-3C71-11D2-8B38-00A0C970A730"), CoClass(typeof(AppExitSyncCmdClass))]
    public interface AppExitSyncCmd : LanbeTor.ICommand, LanbeTor.ICommand2, LanbeTor.ICommandCPSink
    {
    }

    [ComImport, Guid("62F8CCF7-3C71-11D2-8B38-00A0C970A730"), CoClass(typeof(OffSiteSyncCmd2Class))]
    public interface OffSiteSyncCmd2 : LanbeTor.ICommand, LanbeTor.ICommand2, LanbeTor.ICommandCPSink
    {
    }

    /// <summary>
    /// Inheriting an event interface lets handlers be added to dialog events directly on this type,
    /// and the runtime routes them through that interface's event provider.
    /// </summary>
    [ComImport, Guid("41CBC5EB-7CEF-4A1E-AA23-56EE9B7C3671"), CoClass(typeof(OffSiteSynchDlgClass))]
    public interface OffSiteSynchDlg : IOffSiteSynchDlg, LanbeTor._IDialogEvents_Event
    {
    }

    [ComImport, Guid("62F8CCF7-3C71-11D2-8B38-00A0C970A730"), CoClass(typeof(OffsiteSyncOptionsCmdClass))]
    public interface OffsiteSyncOptionsCmd : LanbeTor.ICommand, LanbeTor.ICommand2
    {
    }

    [ComImport, Guid("A8772BCC-EBB0-4233-87AB-704386B4DFBE"), CoClass(typeof(OffsiteSyncOptionsDlgClass))]
    public interface OffsiteSyncOptionsDlg : IOffsiteSyncOptionsDlg
    {
    }

    [ComImport, Guid("62F8CCF7-3C71-11D2-8B38-00A0C970A730"), CoClass(typeof(SendThisVerCmdClass))]
    public interface SendThisVerCmd : LanbeTor.ICommand, LanbeTor.ICommand2, LanbeTor.ICommandCPSink
    {
    }
}
