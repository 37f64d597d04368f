''' <summary>
''' Runs OleDBLibrary against a temporary Jet database whose Reco table the constructor creates, so
''' every test starts from an empty table. One test checks that FireSQL hands back the new
''' AUTOINCREMENT identity and that both readers and tables see the rows; the other checks that
''' statements given a transaction are undone by RollbackTrans and kept by CommitTrans.
''' </summary>
Public Class OleDBLibraryTests
    ' Each test works on its own empty database file, as Jet would open pa.pad.
    Private ReadOnly msConStr As String

    Public Sub New()
        Dim sFile As String = IO.Path.GetTempFileName()
        msConStr = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & sFile & ";Jet OLEDB:Database Password=x;"
        ' FireSQL without a transaction creates the table; its SerID numbering starts at 1.
        OleDBLibrary.FireSQL("CREATE TABLE Reco (SerID INTEGER PRIMARY KEY AUTOINCREMENT, StockCode varchar(20), RecoDate DateTime, RecoPrice double)", Nothing, msConStr)
    End Sub

    Private Function Count() As Integer
        Return OleDBLibrary.GetDataTable("SELECT * FROM Reco", "T", msConStr).Rows.Count
    End Function

    <Fact>
    Public Sub InsertReturnsTheNewIdentityAndReadersSeeTheRow()
        Dim lID As Long = 0
        ' The final ByRef argument receives the identity of the inserted row; the skipped argument
        ' before it keeps its default.
        OleDBLibrary.FireSQL("INSERT INTO Reco (StockCode, RecoDate, RecoPrice) VALUES ('ACC', '2024-03-05', 1.5)", Nothing, msConStr, , lID)
        Assert.Equal(1L, lID)
        OleDBLibrary.FireSQL("INSERT INTO Reco (StockCode, RecoPrice) VALUES ('INFY', 2)", Nothing, msConStr, , lID)
        Assert.Equal(2L, lID)

        Dim dr As OleDbDataReader = OleDBLibrary.GetDataReader("SELECT * FROM Reco ORDER BY SerID", msConStr)
        Assert.True(dr.Read())
        Assert.Equal("ACC", DataLibrary.GetColumnValue(dr, "StockCode"))
        ' The date text was stored as a DateTime and reads back as one.
        Assert.Equal(New DateTime(2024, 3, 5), dr("RecoDate"))
        dr.Close()

        Dim dt As DataTable = OleDBLibrary.GetDataTable("SELECT * FROM Reco ORDER BY SerID", "T", msConStr)
        Assert.Equal(2, dt.Rows.Count)
        ' The second row got no RecoDate, and GetColumnValue turns the null into an empty string.
        Assert.Equal("", DataLibrary.GetColumnValue(dt.Rows(1), "RecoDate"))
        ' The integer literal lands in the double column as 2.0.
        Assert.Equal(2.0, dt.Rows(1)("RecoPrice"))
    End Sub

    <Fact>
    Public Sub TransactionsCommitOrRollBack()
        Dim con As OleDbConnection = Nothing
        ' OpenConnection opens the ByRef connection, and the transaction is begun on it.
        OleDBLibrary.OpenConnection(con, msConStr)
        Dim tr As OleDbTransaction = con.BeginTransaction()
        ' Passing the transaction makes FireSQL run inside it, so the rollback leaves the table
        ' empty.
        OleDBLibrary.FireSQL("INSERT INTO Reco (StockCode) VALUES ('ACC')", tr, msConStr)
        OleDBLibrary.RollbackTrans(tr)
        Assert.Equal(0, Count())

        tr = con.BeginTransaction()
        OleDBLibrary.FireSQL("INSERT INTO Reco (StockCode) VALUES ('ACC')", tr, msConStr)
        ' A second transaction on the same connection commits, and the row stays after the
        ' connection closes.
        OleDBLibrary.CommitTrans(tr)
        con.Close()
        Assert.Equal(1, Count())
    End Sub
End Class
