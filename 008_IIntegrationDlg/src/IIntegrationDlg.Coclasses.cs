/*
 * Gives the dialog COM classes their managed shape: each event interface pairs a COM source
 * interface with the provider class that attaches handlers to it, and each coclass interface joins
 * a dialog's methods with its events. Adding a handler through a dialog reference goes through its
 * event interface to that interface's provider, which looks up the connection point on first use.
 * Writing new on a coclass interface creates the class named in its CoClass attribute.
 */
namespace IIntegrationDlg
{
    using System.Runtime.InteropServices;

    /// <summary>
    /// ComEventInterface makes the runtime create the named provider, passing it the dialog's COM
    /// object, and send each add and remove of these events to that provider. ComVisible(false)
    /// keeps the interface out of what COM sees.
    /// </summary>
    [ComVisible(false), ComEventInterface(typeof(_IAddToFavoritesDlgEvents), typeof(_IAddToFavoritesDlgEvents_EventProvider))]
    public interface _IAddToFavoritesDlgEvents_Event
    {
        /// <summary>
        /// The provider implements this interface, so these three events must match the provider's
        /// event members by name and delegate type.
        /// </summary>
        event _IAddToFavoritesDlgEvents_OnOKEventHandler OnOK;
        event _IAddToFavoritesDlgEvents_OnCancelEventHandler OnCancel;
        event _IAddToFavoritesDlgEvents_OnInitDialogEventHandler OnInitDialog;
    }

    [ComVisible(false), ComEventInterface(typeof(_IBrowseFoldersDlgEvents), typeof(_IBrowseFoldersDlgEvents_EventProvider))]
    public interface _IBrowseFoldersDlgEvents_Event
    {
        event _IBrowseFoldersDlgEvents_OnOKEventHandler OnOK;
        event _IBrowseFoldersDlgEvents_OnCancelEventHandler OnCancel;
        event _IBrowseFoldersDlgEvents_OnInitDialogEventHandler OnInitDialog;
    }

    /// <summary>
    /// This provider keeps its own lock, sink list and connection point. Handlers on this dialog
    /// therefore share no state with handlers on the other dialogs.
    /// </summary>
    [ComVisible(false), ComEventInterface(typeof(_IConfigCommonDlgEvents), typeof(_IConfigCommonDlgEvents_EventProvider))]
    public interface _IConfigCommonDlgEvents_Event
    {
        event _IConfigCommonDlgEvents_OnOKEventHandler OnOK;
        event _IConfigCommonDlgEvents_OnCancelEventHandler OnCancel;
        event _IConfigCommonDlgEvents_OnInitDialogEventHandler OnInitDialog;
    }

    [ComVisible(false), ComEventInterface(typeof(_IDocOpenDlgEvents), typeof(_IDocOpenDlgEvents_EventProvider))]
    public interface _IDocOpenDlgEvents_Event
    {
        event _IDocOpenDlgEvents_OnOKEventHandler OnOK;
        event _IDocOpenDlgEvents_OnCancelEventHandler OnCancel;
        event _IDocOpenDlgEvents_OnInitDialogEventHandler OnInitDialog;
    }

    /// <summary>
    /// Handlers added to any of these three events share one connection point on the favourites
    /// provider. That point is released only after the last of them is removed.
    /// </summary>
    [ComVisible(false), ComEventInterface(typeof(_IFavoritesDlgEvents), typeof(_IFavoritesDlgEvents_EventProvider))]
    public interface _IFavoritesDlgEvents_Event
    {
        event _IFavoritesDlgEvents_OnOKEventHandler OnOK;
        event _IFavoritesDlgEvents_OnCancelEventHandler OnCancel;
        event _IFavoritesDlgEvents_OnInitDialogEventHandler OnInitDialog;
    }

    [ComVisible(false), ComEventInterface(typeof(_IImportLinksDlgEvents), typeof(_IImportLinksDlgEvents_EventProvider))]
    public interface _IImportLinksDlgEvents_Event
    {
        event _IImportLinksDlgEvents_OnOKEventHandler OnOK;
        event _IImportLinksDlgEvents_OnCancelEventHandler OnCancel;
        event _IImportLinksDlgEvents_OnInitDialogEventHandler OnInitDialog;
    }

    [ComVisible(false), ComEventInterface(typeof(_IPortableDocOpenDlgEvents), typeof(_IPortableDocOpenDlgEvents_EventProvider))]
    public interface _IPortableDocOpenDlgEvents_Event
    {
        event _IPortableDocOpenDlgEvents_OnOKEventHandler OnOK;
        event _IPortableDocOpenDlgEvents_OnCancelEventHandler OnCancel;
        event _IPortableDocOpenDlgEvents_OnInitDialogEventHandler OnInitDialog;
    }

    [ComVisible(false), ComEventInterface(typeof(_ISendOptionsDlgEvents), typeof(_ISendOptionsDlgEvents_EventProvider))]
    public interface _ISendOptionsDlgEvents_Event
    {
        event _ISendOptionsDlgEvents_OnOKEventHandler OnOK;
        event _ISendOptionsDlgEvents_OnCancelEventHandler OnCancel;
        event _ISendOptionsDlgEvents_OnInitDialogEventHandler OnInitDialog;
    }

    // Coclass interfaces: each carries its default interface's GUID and names the class to create.
    [ComImport, Guid("8722388E-D253-43AD-8AF1-47CB7BD12C5E"), CoClass(typeof(AddToFavoritesDlgClass))]
    public interface AddToFavoritesDlg : IAddToFavoritesDlg, _IAddToFavoritesDlgEvents_Event
    {
    }

    /// <summary>
    /// This dialog inherits no event interface, so no events can be handled through it.
    /// </summary>
    [ComImport, Guid("D813851B-0012-11D4-AAC0-00C04F6803D1"), CoClass(typeof(AdvancedOptionsDlgClass))]
    public interface AdvancedOptionsDlg : IDualAdvancedOptionsDlg
    {
    }

    [ComImport, Guid("4F260DF1-FE3C-47F9-9D34-2AE93B4CE5CC"), CoClass(typeof(BrowseFoldersDlgClass))]
    public interface BrowseFoldersDlg : IDualBrowseFoldersDlg2, _IBrowseFoldersDlgEvents_Event
    {
    }

    /// <summary>
    /// It inherits both interfaces, so one reference can call the dialog's methods and also take
    /// OnOK, OnCancel and OnInitDialog handlers.
    /// </summary>
    [ComImport, Guid("FD81CBE9-8A88-11D5-AB6D-00C04F6803D1"), CoClass(typeof(ConfigCommonDlgClass))]
    public interface ConfigCommonDlg : IConfigCommonDlg, _IConfigCommonDlgEvents_Event
    {
    }

    [ComImport, Guid("9C7DA825-0ACD-11D6-BBA1-00C04F610D7A"), CoClass(typeof(DocListDlgClass))]
    public interface DocListDlg : IDocListDlg, _IDocListDlgEvents_Event
    {
    }

    [ComImport, Guid("6AD1062A-996D-4F4A-B974-179C8609B137"), CoClass(typeof(DocOpenDlgClass))]
    public interface DocOpenDlg : IDualDocOpenDlg5, _IDocOpenDlgEvents_Event
    {
    }

    [ComImport, Guid("3B4C3022-203A-41A0-9069-2FCB60737B82"), CoClass(typeof(FavoritesDlgClass))]
    public interface FavoritesDlg : IDualFavoritesDlg, _IFavoritesDlgEvents_Event
    {
    }

    [ComImport, Guid("917932D1-FFCF-11D5-BB9A-00C04F610D7A"), CoClass(typeof(ImportLinksDlgClass))]
    public interface ImportLinksDlg : IImportLinksDlg, _IImportLinksDlgEvents_Event
    {
    }

    [ComImport, Guid("2660FC53-4370-4E83-B45C-1516E677A0F0"), CoClass(typeof(OrganizeFavoritesDlgClass))]
    public interface OrganizeFavoritesDlg : IDualOrganizeFavoritesDlg, _IOrganizeFavoritesDlgEvents_Event
    {
    }

    [ComImport, Guid("5C079309-A56A-11D6-ABF8-00C04F6803D1"), CoClass(typeof(PortableDocOpenDlgClass))]
    public interface PortableDocOpenDlg : IPortableDualDocOpenDlg2, _IPortableDocOpenDlgEvents_Event
    {
    }

    [ComImport, Guid("6A59C0D9-A14E-11D4-B969-00C04F093D23"), CoClass(typeof(SaveEmailDlgClass))]
    public interface SaveEmailDlg : ISaveEmailDlg, _ISaveEmailDlgEvents_Event
    {
    }

    /// <summary>
    /// As with the other dialogs, its events come from the inherited event interface, whose adds
    /// and removes go to the send-options provider.
    /// </summary>
    [ComImport, Guid("587B3A5D-5D38-4379-B2A0-6262F2EDF9C1"), CoClass(typeof(SendOptionsDlgClass))]
    public interface SendOptionsDlg : ISendOptionsDlg, _ISendOptionsDlgEvents_Event
    {
    }
}
