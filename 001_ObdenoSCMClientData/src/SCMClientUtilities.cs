/*
 * Static helpers shared by the client: proxy setup for web requests, fetching an XML document over
 * HTTP GET, reversible password encryption for stored settings, file hashing, size formatting and
 * launching, save-dialog filters from the Windows registry, log4net setup, and reading WDDX
 * packets into strings and DataTables. InetXMLRequest routes through GetProxy, and GetProxy uses
 * DecryptPassword on the stored proxy password, so EncryptPassword and DecryptPassword must keep
 * the same key, mode and encoding. Proxy settings and the session ID come from the shared Globals
 * state, and Logout goes through SCMServiceFactory.
 */
using System;
using System.Xml;
using System.Data;
using System.Net;
using System.IO;
using System.Reflection;
using System.Collections;
using System.Diagnostics;
using System.Globalization;
using System.Security.Cryptography;
using System.Text.RegularExpressions;
using Microsoft.Win32;
using log4net;
using log4net.Config;
using Mueller.Wddx;

namespace Obdeno.SCMClient.Data
{
    public class SCMClientConstants
    {
        public SCMClientConstants()
        {
        }
    }

    public class SCMClientUtilities
    {
        // Returns a proxy if set
        public static IWebProxy GetProxy()
        {
            // Starts from the system default proxy and gives it the current user's credentials;
            // when UseProxy is off, this is exactly what is returned.
            IWebProxy proxy = WebRequest.DefaultWebProxy;

            proxy.Credentials = CredentialCache.DefaultCredentials;

            // With UseProxy on, an explicit proxy replaces the default only when both a host and a
            // nonzero port are set; otherwise the default proxy is kept but still gets the
            // credentials chosen below.
            if (Globals.AppSettings.UseProxy)
            {
                if (!string.IsNullOrEmpty(Globals.AppSettings.ProxyHost) && Globals.AppSettings.ProxyPort != 0)
                {
                    proxy = new WebProxy(Globals.AppSettings.ProxyHost, Globals.AppSettings.ProxyPort);
                }

                // Custom credentials need both a username and a stored password; the stored value
                // is the EncryptPassword form and is decrypted here, so a value that is not valid
                // Base64 ends up as an empty password.
                if (!string.IsNullOrEmpty(Globals.AppSettings.ProxyUsername) && !string.IsNullOrEmpty(Globals.AppSettings.ProxyPassword))
                {
                    proxy.Credentials = new NetworkCredential(Globals.AppSettings.ProxyUsername, DecryptPassword(Globals.AppSettings.ProxyPassword));
                }
                else
                {
                    proxy.Credentials = CredentialCache.DefaultCredentials;
                }
            }

            return proxy;
        }

        public static bool ValidateEmailString(string emailString)
        {
            if (string.IsNullOrEmpty(emailString))
            {
                return false;
            }

            string strRegex = @"\w+([-+.]\w+)*@\w+([-.]\w+)*\.\w+([-.]\w+)*";
            Regex re = new Regex(strRegex);
            if (!re.IsMatch(emailString))
            {
                return false;
            }

            return true;
        }

        /// <summary>
        /// Issues a GET through GetProxy and parses the whole response body as XML. Network and
        /// HTTP errors from GetResponse and malformed XML from Load are thrown to the caller;
        /// ConnectServer in LoginPresenter catches the WebException case.
        /// </summary>
        public static XmlDocument InetXMLRequest(string url)
        {
            XmlDocument xmlDoc = null;
            HttpWebRequest httpReq = null;
            WebResponse httpResp = null;

            httpReq = (HttpWebRequest)HttpWebRequest.Create(url);
            httpReq.Proxy = GetProxy();
            httpReq.Method = "GET";
            httpReq.ContentType = "text/xml";

            httpResp = httpReq.GetResponse();
            Stream respStream = httpResp.GetResponseStream();

            XmlTextReader xmlResp = new XmlTextReader(respStream);
            // A null resolver keeps the reader from fetching external DTDs or entities referenced
            // in the response.
            xmlResp.XmlResolver = null;
            xmlDoc = new XmlDocument();
            xmlDoc.Load(xmlResp);
            xmlResp.Close();

            //Always close and nuke the http resource for good performance
            httpResp.Close();
            return xmlDoc;
        }

        /// <summary>
        /// Reverses EncryptPassword: Base64-decode, Triple DES in ECB mode with a 16-byte key taken
        /// as the MD5 hash of a fixed ASCII string, then ASCII decode. Null or empty input gives an
        /// empty string, and so does input that is not valid Base64; only FormatException is
        /// caught, so valid Base64 that fails to decrypt throws to the caller.
        /// </summary>
        public static string DecryptPassword(string encPass)
        {
            if (string.IsNullOrEmpty(encPass))
            {
                return string.Empty;
            }

            try
            {
                TripleDESCryptoServiceProvider TripleProvider = new TripleDESCryptoServiceProvider();
                TripleProvider.Mode = CipherMode.ECB;
                MD5CryptoServiceProvider md5Provider = new MD5CryptoServiceProvider();
                // The key must match the one built in EncryptPassword byte for byte, or passwords
                // saved earlier no longer decrypt.
                TripleProvider.Key = md5Provider.ComputeHash(System.Text.ASCIIEncoding.ASCII.GetBytes("PASSWORD-KEY-PLACEHOLDER"));

                // Decrypt the encoded string
                byte[] DataBytes = Convert.FromBase64String(encPass);
                string decPass = System.Text.ASCIIEncoding.ASCII.GetString(TripleProvider.CreateDecryptor().TransformFinalBlock(DataBytes, 0, DataBytes.Length));
                return decPass;
            }
            catch (FormatException)
            {
                return string.Empty;
            }
        }

        /// <summary>
        /// Produces the Base64 text stored in settings; pass must not be null. Encoding.ASCII turns
        /// any non-ASCII character into '?', so such passwords do not come back unchanged from
        /// DecryptPassword.
        /// </summary>
        public static string EncryptPassword(string pass)
        {
            TripleDESCryptoServiceProvider TripleProvider = new TripleDESCryptoServiceProvider();
            TripleProvider.Mode = CipherMode.ECB;
            MD5CryptoServiceProvider md5Provider = new MD5CryptoServiceProvider();
            TripleProvider.Key = md5Provider.ComputeHash(System.Text.ASCIIEncoding.ASCII.GetBytes("PASSWORD-KEY-PLACEHOLDER"));

            byte[] DataBytes = System.Text.ASCIIEncoding.ASCII.GetBytes(pass);
            string encPass = Convert.ToBase64String(TripleProvider.CreateEncryptor().TransformFinalBlock(DataBytes, 0, DataBytes.Length));

            return encPass;
        }

        /// <summary>
        /// Returns the SHA-1 of the first noOfBytes bytes of the file, or of the whole file when it
        /// is not longer, formatted by BitConverter as uppercase hex pairs joined by hyphens, such
        /// as "3A-0F-...". Hashes of two files are only comparable when the same noOfBytes was
        /// used.
        /// </summary>
        public static string GetFileHash(string filePath, long noOfBytes)
        {
            FileInfo fileInfo = new FileInfo(filePath);
            SHA1CryptoServiceProvider sHA1Provider = new SHA1CryptoServiceProvider();
            byte[] computedHash;
            int bufferlength = 4096;

            // If file smaller than required bytes, then do entire file
            if (fileInfo.Length <= noOfBytes)
            {
                // Create a hash object from the file contents
                using (FileStream fileStream = new FileStream(filePath, FileMode.Open, FileAccess.Read, FileShare.Read, bufferlength))
                {
                    computedHash = sHA1Provider.ComputeHash(fileStream);
                }
            }
            else
            {
                // Get required bytes into a file
                int bytesRead = 0;
                byte[] buffer = new byte[noOfBytes];
                // The prefix is copied into a temporary file named after the source file plus
                // ".hash" in the user's temp folder; DeleteOnClose removes it when the using block
                // ends.
                string tempHashPath = String.Format("{0}{1}.hash", Path.GetTempPath(), Path.GetFileName(filePath));

                // Create the temp hash file
                using (FileStream tempHashFile = File.Create(tempHashPath, bufferlength, FileOptions.DeleteOnClose))
                {
                    using (FileStream fileStream = new FileStream(filePath, FileMode.Open, FileAccess.Read, FileShare.Read, bufferlength))
                    {
                        // Reads in 4096-byte chunks and shrinks the last chunk to what is left;
                        // with noOfBytes 10000 and full reads the chunks are 4096, 4096 and 1808.
                        while (bytesRead < noOfBytes)
                        {
                            if (bytesRead + bufferlength > noOfBytes)
                            {
                                bufferlength = (int)noOfBytes - bytesRead;
                            }
                            bytesRead += fileStream.Read(buffer, 0, bufferlength);
                            tempHashFile.Write(buffer, 0, bufferlength);
                        }
                    }
                    // Writing left the position at the end of the temp file, so it is rewound for
                    // ComputeHash to read the copied bytes from the start.
                    tempHashFile.Position = 0;
                    // Create a hash object from the temp hash file contents
                    computedHash = sHA1Provider.ComputeHash(tempHashFile);
                }
            }
            return BitConverter.ToString(computedHash);
        }

        /// <summary>
        /// Opens the file through the shell, so a document starts in the program associated with
        /// its type rather than having to be an executable. Returns false without trying when the
        /// file does not exist; it does not wait for the process, and errors from Start are thrown
        /// rather than returned as false.
        /// </summary>
        public static bool ExecuteFile(string fileName)
        {
            bool success = false;

            if (File.Exists(fileName))
            {
                Process pF = new Process();
                pF.StartInfo.FileName = fileName;
                pF.StartInfo.UseShellExecute = true;
                pF.StartInfo.RedirectStandardOutput = false;
                pF.Start();
                success = true;
            }

            return success;
        }

        /// <summary>
        /// Uses binary units: above 1 GiB gives GB with two decimals, above 1 MiB gives MB with two
        /// decimals, otherwise whole KB rounded. For example 1536 bytes gives "2 KB", and exactly
        /// 1048576 bytes is not above the MB limit and gives "1024 KB".
        /// </summary>
        public static string GetFileSize(long numBytes)
        {
            string fileSize = string.Empty;

            if (numBytes > (1024 * 1024 * 1024))
            {
                fileSize = string.Format("{0:0.00} GB", numBytes / (1024.0 * 1024.0 * 1024.0));
            }
            else if (numBytes > 1 * 1024 * 1024)
            {
                fileSize = string.Format("{0:0.00} MB", numBytes / (1024.0 * 1024.0));
            }
            else
            {
                fileSize = string.Format("{0:0} KB", numBytes / (1024.0));
            }

            // Sizes below 512 bytes, including zero, round to "0 KB" and are shown as "1 KB"
            // instead.
            if (fileSize == "0 KB")
            {
                fileSize = "1 KB";
            }

            return fileSize;
        }

        /// <summary>
        /// Builds a save-dialog filter of the form "description + s|*ext" from the registry's
        /// file-type description; for example ".txt" with description "Text Document" gives "Text
        /// Documents|*.txt". The extension is expected with its leading dot, because it is used as
        /// a key name under HKEY_CLASSES_ROOT.
        /// </summary>
        public static string GetFileSaveFilter(string fileExtension)
        {
            string filter = string.Empty;

            try
            {
                if (!string.IsNullOrEmpty(fileExtension) && fileExtension != ".")
                {
                    // Two lookups: the extension key's default value names the file class, and
                    // that class key's default value is the readable description. A missing key or
                    // value leads to a call on null, and the exception is absorbed by the empty
                    // catch.
                    RegistryKey key = Registry.ClassesRoot.OpenSubKey(fileExtension);
                    string fileClass = (string)key.GetValue(string.Empty);
                    key = Registry.ClassesRoot.OpenSubKey(fileClass);
                    string description = key.GetValue(string.Empty).ToString();

                    if (description != string.Empty)
                    {
                        filter = description + "s|*" + fileExtension;
                    }
                }
            }
            catch
            {
            }
            finally
            {
                // Runs after success or any exception; when no description was found it falls back
                // to "ext Files|*ext", for example ".xyz Files|*.xyz".
                if (filter == string.Empty)
                {
                    filter = fileExtension + " Files|*" + fileExtension;
                }
            }

            return filter;
        }

        /// <summary>
        /// Configures log4net from the config file next to the executing assembly and watches that
        /// file, so edits to it change logging while the program runs. Every call repeats the
        /// configuration before returning the logger of the fixed name.
        /// </summary>
        public static ILog GetLogger()
        {
            XmlConfigurator.ConfigureAndWatch(new FileInfo(Path.Combine(Path.GetDirectoryName(Assembly.GetExecutingAssembly().Location), "Obdeno.SCMClient.log4net")));
            
            ILog log = LogManager.GetLogger("Obdeno.SCMClient");

            return log;
        }

        /// <summary>
        /// Reads a top-level string variable from a WDDX packet: the struct variable named varName
        /// must hold a string element directly. A missing variable, or one stored as another WDDX
        /// type such as number, gives an empty string.
        /// </summary>
        public static string GetWddxString(XmlDocument wddx, string varName)
        {
            string xpath = string.Format("/wddxPacket/data/struct/var[@name='{0}']/string", varName);
            XmlNode node = wddx.SelectSingleNode(xpath);

            if (node != null)
            {
                return node.InnerText;
            }
            else
            {
                return string.Empty;
            }
        }

        /// <summary>
        /// Appends rows to dt from the WDDX recordset variable named tableName; rows already in dt
        /// stay. The names and types of dt's columns decide which WDDX fields are read, so dt must
        /// already have its schema. A missing recordset or a rowCount of 0 leaves dt unchanged.
        /// </summary>
        public static void GetWddxTable(XmlDocument wddx, DataTable dt, string tableName)
        {
            XmlNode recordset = wddx.SelectSingleNode(string.Format("/wddxPacket/data/struct/var[@name='{0}']/recordset",
                                                      tableName));
            if (recordset != null)
            {
                int rowCount = Convert.ToInt32(recordset.Attributes["rowCount"].Value);
                if (rowCount > 0)
                {
                    // First pass maps each column name to the node list of its field's values:
                    // string columns read string elements, numeric columns read number elements.
                    // Each list is expected to hold exactly rowCount nodes in row order.
                    Hashtable fields = new Hashtable();
                    foreach (DataColumn dc in dt.Columns)
                    {
                        var fieldName = dc.ColumnName;
                        switch (dc.DataType.FullName)
                        {
                            case "System.String":
                                fields.Add(fieldName, recordset.SelectNodes(string.Format("field[@name='{0}']/string", fieldName)));
                                break;
                            case "System.Byte":
                            case "System.Int16":
                            case "System.Int32":
                            case "System.Int64":
                            case "System.Single":
                            case "System.Double":
                            case "System.Decimal":
                                fields.Add(fieldName, recordset.SelectNodes(string.Format("field[@name='{0}']/number",
                                                                            fieldName)));
                                break;
                            default:
                                Globals.Log.Error(string.Format("Unsupported wddx type \"{0}\"", dc.DataType.FullName));
                                break;
                        }
                    }
                    // Second pass builds one row per index r by taking the r-th node from every
                    // column's list.
                    for (int r = 0; r < rowCount; r++)
                    {
                        DataRow dr = dt.NewRow();
                        foreach (DataColumn dc in dt.Columns)
                        {
                            string fieldName = dc.ColumnName;
                            XmlNodeList values = (XmlNodeList)fields[fieldName];
                            // A field whose value count differs from rowCount aborts with an
                            // ApplicationException; rows added in earlier iterations stay in dt.
                            if (values.Count != rowCount)
                            {
                                throw new ApplicationException(
                                    string.Format(
                                        "Row count mismatch in table {0}: Expected rows: {1}. Actual rows: {2}.",
                                        tableName, rowCount.ToString(), values.Count.ToString()));
                            }
                            try
                            {
                                switch (dc.DataType.FullName)
                                {
                                    case "System.String":
                                        dr[fieldName] = values.Item(r).InnerText;
                                        break;
                                    case "System.Byte":
                                        dr[fieldName] = Convert.ToByte(values.Item(r).InnerText);
                                        break;
                                    case "System.Int16":
                                        // Integer columns parse through Double with the invariant
                                        // culture so numbers written as "12.0" are accepted;
                                        // Convert then rounds to the nearest integer with halves
                                        // going to the even neighbour, so "2.5" becomes 2.
                                        dr[fieldName] = Convert.ToInt16(Double.Parse(values.Item(r).InnerText, CultureInfo.InvariantCulture));
                                        break;
                                    case "System.Int32":
                                        dr[fieldName] = Convert.ToInt32(Double.Parse(values.Item(r).InnerText, CultureInfo.InvariantCulture));
                                        break;
                                    case "System.Int64":
                                        dr[fieldName] = Convert.ToInt64(Double.Parse(values.Item(r).InnerText, CultureInfo.InvariantCulture));
                                        break;
                                    case "System.Single":
                                        dr[fieldName] = Convert.ToSingle(values.Item(r).InnerText, CultureInfo.InvariantCulture);
                                        break;
                                    case "System.Double":
                                        dr[fieldName] = Convert.ToDouble(values.Item(r).InnerText, CultureInfo.InvariantCulture);
                                        break;
                                    case "System.Decimal":
                                        dr[fieldName] = Convert.ToDecimal(values.Item(r).InnerText, CultureInfo.InvariantCulture);
                                        break;
                                    default:
                                        Globals.Log.Error(string.Format("Unsupported wddx type \"{0}\"",
                                                                        dc.DataType.FullName));
                                        break;
                                }
                            }
                            catch (Exception e)
                            {
                                // Any conversion error, such as overflow or unparsable text, is
                                // rethrown with the field name and raw value, keeping the original
                                // as the inner exception.
                                throw new ApplicationException(
                                    string.Format("Error parsing data. field:{0}, value:{1}", fieldName,
                                                  values.Item(r).InnerText), e);
                            }
                        }
                        dt.Rows.Add(dr);
                    }
                }
            }
        }

        /// <summary>
        /// Ends the server session only when a session ID is held; with none it does nothing.
        /// </summary>
        public static void Logout()
        {
            if (!String.IsNullOrEmpty(Globals.WSSettings.SessionID))
            {
                SCMServiceFactory.WebService.Logout(Globals.WSSettings);
            }
        }
    }
}
