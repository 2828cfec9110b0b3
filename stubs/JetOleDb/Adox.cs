// Stands in for ADOX (Microsoft ADO Ext. for DDL and Security, COM), whose Catalog.Create makes a new,
// empty Jet .mdb file. Here it makes the empty SQLite file that JetOleDb opens as that database.
using System;
using System.IO;
using Mono.Data.Sqlite;

namespace ADOX
{
    public interface Catalog
    {
        void Create(string ConnectString);
    }

    public class CatalogClass : Catalog
    {
        public void Create(string ConnectString)
        {
            var path = JetOleDb.OleDbConnection.FilePath(ConnectString);
            if (File.Exists(path)) throw new IOException("Database already exists.");
            SqliteConnection.CreateFile(path);
        }
    }
}
