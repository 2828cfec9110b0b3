using System;

namespace VALNEVIK.KM.Lib.FileStore.FileStoreServer
{
    /// <summary>
    /// 
    /// The FileStoreCommand class
    /// All commands between Server and Client 
    /// </summary>
    public class FileStoreCommand
    {
        /// <summary>
        /// Field separator for every command. Values are not escaped, so a name or message
        /// containing '|' breaks parsing.
        /// </summary>
        public const char CMD_Separator = '|';

        // Requests to Server.
        public const string SAVE_FILE = "SAVE_FILE";       // Client->Server request to save the a file to the file store.
        public const string GET_FILE = "GET_FILE";         // Client->Server request to get a file from the file store.

        // Replies from Server.
        public const string GET_FILE_OK = "GET_FILE_OK";
        public const string GET_FILE_FAIL = "GET_FILE_FAIL";
        public const string SAVE_FILE_OK = "SAVE_FILE_OK";
        public const string SAVE_FILE_FAIL = "SAVE_FILE_FAIL";
        public const string BEGIN_SEND_FILE = "BEGIN_SEND_FILE";

        // Some internal communiation within FileStore pipeline.
        public const string FILE_DOWNLOAD_OK = "FILE_DOWNLOAD_OK";
        public const string COMMAND_DONE = "COMMAND_DONE";
        public const string CLIENT_CLOSE = "CLIENT_CLOSE"; // Sever to Client 
        public const string CLIENT_DISCONNECT = "CLIENT_DISCONNECT"; // Client to Server 

        /// <summary>
        /// Size of the client receive buffer. A single server reply longer than 32767 bytes arrives
        /// split.
        /// </summary>
        public const int CMD_REC_BUFFER_SIZE = 32767;

        public static string Create_Cmd_GET_FILE(string sFileName)
        {
            // For example: GET_FILE|docs\a.txt.
            return String.Format("{0}{1}{2}", GET_FILE, CMD_Separator, sFileName);
        }
        public static string Create_Cmd_GET_FILE_OK(string sFileName, long nFileSize)
        {
            // For example: GET_FILE_OK|a.txt|2500. The size is written in decimal digits.
            return String.Format("{0}{1}{2}{1}{3}", GET_FILE_OK, CMD_Separator, sFileName, nFileSize);
        }
        //returns GET_FILE_FAIL|FileName|ErrorMessage
        public static string Create_Cmd_GET_FILE_FAIL(string sFileName, string sError)
        {
            return String.Format("{0}{1}{2}{1}{3}", GET_FILE_FAIL, CMD_Separator, sFileName, sError);
        }

        //returns BEGIN_SEND_FILE|FileName|FileSize
        public static string Create_Cmd_BEGIN_SEND_FILE(string sFileName, long nFileSize)
        {
            return String.Format("{0}{1}{2}{1}{3}", BEGIN_SEND_FILE, CMD_Separator, sFileName, nFileSize);
        }

        //returns SAVE_FILE|FileName|FileSize
        public static string Create_Cmd_SAVE_FILE(string sFileName, long nFileSize)
        {
            // The size tells the server how many raw bytes follow after it answers
            // BEGIN_SEND_FILE.
            return String.Format("{0}{1}{2}{1}{3}", SAVE_FILE, CMD_Separator, sFileName, nFileSize);
        }

        //returns SAVE_FILE_OK|FileName|FileSize
        public static string Create_Cmd_SAVE_FILE_OK(string sFileName, long nFileSize)
        {
            return String.Format("{0}{1}{2}{1}{3}", SAVE_FILE_OK, CMD_Separator, sFileName, nFileSize);
        }

        //returns SAVE_FILE_FAIL|FileName|ErrorMessage
        public static string Create_Cmd_SAVE_FILE_FAIL(string sFileName, string sError)
        {
            return String.Format("{0}{1}{2}{1}{3}", SAVE_FILE_FAIL, CMD_Separator, sFileName, sError);
        }

    }

}
