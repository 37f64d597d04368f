Imports BELRATO
Imports System.Data.OleDb

''' <summary>
''' Holds one row of the Reco table in public fields and moves it between the database and memory;
''' each date column is kept as two strings, a date part and a time part, which are joined back into
''' SQL form whenever a statement is built.
''' </summary>
Public Class CReco
    Public RecoDateDate As String
    Public RecoDateTime As String
    Public StockCode As String
    Public StockName As String
    Public SecurityFilePath As String
    ''' <summary>
    ''' The Double fields are filled through Val on load, so an empty or non-numeric column becomes
    ''' 0 and text such as "12.5abc" becomes 12.5.
    ''' </summary>
    Public RecoClose As Double
    Public RecoPrice As Double
    Public RecoStopLoss As Double
    Public RecoTarget As Double
    Public RecoView As String
    Public Comment As String
    Public CMP As Double
    Public CMPDateDate As String
    Public CMPDateTime As String
    Public LastModifiedDate As String
    Public LastModifiedTime As String
    Public TimeFrame As String
    ''' <summary>
    ''' SerID is the key that UpdateRecord and Delete put in their WHERE clause; InsertRecord does
    ''' not read it.
    ''' </summary>
    Public SerID As String
    Public StopLossTimeFrame As String
    Public LotSize As String

    ''' <summary>
    ''' Copies every field one by one onto an existing object, so a field added to the class has to
    ''' be added here as well; objReco must not be Nothing, or the first assignment throws.
    ''' </summary>
    Public Sub CopyInto(ByRef objReco As CReco)
        objReco.RecoDateDate = RecoDateDate
        objReco.RecoDateTime = RecoDateTime
        objReco.StockCode = StockCode
        objReco.StockName = StockName
        objReco.SecurityFilePath = SecurityFilePath
        objReco.RecoClose = RecoClose
        objReco.RecoPrice = RecoPrice
        objReco.RecoStopLoss = RecoStopLoss
        objReco.RecoTarget = RecoTarget
        objReco.RecoView = RecoView
        objReco.Comment = Comment
        objReco.CMP = CMP
        objReco.CMPDateDate = CMPDateDate
        objReco.CMPDateTime = CMPDateTime
        objReco.LastModifiedDate = LastModifiedDate
        objReco.LastModifiedTime = LastModifiedTime
        objReco.TimeFrame = TimeFrame
        objReco.SerID = SerID
        objReco.StopLossTimeFrame = StopLossTimeFrame
        objReco.LotSize = LotSize
    End Sub

    ''' <summary>
    ''' Leaves the string fields Nothing and the Double fields 0 until PopulateFromDataReader or the
    ''' caller sets them.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' The reader must already be on a row and must expose every column named below.
    ''' </summary>
    Public Sub PopulateFromDataReader(ByVal dr As OleDbDataReader)
        ' Populates from a SELECT * FROM Reco Query

        ' Strings
        Dim sTemp As String

        ' Each date column is read as one string, and ConvDateTimeSQLToInternal writes its two
        ' parts into the matching Date and Time fields.
        sTemp = DataLibrary.GetColumnValue(dr, "RecoDate")
        DateLibrary.ConvDateTimeSQLToInternal(sTemp, RecoDateDate, RecoDateTime)
        StockCode = DataLibrary.GetColumnValue(dr, "StockCode")
        StockName = DataLibrary.GetColumnValue(dr, "StockName")
        SecurityFilePath = DataLibrary.GetColumnValue(dr, "SecurityFilePath")
        RecoClose = Val(DataLibrary.GetColumnValue(dr, "RecoClose"))
        RecoPrice = Val(DataLibrary.GetColumnValue(dr, "RecoPrice"))
        RecoStopLoss = Val(DataLibrary.GetColumnValue(dr, "RecoStopLoss"))
        RecoTarget = Val(DataLibrary.GetColumnValue(dr, "RecoTarget"))
        RecoView = DataLibrary.GetColumnValue(dr, "RecoView")
        Comment = DataLibrary.GetColumnValue(dr, "Comment")
        CMP = Val(DataLibrary.GetColumnValue(dr, "CMP"))

        sTemp = DataLibrary.GetColumnValue(dr, "CMPDate")
        DateLibrary.ConvDateTimeSQLToInternal(sTemp, CMPDateDate, CMPDateTime)

        sTemp = DataLibrary.GetColumnValue(dr, "LastModified")
        DateLibrary.ConvDateTimeSQLToInternal(sTemp, LastModifiedDate, LastModifiedTime)
        TimeFrame = DataLibrary.GetColumnValue(dr, "TimeFrame")
        SerID = DataLibrary.GetColumnValue(dr, "SerID")
        StopLossTimeFrame = DataLibrary.GetColumnValue(dr, "StopLossTimeFrame")
        LotSize = DataLibrary.GetColumnValue(dr, "LotSize")
    End Sub

    ''' <summary>
    ''' The new row is written first, and then the exact INSERT text is stored in TR_Reco, so the
    ''' log only gets an entry after the Reco insert has been sent.
    ''' </summary>
    Public Sub InsertRecord()
        ' Inserts the record into the database 

        Dim sFields As String
        Dim sValues As String
        Dim sSQL As String
        Dim sField As String
        Dim sMaxID As String

        sFields = ""
        sValues = ""

        ' Each call adds one column name to sFields and its value to sValues. Strings go through
        ' EncloseStrInQuotes, Doubles through ToString, and date pairs through
        ' ConvertDateInternalToSQL, so both lists stay in step.
        sField = "RecoDate"
        DataLibrary.BuildSQLForInsert(sFields, sValues, sField, DateLibrary.ConvertDateInternalToSQL(RecoDateDate, RecoDateTime))
        sField = "StockCode"
        DataLibrary.BuildSQLForInsert(sFields, sValues, sField, DataLibrary.EncloseStrInQuotes(StockCode))
        sField = "StockName"
        DataLibrary.BuildSQLForInsert(sFields, sValues, sField, DataLibrary.EncloseStrInQuotes(StockName))
        sField = "SecurityFilePath"
        DataLibrary.BuildSQLForInsert(sFields, sValues, sField, DataLibrary.EncloseStrInQuotes(SecurityFilePath))
        sField = "RecoClose"
        DataLibrary.BuildSQLForInsert(sFields, sValues, sField, RecoClose.ToString)
        sField = "RecoPrice"
        DataLibrary.BuildSQLForInsert(sFields, sValues, sField, RecoPrice.ToString)
        sField = "RecoStopLoss"
        DataLibrary.BuildSQLForInsert(sFields, sValues, sField, RecoStopLoss.ToString)
        sField = "RecoTarget"
        DataLibrary.BuildSQLForInsert(sFields, sValues, sField, RecoTarget.ToString)
        sField = "RecoView"
        DataLibrary.BuildSQLForInsert(sFields, sValues, sField, DataLibrary.EncloseStrInQuotes(RecoView))
        sField = "Comment"
        DataLibrary.BuildSQLForInsert(sFields, sValues, sField, DataLibrary.EncloseStrInQuotes(Comment))
        sField = "CMP"
        DataLibrary.BuildSQLForInsert(sFields, sValues, sField, CMP.ToString)
        sField = "CMPDate"
        DataLibrary.BuildSQLForInsert(sFields, sValues, sField, DateLibrary.ConvertDateInternalToSQL(CMPDateDate, CMPDateTime))
        sField = "LastModified"
        DataLibrary.BuildSQLForInsert(sFields, sValues, sField, DateLibrary.ConvertDateInternalToSQL(LastModifiedDate, LastModifiedTime))
        sField = "TimeFrame"
        DataLibrary.BuildSQLForInsert(sFields, sValues, sField, DataLibrary.EncloseStrInQuotes(TimeFrame))
        sField = "StopLossTimeFrame"
        DataLibrary.BuildSQLForInsert(sFields, sValues, sField, DataLibrary.EncloseStrInQuotes(StopLossTimeFrame))
        sField = "LotSize"
        DataLibrary.BuildSQLForInsert(sFields, sValues, sField, LotSize.ToString)

        ' The SerID for the new row comes from GetMaxID on Reco.SerID just before the insert. It
        ' is written only into the SQL and not back into this object, so the object keeps whatever
        ' SerID it held before.
        sMaxID = OleDBLibrary.GetMaxID("Reco", "SerID", gsRecoConstr, "")

        sField = "SerID"
        DataLibrary.BuildSQLForInsert(sFields, sValues, sField, sMaxID)

        ' The statement has the form INSERT INTO Reco <fields> VALUES <values>, with both lists
        ' built above in the same order.
        sSQL = "INSERT INTO Reco " & sFields & " VALUES " & sValues
        OleDBLibrary.FireSQL(sSQL, Nothing, gsRecoConstr, -1, -1)
        ' The lists are cleared so that the log statement gets a fresh one-column list holding
        ' only [SQLStmt].
        sFields = ""
        sValues = ""
        sField = "[SQLStmt]"
        ' The whole Reco statement is quoted as a single value, so TR_Reco keeps the literal SQL
        ' that was run.
        DataLibrary.BuildSQLForInsert(sFields, sValues, sField, DataLibrary.EncloseStrInQuotes(sSQL))
        sSQL = "INSERT INTO TR_Reco " & sFields & " VALUES " & sValues
        OleDBLibrary.FireSQL(sSQL, Nothing, gsRecoConstr, -1, -1)
    End Sub

    ''' <summary>
    ''' Writes the same columns as InsertRecord except SerID, which selects the row instead. Here
    ''' sValues ends up holding the UPDATE text, and sSQL is reused for the log's value list.
    ''' </summary>
    Public Sub UpdateRecord()

        Dim sFields As String
        Dim sValues As String
        Dim sSQL As String
        Dim sField As String


        sFields = ""
        sValues = ""

        ' BuildSQLForUpdate takes only the one list, which gathers the column assignments in
        ' order.
        sField = "RecoDate"
        DataLibrary.BuildSQLForUpdate(sFields, sField, DateLibrary.ConvertDateInternalToSQL(RecoDateDate, RecoDateTime))
        sField = "StockCode"
        DataLibrary.BuildSQLForUpdate(sFields, sField, DataLibrary.EncloseStrInQuotes(StockCode))
        sField = "StockName"
        DataLibrary.BuildSQLForUpdate(sFields, sField, DataLibrary.EncloseStrInQuotes(StockName))
        sField = "SecurityFilePath"
        DataLibrary.BuildSQLForUpdate(sFields, sField, DataLibrary.EncloseStrInQuotes(SecurityFilePath))
        sField = "RecoClose"
        DataLibrary.BuildSQLForUpdate(sFields, sField, RecoClose.ToString)
        sField = "RecoPrice"
        DataLibrary.BuildSQLForUpdate(sFields, sField, RecoPrice.ToString)
        sField = "RecoStopLoss"
        DataLibrary.BuildSQLForUpdate(sFields, sField, RecoStopLoss.ToString)
        sField = "RecoTarget"
        DataLibrary.BuildSQLForUpdate(sFields, sField, RecoTarget.ToString)
        sField = "RecoView"
        DataLibrary.BuildSQLForUpdate(sFields, sField, DataLibrary.EncloseStrInQuotes(RecoView))
        sField = "Comment"
        DataLibrary.BuildSQLForUpdate(sFields, sField, DataLibrary.EncloseStrInQuotes(Comment))
        sField = "CMP"
        DataLibrary.BuildSQLForUpdate(sFields, sField, CMP.ToString)
        sField = "CMPDate"
        DataLibrary.BuildSQLForUpdate(sFields, sField, DateLibrary.ConvertDateInternalToSQL(CMPDateDate, CMPDateTime))
        sField = "LastModified"
        DataLibrary.BuildSQLForUpdate(sFields, sField, DateLibrary.ConvertDateInternalToSQL(LastModifiedDate, LastModifiedTime))
        sField = "TimeFrame"
        DataLibrary.BuildSQLForUpdate(sFields, sField, DataLibrary.EncloseStrInQuotes(TimeFrame))
        sField = "StopLossTimeFrame"
        DataLibrary.BuildSQLForUpdate(sFields, sField, DataLibrary.EncloseStrInQuotes(StopLossTimeFrame))
        sField = "LotSize"
        DataLibrary.BuildSQLForUpdate(sFields, sField, LotSize.ToString)


        ' No SET keyword is added here, so the text that BuildSQLForUpdate builds in sFields has
        ' to supply it. SerID is joined unquoted, so it is matched as a bare value.
        sValues = "UPDATE Reco " & sFields & " WHERE SerID = " & SerID
        OleDBLibrary.FireSQL(sValues, Nothing, gsRecoConstr, -1, -1)

        ' Add To Transaction Register
        sFields = ""
        ' sSQL is reset before it collects the single quoted statement for the log insert.
        sSQL = ""
        sField = "[SQLStmt]"
        DataLibrary.BuildSQLForInsert(sFields, sSQL, sField, DataLibrary.EncloseStrInQuotes(sValues))
        sValues = "INSERT INTO TR_Reco " & sFields & " VALUES " & sSQL
        OleDBLibrary.FireSQL(sValues, Nothing, gsRecoConstr, -1, -1)
    End Sub

    ''' <summary>
    ''' The row is never removed; DeletedYN is set to 1 on the row whose SerID matches, and the
    ''' statement is then logged to TR_Reco in the same way as in UpdateRecord.
    ''' </summary>
    Public Sub Delete()
        ' Update the DeletedYN flag
        Dim sFields As String
        Dim sValues As String
        Dim sSQL As String
        Dim sField As String

        sFields = ""
        sValues = ""

        ' sValues is overwritten here with the UPDATE text, so its reset a few lines above has no
        ' effect on the statement.
        sValues = "UPDATE Reco " &
                    "SET DeletedYN = 1 " &
                    "WHERE SerID = " & SerID
        OleDBLibrary.FireSQL(sValues, Nothing, gsRecoConstr, -1, -1)


        ' Add To Transaction
        sFields = ""
        sSQL = ""
        sField = "[SQLStmt]"
        DataLibrary.BuildSQLForInsert(sFields, sSQL, sField, DataLibrary.EncloseStrInQuotes(sValues))
        sValues = "INSERT INTO TR_Reco " & sFields & " VALUES " & sSQL
        OleDBLibrary.FireSQL(sValues, Nothing, gsRecoConstr, -1, -1)

    End Sub
End Class
