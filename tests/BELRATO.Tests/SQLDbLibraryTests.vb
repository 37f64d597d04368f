Public Class SQLDbLibraryTests
    <Fact>
    Public Sub RowsWrittenWhileATransactionIsOpenAreReadBack()
        ' The catalog remote_data is the file remote_data.db in the folder SQLSERVER_FOLDER names; the server is not called.
        Dim sFolder As String = IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())
        IO.Directory.CreateDirectory(sFolder)
        IO.File.WriteAllBytes(IO.Path.Combine(sFolder, "remote_data.db"), New Byte() {})
        Environment.SetEnvironmentVariable("SQLSERVER_FOLDER", sFolder)
        Dim sConStr As String = "Data Source=203.0.113.10\SQLEXPRESS;Initial Catalog=remote_data;User Id=sa;Password=x;"
        SQLDbLibrary.FireSQL("CREATE TABLE IntraCashPicks (SerID INTEGER PRIMARY KEY AUTOINCREMENT, RecoDate VARCHAR(8), StockName VARCHAR(100))", Nothing, sConStr)

        ' As PTOptionTrader uploads: a transaction stays open on one connection while FireSQL writes through its own.
        Dim con As SqlConnection = Nothing
        SQLDbLibrary.OpenConnection(con, sConStr)
        Dim tr As SqlTransaction = con.BeginTransaction()
        SQLDbLibrary.FireSQL("DELETE FROM [IntraCashPicks] ", Nothing, sConStr, -1, -1)
        SQLDbLibrary.FireSQL("INSERT INTO IntraCashPicks (RecoDate,StockName) VALUES ('20240305','ACC')", Nothing, sConStr, -1, -1)
        tr.Commit()
        con.Close()

        Dim dr As SqlDataReader = SQLDbLibrary.GetDataReader("SELECT * FROM IntraCashPicks WHERE RecoDate = 20240305 ORDER BY SerID", sConStr)
        Assert.True(dr.Read())
        Assert.Equal("20240305", DataLibrary.GetColumnValue(dr, "RecoDate"))
        Assert.Equal("ACC", DataLibrary.GetColumnValue(dr, "StockName"))
        dr.Close()
    End Sub
End Class
