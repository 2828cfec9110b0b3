/*
 * Represents one file queued for upload, download or opening, together with the metadata the sync
 * needs. A queue file on disk is run through an XSLT stylesheet embedded in the assembly, and the
 * resulting document's /xml children fill the title, description, validity dates, webspace and
 * category IDs and master file name; the local path is the files folder joined to that name. An
 * already-loaded queue document can be used instead, with the path given directly. FileID, Bytes
 * and Select are not read from the queue and are left for callers to set.
 */
using System;
using System.IO;
using System.Xml;
using System.Xml.Xsl;
using System.Reflection;
using System.Xml.XPath;

namespace Obdeno.SCMClient.Data
{
    public class SyncObject
    {
        public enum SyncObjectType
        {
            Upload,
            Download,
            Open
        }
        private string xmlfile;
        private string masterfilename;
        private string filePath;
        private string title;
        private string description;
        private DateTime validstartdate;
        private DateTime validenddate;
        private int webspaceid;
        private int categoryid;
        private int fileid;
        private bool select;
        private XmlDocument queueFile;
        private long bytes;

        /// <summary>
        /// Creates an empty object of the given type; the queue-derived fields stay null or zero
        /// until set through the properties.
        /// </summary>
        public SyncObject(SyncObject.SyncObjectType synctype)
        {
            this.SyncType = synctype;
        }

        public SyncObject(string queueFilePath, string filesPath, SyncObject.SyncObjectType synctype)
        {
            this.SyncType = synctype;
            this.xmlfile = queueFilePath;
            this.queueFile = this.LoadQueueFile(this.xmlfile);
            // SetupSyncObject must run before the path is built because it sets masterfilename; a
            // queue without masterfilename gives a path ending in a backslash.
            this.SetupSyncObject();
            this.filePath = filesPath + "\\" + this.masterfilename;
        }

        public SyncObject(XmlDocument queueFile, string filePath, SyncObject.SyncObjectType synctype)
        {
            this.SyncType = synctype;
            this.queueFile = queueFile;
            this.filePath = filePath;
            this.SetupSyncObject();
        }

        public SyncObject.SyncObjectType SyncType { get; set; }

        public XmlDocument QueueFile
        {
            get { return this.queueFile; }
            set { this.queueFile = value; }
        }

        public string XmlFile
        {
            get { return this.xmlfile; }
            set { this.xmlfile = value; }
        }

        public string MasterFileName
        {
            get { return this.masterfilename; }
            set { this.masterfilename = value; }
        }

        public string FilePath
        {
            get { return this.filePath; }
            set { this.filePath = value; }
        }

        public string Title
        {
            get { return this.title; }
            set { this.title = value; }
        }

        public string Description
        {
            get { return this.description; }
            set { this.description = value; }
        }

        public DateTime ValidStartDate
        {
            get { return this.validstartdate; }
            set { this.validstartdate = value; }
        }

        public DateTime ValidEndDate
        {
            get { return this.validenddate; }
            set { this.validenddate = value; }
        }

        public long Bytes
        {
            get { return this.bytes; }
            set { this.bytes = value; }
        }

        public int WebSpaceID
        {
            get { return this.webspaceid; }
            set { this.webspaceid = value; }
        }

        public int CategoryID
        {
            get { return this.categoryid; }
            set { this.categoryid = value; }
        }

        public int FileID
        {
            get { return this.fileid; }
            set { this.fileid = value; }
        }

        public bool Select
        {
            get { return this.select; }
            set { this.select = value; }
        }

        /// <summary>
        /// DateTime.Parse turns a string ending in "Z" into local time, so converting back gives
        /// the UTC value; a time of 10:00:00 followed by "Z" is returned as 10:00 UTC. Strings
        /// without "Z" are returned as parsed.
        /// </summary>
        public static DateTime ParseUTCDateTimeString(string s)
        {
            DateTime dt = DateTime.Parse(s);
            if (s.EndsWith("Z"))
            {
                return dt.ToUniversalTime();
            }
            return dt;
        }

        /// <summary>
        /// Reads the queue XML from disk, transforms it with the embedded QueueEntry stylesheet and
        /// returns the result, also storing it in queueFile. The stylesheet can call methods of an
        /// XSLTConversions object through the extension namespace registered in transArgs.
        /// </summary>
        private XmlDocument LoadQueueFile(string xmlFile)
        {
            this.queueFile = new XmlDocument();

            XmlDataDocument inputDoc = new XmlDataDocument();
            inputDoc.XmlResolver = null;
            XslCompiledTransform transQueueEntry = new XslCompiledTransform();
            XsltArgumentList transArgs = new XsltArgumentList();
            XSLTConversions transFromDbEntryVersion = new XSLTConversions();
            
            // Load up the transform
            Assembly _assembly = Assembly.GetExecutingAssembly();
            Stream styleDoc = _assembly.GetManifestResourceStream("Obdeno.SCMClient.Data.Resources.QueueEntry.xslt");
            XPathDocument xslDoc = new XPathDocument(styleDoc);
            transArgs.AddExtensionObject("urn:obdeno-xslt-tools",transFromDbEntryVersion);
            transQueueEntry.Load(xslDoc, null, null);
            styleDoc.Close();
            FileStream fOld = new FileStream(xmlFile, FileMode.Open, FileAccess.Read, FileShare.Read);
            inputDoc.Load(fOld);
            fOld.Close();
            MemoryStream messageStream = new MemoryStream();
            transQueueEntry.Transform(inputDoc, transArgs, messageStream);
            // The transform leaves the stream positioned at its end, so it is rewound before the
            // result is parsed.
            messageStream.Position = 0;
            this.queueFile.Load(messageStream);
            return this.queueFile;
        }

        /// <summary>
        /// Fills the metadata fields from /xml children of queueFile, with defaults for absent
        /// nodes: the title falls back to the master file name, the start date to one day before
        /// now, the end date to DateTime.MaxValue and the IDs to 0.
        /// </summary>
        private void SetupSyncObject()
        {
            this.masterfilename = this.GetQueueFileString("masterfilename");
            this.title = this.GetQueueFileString("title");
            if (this.title == string.Empty)
            {
                this.title = this.masterfilename;
            }
            this.description = this.GetQueueFileString("description");
            this.validstartdate = this.GetQueueFileDate("validstartdate", System.DateTime.Now.AddDays(-1));
            this.validenddate = this.GetQueueFileDate("validenddate", System.DateTime.MaxValue);
            this.webspaceid = this.GetQueueFileInt("webspaceid");
            this.categoryid = this.GetQueueFileInt("categoryid");
        }

        /// <summary>
        /// Only an absent node gives 0; a node that exists but holds non-numeric or empty text
        /// makes Convert.ToInt32 throw FormatException.
        /// </summary>
        private int GetQueueFileInt(string xpath)
        {
            XmlNode node = this.queueFile.SelectSingleNode("/xml/" + xpath);
            if (node == null)
            {
                return 0;
            }
            return Convert.ToInt32(node.InnerText);
        }

        private string GetQueueFileString(string xpath)
        {
            XmlNode node = this.queueFile.SelectSingleNode("/xml/" + xpath);
            if (node == null)
            {
                return string.Empty;
            }
            return node.InnerText;
        }

        private DateTime GetQueueFileDate(string xpath, DateTime defDate)
        {
            XmlNode node = this.queueFile.SelectSingleNode("/xml/" + xpath);
            if (node == null)
            {
                return defDate;
            }
            return ParseUTCDateTimeString(node.InnerText);
        }
    }
}
