/* Stands in for the SQL Server ODBC driver (SQLSRV32.DLL), which doesn't exist off Windows. Every
   ODBC call goes on to the SQLite3 ODBC driver (libsqliteodbc, linked below it); this layer only
   names itself SQLSRV32.DLL and, on connect, builds the two SQL Server catalog views the callers
   query (SYSOBJECTS, Information_Schema.Columns) from the SQLite database's own schema. */
#include <dlfcn.h>
#include <string.h>

typedef short SQLRETURN;
typedef void *SQLHANDLE;
typedef unsigned char SQLCHAR;
#define SQL_SUCCEEDED(rc) (((rc) & ~1) == 0)

static void *real(const char *name)
{
    static void *lib;
    if (!lib) lib = dlopen(SQLITE_ODBC, RTLD_NOW);
    return dlsym(lib, name);
}

static SQLRETURN catalog(SQLHANDLE dbc, SQLRETURN rc)
{
    static const char *sql[] = {
        "ATTACH ':memory:' AS Information_Schema",
        "CREATE TABLE Information_Schema.SYSOBJECTS AS SELECT name AS NAME, CASE type WHEN 'table' THEN 'U' ELSE 'V' END AS XTYPE"
        " FROM main.sqlite_master WHERE type IN ('table','view') AND name NOT LIKE 'sqlite!_%' ESCAPE '!'",
        "CREATE TABLE Information_Schema.Columns AS SELECT m.name AS TABLE_NAME, c.name AS COLUMN_NAME, c.cid + 1 AS ORDINAL_POSITION"
        " FROM main.sqlite_master m, pragma_table_info(m.name, 'main') c WHERE m.type IN ('table','view')"};
    SQLRETURN (*alloc)(short, SQLHANDLE, SQLHANDLE *) = real("SQLAllocHandle");
    SQLRETURN (*exec)(SQLHANDLE, const char *, int) = real("SQLExecDirect");
    SQLRETURN (*freeh)(short, SQLHANDLE) = real("SQLFreeHandle");
    SQLHANDLE stmt;
    if (!SQL_SUCCEEDED(rc)) return rc;
    for (unsigned i = 0; i < sizeof sql / sizeof *sql; i++) {
        if (!SQL_SUCCEEDED(alloc(3 /* SQL_HANDLE_STMT */, dbc, &stmt))) return -1;
        SQLRETURN r = exec(stmt, sql[i], -3 /* SQL_NTS */);
        freeh(3, stmt);
        if (!SQL_SUCCEEDED(r)) return -1;
    }
    return rc;
}

SQLRETURN SQLConnect(SQLHANDLE dbc, SQLCHAR *dsn, short dsnLen, SQLCHAR *uid, short uidLen, SQLCHAR *pwd, short pwdLen)
{
    SQLRETURN (*f)(SQLHANDLE, SQLCHAR *, short, SQLCHAR *, short, SQLCHAR *, short) = real("SQLConnect");
    return catalog(dbc, f(dbc, dsn, dsnLen, uid, uidLen, pwd, pwdLen));
}

SQLRETURN SQLDriverConnect(SQLHANDLE dbc, void *hwnd, SQLCHAR *in, short inLen, SQLCHAR *out, short outMax, short *outLen, unsigned short completion)
{
    SQLRETURN (*f)(SQLHANDLE, void *, SQLCHAR *, short, SQLCHAR *, short, short *, unsigned short) = real("SQLDriverConnect");
    return catalog(dbc, f(dbc, hwnd, in, inLen, out, outMax, outLen, completion));
}

SQLRETURN SQLGetInfo(SQLHANDLE dbc, unsigned short type, void *value, short max, short *len)
{
    SQLRETURN (*f)(SQLHANDLE, unsigned short, void *, short, short *) = real("SQLGetInfo");
    static const char name[] = "SQLSRV32.DLL";
    if (type != 6 /* SQL_DRIVER_NAME */) return f(dbc, type, value, max, len);
    if (len) *len = sizeof name - 1;
    if (value && max > 0) { strncpy(value, name, max - 1); ((char *)value)[max - 1] = 0; }
    return max > (short)(sizeof name - 1) ? 0 : 1 /* SQL_SUCCESS_WITH_INFO: truncated */;
}
