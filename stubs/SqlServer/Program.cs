// Stand-in for Microsoft SQL Server: starts the TDS endpoint over a SQLite file.
// Usage: mono SqlServerStandIn.exe [port] [database file] [script.sql, run when the database file is new]
//   (Enter stops it; without a console it runs until killed)
using System;

namespace SqlServerStandIn
{
    static class Program
    {
        static void Main(string[] args)
        {
            var server = new TdsServer(args.Length > 1 ? args[1] : "standin.db", args.Length > 0 ? int.Parse(args[0]) : 1433);
            if (args.Length > 2 && !System.IO.File.Exists(server.DatabasePath)) server.Seed(args[2]);
            server.Start();
            Console.WriteLine("SQL Server stand-in on 127.0.0.1:" + server.Port + ", database " + server.DatabasePath);
            if (Console.ReadLine() == null) System.Threading.Thread.Sleep(System.Threading.Timeout.Infinite);   // no console: run until killed
            server.Stop();
        }
    }
}
