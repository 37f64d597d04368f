''' <summary>
''' Holds one portfolio transaction as text fields and moves it between the database and the rest of
''' the program. PopulateFromDataReader fills the fields from a TPMSDetail row, then fills stop
''' loss, target and remarks from a matching StopLossTarget row. InsertRecord and UpdateRecord write
''' the fields back to TPMSDetail, passing numeric fields through SqlNumber. StopLossTriggered and
''' TargetReached compare a current price with the stored levels. Action type "1" is treated as a
''' buy, and any other value as a sell.
''' </summary>
Public Class CPMSDetail
    Public sPortfolioID As String
    Public sSerID As String
    Public sSymbol As String
    Public sFilePath As String
    Public sQuantity As String
    Public sRate As String
    Public sBrokerage As String
    Public sSTT As String
    Public sOtherTaxes As String
    Public sActionDate As String
    Public sActionType As String
    Public sServiceTax As String
    Public sStampCharges As String
    Public sTransCharges As String
    Public sStopLoss As String
    Public sTargetPrice As String
    Public sPLForPeriod As String
    Public sOrgQuantity As String
    Public sBuyQty As String
    Public sBuyPrice As String
    Public sSellQty As String
    Public sSellPrice As String
    Public bTransComplete As Boolean
    Public bShowOnDetailReport As Boolean
    ''' <summary>
    ''' These collections are shared by reference when CopyInto runs, so both objects see the same
    ''' contents.
    ''' </summary>
    Public collBuy As New Collection
    Public collSell As New Collection
    Public StockRemarks As String
    Public Periodicity As String
    Public TimeTargetDays As String

    Public Function StopLossTriggered(ByVal dCMP As Double) As Boolean

        StopLossTriggered = False

        ' A blank or zero stop loss means none is set. For a buy with stop 95, a price of 94.5
        ' triggers it; for a sell, 96 does. The comparison is inclusive.
        If Val(sStopLoss) > 0 Then
            If sActionType = "1" Then
                'Buy
                If dCMP <= Val(sStopLoss) Then StopLossTriggered = True
            Else
                'Sell
                If dCMP >= Val(sStopLoss) Then StopLossTriggered = True
            End If
        End If
    End Function

    Public Function TargetReached(ByVal dCMP As Double) As Boolean
        TargetReached = False
        ' The checks run opposite to StopLossTriggered: a buy with target 110 is reached at 110 or
        ' above, and a sell at or below the target.
        If Val(sTargetPrice) > 0 Then
            If sActionType = "1" Then
                If dCMP >= Val(sTargetPrice) Then TargetReached = True
            Else
                If dCMP <= Val(sTargetPrice) Then TargetReached = True
            End If
        End If
    End Function

    Public Sub CopyInto(ByVal obj As CPMSDetail)
        obj.sPortfolioID = sPortfolioID
        obj.sSerID = sSerID
        obj.sSymbol = sSymbol
        obj.sFilePath = sFilePath
        obj.sQuantity = sQuantity
        obj.sRate = sRate
        obj.sBrokerage = sBrokerage
        obj.sSTT = sSTT
        obj.sOtherTaxes = sOtherTaxes
        obj.sActionDate = sActionDate
        obj.sActionType = sActionType
        obj.sServiceTax = sServiceTax
        obj.sStampCharges = sStampCharges
        obj.sTransCharges = sTransCharges
        obj.sPLForPeriod = sPLForPeriod
        obj.sOrgQuantity = sOrgQuantity
        obj.sBuyPrice = sBuyPrice
        obj.sBuyQty = sBuyQty
        obj.sSellPrice = sSellPrice
        obj.sSellQty = sSellQty
        obj.bTransComplete = bTransComplete
        obj.bShowOnDetailReport = bShowOnDetailReport
        ' Collection is a reference type, so this assigns the same Collection objects. Adding an
        ' item through either object changes both.
        obj.collBuy = collBuy
        obj.collSell = collSell
        obj.sStopLoss = sStopLoss
        obj.sTargetPrice = sTargetPrice
        obj.StockRemarks = StockRemarks
        obj.Periodicity = Periodicity
        obj.TimeTargetDays = TimeTargetDays
    End Sub

    Public Sub PopulateFromDataReader(ByVal dr As OleDbDataReader)
        Dim sDateTime As String
        Dim sSQL As String
        Dim dr1 As OleDbDataReader
        sDateTime = BELRATO.DataLibrary.GetColumnValue(dr, "ActionDate")
        BELRATO.DateLibrary.ConvDateTimeSQLToInternal(sDateTime, sActionDate, "")
        sPortfolioID = BELRATO.DataLibrary.GetColumnValue(dr, "PortfolioID")
        sSerID = BELRATO.DataLibrary.GetColumnValue(dr, "SerID")
        sSymbol = BELRATO.DataLibrary.GetColumnValue(dr, "Symbol")
        sFilePath = BELRATO.DataLibrary.GetColumnValue(dr, "FilePath")
        sQuantity = BELRATO.DataLibrary.GetColumnValue(dr, "Quantity")
        ' Keeps the quantity as loaded, so it stays available if sQuantity is changed later.
        sOrgQuantity = sQuantity
        sRate = BELRATO.DataLibrary.GetColumnValue(dr, "Rate")
        sBrokerage = BELRATO.DataLibrary.GetColumnValue(dr, "Brokerage")
        sSTT = BELRATO.DataLibrary.GetColumnValue(dr, "STT")
        sOtherTaxes = BELRATO.DataLibrary.GetColumnValue(dr, "OtherTaxes")
        sActionType = BELRATO.DataLibrary.GetColumnValue(dr, "ActionType")
        sServiceTax = BELRATO.DataLibrary.GetColumnValue(dr, "ServiceTax")
        sStampCharges = BELRATO.DataLibrary.GetColumnValue(dr, "StampCharges")
        sTransCharges = BELRATO.DataLibrary.GetColumnValue(dr, "TransCharges")

        sSQL = ""
        ' The lookup matches symbol, security file path and portfolio. Only the first matching row
        ' is read.
        sSQL = "SELECT * FROM StopLossTarget WHERE StockCode = " & BELRATO.DataLibrary.EncloseStrInQuotes((sSymbol))
        sSQL = (sSQL & (" AND SecurityFilename = " & BELRATO.DataLibrary.EncloseStrInQuotes((sFilePath))))
        sSQL = (sSQL & (" AND PortfolioID = " & SqlNumber(sPortfolioID)))
        dr1 = BELRATO.OleDBLibrary.GetDataReader(sSQL, gsConStr, Nothing, 0)
        If dr1.Read = True Then
            sStopLoss = BELRATO.DataLibrary.GetColumnValue(dr1, "StopLoss")
            sTargetPrice = BELRATO.DataLibrary.GetColumnValue(dr1, "Target")
            StockRemarks = BELRATO.DataLibrary.GetColumnValue(dr1, "StockRemarks")
            Periodicity = BELRATO.DataLibrary.GetColumnValue(dr1, "Periodicity")
            TimeTargetDays = BELRATO.DataLibrary.GetColumnValue(dr1, "TimeTargetDays")
        Else
            ' Without a matching row these fields become empty strings. Val treats an empty string
            ' as 0, so the stop-loss and target checks then return False.
            sStopLoss = ""
            sTargetPrice = ""
            StockRemarks = ""
            Periodicity = ""
            TimeTargetDays = ""
        End If
        dr1.Close()
    End Sub

    Public Sub InsertRecord()
        Dim sCols As String
        Dim sVals As String
        Dim sSql As String
        ' This local variable hides the sSerID field, so the ID used for the new row is not stored
        ' back into this object.
        Dim sSerID As String

        sCols = ""
        sVals = ""
        sSql = ""
        BELRATO.DataLibrary.BuildSQLForInsert(sCols, sVals, "PortfolioID", SqlNumber(sPortfolioID))
        BELRATO.DataLibrary.BuildSQLForInsert(sCols, sVals, "Symbol", BELRATO.DataLibrary.EncloseStrInQuotes((sSymbol)))
        BELRATO.DataLibrary.BuildSQLForInsert(sCols, sVals, "FilePath", BELRATO.DataLibrary.EncloseStrInQuotes((sFilePath)))
        BELRATO.DataLibrary.BuildSQLForInsert(sCols, sVals, "Quantity", SqlNumber(sQuantity))
        BELRATO.DataLibrary.BuildSQLForInsert(sCols, sVals, "Rate", SqlNumber(sRate))
        BELRATO.DataLibrary.BuildSQLForInsert(sCols, sVals, "Brokerage", SqlNumber(sBrokerage))
        BELRATO.DataLibrary.BuildSQLForInsert(sCols, sVals, "STT", SqlNumber(sSTT))
        BELRATO.DataLibrary.BuildSQLForInsert(sCols, sVals, "OtherTaxes", SqlNumber(sOtherTaxes))
        BELRATO.DataLibrary.BuildSQLForInsert(sCols, sVals, "ActionType", SqlNumber(sActionType))
        BELRATO.DataLibrary.BuildSQLForInsert(sCols, sVals, "ActionDate", BELRATO.DateLibrary.ConvertDateInternalToSQL(sActionDate, ""))
        BELRATO.DataLibrary.BuildSQLForInsert(sCols, sVals, "ServiceTax", SqlNumber(sServiceTax))
        BELRATO.DataLibrary.BuildSQLForInsert(sCols, sVals, "StampCharges", SqlNumber(sStampCharges))
        BELRATO.DataLibrary.BuildSQLForInsert(sCols, sVals, "TransCharges", SqlNumber(sTransCharges))
        BELRATO.DataLibrary.BuildSQLForInsert(sCols, sVals, "StopLoss", SqlNumber(sStopLoss))
        BELRATO.DataLibrary.BuildSQLForInsert(sCols, sVals, "TargetPrice", SqlNumber(sTargetPrice))

        ' The serial ID comes from GetMaxID over the rows of this portfolio only, so serial IDs
        ' are looked up per portfolio.
        sSerID = BELRATO.OleDBLibrary.GetMaxID("TPMSDetail", "SerID", gsConStr, " PortfolioID = " & SqlNumber(sPortfolioID))
        BELRATO.DataLibrary.BuildSQLForInsert(sCols, sVals, "SerID", SqlNumber(sSerID))
        sSql = "INSERT INTO TPMSDetail " & sCols & " VALUES " & sVals
        BELRATO.OleDBLibrary.FireSQL(sSql, Nothing, gsConStr, -1, -1)
    End Sub

    Public Sub UpdateRecord()
        Dim sCols As String
        Dim sSql As String

        sCols = ""
        sSql = ""
        BELRATO.DataLibrary.BuildSQLForUpdate(sCols, "Symbol", BELRATO.DataLibrary.EncloseStrInQuotes((sSymbol)))
        BELRATO.DataLibrary.BuildSQLForUpdate(sCols, "FilePath", BELRATO.DataLibrary.EncloseStrInQuotes((sFilePath)))
        BELRATO.DataLibrary.BuildSQLForUpdate(sCols, "Quantity", SqlNumber(sQuantity))
        BELRATO.DataLibrary.BuildSQLForUpdate(sCols, "Rate", SqlNumber(sRate))
        BELRATO.DataLibrary.BuildSQLForUpdate(sCols, "Brokerage", SqlNumber(sBrokerage))
        BELRATO.DataLibrary.BuildSQLForUpdate(sCols, "STT", SqlNumber(sSTT))
        BELRATO.DataLibrary.BuildSQLForUpdate(sCols, "OtherTaxes", SqlNumber(sOtherTaxes))
        BELRATO.DataLibrary.BuildSQLForUpdate(sCols, "ActionType", SqlNumber(sActionType))
        BELRATO.DataLibrary.BuildSQLForUpdate(sCols, "ActionDate", BELRATO.DateLibrary.ConvertDateInternalToSQL(sActionDate, ""))
        BELRATO.DataLibrary.BuildSQLForUpdate(sCols, "ServiceTax", SqlNumber(sServiceTax))
        BELRATO.DataLibrary.BuildSQLForUpdate(sCols, "StampCharges", SqlNumber(sStampCharges))
        BELRATO.DataLibrary.BuildSQLForUpdate(sCols, "TransCharges", SqlNumber(sTransCharges))
        BELRATO.DataLibrary.BuildSQLForUpdate(sCols, "StopLoss", SqlNumber(sStopLoss))
        BELRATO.DataLibrary.BuildSQLForUpdate(sCols, "TargetPrice", SqlNumber(sTargetPrice))

        ' PortfolioID and SerID identify the row and are left out of the SET list, so this method
        ' cannot move a row to another portfolio or ID.
        sSql = "UPDATE TPMSDetail " & sCols & " WHERE PortfolioID = " & SqlNumber(sPortfolioID)
        sSql = sSql & " AND SerID = " & SqlNumber(sSerID)
        BELRATO.OleDBLibrary.FireSQL(sSql, Nothing, gsConStr, -1, -1)
    End Sub

    Private Shared Function SqlNumber(ByVal s As String) As String
        ' Nothing or blank input is returned unchanged, so the caller receives it as it is.
        If s Is Nothing OrElse s.Trim() = "" Then Return s
        ' Val stops at the first character it cannot read, and "R" with the invariant culture
        ' always writes '.' as the decimal point. So "12.50" becomes "12.5", and "12,5" becomes
        ' "12".
        Return Val(s).ToString("R", Globalization.CultureInfo.InvariantCulture)
    End Function
End Class
