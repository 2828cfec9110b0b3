/* Stands in for the SQL Server ODBC driver (SQLSRV32.DLL) that Cloud Filer Admin's client-list DSN
   uses: an ODBC driver for unixODBC that hands every call on to Debian's SQLite3 ODBC driver
   (libsqliteodbc), reports itself as SQLSRV32.DLL, and on connect gives the SQLite database the
   SQL Server catalog the Admin's T-SQL reads (SYSOBJECTS, Information_Schema.Columns). */
#include <dlfcn.h>
#include <string.h>

typedef long (*fn_t)(long, long, long, long, long, long, long, long, long, long, long, long, long, long);
static void *real;

static fn_t sym(const char *name)
{
    static const char *paths[] = {
        "/usr/lib/x86_64-linux-gnu/odbc/libsqlite3odbc.so", "/usr/lib/aarch64-linux-gnu/odbc/libsqlite3odbc.so",
        "/usr/lib/i386-linux-gnu/odbc/libsqlite3odbc.so", "/usr/lib/arm-linux-gnueabihf/odbc/libsqlite3odbc.so",
        "/usr/lib/odbc/libsqlite3odbc.so", "libsqlite3odbc.so", 0 };
    for (int i = 0; !real && paths[i]; i++) real = dlopen(paths[i], RTLD_NOW | RTLD_LOCAL);
    return real ? (fn_t)dlsym(real, name) : 0;
}

/* ODBC arguments are integers and pointers, so one 14-slot forwarder fits every call. */
#define F(n) long n(long a, long b, long c, long d, long e, long f, long g, long h, long i, long j, long k, long l, long m, long o) \
    { static fn_t p; if (!p) p = sym(#n); return p ? p(a, b, c, d, e, f, g, h, i, j, k, l, m, o) : -1; }
F(SQLAllocConnect) F(SQLAllocEnv) F(SQLAllocHandle) F(SQLAllocStmt) F(SQLBindCol) F(SQLBindParam) F(SQLBindParameter)
F(SQLBrowseConnect) F(SQLBulkOperations) F(SQLCancel) F(SQLCloseCursor) F(SQLColAttribute) F(SQLColAttributes)
F(SQLColumnPrivileges) F(SQLColumns) F(SQLCopyDesc) F(SQLDataSources) F(SQLDescribeCol) F(SQLDescribeParam)
F(SQLDisconnect) F(SQLDrivers) F(SQLEndTran) F(SQLError) F(SQLExecDirect) F(SQLExecute) F(SQLExtendedFetch)
F(SQLFetch) F(SQLFetchScroll) F(SQLForeignKeys) F(SQLFreeConnect) F(SQLFreeEnv) F(SQLFreeHandle) F(SQLFreeStmt)
F(SQLGetConnectAttr) F(SQLGetConnectOption) F(SQLGetCursorName) F(SQLGetData) F(SQLGetDescField) F(SQLGetDescRec)
F(SQLGetDiagField) F(SQLGetDiagRec) F(SQLGetEnvAttr) F(SQLGetFunctions) F(SQLGetStmtAttr) F(SQLGetStmtOption)
F(SQLGetTypeInfo) F(SQLMoreResults) F(SQLNativeSql) F(SQLNumParams) F(SQLNumResultCols) F(SQLParamData)
F(SQLParamOptions) F(SQLPrepare) F(SQLPrimaryKeys) F(SQLProcedureColumns) F(SQLProcedures) F(SQLPutData)
F(SQLRowCount) F(SQLSetConnectAttr) F(SQLSetConnectOption) F(SQLSetCursorName) F(SQLSetDescField) F(SQLSetDescRec)
F(SQLSetEnvAttr) F(SQLSetParam) F(SQLSetPos) F(SQLSetScrollOptions) F(SQLSetStmtAttr) F(SQLSetStmtOption)
F(SQLSpecialColumns) F(SQLStatistics) F(SQLTablePrivileges) F(SQLTables) F(SQLTransact)

/* SQL_DRIVER_NAME (6) is what the client's OdbcConnection.Driver reads. */
short SQLGetInfo(void *dbc, unsigned short type, char *value, short size, short *len)
{
    static fn_t p; if (!p) p = sym("SQLGetInfo");
    short rc = p ? (short)p((long)dbc, type, (long)value, size, (long)len, 0, 0, 0, 0, 0, 0, 0, 0, 0) : -1;
    if (rc >= 0 && type == 6) {
        if (value && size > 0) { strncpy(value, "SQLSRV32.DLL", size - 1); value[size - 1] = 0; }
        if (len) *len = 12;
    }
    return rc;
}

static void catalog(void *dbc)
{
    static const char *sql[] = {
        "CREATE TEMP VIEW IF NOT EXISTS SYSOBJECTS AS SELECT name AS NAME, CASE type WHEN 'view' THEN 'V' ELSE 'U' END AS XTYPE"
        " FROM main.sqlite_master WHERE type IN ('table','view') AND name NOT LIKE 'sqlite_%'",
        "ATTACH DATABASE ':memory:' AS Information_Schema",
        "CREATE TABLE Information_Schema.Columns AS SELECT m.name AS TABLE_NAME, p.name AS COLUMN_NAME, p.cid + 1 AS ORDINAL_POSITION"
        " FROM main.sqlite_master m, pragma_table_info(m.name) p WHERE m.type IN ('table','view')", 0 };
    fn_t alloc = sym("SQLAllocHandle"), exec = sym("SQLExecDirect"), release = sym("SQLFreeHandle");
    for (int i = 0; sql[i]; i++) {
        void *stmt = 0;
        if (alloc(3, (long)dbc, (long)&stmt, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0) != 0) return;
        exec((long)stmt, (long)sql[i], -3, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0);
        release(3, (long)stmt, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0);
    }
}

short SQLConnect(void *dbc, char *dsn, short n1, char *uid, short n2, char *pwd, short n3)
{
    static fn_t p; if (!p) p = sym("SQLConnect");
    short rc = p ? (short)p((long)dbc, (long)dsn, n1, (long)uid, n2, (long)pwd, n3, 0, 0, 0, 0, 0, 0, 0) : -1;
    if (rc == 0 || rc == 1) catalog(dbc);
    return rc;
}

short SQLDriverConnect(void *dbc, void *hwnd, char *in, short nin, char *out, short size, short *nout, unsigned short how)
{
    static fn_t p; if (!p) p = sym("SQLDriverConnect");
    short rc = p ? (short)p((long)dbc, (long)hwnd, (long)in, nin, (long)out, size, (long)nout, how, 0, 0, 0, 0, 0, 0) : -1;
    if (rc == 0 || rc == 1) catalog(dbc);
    return rc;
}
