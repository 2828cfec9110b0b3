/*
 * Drives the main window: it switches the active tab, opens dialogs through the view loader, opens
 * the help page and watches the upload queue. The constructor sets up the watcher at once, so the
 * queue folder must already exist at that point. Each new XML entry is read and passed through an
 * embedded XSLT into a small handshake document. The area id, folder id and title from that
 * document are then looked up in the webspace cache to build a balloon tip on the view.
 */
using System;
using System.Collections.Generic;
using System.Text;
using Obdeno.SCMClient.Data.views;
using System.IO;
using Obdeno.SCMClient.Data.SCMService;
using System.Threading;
using System.Xml.Serialization;
using System.Xml;
using System.Xml.Xsl;
using System.Reflection;
using System.Xml.XPath;
using Obdeno.SCMClient.Data.entities;

namespace Obdeno.SCMClient.Data.presenters
{
    public class MainFormPresenter
    {
        private IMainFormView mainFormView;
        private IViewLoader viewLoader;
        private FileSystemWatcher uploadQueueWatcher;

        public MainFormPresenter(IMainFormView view, IViewLoader viewLoader)
        {
            mainFormView = view;
            this.viewLoader = viewLoader;
            InitialiseMainForm();
        }

        public string ToolbarDataPath
        {
            get
            {
                // Creates the folder on first read, so callers can write the file without checking
                // for it. The trailing separator is why the file name is appended by plain
                // formatting.
                string dataPath = System.IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), @"Obdeno\Secure Client Manager\");
                if (!Directory.Exists(dataPath))
                {
                    Directory.CreateDirectory(dataPath);
                }
                return string.Format("{0}SCMRibbon.xml", dataPath);
            }
        }

        public void SetMainTab(string tabKey)
        {
            SetMainTab(Enum<MainPageTabs>.Parse(tabKey, MainPageTabs.Areas));
        }

        /// <summary>
        /// Exactly one of the three flags ends up true, and any value outside the named cases
        /// selects Areas.
        /// </summary>
        public void SetMainTab(MainPageTabs tab)
        {
            switch (tab)
            {
                case MainPageTabs.Areas:
                    {
                        mainFormView.AreasTabActive = true;
                        mainFormView.QueuesTabActive = false;
                        mainFormView.ContentTabActive = false;
                        break;
                    }
                case MainPageTabs.Queues:
                    {
                        mainFormView.AreasTabActive = false;
                        mainFormView.QueuesTabActive = true;
                        mainFormView.ContentTabActive = false;
                        break;
                    }
                case MainPageTabs.Content:
                    {
                        mainFormView.AreasTabActive = false;
                        mainFormView.QueuesTabActive = false;
                        mainFormView.ContentTabActive = true;
                        break;
                    }
                default:
                    {
                        mainFormView.AreasTabActive = true;
                        mainFormView.QueuesTabActive = false;
                        mainFormView.ContentTabActive = false;
                        break;
                    }
            }
        }

        public void ShowLoginOptionsDialog()
        {
            viewLoader.ShowLoginOptionsDialog();
        }

        public void ShowOptionsDialog(OptionGroups activeGroup)
        {
            viewLoader.ShowOptionsDialog(activeGroup);
        }

        public void ShowHelp()
        {
            // Reading WebService builds the shared proxy if none exists yet. A null or empty URL
            // opens nothing.
            string url = SCMServiceFactory.WebService.GetHelpUrl(Globals.WSSettings);
            if (!String.IsNullOrEmpty(url))
                System.Diagnostics.Process.Start(url);
        }

        private void InitialiseMainForm()
        {
            SetMainTab(MainPageTabs.Areas);
            // The watcher covers the "queue" subfolder of the configured queue location and raises
            // only Created events. The folder is joined with the platform's separator: under
            // MONO_IOMAP, Mono maps a backslashed name for file access but not for its watcher.
            uploadQueueWatcher = new FileSystemWatcher(Path.Combine(Globals.RegistrySettings.QueueLocation, "queue"));
            uploadQueueWatcher.EnableRaisingEvents = true;
            // With the view as the synchronizing object, Created handlers run on the view's
            // thread. If the view does not implement ISynchronizeInvoke, the cast gives null and
            // the handlers run on a worker thread.
            uploadQueueWatcher.SynchronizingObject = (mainFormView as System.ComponentModel.ISynchronizeInvoke);
            uploadQueueWatcher.Created += new FileSystemEventHandler(UploadQueueWatcher_Created);
        }

        private void UploadQueueWatcher_Created(object sender, FileSystemEventArgs e)
        {
            // The match is case-sensitive, so a name ending in ".XML" raises no tip.
            if (e.FullPath.EndsWith(".xml"))
            {
                // This blocks the thread the event runs on, which is the view's thread when it
                // synchronizes.
                Thread.Sleep(1000);
                System.Text.StringBuilder userMessage = new System.Text.StringBuilder();
                string messageTitle = string.Empty;
                int webspaceId = 0;
                int categoryId = 0;
                string Title = string.Empty;

                XmlDocument handshakeXml = new XmlDocument();
                XmlDocument incomingXml = new XmlDocument();
                // With no resolver set, external DTDs and entities in queue files are not fetched.
                incomingXml.XmlResolver = null;
                XslCompiledTransform xslt = new XslCompiledTransform();
                XsltArgumentList argList = new XsltArgumentList();
                XSLTConversions conversions = new XSLTConversions();
                Assembly executingAssembly = Assembly.GetExecutingAssembly();
                Stream xlsFile = executingAssembly.GetManifestResourceStream("Obdeno.SCMClient.Data.Resources.QueueEntry.xslt");
                XPathDocument transformFile = new XPathDocument(xlsFile);
                xlsFile.Close();

                // Registering the object under this URI lets the stylesheet call XSLTConversions
                // methods as extension functions, provided it declares the same URI.
                argList.AddExtensionObject("urn:obdeno-xslt-tools", conversions);
                xslt.Load(transformFile, null, null);

                try
                {
                    // While another process still has the file open for writing, this open fails,
                    // and the catch drops the entry without retrying.
                    using (FileStream fStream = new FileStream(e.FullPath, FileMode.Open, FileAccess.Read, FileShare.Read))
                    {
                        incomingXml.Load(fStream);
                        fStream.Close();
                        MemoryStream stream = new MemoryStream();
                        xslt.Transform(incomingXml, argList, stream);
                        // The stream has to be rewound here: the transform leaves the position at
                        // the end, and loading from there finds no root element.
                        stream.Position = 0;
                        handshakeXml.Load(stream);
                        fStream.Close();
                    }

                    // A missing node throws on InnerText, and a non-numeric id throws in
                    // Convert.ToInt32. Both cases end in the catch below.
                    webspaceId = Convert.ToInt32(handshakeXml.SelectSingleNode("xml/webspaceid").InnerText);
                    categoryId = Convert.ToInt32(handshakeXml.SelectSingleNode("xml/categoryid").InnerText);
                    Title = handshakeXml.SelectSingleNode("xml/title").InnerText;
                }
                catch (Exception)
                {
                    // An entry that cannot be read or transformed is skipped without a balloon tip.
                    return;
                }

                userMessage.Append("A file has been sent to the Upload Queue.\n\nSecureArea: ");

                WebSpace ws = Globals.MyWebspaceCache.GetWebspaceByID(webspaceId);
                if (ws == null)
                    userMessage.AppendFormat("*** Unknown WebSpace {0} ***", webspaceId.ToString());
                else
                    userMessage.Append(ws.Name.Trim());
                // The folder line is added only for a positive folder id.
                if (categoryId > 0)
                {
                    userMessage.Append("\nFolder: ");
                    WebSpaceFolder folder = Globals.MyWebspaceCache.GetFolderByID(webspaceId, categoryId);
                    if (folder != null)
                        userMessage.Append(folder.Name.Trim());
                    else
                        userMessage.AppendFormat("Unknown Category {0}", categoryId.ToString());
                }
                userMessage.AppendFormat("\nTitle: {0}", Title.Trim());
                if (userMessage.Length == 0)
                    userMessage.Append("A file has been sent to the Upload Queue.\n\nClick Here to Preview.");

                // Example: wx5.xml with the title "Invoice" gets the secure-area title, while
                // q5.xml gets the transactions title whatever its title is.
                if (Title == "Banklink Transactions" || !e.Name.StartsWith("wx"))
                    messageTitle = "BankLink Transactions Uploaded";
                else
                    messageTitle = "Secure Area Document Uploaded";

                mainFormView.ShowBalloonTip(messageTitle, userMessage.ToString());
            }
        }
    }
}
