/*
 * Tests FileStoreManager copying a file into and out of a store in local, file-share and
 * file-store-server modes, plus two DirUtil path helpers. Each test gets a unique temporary folder
 * holding a store directory and a small source file. The manager is a single shared instance, so
 * the constructor and Dispose both call Uninitialise to stop one test's Init settings reaching the
 * next.
 */
using System;
using System.IO;
using System.Net;
using System.Net.Sockets;
using System.Threading.Tasks;
using FileStoreServerStandIn;
using VALNEVIK.KM.Lib.Core.Util;
using VALNEVIK.KM.Lib.FileStore;
using Xunit;
using Mode = VALNEVIK.KM.Lib.FileStore.FileStoreManager.FileStoreMode;

namespace CSharpTests.Valnevik
{
    // FileStoreManager (013) in its three modes; one class, since the manager is a singleton.
    public class FileStoreTests : IDisposable
    {
        private readonly string _dir = Path.Combine(Path.GetTempPath(), "vfs" + Guid.NewGuid().ToString("N"));
        private readonly string _store, _src;
        private readonly FileStoreManager _fsm = FileStoreManager.GetInstance();

        public FileStoreTests()
        {
            _store = Directory.CreateDirectory(Path.Combine(_dir, "store")).FullName;
            _src = Path.Combine(_dir, "letter.txt");
            File.WriteAllText(_src, "Dear client");
            _fsm.Uninitialise();
            // Turns off error messages so failures come back as results or exceptions that the
            // tests can assert on.
            _fsm.ShowErrorMessageEnabled = false;
        }

        public void Dispose()
        {
            _fsm.Uninitialise();
            Directory.Delete(_dir, true);
        }

        // Copies _src into the store as 2024/letter.txt and back out to back/letter.txt.
        private void CopyBothWays(Mode mode, string server, int port, string storeName)
        {
            Assert.Empty(_fsm.Init(mode, "admin", "secret", server, port, 2));
            Assert.True(_fsm.FileStore.CopyFileToFileStore(_src, storeName, "2024", "letter.txt"));
            // In every mode the file must land on disk under the store's 2024 folder.
            Assert.Equal("Dear client", File.ReadAllText(Path.Combine(_store, "2024", "letter.txt")));
            string back = Path.Combine(_dir, "back", "letter.txt");
            // The back folder does not exist yet, so copying out must create it.
            Assert.True(_fsm.FileStore.CopyFileFromFileStore(storeName, "2024", "letter.txt", back));
            Assert.Equal("Dear client", File.ReadAllText(back));
        }

        [Fact]
        public void LocalStoreCopiesBothWays() { CopyBothWays(Mode.LocalFileStore, null, 0, _store); }

        [Fact]
        public void FileShareCopiesBothWays() { CopyBothWays(Mode.FileSystem, null, 0, _store); }

        [Fact]
        public void FileStoreServerCopiesBothWays()
        {
            // The server is rooted at the temporary folder, so the store name "store" reaches the
            // same directory as _store.
            var server = new FileStoreServer(_dir);
            server.Start();
            try { CopyBothWays(Mode.FileStoreServer, "127.0.0.1", server.Port, "store"); }
            finally { server.Stop(); }
        }

        [Fact]
        public void MissingLocalFileFails()
        {
            _fsm.Init(Mode.LocalFileStore, null, null, null, 0, 0);
            // A missing source makes the copy return false, while copying a missing file out
            // throws an IOException or a subclass.
            Assert.False(_fsm.FileStore.CopyFileToFileStore(Path.Combine(_dir, "none.txt"), _store, "2024", "none.txt"));
            Assert.ThrowsAny<IOException>(() => _fsm.FileStore.CopyFileFromFileStore(_store, "2024", "none.txt", Path.Combine(_dir, "x.txt")));
            _fsm.Uninitialise();
            _fsm.Init(Mode.FileStoreServer, null, null, "127.0.0.1", 1, 0);
            // In server mode a missing source throws an Exception of exactly that type, not a
            // subclass.
            var e = Assert.Throws<Exception>(() => _fsm.FileStore.CopyFileToFileStore(Path.Combine(_dir, "none.txt"), "store", "2024", "none.txt"));
            Assert.StartsWith("Local file store does not exist.", e.Message);
        }

        [Fact]
        public void ServerClosingEarlyFailsTheCopy()
        {
            // Port 0 lets the system choose a free port, which is read back when calling Init.
            var listener = new TcpListener(IPAddress.Loopback, 0);
            listener.Start();
            Task.Run(() =>
            {
                // Accepts up to three connections, reads at most 256 bytes from each and closes it
                // without replying.
                for (int i = 0; i < 3; i++)
                    using (var c = listener.AcceptTcpClient()) c.GetStream().Read(new byte[256], 0, 256);
            });
            try
            {
                _fsm.Init(Mode.FileStoreServer, null, null, "127.0.0.1", ((IPEndPoint)listener.LocalEndpoint).Port, 2);
                // Both directions must report failure rather than throw when the server closes
                // early.
                Assert.False(_fsm.FileStore.CopyFileFromFileStore("store", "2024", "letter.txt", Path.Combine(_dir, "x.txt")));
                Assert.False(_fsm.FileStore.CopyFileToFileStore(_src, "store", "2024", "letter.txt"));
            }
            finally { listener.Stop(); }
        }
    }

    public class DirUtilTests
    {
        [Fact]
        public void MakeDirPathAndIsUNCPath()
        {
            string sep = Path.DirectorySeparatorChar.ToString();
            // MakeDirPath appends the platform separator once, and leaves a path that already ends
            // with it unchanged.
            Assert.Equal("docs" + sep, DirUtil.MakeDirPath("docs"));
            Assert.Equal("docs" + sep, DirUtil.MakeDirPath("docs" + sep));
            Assert.True(DirUtil.IsUNCPath(@"\\fileserver\share"));
            // Two backslashes with nothing after them do not count as a UNC path.
            Assert.False(DirUtil.IsUNCPath(@"\\"));
            Assert.False(DirUtil.IsUNCPath(@"C:\docs"));
        }
    }
}
