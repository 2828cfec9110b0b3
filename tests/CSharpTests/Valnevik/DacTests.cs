/*
 * Tests the DAC static helpers over real SqlClient connections to a local TdsServer. The
 * constructor registers two stored procedures, starts the server, and creates a Doc table holding
 * one full row and one row of NULLs, both for client 7. xUnit builds a fresh instance and server
 * for each test and calls Dispose to stop it, so updates made by one test are not seen by another.
 */
using System;
using System.Data;
using System.Data.SqlClient;
using SqlServerStandIn;
using VALNEVIK.KM.Lib.Core.Data;
using Xunit;

namespace CSharpTests.Valnevik
{
    // DAC (012) against the SQL Server stand-in.
    public class DacTests : IDisposable
    {
        private readonly TdsServer _server = new TdsServer();
        private readonly string _cs;

        public DacTests()
        {
            // Each procedure is registered as SQL text together with the parameter name it
            // accepts.
            _server.Procedures.Add("DocList", c => c.Select("SELECT Id, Name, Size, Created FROM Doc WHERE ClientId = @ClientId ORDER BY Id"), "@ClientId");
            _server.Procedures.Add("DocCount", c => c.Select("SELECT COUNT(*) FROM Doc WHERE ClientId = @ClientId"), "@ClientId");
            _server.Start();
            _cs = _server.ConnectionString();
            DAC.ExecNonQuery(_cs, "CREATE TABLE Doc (Id INT PRIMARY KEY, ClientId INT, Name NVARCHAR(50), Size FLOAT, Created DATETIME);" +
                " INSERT INTO Doc VALUES (1, 7, N'Letter.doc', 2.5, '2024-03-01 10:00:00'); INSERT INTO Doc VALUES (2, 7, NULL, NULL, NULL)");
        }

        public void Dispose() { _server.Stop(); }

        private static SqlParameter Client(int id) { return new SqlParameter("@ClientId", id); }

        [Fact]
        public void StoredProcedureFillsDataSet()
        {
            // Both client 7 rows come back, ordered by Id.
            DataTable t = DAC.ExecSP(_cs, "DocList", Client(7)).Tables[0];
            Assert.Equal(2, t.Rows.Count);
            Assert.Equal("Letter.doc", t.Rows[0]["Name"]);
            Assert.Equal(new DateTime(2024, 3, 1, 10, 0, 0), t.Rows[0]["Created"]);
            // This overload fills the DataSet it is given, under the table name "Docs".
            Assert.Equal(2, DAC.ExecSP(new DataSet(), "Docs", _cs, "DocList", Client(7)).Tables["Docs"].Rows.Count);
        }

        [Fact]
        public void StoredProcedureReaderAndScalar()
        {
            // Whatever the reader callback returns becomes the result of ExecSPReader.
            object names = DAC.ExecSPReader(r => { r.Read(); return DAC.GetStringValue(r, 1); }, _cs, "DocList", Client(7));
            Assert.Equal("Letter.doc", names);
            Assert.Equal(2, (int)DAC.ExecSPScalar(_cs, "DocCount", Client(7)));
        }

        [Fact]
        public void SqlTextAndNonQuery()
        {
            // ExecNonQuery returns the number of rows affected: both rows move to client 8.
            Assert.Equal(2, DAC.ExecNonQuery(_cs, "UPDATE Doc SET ClientId = 8 WHERE ClientId = 7"));
            // The sum of the moved Ids is 1 + 2 = 3.
            Assert.Equal(3, DAC.ExecSQL(_cs, "SELECT SUM(Id) FROM Doc WHERE ClientId = 8").Tables[0].Rows[0][0]);
        }

        [Fact]
        public void TransactionCommitsOrRollsBack()
        {
            DAC.ExecTransaction((t, o) => DAC.ExecNonQuery(t, "INSERT INTO Doc (Id, ClientId) VALUES (3, 7)"), _cs);
            // The second transaction throws after its insert, so DAC reports a DACException and
            // row 4 is rolled back.
            Assert.Throws<DACException>(() => DAC.ExecTransaction((t, o) =>
            {
                DAC.ExecNonQuery(t, "INSERT INTO Doc (Id, ClientId) VALUES (4, 7)");
                throw new InvalidOperationException("abort");
            }, _cs));
            // Rows 1, 2 and the committed row 3 make three.
            Assert.Equal(3, (int)DAC.ExecSPScalar(_cs, "DocCount", Client(7)));
        }

        [Fact]
        public void TypedGettersGiveDefaultOnNull()
        {
            DAC.ExecSPReader(r =>
            {
                // The second Read moves to row 2, whose columns are NULL apart from Id.
                r.Read(); r.Read();
                Assert.Equal("none", DAC.GetStringValue(r, 1, "none"));
                Assert.Equal(-1.0, DAC.GetDoubleValue(r, 2, -1.0));
                // With no default given, a NULL date reads as DateTime.MinValue.
                Assert.Equal(DateTime.MinValue, DAC.GetDateTimeValue(r, 3));
                // Id is not NULL, so its real value 2 is returned rather than the default.
                Assert.Equal(2, DAC.GetInt32Value(r, 0, 0));
                return null;
            }, _cs, "DocList", Client(7));
        }

        [Fact]
        public void SqlErrorIsWrappedInDACException()
        {
            var e = Assert.Throws<DACException>(() => DAC.ExecSP(_cs, "NoSuchProc"));
            // The original SqlException is kept as InnerException.
            Assert.IsType<SqlException>(e.InnerException);
            e = Assert.Throws<DACException>(() => DAC.ExecSQL(_cs, "SELECT * FROM NoSuchTable"));
            Assert.IsType<SqlException>(e.InnerException);
        }
    }
}
