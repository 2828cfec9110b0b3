// Example for VALNEVIK.KM.Lib.FileStore: starts the file-store server stand-in on 127.0.0.1 over
// a temporary folder, initialises FileStoreManager in file-store-server mode and copies a file
// into the store and back out.
using System;
using System.IO;
using FileStoreServerStandIn;
using VALNEVIK.KM.Lib.FileStore;

static class Program
{
    static void Main()
    {
        // A GUID in N format gives 32 hex digits without hyphens, so each run gets its own folder,
        // which the finally block removes with everything in it.
        string dir = Path.Combine(Path.GetTempPath(), "ValnevikFileStore-" + Guid.NewGuid().ToString("N"));
        Directory.CreateDirectory(dir);
        // The port defaults to 0, so Start binds a free loopback port and sets Port from it; Init
        // must therefore come after Start to pass the real port.
        var server = new FileStoreServer(Path.Combine(dir, "server"));
        server.Start();
        try
        {
            string src = Path.Combine(dir, "memo.txt");
            File.WriteAllText(src, "Memo filed " + DateTime.Now);
            FileStoreManager fsm = FileStoreManager.GetInstance();
            fsm.ShowErrorMessageEnabled = false;
            fsm.Init(FileStoreManager.FileStoreMode.FileStoreServer, "", "", "127.0.0.1", server.Port, 3);
            bool up = fsm.FileStore.CopyFileToFileStore(src, "Store", "Client42", "memo.txt");
            // Resolve maps the store path under the server root, here
            // dir/server/Store/Client42/memo.txt.
            Console.WriteLine("To store:   " + up + " -> " + server.Resolve("Store/Client42/memo.txt"));
            string back = Path.Combine(dir, "back", "memo.txt");
            bool down = fsm.FileStore.CopyFileFromFileStore("Store", "Client42", "memo.txt", back);
            Console.WriteLine("From store: " + down + " -> " + back + ": " + File.ReadAllText(back));
        }
        finally
        {
            // Stop closes the listener and open connections before the folder they serve is
            // deleted.
            server.Stop();
            Directory.Delete(dir, true);
        }
    }
}
