''' <summary>
''' Runs the program's private MakeDBChanges against a scratch copy of pa.pad and a DBSUpdate.txt
''' whose lines each give a table, a key, an action I, U or D and values, then reads the tables back
''' to check the inserts, updates and deletes and that the update file is gone.
''' </summary>
Public Class MakeDBChangesTests
    <Fact>
    Public Sub DBSUpdateLinesInsertUpdateAndDeleteRowsOfPaPad()
        ' The trailing slash matters because every path below is built by appending to this
        ' string.
        Dim sApp As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName()) & "/"
        Directory.CreateDirectory(sApp & "PAUpdate")
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "pa.pad"), sApp & "pa.pad")
        File.WriteAllLines(sApp & "PAUpdate/DBSUpdate.txt", {
            "ScannerParams#PSS#I#0#D#10#20#",
            "ScannerParams#PSS#U#5#W#11#21#01.01.2024",
            "Scanner#Price Shocker#I#PSS",
            "Scanner#Turnaround Stocks#I#Scanner.PSSM",
            "Scanner#Price Shockers#U#PSS",
            "Scanner#Turnaround Stocks#D#Scanner.PSSM",
            "KeyValue#DDLPath#I#C:\MetaStock",
            "KeyValue#WhatsNewSeen#I#1",
            "KeyValue#DDLPath#U#D:\MetaStock",
            "KeyValue#WhatsNewSeen#D#"})
        Dim sConStr As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & sApp & "pa.pad;Jet OLEDB:Database Password=<database-password>;"
        ' Sets the shared connection string in SoldeVik.General by reflection so that
        ' MakeDBChanges works on the copy.
        GetType(frmMain).Assembly.GetType("SoldeVik.General").GetField("gsConStr").SetValue(Nothing, sConStr)

        Dim frm As New frmMain
        Assert.True(GetType(frmMain).GetMethod("MakeDBChanges", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(frm, {sApp}))
        Assert.False(File.Exists(sApp & "PAUpdate/DBSUpdate.txt"))

        Dim dt As DataTable = frmMain.GetDataTable("SELECT * FROM ScannerParams", "T", sConStr)
        ' The insert left the date empty, and the later U line for PSS gives the values expected
        ' here.
        Assert.Equal("PSS|5|W|11|21|01.01.2024", String.Join("|", dt.Rows(0).ItemArray))
        dt = frmMain.GetDataTable("SELECT ScannerFormulaName, ScannerName FROM Scanner", "T", sConStr)
        Assert.Equal("PSS|Price Shockers", String.Join("|", dt.Rows(0).ItemArray))
        Assert.Equal(1, dt.Rows.Count)
        dt = frmMain.GetDataTable("SELECT * FROM KeyValue", "T", sConStr)
        Assert.Equal("DDLPath|D:\MetaStock", String.Join("|", dt.Rows(0).ItemArray))
        Assert.Equal(1, dt.Rows.Count)
    End Sub
End Class
