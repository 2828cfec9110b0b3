using System;
using System.Collections;
using System.Collections.Generic;
using System.Data;
using System.ComponentModel;
using System.Diagnostics;
using Obdeno.SCMClient.Data.SCMService;
using Obdeno.SCMClient.Data.entities;

namespace Obdeno.SCMClient.Data.views
{
    /// <summary>
    /// Provides an API for the view of a login page
    /// </summary>
    /// <since>21/11/07</since>
    public interface ILoginView
    {
        /// <summary>
        /// The url of the hub service
        /// </summary>
        string Url { get; set; }

        /// <summary>
        /// The username to login with
        /// </summary>
        string Username { get; set; }

        /// <summary>
        /// The password to login with
        /// </summary>
        string Password { get; set; }

        /// <summary>
        /// Indicates if the password is saved for next login
        /// </summary>
        bool SavePassword { get; set; }

        /// <summary>
        /// Indicates if ok and cancel buttons are visible
        /// </summary>
        bool ButtonsVisible { get; set; }

        /// <summary>
        /// Indicates if to show busy controls
        /// </summary>
        bool ShowBusy { get; set; }

        /// <summary>
        /// The text to show during busy mode
        /// </summary>
        string ProgressText { get; set; }

        /// <summary>
        /// The login status
        /// </summary>
        string StatusText { get; set; }

        /// <summary>
        /// The SCM copyright notice
        /// </summary>
        string CopyrightNotice { set; }

        /// <summary>
        /// Indicates if the form is enabled
        /// </summary>
        bool FormEnabled { get; set; }

        /// <summary>
        /// Message for display to user
        /// </summary>
        /// <param name="severity">TraceLevel of message</param>
        /// <param name="message">Message body</param>
        void ShowUserMessage(TraceLevel severity, string message);
    }

    /// <summary>
    /// Provides an API for the test login options view
    /// </summary>
    /// <since>2008-07-02</since>
    public interface ILoginOptionsView : ISCMDialogBase
    {
        /// <summary>
        /// Tell the presenter that the use proxy check has changed
        /// </summary>
        event EventHandler UseProxyCheckChanged;
        /// <summary>
        /// Tell the presenter that the save button has been clicked
        /// </summary>
        event EventHandler SaveClicked;

        /// <summary>
        /// The location (path) for the message queue directory
        /// </summary>
        string QueueLocation { get; set; }

        /// <summary>
        /// Should the systems use the proxy
        /// </summary>
        bool UseProxy { get; set; }

        /// <summary>
        /// Are the proxy settings controls enabled
        /// </summary>
        bool ProxySettingsEnabled { set; }

        /// <summary>
        /// The proxy server host name
        /// </summary>
        string ProxyHost { get; set; }

        /// <summary>
        /// The proxy server port number (usually 8080)
        /// </summary>
        int ProxyPort { get; set; }

        /// <summary>
        /// The username for authentication at the proxy server
        /// </summary>
        string ProxyUsername { get; set; }

        /// <summary>
        /// The password for authentication at the proxy server
        /// </summary>
        string ProxyPassword { get; set; }

        /// <summary>
        /// Should the system disable http keepalives
        /// </summary>
        bool DisableHttpKeepalives { get; set; }
    }

    /// <summary>
    /// Provides access for a dialog to select and add a new SCM Area
    /// </summary>
    /// <since>22/1/08</since>
    public interface INewAreaDialog : ISCMDialogBase
    {
        /// <summary>
        /// The area name entered by the user
        /// </summary>
        string AreaName { get; set; }

        /// <summary>
        /// The newly created area ID
        /// </summary>
        int NewAreaId { get; set; }

    }

    /// <summary>
    /// Provides access to form elements for adding a new user
    /// </summary>
    /// <since>22/1/08</since>
    public interface INewUserView : ISCMDialogBase
    {
        /// <summary>
        /// Indicates that the email user name checked changed
        /// </summary>
        event EventHandler UseEmailForUsernameCheckChanged;
        /// <summary>
        /// Indicates that the auto generate password checkbox has changed
        /// </summary>
        event EventHandler AutoGeneratePasswordCheckChanged;

        /// <summary>
        /// The email address text field
        /// </summary>
        string UserEmail { get; }

        /// <summary>
        /// The firstname text field value
        /// </summary>
        string UserFirstName { get; set; }

        /// <summary>
        /// The lastname text field value
        /// </summary>
        string UserLastName { get; set; }

        /// <summary>
        /// The username text field value
        /// </summary>
        string UserName { get; set; }

        /// <summary>
        /// The password text field value
        /// </summary>
        string UserPassword { get; set; }

        /// <summary>
        /// Indicates if the password is automatically generated
        /// </summary>
        bool AutoGeneratePassword { get; set; }

        /// <summary>
        /// Indicates if the email address is to be used for the username
        /// </summary>
        bool UseEmailForUsername { get; set; }

        /// <summary>
        /// Controls the visible state of the user details controls (labels and textboxes)
        /// </summary>
        bool UserDetailsVisible { set; }

        /// <summary>
        /// Sets the enabled state of the user name text box (labels and textboxes)
        /// </summary>
        bool UserNameEnabled { set; }

        /// <summary>
        /// Sets the enabled state of the user password text box (labels and textboxes)
        /// </summary>
        bool UserPasswordEnabled { set; }

        /// <summary>
        /// Controls the visible state of the login details controls (labels and combobox)
        /// </summary>
        bool UserLoginDetailsVisible { set; }

        /// <summary>
        /// The enabled state of the email address combo box
        /// </summary>
        bool EmailComboEnabled { get; set; }

        /// <summary>
        /// The datasource of the email address combo box
        /// </summary>
        DataTable EmailComboDataSource { set; }

        /// <summary>
        /// Back Button visibility
        /// </summary>
        bool BackButtonVisible { get; set; }

        /// <summary>
        /// Continue Button visibility
        /// </summary>
        bool ContinueButtonVisible { get; set; }

        /// <summary>
        /// Link Button visibility
        /// </summary>
        bool LinkButtonVisible { get; set; }

        /// <summary>
        /// Create Button visibility
        /// </summary>
        bool CreateButtonVisible { get; set; }
    }

    /// <summary>
    /// Provides access to form elements for editing an existing user
    /// </summary>
    public interface IEditUserView : ISCMDialogBase
    {
        /// <summary>
        /// Indicates that the email user name checked changed
        /// </summary>
        event EventHandler UseEmailForUsernameCheckChanged;

        /// <summary>
        /// The firstname text field value
        /// </summary>
        string UserFirstName { get; set; }

        /// <summary>
        /// The lastname text field value
        /// </summary>
        string UserLastName { get; set; }

        /// <summary>
        /// The email address text field value
        /// </summary>
        string UserEmail { get; set; }

        /// <summary>
        /// The username text field value
        /// </summary>
        string UserName { get; set; }

        /// <summary>
        /// Sets the enabled state of the user name text box
        /// </summary>
        bool UserNameEnabled { set; }

        /// <summary>
        /// Indicates if the email address is to be used for the username
        /// </summary>
        bool UseEmailForUsername { get; set; }

        /// <summary>
        /// The datasource of the user applications list
        /// </summary>
        DataTable UserApplicationsDataSource { set; }

        /// <summary>
        /// Alert the user if a destructive action is about to occur
        /// </summary>
        /// <param name="caption">The alert caption</param>
        /// <param name="message">The alert message</param>
        /// <returns></returns>
        bool ConfirmAction(string caption, string message);

        /// <summary>
        /// The tree showing the user's folder permissions
        /// </summary>
        ITreeView FoldersPermissionsTree { get; }
    }

    /// <summary>
    /// Displays chart data points to the user
    /// </summary>
    public interface IDashboardChart
    {
        /// <summary>
        /// Clear any data in the chart
        /// </summary>
        void ClearData();

        /// <summary>
        /// Add a named value to the chart
        /// </summary>
        /// <param name="name">The data point name</param>
        /// <param name="value">The data point value</param>
        void AddDataPoint(string name, double value);

        /// <summary>
        /// Show a warning message on the chart
        /// </summary>
        /// <param name="warningMessage">The warning text</param>
        void SetWarning(string warningMessage);
    }

    /// <summary>
    /// Tells the user usage statistics for the webspace
    /// and provides a button to clean out expired files
    /// </summary>
    /// <since>31/3/08</since>
    public interface IDashboardTable
    {
        /// <summary>
        /// Tell the presenter that one of the links has been clicked
        /// </summary>
        event EventHandler<DashboardLinkData> LinkClicked;
        
        /// <summary>
        /// The presenter can use this event to update the view when
        /// the data rows displayed change
        /// </summary>
        event EventHandler<DashboardTableRowCountData> RowCountChanged;

        /// <summary>
        /// The heading to be displayed above the table name/value pairs
        /// </summary>
        string Heading { get; set; }

        /// <summary>
        /// The maximum number of rows that can be displayed without scrolling
        /// </summary>
        int RowsToDisplay { get; set; }

        /// <summary>
        /// Clear any data in the dataview replacing it with a blank row
        /// </summary>
        void ClearData();

        /// <summary>
        /// Set the text of a given label in the table (row and column are base 0)
        /// </summary>
        /// <param name="row">The row index (base 0)</param>
        /// <param name="column">The column index (base 0)</param>
        /// <param name="text">The text to be set on the label</param>
        void SetLabel(int row, int column, string text);

        /// <summary>
        /// Reserved for future implementation
        /// </summary>
        /// <param name="row"></param>
        /// <param name="column"></param>
        /// <param name="text"></param>
        /// <param name="autoSize"></param>
        void SetLabel(int row, int column, string text, bool autoSize);

        /// <summary>
        /// Set the label to be a link label and associate a url to it
        /// </summary>
        /// <param name="row">The row index (base 0)</param>
        /// <param name="column">The column index (base 0)</param>
        /// <param name="text">The text to be set on the label</param>
        /// <param name="linkData">The linked data, refer to DashboardLinkData class</param>
        /// <remarks>Selecting this link will raise the LinkClicked event, whihc the presenter can then use to act upon the user selection accordingly</remarks>
        void SetLinkLabel(int row, int column, string text, DashboardLinkData linkData);

        /// <summary>
        /// Display the busy controls
        /// </summary>
        void ShowBusy();

        /// <summary>
        /// Conceal the busy controls
        /// </summary>
        void HideBusy();
    }

    /// <summary>
    /// Displays a data grid to the user and handles events associated with it
    /// </summary>
    /// <since>2008-06-25</since>
    public interface IDataGrid
    {
        /// <summary>
        /// Fired when the selection changes
        /// </summary>
        event EventHandler<GridSelectionData> SelectionChanged;
        /// <summary>
        /// Fired when a row is double clicked
        /// </summary>
        event EventHandler RowDoubleClicked;

        /// <summary>
        /// The data currently in the datagrid
        /// </summary>
        object GridDataSource {
            // The property is typed as object, so a caller reading it must cast to whatever type
            // was last assigned, and the compiler cannot check that cast.
            get;
            // Any value compiles here, including null or a type the grid cannot bind, so the
            // implementation decides what it accepts or rejects.
            set;
        }

        /// <summary>
        /// The file info of the highlighted row
        /// </summary>
        GridSelectionData SelectedRowData { get; }

        /// <summary>
        /// The number of rows in the datagrid
        /// </summary>
        int RowCount { get; }

        /// <summary>
        /// Select all the datagrid rows
        /// </summary>
        void SelectAll();

        /// <summary>
        /// Deselect datagrid rows
        /// </summary>
        void SelectNone();

        /// <summary>
        /// Prepare the columns using the specified collection
        /// </summary>
        /// <param name="columns">The collection of columns</param>
        void InitialiseColumns(List<SCMGridColumn> columns);
    }

    /// <summary>
    /// Access to visual elements of the main form
    /// </summary>
    /// <since>2008-06-17</since>
    public interface IMainFormView : ISynchronizeInvoke
    {
        /// <summary>
        /// Allow the form to gain focus (whilst refreshing allow (false), otherwise will grab focus
        /// during loading dependent on what is in progress).
        /// </summary>
        bool AllowFocus { set; }

        /// <summary>
        /// Indicates if the Secure Areas Tab is active
        /// </summary>
        bool AreasTabActive { get; set; }

        /// <summary>
        /// Indicates if the Queues Tab is active
        /// </summary>
        bool QueuesTabActive { get; set; }

        /// <summary>
        /// Indicates if the Content Tab is active
        /// </summary>
        bool ContentTabActive { get; set; }

        /// <summary>
        /// Alert the user if a destructive action is about to occur
        /// </summary>
        /// <param name="caption">The alert caption</param>
        /// <param name="message">The alert message</param>
        /// <returns></returns>
        bool ConfirmAction(string caption, string message);

        /// <summary>
        /// Get path for a destination file
        /// </summary>
        /// <param name="fileName">Optional current/suggested filename</param>
        /// <param name="filter">windows-style file type filter</param>
        /// <returns></returns>
        string GetDestinationFolder( string fileName, string filter );

        /// <summary>
        /// Ask the user to select one or more files for upload
        /// </summary>
        /// <returns>A list of file paths</returns>
        IList<string> SelectFiles();

        /// <summary>
        /// Display the busy controls
        /// </summary>
        /// <param name="message">Optional message sent to control</param>
        void ShowBusy( string message );

        /// <summary>
        /// Display the busy controls
        /// </summary>
        /// <param name="message">Optional message sent to control</param>
        /// <param name="current">Current progress value</param>
        /// <param name="total">Maximum progress value</param>
        void ShowBusy( string message, int current, int total );

        /// <summary>
        /// Alias for HideBusy with no form enable param
        /// </summary>
        void HideBusy();

        /// <summary>
        /// Show user a message
        /// </summary>
        /// <param name="severity">The importance</param>
        /// <param name="message">The message body</param>
        void ShowUserMessage( TraceLevel severity, string message );

        /// <summary>
        /// Show user a message (async)
        /// </summary>
        /// <param name="severity">The importance</param>
        /// <param name="message">The message body</param>
        void ShowUserMessageAsync(TraceLevel severity, string message);

        /// <summary>
        /// Show the user a balloon tip
        /// </summary>
        /// <param name="caption">The caption</param>
        /// <param name="message">The message body</param>
        void ShowBalloonTip( string caption, string message );

        /// <summary>
        /// Hide the balloon tip
        /// </summary>
        void HideBalloonTip();

        /// <summary>
        /// Set the active tab
        /// </summary>
        /// <param name="tab">The tab to set as active</param>
        void SetMainTab(MainPageTabs tab);
    }

    /// <summary>
    /// Displays the filename, description and date range properties to the user
    /// </summary>
    /// <since>2008-07-06</since>
    public interface IFilePropertiesView : ISCMDialogBase
    {
        /// <summary>
        /// Indicates that the user has made a change to any of the properties
        /// </summary>
        bool DataChanged { get; }
        /// <summary>
        /// Sets the parent folder name
        /// </summary>
        string ParentFolderName { set; }
        /// <summary>
        /// Sets the file name
        /// </summary>
        string FileLabel { set; }
        /// <summary>
        /// Sets the file size in human readable form
        /// </summary>
        int FileSize { set; }
        /// <summary>
        /// Gets or sets the file title
        /// </summary>
        string FileTitle { get; set; }
        /// <summary>
        /// Gets or sets the file description
        /// </summary>
        string FileDescription { get; set; }
        /// <summary>
        /// Gets or sets the file's start date
        /// </summary>
        DateTime EnableFrom { get; set; }
        /// <summary>
        /// Gets or sets the file's end date
        /// </summary>
        DateTime EnableTo { get; set; }

    }

    /// <summary>
    /// Main service for displaying permissions and other properties
    /// about a folder
    /// </summary>
    /// <since>2008-07-07</since>
    public interface IFolderPropertiesView : ISCMDialogBase
    {
        /// <summary>
        /// Sets the datasource for the permissions tree
        /// </summary>
        DataTable FolderPermissionsDataSource { set; }
    }

    /// <summary>
    /// Access to the dialog that shows a progress bar during download/upload
    /// </summary>
    /// <since>2008-07-07</since>
    public interface IFileTransferProgress
    {
        /// <summary>
        /// Tell the presenter that the button has been clicked to cancel transfers
        /// </summary>
        event EventHandler CancelTransfer;

        /// <summary>
        /// Page title
        /// </summary>
        string WindowText { get; set; }

        /// <summary>
        /// Main page heading
        /// </summary>
        string Heading { get; set; }

        /// <summary>
        /// Name of the file in progress
        /// </summary>
        string FileLabel { get; set; }

        /// <summary>
        /// Progress information label for the file in progress
        /// </summary>
        string FileProgressLabel { get; set; }

        /// <summary>
        /// Progress information label for the job/queue
        /// </summary>
        string ProgressLabel { get; set; }

        /// <summary>
        /// Progress of the job/queue
        /// </summary>
        int FileProgress { get; set; }

        /// <summary>
        /// Progress of the current file
        /// </summary>
        int Progress { get; set; }
    }

    /// <summary>
    /// Provides an API for the view of an SCM notification email template
    /// </summary>
    /// <since>2008-07-08</since>
    public interface IEmailNotificationView
    {
        /// <summary>
        /// Tell the presenter that something was edited in the email form
        /// </summary>
        event EventHandler EmailEdited;

        /// <summary>
        /// The email from address
        /// </summary>
        string EmailFromAddress { get; set; }

        /// <summary>
        /// The email subject line
        /// </summary>
        string EmailSubject { get; set; }

        /// <summary>
        /// The email template body
        /// </summary>
        string EmailTemplate { get; set; }

        /// <summary>
        /// Disable the Send Email button if no email address specified in web service
        /// </summary>
        bool DisableSend { get; set; }
    }

}
