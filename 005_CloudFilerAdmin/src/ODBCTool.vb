Imports System.Text

Namespace ODBCTool
    ''' <summary>
    ''' Lists the system data source names the ODBC driver manager knows (unixODBC here).
    ''' </summary>
    Public Class Dsn
        Private Declare Ansi Function SQLAllocHandle Lib "odbc32.dll" (ByVal HandleType As Short, ByVal InputHandle As IntPtr, ByRef OutputHandle As IntPtr) As Short
        Private Declare Ansi Function SQLSetEnvAttr Lib "odbc32.dll" (ByVal EnvironmentHandle As IntPtr, ByVal Attribute As Integer, ByVal Value As IntPtr, ByVal StringLength As Integer) As Short
        Private Declare Ansi Function SQLDataSources Lib "odbc32.dll" (ByVal EnvironmentHandle As IntPtr, ByVal Direction As Short, ByVal ServerName As StringBuilder, ByVal BufferLength1 As Short, ByRef NameLength1 As Short, ByVal Description As StringBuilder, ByVal BufferLength2 As Short, ByRef NameLength2 As Short) As Short
        Private Declare Ansi Function SQLFreeHandle Lib "odbc32.dll" (ByVal HandleType As Short, ByVal Handle As IntPtr) As Short
        Private Const SQL_HANDLE_ENV As Short = 1
        Private Const SQL_ATTR_ODBC_VERSION As Integer = 200
        Private Const SQL_FETCH_NEXT As Short = 1
        Private Const SQL_FETCH_FIRST_SYSTEM As Short = 32

        ''' <summary>
        ''' Fills sList with the system DSN names; False when the driver manager can't be asked.
        ''' </summary>
        Public Function GetDataSourceList(ByRef sList() As String) As Boolean
            Dim hEnv As IntPtr = IntPtr.Zero
            ' Both buffers hold 256 characters, matching the lengths passed on each call. A longer
            ' name comes back cut short with code 1, which the loop still accepts.
            Dim sName As New StringBuilder(256), sDescription As New StringBuilder(256)
            Dim iNameLength, iDescriptionLength As Short
            Dim oNames As New List(Of String)
            ' A nonzero code from the allocation returns False before the Try, so sList is left as
            ' the caller passed it. If the ODBC library can't be loaded at all, the call throws
            ' here rather than returning False.
            If SQLAllocHandle(SQL_HANDLE_ENV, IntPtr.Zero, hEnv) <> 0 Then Return False
            Try
                ' Asks for ODBC 3 behaviour. Its return code is not checked, so a failure here
                ' only shows as a later error from SQLDataSources.
                SQLSetEnvAttr(hEnv, SQL_ATTR_ODBC_VERSION, New IntPtr(3), 0)
                ' The first call starts at the first system DSN, so user DSNs are not listed.
                ' Later calls switch to SQL_FETCH_NEXT, which continues within that same system
                ' scope.
                Dim iDirection As Short = SQL_FETCH_FIRST_SYSTEM
                ' SQL_SUCCESS is 0 and SQL_SUCCESS_WITH_INFO 1; SQL_NO_DATA ends the list.
                Do
                    Dim iResult As Short = SQLDataSources(hEnv, iDirection, sName, 256, iNameLength, sDescription, 256, iDescriptionLength)
                    ' An error part-way through ends the loop like the end of the list does. The
                    ' function then still returns True with only the names read so far, and an
                    ' empty array if there are none.
                    If iResult <> 0 AndAlso iResult <> 1 Then Exit Do
                    oNames.Add(sName.ToString)
                    iDirection = SQL_FETCH_NEXT
                Loop
            Finally
                ' The Finally frees the environment handle on every path once the Try has been
                ' entered, including when a call inside it throws.
                SQLFreeHandle(SQL_HANDLE_ENV, hEnv)
            End Try
            sList = oNames.ToArray
            Return True
        End Function
    End Class
End Namespace
