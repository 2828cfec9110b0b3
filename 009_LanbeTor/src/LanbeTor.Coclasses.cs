/*
 * Declares the managed view of a COM type library's creatable classes and the outgoing event sets
 * they raise. Each `_I…Events_Event` interface pairs a COM source interface with an event provider
 * type through ComEventInterface. When a handler is added to one of its .NET events, the runtime
 * creates that provider, which connects to the COM object's connection point and forwards
 * callbacks to the delegates. Each coclass interface lists the interfaces its class implements,
 * and its CoClass attribute lets an expression such as `new CheckoutDlg()` compile into creating
 * the matching `…Class` type and casting the result back to the interface.
 */
namespace LanbeTor
{
    using System.Runtime.InteropServices;

    /// <summary>
    /// Groups the three notifications of the checked-out-info dialog. ComVisible(false) keeps this
    /// managed-only adapter out of any type library exported from the assembly, because COM code
    /// talks to _ICheckedoutInfoDlgEvents itself. Adding a handler to one of these events makes the
    /// runtime instantiate _ICheckedoutInfoDlgEvents_EventProvider to do the connection-point work.
    /// Removing a handler goes through the same provider.
    /// </summary>
    [ComVisible(false), ComEventInterface(typeof(_ICheckedoutInfoDlgEvents), typeof(_ICheckedoutInfoDlgEvents_EventProvider))]
    public interface _ICheckedoutInfoDlgEvents_Event
    {
        /// <summary>
        /// The runtime forwards each add and remove accessor to the provider method of the same
        /// name. An event here must therefore keep the name and delegate type that the provider
        /// declares.
        /// </summary>
        event _ICheckedoutInfoDlgEvents_OnOKEventHandler OnOK;
        event _ICheckedoutInfoDlgEvents_OnCancelEventHandler OnCancel;
        event _ICheckedoutInfoDlgEvents_OnInitDialogEventHandler OnInitDialog;
    }

    /// <summary>
    /// Same OK, Cancel and init trio for the check-in dialog. CheckinDlg below inherits this
    /// interface, so a CheckinDlg reference exposes these events without a cast.
    /// </summary>
    [ComVisible(false), ComEventInterface(typeof(_ICheckinDlgEvents), typeof(_ICheckinDlgEvents_EventProvider))]
    public interface _ICheckinDlgEvents_Event
    {
        event _ICheckinDlgEvents_OnOKEventHandler OnOK;
        event _ICheckinDlgEvents_OnCancelEventHandler OnCancel;
        event _ICheckinDlgEvents_OnInitDialogEventHandler OnInitDialog;
    }

    /// <summary>
    /// Event set mixed into CheckoutDlg. It has the same shape as the other dialog event interfaces
    /// but its own source interface and provider, so handlers attached here never see another
    /// dialog's callbacks.
    /// </summary>
    [ComVisible(false), ComEventInterface(typeof(_ICheckoutDlgEvents), typeof(_ICheckoutDlgEvents_EventProvider))]
    public interface _ICheckoutDlgEvents_Event
    {
        event _ICheckoutDlgEvents_OnOKEventHandler OnOK;
        event _ICheckoutDlgEvents_OnCancelEventHandler OnCancel;
        event _ICheckoutDlgEvents_OnInitDialogEventHandler OnInitDialog;
    }

    /// <summary>
    /// Command-level event set with the OK notification split into two events. Six coclass
    /// interfaces below inherit it: DeleteCmd, OpenNewFileCmd, PrintCmd, LogRuleEventsCmd,
    /// UnlockCmd and ViewCmd.
    /// </summary>
    [ComVisible(false), ComEventInterface(typeof(_ICommandEvents), typeof(_ICommandEvents_EventProvider))]
    public interface _ICommandEvents_Event
    {
        /// <summary>
        /// PreOnOK and PostOnOK are separate members with separate delegate types. A handler
        /// attached to one is never invoked for the other, so code that needs both must subscribe
        /// twice.
        /// </summary>
        event _ICommandEvents_PreOnOKEventHandler PreOnOK;
        event _ICommandEvents_PostOnOKEventHandler PostOnOK;
        event _ICommandEvents_OnCancelEventHandler OnCancel;
        event _ICommandEvents_OnInitDialogEventHandler OnInitDialog;
    }

    /// <summary>
    /// Generic dialog event set with OnChange added to the usual trio. Among the coclass interfaces
    /// here, only ExportDlg inherits it.
    /// </summary>
    [ComVisible(false), ComEventInterface(typeof(_IDialogEvents), typeof(_IDialogEvents_EventProvider))]
    public interface _IDialogEvents_Event
    {
        event _IDialogEvents_OnOKEventHandler OnOK;
        event _IDialogEvents_OnCancelEventHandler OnCancel;
        event _IDialogEvents_OnInitDialogEventHandler OnInitDialog;
        /// <summary>
        /// Fourth member beyond OnOK, OnCancel and OnInitDialog. Subscribing to it goes through the
        /// same _IDialogEvents_EventProvider as the other three.
        /// </summary>
        event _IDialogEvents_OnChangeEventHandler OnChange;
    }

    /// <summary>
    /// Shared by three coclass interfaces: EditProfileDlg, PortableEditProfileDlg and
    /// PortableProfileDlg. A handler written against these delegate types works with any of those
    /// three objects.
    /// </summary>
    [ComVisible(false), ComEventInterface(typeof(_IEditProfileDlgEvents), typeof(_IEditProfileDlgEvents_EventProvider))]
    public interface _IEditProfileDlgEvents_Event
    {
        event _IEditProfileDlgEvents_OnOKEventHandler OnOK;
        event _IEditProfileDlgEvents_OnCancelEventHandler OnCancel;
        event _IEditProfileDlgEvents_OnInitDialogEventHandler OnInitDialog;
        event _IEditProfileDlgEvents_OnChangeEventHandler OnChange;
    }

    /// <summary>
    /// OK, Cancel and init events for the find-list dialog, inherited by FindListDlg.
    /// </summary>
    [ComVisible(false), ComEventInterface(typeof(_IFindListDlgEvents), typeof(_IFindListDlgEvents_EventProvider))]
    public interface _IFindListDlgEvents_Event
    {
        event _IFindListDlgEvents_OnOKEventHandler OnOK;
        event _IFindListDlgEvents_OnCancelEventHandler OnCancel;
        event _IFindListDlgEvents_OnInitDialogEventHandler OnInitDialog;
    }

    /// <summary>
    /// OK, Cancel and init events for the folder ACL dialog, inherited by FolderACLDlg.
    /// </summary>
    [ComVisible(false), ComEventInterface(typeof(_IFolderACLDlgEvents), typeof(_IFolderACLDlgEvents_EventProvider))]
    public interface _IFolderACLDlgEvents_Event
    {
        event _IFolderACLDlgEvents_OnOKEventHandler OnOK;
        event _IFolderACLDlgEvents_OnCancelEventHandler OnCancel;
        event _IFolderACLDlgEvents_OnInitDialogEventHandler OnInitDialog;
    }

    /// <summary>
    /// OK, Cancel and init events for the history dialog, inherited by HistoryDlg.
    /// </summary>
    [ComVisible(false), ComEventInterface(typeof(_IHistoryDlgEvents), typeof(_IHistoryDlgEvents_EventProvider))]
    public interface _IHistoryDlgEvents_Event
    {
        event _IHistoryDlgEvents_OnOKEventHandler OnOK;
        event _IHistoryDlgEvents_OnCancelEventHandler OnCancel;
        event _IHistoryDlgEvents_OnInitDialogEventHandler OnInitDialog;
    }

    /// <summary>
    /// OK, Cancel and init events for LocalAppDlg.
    /// </summary>
    [ComVisible(false), ComEventInterface(typeof(_ILocalAppDlgEvents), typeof(_ILocalAppDlgEvents_EventProvider))]
    public interface _ILocalAppDlgEvents_Event
    {
        event _ILocalAppDlgEvents_OnOKEventHandler OnOK;
        event _ILocalAppDlgEvents_OnCancelEventHandler OnCancel;
        event _ILocalAppDlgEvents_OnInitDialogEventHandler OnInitDialog;
    }

    /// <summary>
    /// OK, Cancel and init events for LoginDlg.
    /// </summary>
    [ComVisible(false), ComEventInterface(typeof(_ILoginDlgEvents), typeof(_ILoginDlgEvents_EventProvider))]
    public interface _ILoginDlgEvents_Event
    {
        event _ILoginDlgEvents_OnOKEventHandler OnOK;
        event _ILoginDlgEvents_OnCancelEventHandler OnCancel;
        event _ILoginDlgEvents_OnInitDialogEventHandler OnInitDialog;
    }

    /// <summary>
    /// With five events, this is the only set here that has PostOnInitDialog in addition to
    /// OnInitDialog and OnChange. NewProfileDlg and PortableNewProfileDlg both inherit it.
    /// </summary>
    [ComVisible(false), ComEventInterface(typeof(_INewProfileDlgEvents), typeof(_INewProfileDlgEvents_EventProvider))]
    public interface _INewProfileDlgEvents_Event
    {
        event _INewProfileDlgEvents_OnOKEventHandler OnOK;
        event _INewProfileDlgEvents_OnCancelEventHandler OnCancel;
        event _INewProfileDlgEvents_OnInitDialogEventHandler OnInitDialog;
        event _INewProfileDlgEvents_OnChangeEventHandler OnChange;
        event _INewProfileDlgEvents_PostOnInitDialogEventHandler PostOnInitDialog;
    }

    /// <summary>
    /// Adds OnChange to the trio for NewVersionDlg.
    /// </summary>
    [ComVisible(false), ComEventInterface(typeof(_INewVersionDlgEvents), typeof(_INewVersionDlgEvents_EventProvider))]
    public interface _INewVersionDlgEvents_Event
    {
        event _INewVersionDlgEvents_OnOKEventHandler OnOK;
        event _INewVersionDlgEvents_OnCancelEventHandler OnCancel;
        event _INewVersionDlgEvents_OnInitDialogEventHandler OnInitDialog;
        event _INewVersionDlgEvents_OnChangeEventHandler OnChange;
    }

    /// <summary>
    /// Command event set for opening. It keeps PreOnOK, PostOnOK and OnCancel but has
    /// DocumentBeforeOpen where _ICommandEvents has OnInitDialog. Only OpenCmd inherits it.
    /// </summary>
    [ComVisible(false), ComEventInterface(typeof(_IOpenCommandEvents), typeof(_IOpenCommandEvents_EventProvider))]
    public interface _IOpenCommandEvents_Event
    {
        event _IOpenCommandEvents_PreOnOKEventHandler PreOnOK;
        event _IOpenCommandEvents_PostOnOKEventHandler PostOnOK;
        event _IOpenCommandEvents_OnCancelEventHandler OnCancel;
        /// <summary>
        /// The one event in this file named for a document rather than a dialog step. Its delegate
        /// type is unique to this interface.
        /// </summary>
        event _IOpenCommandEvents_DocumentBeforeOpenEventHandler DocumentBeforeOpen;
    }

    /// <summary>
    /// OK, Cancel and init events for PasswordChangeDlg.
    /// </summary>
    [ComVisible(false), ComEventInterface(typeof(_IPasswordChangeDlgEvents), typeof(_IPasswordChangeDlgEvents_EventProvider))]
    public interface _IPasswordChangeDlgEvents_Event
    {
        event _IPasswordChangeDlgEvents_OnOKEventHandler OnOK;
        event _IPasswordChangeDlgEvents_OnCancelEventHandler OnCancel;
        event _IPasswordChangeDlgEvents_OnInitDialogEventHandler OnInitDialog;
    }

    /// <summary>
    /// At eight members, the largest event set here: the OK, Cancel and init trio plus five more.
    /// Each member has its own delegate type and is wired through
    /// _IRegisterServerDlgEvents_EventProvider.
    /// </summary>
    [ComVisible(false), ComEventInterface(typeof(_IRegisterServerDlgEvents), typeof(_IRegisterServerDlgEvents_EventProvider))]
    public interface _IRegisterServerDlgEvents_Event
    {
        event _IRegisterServerDlgEvents_OnOKEventHandler OnOK;
        event _IRegisterServerDlgEvents_OnCancelEventHandler OnCancel;
        event _IRegisterServerDlgEvents_OnInitDialogEventHandler OnInitDialog;
        /// <summary>
        /// Starts the group of five members beyond the trio, running through OnProperties. Each one
        /// must be subscribed on its own.
        /// </summary>
        event _IRegisterServerDlgEvents_OnAddEventHandler OnAdd;
        event _IRegisterServerDlgEvents_OnDeleteEventHandler OnDelete;
        event _IRegisterServerDlgEvents_OnLogonEventHandler OnLogon;
        event _IRegisterServerDlgEvents_OnLogoffEventHandler OnLogoff;
        event _IRegisterServerDlgEvents_OnPropertiesEventHandler OnProperties;
    }

    /// <summary>
    /// Four events including OnChange, inherited by SearchDlg.
    /// </summary>
    [ComVisible(false), ComEventInterface(typeof(_ISearchDlgEvents), typeof(_ISearchDlgEvents_EventProvider))]
    public interface _ISearchDlgEvents_Event
    {
        event _ISearchDlgEvents_OnOKEventHandler OnOK;
        event _ISearchDlgEvents_OnCancelEventHandler OnCancel;
        event _ISearchDlgEvents_OnInitDialogEventHandler OnInitDialog;
        event _ISearchDlgEvents_OnChangeEventHandler OnChange;
    }

    /// <summary>
    /// OK, Cancel and init events for SecTemplateDlg.
    /// </summary>
    [ComVisible(false), ComEventInterface(typeof(_ISecTemplateDlgEvents), typeof(_ISecTemplateDlgEvents_EventProvider))]
    public interface _ISecTemplateDlgEvents_Event
    {
        event _ISecTemplateDlgEvents_OnOKEventHandler OnOK;
        event _ISecTemplateDlgEvents_OnCancelEventHandler OnCancel;
        event _ISecTemplateDlgEvents_OnInitDialogEventHandler OnInitDialog;
    }

    /// <summary>
    /// OK, Cancel and init events for SelectionDlg.
    /// </summary>
    [ComVisible(false), ComEventInterface(typeof(_ISelectionDlgEvents), typeof(_ISelectionDlgEvents_EventProvider))]
    public interface _ISelectionDlgEvents_Event
    {
        event _ISelectionDlgEvents_OnOKEventHandler OnOK;
        event _ISelectionDlgEvents_OnCancelEventHandler OnCancel;
        event _ISelectionDlgEvents_OnInitDialogEventHandler OnInitDialog;
    }

    /// <summary>
    /// OK, Cancel and init events for SynchronizeDlg.
    /// </summary>
    [ComVisible(false), ComEventInterface(typeof(_ISynchronizeDlgEvents), typeof(_ISynchronizeDlgEvents_EventProvider))]
    public interface _ISynchronizeDlgEvents_Event
    {
        event _ISynchronizeDlgEvents_OnOKEventHandler OnOK;
        event _ISynchronizeDlgEvents_OnCancelEventHandler OnCancel;
        event _ISynchronizeDlgEvents_OnInitDialogEventHandler OnInitDialog;
    }

    /// <summary>
    /// OK, Cancel and init events for UsrGrpSecurityDlg, the last event interface before the
    /// coclass interfaces.
    /// </summary>
    [ComVisible(false), ComEventInterface(typeof(_IUsrGrpSecurityDlgEvents), typeof(_IUsrGrpSecurityDlgEvents_EventProvider))]
    public interface _IUsrGrpSecurityDlgEvents_Event
    {
        event _IUsrGrpSecurityDlgEvents_OnOKEventHandler OnOK;
        event _IUsrGrpSecurityDlgEvents_OnCancelEventHandler OnCancel;
        event _IUsrGrpSecurityDlgEvents_OnInitDialogEventHandler OnInitDialog;
    }

    // Coclass interfaces: each carries its default interface's GUID and names the class to create.
    [ComImport, Guid("62F8CCF7-3C71-11D2-8B38-00A0C970A730"), CoClass(typeof(CheckinPortableCmdClass))]
    public interface CheckinPortableCmd : ICommand, ICommand2, ICommandCPSink
    {
    }

    /// <summary>
    /// Every `…Cmd` interface in this file, and Command, carries the identical Guid. That Guid
    /// therefore cannot tell the commands apart; only the CoClass type decides which class `new
    /// CheckoutCmd()` creates. A cast of an existing object to CheckoutCmd queries only that shared
    /// Guid, so an object created as any other command here would pass the same check.
    /// </summary>
    [ComImport, Guid("62F8CCF7-3C71-11D2-8B38-00A0C970A730"), CoClass(typeof(CheckoutCmdClass))]
    public interface CheckoutCmd : ICommand, ICommand2, ICommandCPSink
    {
    }

    /// <summary>
    /// Dialog interfaces carry Guids distinct from the command Guid. Because this one inherits
    /// _ICheckoutDlgEvents_Event, `dlg.OnOK += handler` compiles directly on the created object.
    /// That first subscription is what triggers the provider's connection.
    /// </summary>
    [ComImport, Guid("740C51B5-4837-11D2-A6DD-0060083A942D"), CoClass(typeof(CheckoutDlgClass))]
    public interface CheckoutDlg : ICheckoutDlg, _ICheckoutDlgEvents_Event, INRTHelp
    {
    }

    /// <summary>
    /// Same command shape as CheckoutCmd: ICommand, ICommand2 and ICommandCPSink.
    /// </summary>
    [ComImport, Guid("62F8CCF7-3C71-11D2-8B38-00A0C970A730"), CoClass(typeof(ClassLookupCmdClass))]
    public interface ClassLookupCmd : ICommand, ICommand2, ICommandCPSink
    {
    }

    /// <summary>
    /// The base command shape, with only ICommand and ICommand2 and no sink or event interface. Its
    /// Guid is the same as the specialized commands'.
    /// </summary>
    [ComImport, Guid("62F8CCF7-3C71-11D2-8B38-00A0C970A730"), CoClass(typeof(CommandClass))]
    public interface Command : ICommand, ICommand2
    {
    }

    /// <summary>
    /// Has a Guid of its own and a single base interface. Creating it with `new CommandMgr()`
    /// yields CommandMgrClass.
    /// </summary>
    [ComImport, Guid("62F8CCEF-3C71-11D2-8B38-00A0C970A730"), CoClass(typeof(CommandMgrClass))]
    public interface CommandMgr : ICommandMgr
    {
    }

    /// <summary>
    /// Because it inherits System.Collections.IEnumerable, a Commands reference can be used
    /// directly in a C# foreach. The runtime bridges GetEnumerator to the COM object's enumeration.
    /// </summary>
    [ComImport, Guid("62F8CCF1-3C71-11D2-8B38-00A0C970A730"), CoClass(typeof(CommandsClass))]
    public interface Commands : ICommands, System.Collections.IEnumerable
    {
    }

    /// <summary>
    /// Like Command, it lists no ICommandCPSink, so there is no sink interface to cast to through
    /// this declaration.
    /// </summary>
    [ComImport, Guid("62F8CCF7-3C71-11D2-8B38-00A0C970A730"), CoClass(typeof(CommentsCmdClass))]
    public interface CommentsCmd : ICommand, ICommand2
    {
    }

    /// <summary>
    /// Standard command shape with ICommandCPSink.
    /// </summary>
    [ComImport, Guid("62F8CCF7-3C71-11D2-8B38-00A0C970A730"), CoClass(typeof(CopyAndOpenCmdClass))]
    public interface CopyAndOpenCmd : ICommand, ICommand2, ICommandCPSink
    {
    }

    [ComImport, Guid("62F8CCF7-3C71-11D2-8B38-00A0C970A730"), CoClass(typeof(CopyCmdClass))]
    public interface CopyCmd : ICommand, ICommand2, ICommandCPSink
    {
    }

    /// <summary>
    /// Lists the _ICommandEvents source interface itself rather than _ICommandEvents_Event. The
    /// PreOnOK, PostOnOK, OnCancel and OnInitDialog .NET events declared above are therefore not
    /// members of this interface.
    /// </summary>
    [ComImport, Guid("62F8CCF7-3C71-11D2-8B38-00A0C970A730"), CoClass(typeof(CopyNewVerOpenCmdClass))]
    public interface CopyNewVerOpenCmd : ICommand, ICommand2, _ICommandEvents
    {
    }

    /// <summary>
    /// Same base list as CopyNewVerOpenCmd, with _ICommandEvents rather than its _Event
    /// counterpart.
    /// </summary>
    [ComImport, Guid("62F8CCF7-3C71-11D2-8B38-00A0C970A730"), CoClass(typeof(CopyNewVersionCmdClass))]
    public interface CopyNewVersionCmd : ICommand, ICommand2, _ICommandEvents
    {
    }

    /// <summary>
    /// Standard command shape with ICommandCPSink.
    /// </summary>
    [ComImport, Guid("62F8CCF7-3C71-11D2-8B38-00A0C970A730"), CoClass(typeof(ImportLinksCmdClass))]
    public interface ImportLinksCmd : ICommand, ICommand2, ICommandCPSink
    {
    }

    [ComImport, Guid("62F8CCF7-3C71-11D2-8B38-00A0C970A730"), CoClass(typeof(ImportNewVersionCmdClass))]
    public interface ImportNewVersionCmd : ICommand, ICommand2, ICommandCPSink
    {
    }

    /// <summary>
    /// Has a single interface and no event set, so a ProgressDlg reference offers no events to
    /// subscribe to.
    /// </summary>
    [ComImport, Guid("31723ACF-2965-11D2-8BC8-00A0C970A730"), CoClass(typeof(ProgressDlgClass))]
    public interface ProgressDlg : IProgressDlg
    {
    }

    /// <summary>
    /// Standard command shape with ICommandCPSink.
    /// </summary>
    [ComImport, Guid("62F8CCF7-3C71-11D2-8B38-00A0C970A730"), CoClass(typeof(PropertiesCmdClass))]
    public interface PropertiesCmd : ICommand, ICommand2, ICommandCPSink
    {
    }

    [ComImport, Guid("62F8CCF7-3C71-11D2-8B38-00A0C970A730"), CoClass(typeof(PurgeCmdClass))]
    public interface PurgeCmd : ICommand, ICommand2, ICommandCPSink
    {
    }

    [ComImport, Guid("62F8CCF7-3C71-11D2-8B38-00A0C970A730"), CoClass(typeof(QuickViewCmdClass))]
    public interface QuickViewCmd : ICommand, ICommand2, ICommandCPSink
    {
    }

    /// <summary>
    /// Like Command, it has only ICommand and ICommand2.
    /// </summary>
    [ComImport, Guid("62F8CCF7-3C71-11D2-8B38-00A0C970A730"), CoClass(typeof(RSDMSCmdClass))]
    public interface RSDMSCmd : ICommand, ICommand2
    {
    }

    /// <summary>
    /// Takes IRegisterServerDlgCPSink where most commands list ICommandCPSink. It still shares the
    /// common command Guid.
    /// </summary>
    [ComImport, Guid("62F8CCF7-3C71-11D2-8B38-00A0C970A730"), CoClass(typeof(RegisterServerCmdClass))]
    public interface RegisterServerCmd : ICommand, ICommand2, IRegisterServerDlgCPSink
    {
    }

    /// <summary>
    /// Combines IRegisterServerDlg with IRegisterServerDlg2 and INRTHelp. Its base list includes no
    /// event interface.
    /// </summary>
    [ComImport, Guid("308FCDFC-7A44-44E1-928D-D3B7E6EEB0EF"), CoClass(typeof(RegisterServerDlgClass))]
    public interface RegisterServerDlg : IRegisterServerDlg, INRTHelp, IRegisterServerDlg2
    {
    }

    [ComImport, Guid("62F8CCF7-3C71-11D2-8B38-00A0C970A730"), CoClass(typeof(RelatedDocsCmdClass))]
    public interface RelatedDocsCmd : ICommand, ICommand2, ICommandCPSink
    {
    }

    [ComImport, Guid("62F8CCF7-3C71-11D2-8B38-00A0C970A730"), CoClass(typeof(SaveAsOptionCmdClass))]
    public interface SaveAsOptionCmd : ICommand, ICommand2, ICommandCPSink
    {
    }

    [ComImport, Guid("62F8CCF7-3C71-11D2-8B38-00A0C970A730"), CoClass(typeof(SaveEmailCmdClass))]
    public interface SaveEmailCmd : ICommand, ICommand2, ICommandCPSink
    {
    }

    [ComImport, Guid("62F8CCF7-3C71-11D2-8B38-00A0C970A730"), CoClass(typeof(SearchCmdClass))]
    public interface SearchCmd : ICommand, ICommand2, ICommandCPSink
    {
    }

    /// <summary>
    /// Besides the event set and INRTHelp, it adds ISearchDlgExtra. Each base interface is queried
    /// on its own when its members are used, so listing it here costs nothing until it is called.
    /// </summary>
    [ComImport, Guid("27A2338F-74AB-11D5-8150-00C04F610E2C"), CoClass(typeof(SearchDlgClass))]
    public interface SearchDlg : ISearchDlg, _ISearchDlgEvents_Event, INRTHelp, ISearchDlgExtra
    {
    }

    /// <summary>
    /// Standard command shape with ICommandCPSink.
    /// </summary>
    [ComImport, Guid("62F8CCF7-3C71-11D2-8B38-00A0C970A730"), CoClass(typeof(SecTemplateCmdClass))]
    public interface SecTemplateCmd : ICommand, ICommand2, ICommandCPSink
    {
    }

    [ComImport, Guid("62F8CCF7-3C71-11D2-8B38-00A0C970A730"), CoClass(typeof(AddEmailToContactsCmdClass))]
    public interface AddEmailToContactsCmd : ICommand, ICommand2, ICommandCPSink
    {
    }

    [ComImport, Guid("62F8CCF7-3C71-11D2-8B38-00A0C970A730"), CoClass(typeof(AddToFolderCmdClass))]
    public interface AddToFolderCmd : ICommand, ICommand2, ICommandCPSink
    {
    }

    [ComImport, Guid("62F8CCF7-3C71-11D2-8B38-00A0C970A730"), CoClass(typeof(AppLookupCmdClass))]
    public interface AppLookupCmd : ICommand, ICommand2, ICommandCPSink
    {
    }

    [ComImport, Guid("62F8CCF7-3C71-11D2-8B38-00A0C970A730"), CoClass(typeof(AppModeCmdClass))]
    public interface AppModeCmd : ICommand, ICommand2
    {
    }

    [ComImport, Guid("62F8CCF7-3C71-11D2-8B38-00A0C970A730"), CoClass(typeof(AttachDocCmdClass))]
    public interface AttachDocCmd : ICommand, ICommand2, ICommandCPSink
    {
    }

    [ComImport, Guid("62F8CCF7-3C71-11D2-8B38-00A0C970A730"), CoClass(typeof(AuthorLookupCmdClass))]
    public interface AuthorLookupCmd : ICommand, ICommand2, ICommandCPSink
    {
    }

    [ComImport, Guid("62F8CCF7-3C71-11D2-8B38-00A0C970A730"), CoClass(typeof(BrowseFoldersCmdClass))]
    public interface BrowseFoldersCmd : ICommand, ICommand2, ICommandCPSink
    {
    }

    /// <summary>
    /// Has its own Guid and the single base ICancelable.
    /// </summary>
    [ComImport, Guid("99C7044B-CE1F-11D5-8185-00C04F610E2C"), CoClass(typeof(CancelableClass))]
    public interface Cancelable : ICancelable
    {
    }

    [ComImport, Guid("62F8CCF7-3C71-11D2-8B38-00A0C970A730"), CoClass(typeof(CheckedoutInfoCmdClass))]
    public interface CheckedoutInfoCmd : ICommand, ICommand2, ICommandCPSink
    {
    }

    [ComImport, Guid("714A4B91-1849-11D3-AD2D-00C04F6803D0"), CoClass(typeof(CheckedoutInfoDlgClass))]
    public interface CheckedoutInfoDlg : ICheckedoutInfoDlg, _ICheckedoutInfoDlgEvents_Event, INRTHelp
    {
    }

    [ComImport, Guid("62F8CCF7-3C71-11D2-8B38-00A0C970A730"), CoClass(typeof(CheckinCmdClass))]
    public interface CheckinCmd : ICommand, ICommand2, ICommandCPSink
    {
    }

    /// <summary>
    /// The only dialog here that adds ICheckinDlgSaveAsFormat, next to its event set and INRTHelp.
    /// </summary>
    [ComImport, Guid("740C51BD-4837-11D2-A6DD-0060083A942D"), CoClass(typeof(CheckinDlgClass))]
    public interface CheckinDlg : ICheckinDlg, _ICheckinDlgEvents_Event, INRTHelp, ICheckinDlgSaveAsFormat
    {
    }

    /// <summary>
    /// The numbered lookup commands from here through Custom9LookupCmd have identical base lists
    /// and Guids. They differ only in the class named by CoClass.
    /// </summary>
    [ComImport, Guid("62F8CCF7-3C71-11D2-8B38-00A0C970A730"), CoClass(typeof(Custom10LookupCmdClass))]
    public interface Custom10LookupCmd : ICommand, ICommand2, ICommandCPSink
    {
    }

    [ComImport, Guid("62F8CCF7-3C71-11D2-8B38-00A0C970A730"), CoClass(typeof(Custom11LookupCmdClass))]
    public interface Custom11LookupCmd : ICommand, ICommand2, ICommandCPSink
    {
    }

    [ComImport, Guid("62F8CCF7-3C71-11D2-8B38-00A0C970A730"), CoClass(typeof(Custom12LookupCmdClass))]
    public interface Custom12LookupCmd : ICommand, ICommand2, ICommandCPSink
    {
    }

    [ComImport, Guid("62F8CCF7-3C71-11D2-8B38-00A0C970A730"), CoClass(typeof(Custom1LookupCmdClass))]
    public interface Custom1LookupCmd : ICommand, ICommand2, ICommandCPSink
    {
    }

    [ComImport, Guid("62F8CCF7-3C71-11D2-8B38-00A0C970A730"), CoClass(typeof(Custom29LookupCmdClass))]
    public interface Custom29LookupCmd : ICommand, ICommand2, ICommandCPSink
    {
    }

    [ComImport, Guid("62F8CCF7-3C71-11D2-8B38-00A0C970A730"), CoClass(typeof(Custom2LookupCmdClass))]
    public interface Custom2LookupCmd : ICommand, ICommand2, ICommandCPSink
    {
    }

    [ComImport, Guid("62F8CCF7-3C71-11D2-8B38-00A0C970A730"), CoClass(typeof(Custom30LookupCmdClass))]
    public interface Custom30LookupCmd : ICommand, ICommand2, ICommandCPSink
    {
    }

    [ComImport, Guid("62F8CCF7-3C71-11D2-8B38-00A0C970A730"), CoClass(typeof(Custom3LookupCmdClass))]
    public interface Custom3LookupCmd : ICommand, ICommand2, ICommandCPSink
    {
    }

    [ComImport, Guid("62F8CCF7-3C71-11D2-8B38-00A0C970A730"), CoClass(typeof(Custom4LookupCmdClass))]
    public interface Custom4LookupCmd : ICommand, ICommand2, ICommandCPSink
    {
    }

    [ComImport, Guid("62F8CCF7-3C71-11D2-8B38-00A0C970A730"), CoClass(typeof(Custom5LookupCmdClass))]
    public interface Custom5LookupCmd : ICommand, ICommand2, ICommandCPSink
    {
    }

    [ComImport, Guid("62F8CCF7-3C71-11D2-8B38-00A0C970A730"), CoClass(typeof(Custom6LookupCmdClass))]
    public interface Custom6LookupCmd : ICommand, ICommand2, ICommandCPSink
    {
    }

    [ComImport, Guid("62F8CCF7-3C71-11D2-8B38-00A0C970A730"), CoClass(typeof(Custom7LookupCmdClass))]
    public interface Custom7LookupCmd : ICommand, ICommand2, ICommandCPSink
    {
    }

    [ComImport, Guid("62F8CCF7-3C71-11D2-8B38-00A0C970A730"), CoClass(typeof(Custom8LookupCmdClass))]
    public interface Custom8LookupCmd : ICommand, ICommand2, ICommandCPSink
    {
    }

    [ComImport, Guid("62F8CCF7-3C71-11D2-8B38-00A0C970A730"), CoClass(typeof(Custom9LookupCmdClass))]
    public interface Custom9LookupCmd : ICommand, ICommand2, ICommandCPSink
    {
    }

    [ComImport, Guid("62F8CCF7-3C71-11D2-8B38-00A0C970A730"), CoClass(typeof(DefaultEmailProfileCmdClass))]
    public interface DefaultEmailProfileCmd : ICommand, ICommand2, ICommandCPSink
    {
    }

    [ComImport, Guid("62F8CCF7-3C71-11D2-8B38-00A0C970A730"), CoClass(typeof(DefaultProfileCmdClass))]
    public interface DefaultProfileCmd : ICommand, ICommand2, ICommandCPSink
    {
    }

    /// <summary>
    /// Has _ICommandEvents_Event in place of ICommandCPSink. PreOnOK and PostOnOK handlers
    /// therefore attach directly on a DeleteCmd reference.
    /// </summary>
    [ComImport, Guid("62F8CCF7-3C71-11D2-8B38-00A0C970A730"), CoClass(typeof(DeleteCmdClass))]
    public interface DeleteCmd : ICommand, ICommand2, _ICommandEvents_Event
    {
    }

    [ComImport, Guid("62F8CCF7-3C71-11D2-8B38-00A0C970A730"), CoClass(typeof(DocListCmdClass))]
    public interface DocListCmd : ICommand, ICommand2, ICommandCPSink
    {
    }

    [ComImport, Guid("62F8CCF7-3C71-11D2-8B38-00A0C970A730"), CoClass(typeof(EditProfileCmdClass))]
    public interface EditProfileCmd : ICommand, ICommand2, ICommandCPSink
    {
    }

    /// <summary>
    /// Shares its Guid with PortableEditProfileDlg and PortableProfileDlg but also lists
    /// IEditProfileExtra, which those two lack. Casting to IEditProfileExtra is only meaningful on
    /// an object created through this interface's class.
    /// </summary>
    [ComImport, Guid("1E6A883D-54C8-11D2-A6E2-0060083A942D"), CoClass(typeof(EditProfileDlgClass))]
    public interface EditProfileDlg : IEditProfileDlg, IEditProfileExtra, INRTHelp, _IEditProfileDlgEvents_Event
    {
    }

    [ComImport, Guid("62F8CCF7-3C71-11D2-8B38-00A0C970A730"), CoClass(typeof(EditSearchParamCmdClass))]
    public interface EditSearchParamCmd : ICommand, ICommand2, ICommandCPSink
    {
    }

    [ComImport, Guid("62F8CCF7-3C71-11D2-8B38-00A0C970A730"), CoClass(typeof(ExportCmdClass))]
    public interface ExportCmd : ICommand, ICommand2, ICommandCPSink
    {
    }

    /// <summary>
    /// Uses the generic _IDialogEvents_Event set rather than a dialog-specific one, so it gains
    /// OnChange alongside OK, Cancel and init.
    /// </summary>
    [ComImport, Guid("FAB05273-EC51-11D2-AD20-00C04F6803D0"), CoClass(typeof(ExportDlgClass))]
    public interface ExportDlg : IExportDlg, INRTHelp, _IDialogEvents_Event
    {
    }

    [ComImport, Guid("62F8CCF7-3C71-11D2-8B38-00A0C970A730"), CoClass(typeof(ExternalGroupLookupCmdClass))]
    public interface ExternalGroupLookupCmd : ICommand, ICommand2, ICommandCPSink
    {
    }

    [ComImport, Guid("62F8CCF7-3C71-11D2-8B38-00A0C970A730"), CoClass(typeof(ExternalUserLookupCmdClass))]
    public interface ExternalUserLookupCmd : ICommand, ICommand2, ICommandCPSink
    {
    }

    /// <summary>
    /// Has its own Guid and combines IFakeCallingObj with IFakeCallingObjHwnd.
    /// </summary>
    [ComImport, Guid("4D8501CD-43D9-470C-9860-AE0142BC8E53"), CoClass(typeof(FakeCallingObjClass))]
    public interface FakeCallingObj : IFakeCallingObj, IFakeCallingObjHwnd
    {
    }

    [ComImport, Guid("62F8CCF7-3C71-11D2-8B38-00A0C970A730"), CoClass(typeof(FindListCmdClass))]
    public interface FindListCmd : ICommand, ICommand2, ICommandCPSink
    {
    }

    [ComImport, Guid("1CB4BA39-53EE-11D2-A6E2-0060083A942D"), CoClass(typeof(FindListDlgClass))]
    public interface FindListDlg : IFindListDlg, INRTHelp, _IFindListDlgEvents_Event
    {
    }

    /// <summary>
    /// Has no ICommandCPSink. It lists INewProfileDlgCPSink and the _IImportCmdExtraEvents source
    /// interface directly, rather than an _Event wrapper.
    /// </summary>
    [ComImport, Guid("62F8CCF7-3C71-11D2-8B38-00A0C970A730"), CoClass(typeof(ImportCmdClass))]
    public interface ImportCmd : ICommand, ICommand2, INewProfileDlgCPSink, _IImportCmdExtraEvents
    {
    }

    [ComImport, Guid("62F8CCF7-3C71-11D2-8B38-00A0C970A730"), CoClass(typeof(FolderACLCmdClass))]
    public interface FolderACLCmd : ICommand, ICommand2, ICommandCPSink
    {
    }

    /// <summary>
    /// Adds IFolderACLObject to the dialog, events and INRTHelp.
    /// </summary>
    [ComImport, Guid("A91E7B5D-A4C1-11D2-A6E8-0060083A942D"), CoClass(typeof(FolderACLDlgClass))]
    public interface FolderACLDlg : IFolderACLDlg, _IFolderACLDlgEvents_Event, INRTHelp, IFolderACLObject
    {
    }

    [ComImport, Guid("62F8CCF7-3C71-11D2-8B38-00A0C970A730"), CoClass(typeof(GenerateEmailCmdClass))]
    public interface GenerateEmailCmd : ICommand, ICommand2, ICommandCPSink
    {
    }

    [ComImport, Guid("62F8CCF7-3C71-11D2-8B38-00A0C970A730"), CoClass(typeof(GroupLookupCmdClass))]
    public interface GroupLookupCmd : ICommand, ICommand2, ICommandCPSink
    {
    }

    [ComImport, Guid("62F8CCF7-3C71-11D2-8B38-00A0C970A730"), CoClass(typeof(HistoryCmdClass))]
    public interface HistoryCmd : ICommand, ICommand2, ICommandCPSink
    {
    }

    /// <summary>
    /// Inherits _IHistoryDlgEvents_Event for direct subscription.
    /// </summary>
    [ComImport, Guid("8B1D59E7-4F14-11D2-A6E1-0060083A942D"), CoClass(typeof(HistoryDlgClass))]
    public interface HistoryDlg : IHistoryDlg, _IHistoryDlgEvents_Event, INRTHelp
    {
    }

    /// <summary>
    /// Its event set includes OnChange.
    /// </summary>
    [ComImport, Guid("1E6A8845-54C8-11D2-A6E2-0060083A942D"), CoClass(typeof(NewVersionDlgClass))]
    public interface NewVersionDlg : INewVersionDlg, _INewVersionDlgEvents_Event, INRTHelp
    {
    }

    /// <summary>
    /// Like Command, it has no sink or event interface.
    /// </summary>
    [ComImport, Guid("62F8CCF7-3C71-11D2-8B38-00A0C970A730"), CoClass(typeof(O2KModeCmdClass))]
    public interface O2KModeCmd : ICommand, ICommand2
    {
    }

    /// <summary>
    /// Single interface with no events, like ProgressDlg but under a different Guid.
    /// </summary>
    [ComImport, Guid("4A1D068E-008B-4D12-A6B7-A06E6A3181C6"), CoClass(typeof(OfflineProgressDlgClass))]
    public interface OfflineProgressDlg : IOfflineProgressDlg
    {
    }

    /// <summary>
    /// The only command that exposes _IOpenCommandEvents_Event, making DocumentBeforeOpen reachable
    /// without a cast. Placing the event interface between ICommand and ICommand2 does not affect
    /// how each base interface is queried.
    /// </summary>
    [ComImport, Guid("62F8CCF7-3C71-11D2-8B38-00A0C970A730"), CoClass(typeof(OpenCmdClass))]
    public interface OpenCmd : ICommand, _IOpenCommandEvents_Event, ICommand2
    {
    }

    [ComImport, Guid("62F8CCF7-3C71-11D2-8B38-00A0C970A730"), CoClass(typeof(OpenNewFileCmdClass))]
    public interface OpenNewFileCmd : ICommand, _ICommandEvents_Event, ICommand2
    {
    }

    [ComImport, Guid("62F8CCF7-3C71-11D2-8B38-00A0C970A730"), CoClass(typeof(OpenROCmdClass))]
    public interface OpenROCmd : ICommand, ICommand2, ICommandCPSink
    {
    }

    [ComImport, Guid("62F8CCF7-3C71-11D2-8B38-00A0C970A730"), CoClass(typeof(OperatorLookupCmdClass))]
    public interface OperatorLookupCmd : ICommand, ICommand2, ICommandCPSink
    {
    }

    [ComImport, Guid("62F8CCF7-3C71-11D2-8B38-00A0C970A730"), CoClass(typeof(PasswordChangeCmdClass))]
    public interface PasswordChangeCmd : ICommand, ICommand2, ICommandCPSink
    {
    }

    /// <summary>
    /// Inherits _IPasswordChangeDlgEvents_Event for direct subscription.
    /// </summary>
    [ComImport, Guid("CB0E9638-E6C4-11D2-A6EF-0060083A942D"), CoClass(typeof(PasswordChangeDlgClass))]
    public interface PasswordChangeDlg : IPasswordChangeDlg, _IPasswordChangeDlgEvents_Event, INRTHelp
    {
    }

    /// <summary>
    /// Same Guid and events as EditProfileDlg but without IEditProfileExtra.
    /// </summary>
    [ComImport, Guid("1E6A883D-54C8-11D2-A6E2-0060083A942D"), CoClass(typeof(PortableEditProfileDlgClass))]
    public interface PortableEditProfileDlg : IEditProfileDlg, _IEditProfileDlgEvents_Event, INRTHelp
    {
    }

    [ComImport, Guid("1E6A8841-54C8-11D2-A6E2-0060083A942D"), CoClass(typeof(PortableNewProfileDlgClass))]
    public interface PortableNewProfileDlg : INewProfileDlg, _INewProfileDlgEvents_Event, INRTHelp
    {
    }

    /// <summary>
    /// Its base list and Guid are identical to PortableEditProfileDlg's. Which class is created
    /// depends only on the CoClass type.
    /// </summary>
    [ComImport, Guid("1E6A883D-54C8-11D2-A6E2-0060083A942D"), CoClass(typeof(PortableProfileDlgClass))]
    public interface PortableProfileDlg : IEditProfileDlg, _IEditProfileDlgEvents_Event, INRTHelp
    {
    }

    /// <summary>
    /// Has its own Guid and the single base IPortableUpdate.
    /// </summary>
    [ComImport, Guid("FF3470FF-F1D2-11D2-BFF9-00C04F6803E0"), CoClass(typeof(PortableUpdateClass))]
    public interface PortableUpdate : IPortableUpdate
    {
    }

    [ComImport, Guid("62F8CCF7-3C71-11D2-8B38-00A0C970A730"), CoClass(typeof(PrintCmdClass))]
    public interface PrintCmd : ICommand, _ICommandEvents_Event, ICommand2
    {
    }

    [ComImport, Guid("62F8CCF7-3C71-11D2-8B38-00A0C970A730"), CoClass(typeof(LastUserLookupCmdClass))]
    public interface LastUserLookupCmd : ICommand, ICommand2, ICommandCPSink
    {
    }

    [ComImport, Guid("62F8CCF7-3C71-11D2-8B38-00A0C970A730"), CoClass(typeof(LocalAppCmdClass))]
    public interface LocalAppCmd : ICommand, ICommand2, ICommandCPSink
    {
    }

    /// <summary>
    /// Inherits _ILocalAppDlgEvents_Event for direct subscription.
    /// </summary>
    [ComImport, Guid("BC0F70C5-03E0-11D3-AD29-00C04F6803D0"), CoClass(typeof(LocalAppDlgClass))]
    public interface LocalAppDlg : ILocalAppDlg, _ILocalAppDlgEvents_Event, INRTHelp
    {
    }

    [ComImport, Guid("62F8CCF7-3C71-11D2-8B38-00A0C970A730"), CoClass(typeof(LocalGroupLookupCmdClass))]
    public interface LocalGroupLookupCmd : ICommand, ICommand2, ICommandCPSink
    {
    }

    [ComImport, Guid("62F8CCF7-3C71-11D2-8B38-00A0C970A730"), CoClass(typeof(LocalUserLookupCmdClass))]
    public interface LocalUserLookupCmd : ICommand, ICommand2, ICommandCPSink
    {
    }

    [ComImport, Guid("62F8CCF7-3C71-11D2-8B38-00A0C970A730"), CoClass(typeof(LogRuleEventsCmdClass))]
    public interface LogRuleEventsCmd : ICommand, _ICommandEvents_Event, ICommand2
    {
    }

    [ComImport, Guid("62F8CCF7-3C71-11D2-8B38-00A0C970A730"), CoClass(typeof(LoginCmdClass))]
    public interface LoginCmd : ICommand, ICommand2, ICommandCPSink
    {
    }

    /// <summary>
    /// Inherits _ILoginDlgEvents_Event for direct subscription.
    /// </summary>
    [ComImport, Guid("7583B928-3857-11D2-ACDF-00A0C970F49D"), CoClass(typeof(LoginDlgClass))]
    public interface LoginDlg : ILoginDlg, _ILoginDlgEvents_Event, INRTHelp
    {
    }

    /// <summary>
    /// Like Command, it has neither a sink nor an event interface.
    /// </summary>
    [ComImport, Guid("62F8CCF7-3C71-11D2-8B38-00A0C970A730"), CoClass(typeof(LogoffCmdClass))]
    public interface LogoffCmd : ICommand, ICommand2
    {
    }

    /// <summary>
    /// Combines IMessageDlg with IMessageDlg2. Unlike most dialogs here, it lists neither an event
    /// set nor INRTHelp.
    /// </summary>
    [ComImport, Guid("86BBDB39-C12F-4A4A-BA72-2D393BA6F792"), CoClass(typeof(MessageDlgClass))]
    public interface MessageDlg : IMessageDlg, IMessageDlg2
    {
    }

    [ComImport, Guid("62F8CCF7-3C71-11D2-8B38-00A0C970A730"), CoClass(typeof(NewMessageCmdClass))]
    public interface NewMessageCmd : ICommand, ICommand2, ICommandCPSink
    {
    }

    [ComImport, Guid("62F8CCF7-3C71-11D2-8B38-00A0C970A730"), CoClass(typeof(NewProfileCmdClass))]
    public interface NewProfileCmd : ICommand, ICommand2, ICommandCPSink
    {
    }

    /// <summary>
    /// The fullest of the new-profile dialogs: it has the five-member event set, INRTHelp and
    /// INewProfileExtra.
    /// </summary>
    [ComImport, Guid("1E6A8841-54C8-11D2-A6E2-0060083A942D"), CoClass(typeof(NewProfileDlgClass))]
    public interface NewProfileDlg : INewProfileDlg, _INewProfileDlgEvents_Event, INRTHelp, INewProfileExtra
    {
    }

    [ComImport, Guid("62F8CCF7-3C71-11D2-8B38-00A0C970A730"), CoClass(typeof(NewVersionCmdClass))]
    public interface NewVersionCmd : ICommand, ICommand2, ICommandCPSink
    {
    }

    /// <summary>
    /// Inherits _ISecTemplateDlgEvents_Event for direct subscription.
    /// </summary>
    [ComImport, Guid("A81AC2D3-F286-11D2-AD21-00C04F6803D0"), CoClass(typeof(SecTemplateDlgClass))]
    public interface SecTemplateDlg : ISecTemplateDlg, _ISecTemplateDlgEvents_Event, INRTHelp
    {
    }

    /// <summary>
    /// Adds ISelectionDlg2 beside ISelectionDlg.
    /// </summary>
    [ComImport, Guid("D39F5949-C805-11D5-817E-00C04F610E2C"), CoClass(typeof(SelectionDlgClass))]
    public interface SelectionDlg : ISelectionDlg, _ISelectionDlgEvents_Event, ISelectionDlg2, INRTHelp
    {
    }

    [ComImport, Guid("62F8CCF7-3C71-11D2-8B38-00A0C970A730"), CoClass(typeof(SendDocCopyCmdClass))]
    public interface SendDocCopyCmd : ICommand, ICommand2, ICommandCPSink
    {
    }

    [ComImport, Guid("62F8CCF7-3C71-11D2-8B38-00A0C970A730"), CoClass(typeof(SendDocLinkCmdClass))]
    public interface SendDocLinkCmd : ICommand, ICommand2, ICommandCPSink
    {
    }

    [ComImport, Guid("62F8CCF7-3C71-11D2-8B38-00A0C970A730"), CoClass(typeof(SendDocUrlLinkCmdClass))]
    public interface SendDocUrlLinkCmd : ICommand, ICommand2, ICommandCPSink
    {
    }

    [ComImport, Guid("62F8CCF7-3C71-11D2-8B38-00A0C970A730"), CoClass(typeof(SendFolderURLLinkCmdClass))]
    public interface SendFolderURLLinkCmd : ICommand, ICommand2, ICommandCPSink
    {
    }

    [ComImport, Guid("62F8CCF7-3C71-11D2-8B38-00A0C970A730"), CoClass(typeof(SendLinkCmdClass))]
    public interface SendLinkCmd : ICommand, ICommand2, ICommandCPSink
    {
    }

    [ComImport, Guid("62F8CCF7-3C71-11D2-8B38-00A0C970A730"), CoClass(typeof(ShowWebViewCmdClass))]
    public interface ShowWebViewCmd : ICommand, ICommand2, ICommandCPSink
    {
    }

    [ComImport, Guid("62F8CCF7-3C71-11D2-8B38-00A0C970A730"), CoClass(typeof(SubClassLookupCmdClass))]
    public interface SubClassLookupCmd : ICommand, ICommand2, ICommandCPSink
    {
    }

    [ComImport, Guid("62F8CCF7-3C71-11D2-8B38-00A0C970A730"), CoClass(typeof(SynchronizeCmdClass))]
    public interface SynchronizeCmd : ICommand, ICommand2, ICommandCPSink
    {
    }

    /// <summary>
    /// Inherits _ISynchronizeDlgEvents_Event for direct subscription.
    /// </summary>
    [ComImport, Guid("C86A9755-0499-11D3-AD2A-00C04F6803D0"), CoClass(typeof(SynchronizeDlgClass))]
    public interface SynchronizeDlg : ISynchronizeDlg, _ISynchronizeDlgEvents_Event, INRTHelp
    {
    }

    [ComImport, Guid("62F8CCF7-3C71-11D2-8B38-00A0C970A730"), CoClass(typeof(TypeLookupCmdClass))]
    public interface TypeLookupCmd : ICommand, ICommand2, ICommandCPSink
    {
    }

    [ComImport, Guid("62F8CCF7-3C71-11D2-8B38-00A0C970A730"), CoClass(typeof(UnlockCmdClass))]
    public interface UnlockCmd : ICommand, _ICommandEvents_Event, ICommand2
    {
    }

    [ComImport, Guid("62F8CCF7-3C71-11D2-8B38-00A0C970A730"), CoClass(typeof(UserSelectionCmdClass))]
    public interface UserSelectionCmd : ICommand, ICommand2, ICommandCPSink
    {
    }

    [ComImport, Guid("62F8CCF7-3C71-11D2-8B38-00A0C970A730"), CoClass(typeof(UsrGrpSecurityCmdClass))]
    public interface UsrGrpSecurityCmd : ICommand, ICommand2, ICommandCPSink
    {
    }

    /// <summary>
    /// Inherits _IUsrGrpSecurityDlgEvents_Event for direct subscription.
    /// </summary>
    [ComImport, Guid("C412C75D-7FEA-11D5-8151-00C04F610E2C"), CoClass(typeof(UsrGrpSecurityDlgClass))]
    public interface UsrGrpSecurityDlg : IUsrGrpSecurityDlg, _IUsrGrpSecurityDlgEvents_Event, INRTHelp
    {
    }

    [ComImport, Guid("62F8CCF7-3C71-11D2-8B38-00A0C970A730"), CoClass(typeof(VersionsCmdClass))]
    public interface VersionsCmd : ICommand, ICommand2, ICommandCPSink
    {
    }

    /// <summary>
    /// Last of the six commands that carry _ICommandEvents_Event in place of ICommandCPSink.
    /// </summary>
    [ComImport, Guid("62F8CCF7-3C71-11D2-8B38-00A0C970A730"), CoClass(typeof(ViewCmdClass))]
    public interface ViewCmd : ICommand, _ICommandEvents_Event, ICommand2
    {
    }
}
