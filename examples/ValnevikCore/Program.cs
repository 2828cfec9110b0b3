// Example for VALNEVIK.KM.Lib.Core: starts the SQL Server stand-in on 127.0.0.1, then lists a
// client's documents through DAC stored procedure calls.
using System;
using System.Data;
using System.Data.SqlClient;
using SqlServerStandIn;
using VALNEVIK.KM.Lib.Core.Data;

static class Program
{
    static void Main()
    {
        var server = new TdsServer();
        server.Procedures.Add("DocList", c => c.Select("SELECT Id, Name, Filed FROM Doc WHERE ClientId = @ClientId ORDER BY Id"), "@ClientId");
        server.Procedures.Add("DocAdd", c => c.Execute("INSERT INTO Doc (ClientId, Name, Filed) VALUES (@ClientId, @Name, GETDATE())"), "@ClientId", "@Name");
        server.Start();
        // The finally block stops the server even when a call below throws.
        try
        {
            string cs = server.ConnectionString();
            // The table is created before any procedure runs. With IDENTITY(1,1) the two inserts
            // get Id 1 and Id 2 in the order of the name list, and DocList's ORDER BY Id prints
            // them in that order.
            DAC.ExecNonQuery(cs, "CREATE TABLE Doc (Id INT IDENTITY(1,1) PRIMARY KEY, ClientId INT, Name NVARCHAR(100), Filed DATETIME)");
            foreach (string name in new[] { "Engagement letter.docx", "Tax return 2024.pdf" })
                DAC.ExecNonQuery(cs, "DocAdd", new[] { new SqlParameter("@ClientId", 42), new SqlParameter("@Name", name) });
            DataSet ds = DAC.ExecSP(cs, "DocList", new SqlParameter("@ClientId", 42));
            Console.WriteLine("Documents of client 42 (server 127.0.0.1:" + server.Port + "):");
            foreach (DataRow row in ds.Tables[0].Rows)
                Console.WriteLine("  {0}  {1}  {2:yyyy-MM-dd HH:mm}", row["Id"], row["Name"], row["Filed"]);
        }
        finally { server.Stop(); }
    }
}
