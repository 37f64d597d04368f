' Shared OLE DB helpers that open connections, run statements inside or outside a caller's
' transaction, fill tables and readers, and compute the next ID. There are two ways to get an ID:
' increment a counter row in the Administration table under a serializable transaction with
' retries, or take MAX plus one over a column. Most helpers open their own connection from the
' connection string unless one is passed in. Most failures are rethrown as a new Exception
' carrying the original message and inner exception. GetAdminMaxID and GetMaxID instead report
' failure through a message box and a -1 result.
Imports System.Data.OleDb
Imports System.Threading


Public Class OleDBLibrary
    ''' <summary>
    ''' Any connection passed in is closed and dropped, then replaced by reference with a newly
    ''' opened one; on success the function returns 0, the Integer default.
    ''' </summary>
    Public Shared Function OpenConnection(ByRef con As OleDbConnection, ByVal sConStr As String) As Integer
        Try
            If (Not (con Is Nothing)) Then
                If (con.State = ConnectionState.Open) Then con.Close()
                con = Nothing

            End If
            con = New OleDbConnection(sConStr)
            con.Open()
        Catch Ex As Exception
            OpenConnection = Err.Number
            Throw New Exception(Ex.Message, Ex.InnerException)
        End Try
    End Function
    ''' <summary>
    ''' Does nothing for a Nothing transaction; the transaction is neither disposed nor cleared, so
    ''' the caller still owns it.
    ''' </summary>
    Public Shared Sub CommitTrans(ByRef tr As OleDbTransaction)

        If (Not (tr Is Nothing)) Then
            tr.Commit()
        End If
    End Sub

    Public Shared Sub RollbackTrans(ByRef tr As OleDbTransaction)
        If (Not (tr Is Nothing)) Then
            tr.Rollback()
        End If
    End Sub

    ''' <summary>
    ''' Runs one statement in one of two modes chosen by lAutoNumber; with a transaction it uses
    ''' that transaction's connection and leaves it open, otherwise it opens and closes its own
    ''' connection from sConStr.
    ''' </summary>
    Public Shared Function FireSQL(ByVal sSQL As String, Optional ByRef tr As OleDbTransaction = Nothing, Optional ByVal sConStr As String = "", Optional ByRef nRowsAffected As Integer = -1, Optional ByRef lAutoNumber As Long = -1) As Integer
        Dim cmd As OleDbCommand
        Dim con As OleDbConnection
        Dim nErr As Integer = 0

        Try

            ' Any value other than -1, for example 0, asks for the identity: the batch gains
            ' SELECT @@IDENTITY and the scalar result is written back to lAutoNumber, while
            ' nRowsAffected stays untouched.
            If (lAutoNumber <> -1) Then
                sSQL = sSQL & ";SELECT @@IDENTITY"
            End If

            cmd = New OleDbCommand(sSQL)
            If (Not (tr Is Nothing)) Then
                cmd.Connection = tr.Connection
                cmd.Transaction = tr
            Else
                con = New OleDbConnection(sConStr)
                con.Open()
                cmd.Connection = con
            End If
            If (lAutoNumber <> -1) Then
                lAutoNumber = cmd.ExecuteScalar
            Else
                ' In the default mode the row count goes to nRowsAffected, for example 3 after an
                ' UPDATE that touched three rows.
                nRowsAffected = cmd.ExecuteNonQuery
            End If

            cmd.Dispose()
            If (tr Is Nothing) Then
                con.Close()
            End If
        Catch Ex As Exception
            nErr = Err.Number
            ' Only a connection opened here is closed; a transaction's connection is left to the
            ' caller, who must still roll back.
            If (tr Is Nothing) AndAlso (Not (con Is Nothing)) Then con.Close()
            Throw New Exception(Ex.Message, Ex.InnerException)
        End Try
        ' Success returns 0, since the Catch path always rethrows.
        Return nErr
    End Function

    ''' <summary>
    ''' Uses the caller's connection if one is given, otherwise opens one and hands it back through
    ''' con; in both cases the connection is closed after the fill.
    ''' </summary>
    Public Shared Function GetDataTable(ByVal sSQL As String, ByVal sTable As String, ByVal sConStr As String, Optional ByRef con As OleDbConnection = Nothing, Optional ByRef nErr As Integer = 0) As DataTable
        Dim ds As DataSet = New DataSet
        Dim da As OleDbDataAdapter

        nErr = 0
        Try
            If (con Is Nothing) Then
                con = New OleDbConnection(sConStr)
                con.Open()

            End If

            da = New OleDbDataAdapter(sSQL, con)
            da.Fill(ds, sTable)
            ' Copy detaches the table from the local DataSet before it is returned.
            GetDataTable = ds.Tables(sTable).Copy
            con.Close()

            da.Dispose()
        Catch Ex As Exception
            nErr = Err.Number
            If (Not (con Is Nothing)) Then con.Close()
            Throw New Exception(Ex.Message, Ex.InnerException)
        End Try
    End Function

    ''' <summary>
    ''' Gets the max ID of a specified field in the administrative table
    ''' </summary>
    ''' <remarks>
    ''' Function returns 0 as error code unless an error occurs where it returns 1 and lMaxID will be -1
    ''' </remarks>
    Public Shared Function GetAdminMaxID(ByVal sField As String, ByRef lMaxID As Long, ByVal sConStr As String) As Integer
        Dim cmd As OleDbCommand
        Dim con As OleDbConnection
        Dim da As OleDbDataAdapter
        Dim dr As OleDbDataReader
        Dim tr As OleDbTransaction
        Dim ds As DataSet
        Dim nErr As Integer
        Dim l As Long
        Dim nRetries As Integer
        Const MAX_RETRIES As Integer = 5

        ' One connection is opened for all attempts; each retry jumps back to the label below and
        ' reuses it.
        nRetries = 0
        con = New OleDbConnection(sConStr)
        con.Open()

BeginMaxID:

        Try
            nErr = 0
            Dim sSQL As String = "SELECT * FROM Administration"

            ' Serializable isolation keeps two callers from reading the same counter before either
            ' writes it; a conflict surfaces as an exception and triggers the retry path.
            tr = con.BeginTransaction(IsolationLevel.Serializable)
            cmd = New OleDbCommand(sSQL, con, tr)
            ds = New DataSet
            da = New OleDbDataAdapter(cmd)
            da.Fill(ds, "Administration")
            ' Only the first row is used; a null value in sField counts as 0, so a stored 41
            ' yields 42, and 42 is written back.
            If (ds.Tables(0).Rows.Count > 0) Then
                If (Not IsDBNull(ds.Tables(0).Rows(0).Item(sField))) Then
                    l = ds.Tables(0).Rows(0).Item(sField)
                Else
                    l = 0
                End If
                l = l + 1
                ds.Tables(0).Rows(0).Item(sField) = l
                ' Creating the command builder attaches it to the adapter so Update can generate
                ' the UPDATE from the SELECT; the variable is not otherwise used.
                Dim cm As OleDbCommandBuilder = New OleDbCommandBuilder(da)

                da.Update(ds, "Administration")
                tr.Commit()
            Else
                ' An empty table is not retried: the result is -1 with error code 1.
                tr.Rollback()
                l = -1
                nErr = 1
                MsgBox("GetAdminMaxID: No rows in Administration")
            End If
        Catch Ex As Exception
            ' The rollback can itself fail after a broken transaction; that failure is swallowed
            ' so the retry still proceeds.
            Try
                If (Not (tr Is Nothing)) Then tr.Rollback()
            Catch
            End Try
            nRetries = nRetries + 1
            ' The check allows six attempts in all, separated by 5-second sleeps, so the caller
            ' can block for about 25 seconds.
            If (nRetries > MAX_RETRIES) Then
                l = -1
                nErr = 1
                MsgBox("GetAdminMaxID: Retry count exceeded")
                ' Exit Try falls through to the shared cleanup, which closes the connection and
                ' sets the outputs.
                Exit Try
            End If
            cmd = Nothing
            dr = Nothing
            tr = Nothing
            ds = Nothing
            da = Nothing
            System.Threading.Thread.Sleep(5000)
            GoTo BeginMaxID
        End Try
        con.Close()
        con = Nothing
        cmd = Nothing
        dr = Nothing
        tr = Nothing
        ds = Nothing
        da = Nothing
        ' lMaxID is assigned only here, after every path has set l.
        lMaxID = l
        GetAdminMaxID = nErr
    End Function

    ''' <summary>
    ''' A reader opened with CloseConnection closes its connection when the reader is closed, and
    ''' this includes a connection the caller passed in.
    ''' </summary>
    Public Shared Function GetDataReader(ByVal sSQL As String, ByVal sConStr As String, Optional ByRef con As OleDbConnection = Nothing, Optional ByRef nErr As Integer = 0) As OleDbDataReader
        Dim bOpenedHere As Boolean = False
        nErr = 0
        Try
            If (con Is Nothing) Then
                con = New OleDbConnection(sConStr)
                bOpenedHere = True
                con.Open()
            End If
            Dim cmd As OleDbCommand
            cmd = New OleDbCommand(sSQL, con)
            GetDataReader = cmd.ExecuteReader(CommandBehavior.CloseConnection)
        Catch Ex As Exception
            nErr = Err.Number
            ' On failure only a connection opened here is closed.
            If (bOpenedHere) Then con.Close()
            Throw New Exception(Ex.Message, Ex.InnerException)
        End Try

    End Function

    ''' <summary>
    ''' Builds the SQL by plain concatenation of table, field and optional WHERE text, then returns
    ''' MAX plus one as a string, or "1" when no row is read.
    ''' </summary>
    Public Shared Function GetMaxID(sTableName As String, sFieldName As String, sConStr As String, Optional sWhere As String = "") As String
        Dim sSQL As String
        Dim dr As OleDbDataReader
        Dim sID As String
        Dim l As Long

        sSQL = "SELECT MAX ( " & sFieldName & ") AS MAXID FROM " & sTableName
        If (Not (Trim(sWhere) = "")) Then
            sSQL = sSQL & " WHERE " & sWhere
        End If
        Try
            dr = GetDataReader(sSQL, sConStr)
            If (dr.Read) Then
                ' Val reads the leading number of the column text, so "41" becomes 42 and then
                ' "42".
                l = Val(DataLibrary.GetColumnValue(dr, "MAXID"))
                l = l + 1
                sID = l.ToString
            Else
                sID = "1"
            End If
        Catch Ex As Exception
            Dim sErr As String
            sErr = "EX: " & Ex.Message & vbCrLf
            If (Not (Ex.InnerException Is Nothing)) Then
                sErr = sErr & "IEX: " & Ex.InnerException.Message & vbCrLf
            End If
            sErr = sErr & "SQL: " & sSQL
            MsgBox("Fatal error in GetMaxID: " & sErr)
            ' The -1 is converted to the string "-1" on assignment.
            sID = -1
            Return sID
        End Try
        ' Closing the reader also closes the connection GetDataReader opened, because of
        ' CloseConnection.
        dr.Close()

        GetMaxID = sID
    End Function

End Class
