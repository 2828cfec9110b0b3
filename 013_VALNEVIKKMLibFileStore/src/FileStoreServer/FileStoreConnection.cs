/*
 * Client side of a plain-text socket protocol with the file store server, where each transfer
 * opens its own TCP connection, exchanges commands until the exchange ends, and then disconnects.
 * A download sends GET_FILE and waits for GET_FILE_OK with the size. It answers BEGIN_SEND_FILE,
 * reads exactly that many raw bytes into the destination file, and confirms with FILE_DOWNLOAD_OK.
 * An upload sends SAVE_FILE with the local size and streams the file when the server replies
 * BEGIN_SEND_FILE; it succeeds on FILE_DOWNLOAD_OK, which it answers with COMMAND_DONE. All
 * methods share the one socket field that Connect replaces, so calls on one instance must not
 * overlap.
 */
using System;
using System.Text;

using System.Net.Sockets;
using System.IO;

using VALNEVIK.KM.Lib.Core;
using VALNEVIK.KM.Lib.Core.Util;


namespace VALNEVIK.KM.Lib.FileStore.FileStoreServer
{
    //---------------------------------------------------------------------------------------
    //
    /// <summary>
    /// FileStoreConnection class.
    /// Class for managing connection between client and file store server via socket connection.
    /// </summary>
    //
    //---------------------------------------------------------------------------------------
    internal class FileStoreConnection
    {
        private const string ClassName = "FileStoreConnection";
        /// <summary>
        /// Set by Connect and cleared by Disconnect; every command send and receive uses it, and
        /// the transfer methods wrap it in a NetworkStream for the file bytes.
        /// </summary>
        private Socket _clientSocket;
        
        //
        // Connect to Server.
        //
        public bool Connect(string sFSServerName, int portNum)
        {           
            bool b = false;
            string sLocalError = string.Empty;
            string sAdditionalInfo = string.Empty;

            try
            {
                // An IPv4 TCP stream in blocking mode, so each Receive in the reply loops waits
                // until the server sends something.
                _clientSocket = new Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp);
                _clientSocket.Blocking = true;

                try
                {
                    // A failed connect lands in this inner catch, which only records the message;
                    // the summary below reports it.
                    _clientSocket.Connect(sFSServerName, portNum);
                    b = true;
                }
                catch (Exception e1)
                {
                    sLocalError = e1.Message;
                }
            }
            catch (SocketException es)
            {
                sLocalError = es.Message;
            }
            catch (Exception e)
            {
                // Only unexpected errors while creating the socket show their stack trace here,
                // and the summary below then shows a second message.
                ShowErrorMessage("Socket Connect Error.\n\n" + e.Message + "\n" + e.StackTrace);
                sLocalError = e.Message;
            }

            // Every failure is logged and shown with the server, port and reason, and the false
            // return makes callers stop before sending any command.
            if (!b)
            {
                string S = string.Format("Fail to setup connection to File store server.\nServer = {0}, Port = {1}\n\nReason : {2}:\n\n{3}", sFSServerName, portNum, sLocalError, sAdditionalInfo);
                ValnevikLog.Error(S);
                ShowErrorMessage(S);
            }
            return b;
        }

        //
        // Disconnect from Server.
        //
        public void Disconnect()
        {
            // CLIENT_DISCONNECT goes out before Close so the server learns the client is leaving;
            // if the socket is null or not connected, nothing is sent and the field is left as it
            // is.
            if (_clientSocket != null && _clientSocket.Connected)
            {
                SendCmdToServer(FileStoreCommand.CLIENT_DISCONNECT);
                _clientSocket.Close();
                _clientSocket = null;
            }
        }

        //
        // send request to Server.
        //
        private void SendCmdToServer(string sCmd)
        {
            if (_clientSocket != null)
            {
                if (_clientSocket.Connected)
                {
                    // Commands go out as ASCII bytes with no terminator or length prefix added;
                    // when the socket is null or disconnected, the command is dropped without an
                    // error.
                    Byte[] byData = System.Text.Encoding.ASCII.GetBytes(sCmd);
                    _clientSocket.Send(byData, byData.Length ,SocketFlags.None);
                }
            }
        }
        
        //
        // Get File from file store server.
        //
        public bool GetFileFromFSServer(string sFSServerName, int portNum, string sSourceFilePath, string sDestFileName)
        {
            bool result = false;

            //create and open a connection
            if (!Connect(sFSServerName, portNum))
                return result;

            if (_clientSocket != null)
            {
                if (_clientSocket.Connected)
                {

                    string[] s = null;
                    // For example "GET_FILE|docs/a.txt".
                    string sBuffer = FileStoreCommand.Create_Cmd_GET_FILE(sSourceFilePath);
                    SendCmdToServer(sBuffer);

                        
                    try
                    {
                        // Loops until a reply ends the exchange, the peer closes, or an exception
                        // is thrown; unrecognised commands are ignored and the loop waits again.
                        while (_clientSocket != null && _clientSocket.Connected)
                        {                               
                            sBuffer = string.Empty;
                            // A fresh 32767-byte buffer is used per read, and the bytes from one
                            // Receive are treated as one whole command.
                            Byte[] receivedBuffer = new byte[FileStoreCommand.CMD_REC_BUFFER_SIZE];  
                            int rcount = _clientSocket.Receive(receivedBuffer, receivedBuffer.Length, SocketFlags.None);
                            // A count of 0 means the peer has closed: stop waiting.
                            if (rcount == 0)
                                break;
                            string sRec = System.Text.Encoding.ASCII.GetString(receivedBuffer);
                            // rcount trims the zero padding of the buffer.
                            sRec = sRec.Substring(0, rcount);
                            s = null;
                            // "GET_FILE_OK|a.txt|2048" splits into ["GET_FILE_OK", "a.txt",
                            // "2048"], so s[1] is the file name and s[2] is the size.
                            s = sRec.Split(FileStoreCommand.CMD_Separator);
                            string sCmd = s[0];
                    

                            if (sCmd == FileStoreCommand.GET_FILE_OK)
                            {
                                string sRetFileName = s[1];

                                // This size is the exact byte count that DownloadFileFromServer
                                // must read before it reports success.
                                long nFileSize = StringUtil.ConvertToLong_NoException(s[2]);

                                // Echoing the name and size back tells the server to start
                                // streaming raw file bytes on this same socket.
                                sBuffer = FileStoreCommand.Create_Cmd_BEGIN_SEND_FILE(sRetFileName, nFileSize);
                                SendCmdToServer(sBuffer);

                                // download to DM Client

                                result = DownloadFileFromServer(_clientSocket, sDestFileName, nFileSize);

                                // After a successful download the loop keeps going, waiting for
                                // COMMAND_DONE or CLIENT_CLOSE to end the exchange.
                                if (!result)
                                {
                                    string sError = string.Format("Failed to download file {0} from server.", sRetFileName);
                                    ShowErrorMessage(sError);
                                    break;
                                }
                            }  
                            else if (sCmd == FileStoreCommand.GET_FILE_FAIL)
                            {
                                // GET_FILE_FAIL carries the server's reason in the third field.
                                string sRetFileName = s[1];
                                string sReason = s[2];
                                string sError = string.Format("Failed to retrieve file.\n{0}", sReason);
                                
                                ShowErrorMessage(sError);
                                break;
                            }
                            else if ((sCmd == FileStoreCommand.COMMAND_DONE) || (sCmd == FileStoreCommand.CLIENT_CLOSE))
                            {
                                // Ends the exchange, and result keeps whatever the download step
                                // produced.
                                break;
                            }
                            else
                            {
                                // Some other received.
                            }
                        }
                    }                    
                    catch (Exception e)
                    {
                        // Socket Close / Error happened ....
                        string sError = e.Message;
                        // Receive errors, such as the server closing the socket, are only logged
                        // as warnings, and a download that already completed still counts as
                        // success.
                        ValnevikLog.Warn("FileStoreConnection.GetFileFromFSServer. Error = " + e.Message);
                    }

                    // Runs after every break and caught exception, so the connection is closed
                    // before the method returns.
                    Disconnect();
                }                            
                       
            }

            return result;
        }


        //
        // Download File from Server.
        //
        private bool DownloadFileFromServer(Socket sock, string sDestFileName, long nFileSize)
        {
            string sLocalErr;                   
            bool result = false;

            // Dest directory.
            FileStream fs = new FileStream(sDestFileName, FileMode.Create, FileAccess.Write);

            //build the stream from the socket
            NetworkStream myStream = new NetworkStream(sock);
                                      
            // Running count of bytes written, compared with nFileSize to decide success.
            long totalSize = 0;

            try
            {
                // Reads in chunks of up to 1024 bytes until the announced size is reached; a
                // 2500-byte file could arrive as 1024 + 1024 + 452.
                while (totalSize < nFileSize && myStream.CanRead)
                {
                    Byte[] bytesFrom = new byte[1024];
                    // use the bytes_from to store the rec'd data
                    int size = myStream.Read(bytesFrom, 0, bytesFrom.Length);
                    // A zero read means the server closed early; the loop stops and the size check
                    // below reports the shortfall.
                    if (size == 0)
                    {
                        ValnevikLog.Info("FileStoreConnection::DownloadFileFromServer" + string.Format(": (Debug) Beware: File {0} download incompleted. Original size = {1}, Download size = {2}",
                                sDestFileName, nFileSize, totalSize));
                        break;
                    }

                    // Writes only the bytes actually read, not the whole buffer.
                    fs.Write(bytesFrom, 0, size);
                    totalSize += size;
                    
                }

                // The file is closed before the size check, so it is released on both the success
                // and the mismatch path.
                fs.Close();

                // For example, an announced size of 2048 with a stream that ended at 1500 shows an
                // error, leaves result false, and sends no FILE_DOWNLOAD_OK.
                if (totalSize != nFileSize)
                {
                    sLocalErr = string.Format("Error occured in file transfer. Original size = {0}, Download size = {1} at {2}.", nFileSize, totalSize, ClassName + "::DownloadFileFromServer");
                    ValnevikLog.Info("FileStoreConnection::DownloadFileFromServer" + string.Format(": {0}",sLocalErr));
                    ShowErrorMessage(sLocalErr);
                }
                else
                {
                    result = true;
                    // Tells the server the whole file arrived, and the caller's loop then waits
                    // for its closing reply.
                    SendCmdToServer(FileStoreCommand.FILE_DOWNLOAD_OK);
                }
            }
            catch (Exception ex)
            {
                // File or stream exceptions are logged, printed to the console and shown, and the
                // method returns false.
                string S = "An exception occured in file transfer" + ex.ToString();
                ValnevikLog.Info("FileStoreConnection::DownloadFileFromServer" + string.Format(": {0}",S));
                Console.WriteLine(S);
                ShowErrorMessage(S);
            }

            return result;

        } 
 
        //     
        // Copy Single File to Server.
        //
        public bool CopyFileToFSServer(string sFSServerName, int portNum, string sSourceFilePath, string sDestFileName, int iRetry, ref string sErrorMsg)
        {
            bool result = false;             

            //create and open a connection
            if (!Connect(sFSServerName, portNum))
                return result;

            if (_clientSocket != null)
            {
                if (_clientSocket.Connected)
                {

                    string[] s = null;
                    // The local file's length is announced up front, for example
                    // "SAVE_FILE|target.doc|4096", and the server relies on it to know how many
                    // raw bytes follow.
                    FileInfo fInfo = new FileInfo(sSourceFilePath);

                    string sBuffer = FileStoreCommand.Create_Cmd_SAVE_FILE(sDestFileName, fInfo.Length);
                    SendCmdToServer(sBuffer);
                             

                    try
                    {
                        // The expected reply order is BEGIN_SEND_FILE, then FILE_DOWNLOAD_OK once
                        // the server has stored every byte.
                        while (_clientSocket != null && _clientSocket.Connected)
                        {
                        
                            sBuffer = string.Empty;
                            Byte[] receivedBuffer = new byte[FileStoreCommand.CMD_REC_BUFFER_SIZE];  
                            int rcount = _clientSocket.Receive(receivedBuffer, receivedBuffer.Length, SocketFlags.None);
                            // A count of 0 means the peer has closed: stop waiting.
                            if (rcount == 0)
                                break;
                            string sRec = System.Text.Encoding.ASCII.GetString(receivedBuffer);
                            sRec = sRec.Substring(0, rcount);
                            s = null;
                            s = sRec.Split(FileStoreCommand.CMD_Separator);
                            string sCmd = s[0];
                        

                            // The server's reason is handed back through the ref sErrorMsg with no
                            // dialog shown here; iRetry only appears in the message and log text.
                            if (sCmd == FileStoreCommand.SAVE_FILE_FAIL)
                            {
                                string sRetFileName = s[1];
                                string sError = s[2];

                                sErrorMsg = string.Format("Fail to save the file to Document Manager File Store after {0} attempts.\n\nReason:{1} \nFile {2} download incompleted.\n\nThe file remains checked out, please try again later.", iRetry, sError, sSourceFilePath);

                                ValnevikLog.Info(string.Format("FileStoreConnection.CopyFileToFSServer. SAVE_FILE_FAIL = {0} - Number of Retry = {1}.", sError, iRetry));

                                break;

                            }  
                            else if (sCmd == FileStoreCommand.BEGIN_SEND_FILE)
                            {
                                // send file to server
                                if (!SendFileToServer(_clientSocket, sSourceFilePath))
                                    break;
                            }
                            else if (sCmd == FileStoreCommand.FILE_DOWNLOAD_OK)
                            {                                
                                // The server has confirmed the whole file, and COMMAND_DONE closes
                                // the exchange before Disconnect runs.
                                result = true;
                                SendCmdToServer(FileStoreCommand.COMMAND_DONE);
                                break;
                            }
                            else if (sCmd == FileStoreCommand.CLIENT_CLOSE)
                            {
                                // A server-initiated close ends the exchange with result still
                                // false.
                                break;
                            }
                            else
                            {
                                // Some other received.
                            }
                        }
                    }                    
                    catch (Exception e)
                    {
                        // Socket Close / Error happened ....
                        string sError = e.Message;
                        // As in the download path, receive errors are only logged, and result
                        // stays false unless FILE_DOWNLOAD_OK came first.
                        ValnevikLog.Warn("FileStoreConnection.CopyFileToFSServer. Error = " + e.Message);
                    }


                    Disconnect();
                    
                }                            
                
            }


            return result;
        }

        //        
        // Send file data to Server.
        //
        private bool SendFileToServer(Socket sock, string sFileName)
        {
            bool result = true;

            //build the stream from the socket
            try
            {

                FileInfo fInfo = new FileInfo(sFileName);
                // The byte count to send comes from the file's current length.
                long totalSize = fInfo.Length;
                long iTransferSize = 0;

                int ReadingPointer = 0;
                Byte[] bytesFrom = new byte[1024];
                FileStream fRead = new FileStream(sFileName, FileMode.Open, FileAccess.Read);
                NetworkStream myStream = new NetworkStream(sock);
                // Copies in chunks of up to 1024 bytes with no framing; a 3000-byte file goes out
                // as 1024, 1024 and 952 bytes.
                while (iTransferSize < totalSize && myStream.CanWrite)
                {
                    ReadingPointer = fRead.Read(bytesFrom, 0, bytesFrom.Length);
                    // Writes only the count actually read from the file.
                    myStream.Write(bytesFrom, 0, ReadingPointer);
                    iTransferSize += ReadingPointer;
                }
                fRead.Close();
            }
            catch (Exception e)
            {
                ValnevikLog.Error("A Exception occured in transfer" + e.ToString());
                // Any failure shows a dialog and returns false, which makes the caller break out
                // of its reply loop.
                ShowErrorMessage(string.Format("Fail to send the file to file store.\nReason: {0}", e.Message));
                result = false;
            }

            return result;
        }
 
        //
        // ShowErrorMessage.
        //
        private void ShowErrorMessage(string sErr)
        {
            // Setting the singleton manager's flag to false suppresses every dialog from this
            // class, while logging still happens.
            if (FileStoreManager.GetInstance().ShowErrorMessageEnabled)
            {
                DMMessageBox.ShowErrorMessage(sErr);
            }
        }

        private string _sError = string.Empty;
        
    }  // End FileStoreConnection class.
}
