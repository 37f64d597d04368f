' Wraps SQL Server access in shared helpers that open connections, run action commands, fill
' disconnected tables and datasets, return readers and hand out next IDs. A helper that is given
' no connection or transaction opens its own from the connection string and closes it before
' returning. When a SqlTransaction is passed, its connection stays with the caller. Errors are
' rethrown as a plain Exception carrying the original message and inner exception, so Integer
' results are 0 on every normal return except GetAdminMaxID, which can also report 1.
Imports System.Data.SqlClient
Imports System.Data.SqlDbType

Public Class SQLDbLibrary

    '****************************************************************************************
    ' Function - Open connection to the database.
    '*****************************************************************************************

    Public Overloads Shared Function OpenConnection(ByRef con As SqlConnection, ByVal sConStr As String) As Integer

        Dim nErr As Integer = 0

        Try
            ' Any connection already held in con is closed and dropped. A new one built from
            ' sConStr is then assigned back through ByRef, so the caller's variable ends up
            ' holding an open connection.
            If Not con Is Nothing Then
                ' Make sure the connection is closed before we setup the connection daet
                If con.State = ConnectionState.Open Then
                    con.Close()
                End If
                con = Nothing
            End If
            con = New SqlConnection(sConStr)
            con.Open()

        Catch ex As Exception
            nErr = Err.Number
            ' The rethrown exception carries the caught exception's message and inner exception,
            ' not the caught exception itself, so callers see a plain Exception rather than a
            ' SqlException.
            Throw New Exception(ex.Message, ex.InnerException)
        End Try

        Return nErr

    End Function

    '****************************************************************************************
    ' Function name - CommitTrans
    '
    ' Description   -
    '
    '*****************************************************************************************
    Public Overloads Shared Sub CommitTrans(ByRef tr As SqlTransaction)
        ' A Nothing transaction is ignored, so callers can end work that never began a transaction
        ' without checking first.
        If Not tr Is Nothing Then
            tr.Commit()
        End If
    End Sub

    '****************************************************************************************
    ' Function name - RollbackTrans
    '
    ' Description   -
    '
    '*****************************************************************************************
    Public Overloads Shared Sub RollbackTrans(ByRef tr As SqlTransaction)
        ' As with CommitTrans, a Nothing transaction is ignored.
        If Not tr Is Nothing Then
            tr.Rollback()
        End If
    End Sub

    '****************************************************************************************
    ' Function name - FireSQL
    '
    ' Description - Execute an action SQL command.
    '****************************************************************************************
    Public Overloads Shared Function FireSQL(ByVal sSQL As String, _
                                  Optional ByRef tr As SqlTransaction = Nothing, _
                                  Optional ByVal sConStr As String = "", _
                                  Optional ByRef nRowsAffected As Integer = -1, _
                                  Optional ByRef lAutoNumber As Long = -1) As Integer

        Dim command As SqlCommand
        Dim nErr As Integer = 0
        Dim con As SqlConnection

        Try
            ' Any value other than -1 in lAutoNumber asks for the new identity. For example,
            ' passing 0 with "INSERT INTO T ..." runs "INSERT INTO T ...;SELECT @@IDENTITY" and
            ' writes the identity back into lAutoNumber, leaving nRowsAffected unchanged.
            If lAutoNumber <> -1 Then
                sSQL = sSQL + ";SELECT @@IDENTITY"
            End If
            command = New SqlCommand(sSQL)

            ' With a transaction, the command borrows its connection, neither opens nor closes it,
            ' and ignores sConStr. Without one, a connection is opened here and closed after
            ' execution.
            If Not tr Is Nothing Then
                ' Transactional processing
                command.Connection = tr.Connection
                command.Transaction = tr
            Else
                ' Non-transactional processing
                con = New SqlConnection(sConStr)
                con.Open()
                command.Connection = con
            End If

            If lAutoNumber <> -1 Then
                ' ExecuteScalar returns the first column of the first row, which here comes from
                ' the appended SELECT, since the insert itself returns no rows.
                lAutoNumber = command.ExecuteScalar()
            Else
                nRowsAffected = command.ExecuteNonQuery()
            End If

            command.Dispose()

            If tr Is Nothing Then
                ' Non-transactional processing
                con.Close()
            End If

        Catch ex As Exception
            nErr = Err.Number
            ' Only a connection opened by this call is closed on failure; a transaction's
            ' connection is left for the caller to roll back.
            If tr Is Nothing AndAlso Not con Is Nothing Then
                con.Close()
            End If
            Throw New Exception(ex.Message, ex.InnerException)
        End Try

        Return nErr

    End Function

    '****************************************************************************************
    ' Function name - GetDataTable
    '
    ' Description - Create a disconnected recordset from a resultset.
    '****************************************************************************************
    Public Overloads Shared Function GetDataTable(ByVal sSQL As String, ByVal sTable As String, ByVal sConStr As String, _
                         Optional ByRef con As SqlConnection = Nothing, Optional ByRef nErr As Integer = 0) As DataTable

        Dim dataAdapter As SqlDataAdapter
        Dim dataSet As New DataSet

        nErr = 0
        Try
            ' A caller-supplied connection is reused. When none is given, the new one is passed
            ' back through ByRef, and either way it is closed below.
            If con Is Nothing Then
                con = New SqlConnection(sConStr)
                con.Open()
            End If
            dataAdapter = New SqlDataAdapter(sSQL, con)
            dataAdapter.Fill(dataSet, sTable)

            ' Copy detaches the table from the local DataSet that Fill loaded under the name
            ' sTable, so the returned table has no parent DataSet.
            Dim dt As DataTable = dataSet.Tables(sTable).Copy()

            con.Close()
            dataAdapter.Dispose()

            GetDataTable = dt

        Catch ex As Exception
            nErr = Err.Number
            If Not con Is Nothing Then
                con.Close()
            End If
            Throw New Exception(ex.Message, ex.InnerException)
        End Try

    End Function

    '****************************************************************************************
    ' Function name - GetAdminMaxID
    '
    ' Description - Get a uniquer id from the administration table. Do it in code and 
    ' not stored proc because we need to be able to call it from Classic VB wuivh is out
    ' of our control.
    '****************************************************************************************
    Public Overloads Shared Function GetAdminMaxID(ByVal sField As String, ByRef lMaxID As Long, ByVal sConStr As String) As Integer

        Dim sSQL As String
        Dim command As SqlCommand
        Dim cn As SqlConnection
        Dim da As SqlDataAdapter
        Dim da1 As SqlDataAdapter
        Dim ds As System.Data.DataSet
        Dim nErr As Integer
        Dim tr As SqlTransaction
        Dim lMax As Long
        Dim nRetries As Integer
        Dim nCount As Integer

        ' Five retries for errors, 5 seconds apart
        nRetries = 5
        nCount = 0

        cn = New SqlConnection(sConStr)
        ' The connection is opened outside the retry loop, so a failure to open throws at once
        ' without any retry.
        cn.Open()

        Try
        Do
            Try
                nErr = 0
                sSQL = "SELECT * FROM Administration"
                ' Serializable isolation keeps the row read here locked until commit or rollback.
                ' A concurrent caller doing the same increment therefore blocks or fails instead
                ' of reusing the value, and such a failure lands in the catch below and is
                ' retried.
                tr = cn.BeginTransaction(IsolationLevel.Serializable)
                command = New SqlCommand(sSQL, cn, tr)
                ds = New DataSet
                da = New SqlDataAdapter(command)
                da.Fill(ds, "Administration")

                ' Only the first row of Administration is used. A NULL in the field counts as 0,
                ' so the first ID handed out is 1, and a stored 41 becomes 42, which is written
                ' back and returned.
                If ds.Tables(0).Rows.Count > 0 Then
                    If Not IsDBNull(ds.Tables(0).Rows(0)(sField)) Then
                        lMax = ds.Tables(0).Rows(0)(sField)
                    Else
                        lMax = 0
                    End If
                    lMax = lMax + 1
                    ds.Tables(0).Rows(0)(sField) = lMax

                    ' The command builder derives the UPDATE from the SELECT's schema, so
                    ' Administration needs a primary key or unique column for da.Update to
                    ' succeed.
                    Dim cBuild As SqlCommandBuilder = New SqlCommandBuilder(da)
                    da.Update(ds, "Administration")
                    tr.Commit()
                Else
                    ' An empty table is not retried: it rolls back, reports -1 with error 1, and
                    ' the Exit Do below leaves the loop.
                    tr.Rollback()
                    lMax = -1
                    nErr = 1
                    MsgBox("GetAdminMaxID: No rows in Administration")
                End If
                Exit Do

            Catch ex As Exception
                If Not tr Is Nothing Then
                    Try
                        tr.Rollback()
                    Catch
                    End Try
                End If
                ' nCount counts failed attempts, so the sixth failure ends the loop with -1 and
                ' error 1. Each earlier failure waits 5 seconds and starts a fresh transaction.
                nCount = nCount + 1
                If nCount > nRetries Then
                    lMax = -1
                    nErr = 1
                    MsgBox("GetAdminMaxID: Retry count exceeded")
                    Exit Do
                End If
                command = Nothing
                da1 = Nothing
                tr = Nothing
                ds = Nothing
                da = Nothing
                System.Threading.Thread.Sleep(5000)
            End Try
        Loop
        Finally
            ' Runs however the loop ended, whether by success, empty table or exhausted retries,
            ' so the connection opened above is always released.
            cn.Close()
        End Try

        cn = Nothing
        command = Nothing
        da1 = Nothing
        tr = Nothing
        ds = Nothing
        da = Nothing

        lMaxID = lMax

        Return nErr
    End Function
    '******************************************************************************************
    ' End of GetAdminMaxID
    '*******************************************************************************************


    '****************************************************************************************
    ' Function name - GetDataReader
    '
    ' Description - Execute a select sql statement and return a forward read data reader
    '****************************************************************************************
    Public Overloads Shared Function GetDataReader(ByVal sSQL As String, ByVal sConStr As String, _
                   Optional ByRef con As SqlConnection = Nothing, Optional ByRef nErr As Integer = 0) As SqlDataReader

        Dim command As SqlCommand
        Dim bOpenedHere As Boolean = False

        nErr = 0
        Try
            If con Is Nothing Then
                con = New SqlConnection(sConStr)
                con.Open()
                bOpenedHere = True
            End If
            command = New SqlCommand(sSQL, con)
            ' CommandBehavior.CloseConnection ties the connection to the reader. The caller must
            ' close the reader, and doing so also closes the connection, including one the caller
            ' passed in.
            GetDataReader = command.ExecuteReader(CommandBehavior.CloseConnection)
        Catch ex As Exception
            nErr = Err.Number
            ' Only a connection opened by this call is closed on failure; a caller-supplied one
            ' stays as it was.
            If bOpenedHere Then
                con.Close()
            End If
            Throw New Exception(ex.Message, ex.InnerException)
        End Try

    End Function
    '******************************************************************************************
    ' End of GetDataReader
    '*******************************************************************************************

    '****************************************************************************************
    ' Function name - GetMaxID
    '
    ' Description - Execute a select sql statement and get the MAXID
    '              Then add one
    '****************************************************************************************
    Public Overloads Shared Function GetMaxID(ByVal sTableName As String, ByVal sFieldName As String, ByVal sConStr As String, Optional ByVal sWhere As String = "") As String

        Dim sSQL As String
        Dim reader As SqlDataReader
        Dim sMaxID As String
        Dim iMaxID As Long

        ' For sFieldName ID and sTableName T the query is "SELECT MAX ( ID) AS MAXID FROM T", with
        ' any sWhere appended verbatim after WHERE.
        sSQL = "SELECT MAX ( " + sFieldName + ") AS MAXID FROM " + sTableName

        If Trim(sWhere) <> "" Then
            sSQL = sSQL + " WHERE " + sWhere
        End If

        Try
            reader = SQLDbLibrary.GetDataReader(sSQL, sConStr)
            ' MAX without GROUP BY returns a single row, so the "1" default applies only when Read
            ' finds no row. Otherwise a maximum of 41 gives "42", with Val reading the leading
            ' number of the column value.
            If reader.Read() = True Then
                iMaxID = Val(DataLibrary.GetColumnValue(reader, "MAXID"))
                iMaxID = iMaxID + 1
                sMaxID = iMaxID.ToString
            Else
                sMaxID = "1"
            End If

            ' Closing the reader also closes its connection, because GetDataReader opened it with
            ' CloseConnection.
            reader.Close()
        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try

        Return sMaxID

    End Function
    '******************************************************************************************
    ' End of GetMaxID
    '*******************************************************************************************

    '*****************************************************************************************
    ' Function - GetDataset
    '
    ' Description - Run the query and return the results as a dataset
    '
    '*****************************************************************************************
    Public Overloads Shared Function GetDataset(ByVal sSQL As String, ByVal sConStr As String) As DataSet
        Dim objCmd As New SqlCommand
        Dim objConn As SqlConnection
        Dim da As SqlDataAdapter
        Dim ds As New DataSet

        Try
            ' Initialize and open the data connection.
            objConn = New SqlConnection(sConStr)
            objConn.Open()

            ' Set up the command object to perform the update.
            objCmd.CommandType = CommandType.Text
            objCmd.Connection = objConn
            objCmd.CommandText = sSQL

            ' Create a new DataAdapter and fill the data set.
            da = New SqlDataAdapter(objCmd)
            ' Fill without a table name names the first result table "Table" and adds one table
            ' for each result set the SQL returns.
            da.Fill(ds)

            ' Return the result data set.
            GetDataset = ds

            ' Close the database connection.
            objConn.Close()

            ' Release resources.
            objCmd.Dispose()
            da.Dispose()

        Catch ex As Exception
            ' objConn is still Nothing if the SqlConnection constructor itself failed, for example
            ' on a malformed connection string.
            If Not objConn Is Nothing Then
                objConn.Close()
            End If
            Throw New Exception(ex.Message, ex.InnerException)
        End Try

    End Function

End Class
