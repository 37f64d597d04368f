' Shows one security's price history in a read-only, non-sortable grid with seven value slots per
' row: date, open, high, low, close, volume and a final figure. Initialise picks the source. A
' non-empty path reads end-of-day records through the METALIBLib reader, and an empty path queries
' the RTDATA table using gsIDConStr. Both loaders fill a seven-element array for each row and
' write it with SetValues, so the grid's columns must match that order.
Option Strict Off
Option Explicit On 
Imports BELRATO

Public Class frmStockDataView
	Private msStockCode As String
	Private msStockPath As String

    Public Registration As METALIBLib.MLRegistration
	
	''' <summary>
	''' Slices the decimal text of a YYYYMMDD number into DD.MM.YYYY. A value with fewer than eight
	''' digits makes Substring throw.
	''' </summary>
	Function FormatDate(ByVal lDate As Long) As String
		Dim sDate As String
        
		sDate = lDate.ToString
		FormatDate = sDate.Substring(6, 2) & "." & sDate.Substring(4, 2) & "." & sDate.Substring(0, 4)
		
	End Function
	
	''' <summary>
	''' Returns True unless something in the read throws. In that case the message is shown and
	''' False is returned, and rows already written stay in the grid.
	''' </summary>
	Public Function InitForEOD(ByVal sStockCode As String, ByVal sStockPath As String) As Boolean
		Dim mlData As METALIBLib.MLReader
		Dim rowData As DataGridViewRow
		Dim aReturnValues(6) As Object
		Dim j As Integer
		
		' If the library object can't be created, End stops the whole application instead of
		' returning False.
		Try
            Registration = New METALIBLib.MLRegistration
        Catch ex As Exception
            MsgBox("This installation has invalid version of Metalib! Aborting data downloading operation." & vbCrLf & ex.Message)
            End
        End Try
        Registration.SetRegistrationInfo("YOUR REGISTERED NAME", "YOUR-REGISTRATION-KEY")

        mlData = New METALIBLib.MLReader
		
		j = 0
		dgData.ClipboardCopyMode = DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
		dgData.ReadOnly = True
		
		msStockCode = sStockCode
		msStockPath = sStockPath
		InitForEOD = True
        Try
            mlData.OpenDirectory(sStockPath)
            mlData.OpenSecurityBySymbol(sStockCode)
            lblStockAct.Text = mlData.sMaSecSymbol & " - " & mlData.sMaSecName

            dgData.AllowUserToOrderColumns = False
            For Each c As DataGridViewColumn In dgData.Columns
                c.SortMode = DataGridViewColumnSortMode.NotSortable
            Next
            dgData.RowHeadersVisible = False
            ' A security with no records makes this count zero, which throws; the Catch below
            ' then returns False.
            dgData.Rows.Add(mlData.iSeRecordsLeft)
            j = mlData.iSeRecordsLeft
            ' Each pass reads one day, then writes it into the row indexed by the records-left
            ' count after that read. If ReadDay lowers the count by one each time, the grid fills
            ' from the last row upward and the loop stops at zero.
            Do While mlData.iSeRecordsLeft > 0
                mlData.ReadDay()
                rowData = dgData.Rows(mlData.iSeRecordsLeft)
                aReturnValues(0) = FormatDate(mlData.iSeDate)
                aReturnValues(1) = mlData.dSeOpen
                aReturnValues(2) = mlData.dSeHigh
                aReturnValues(3) = mlData.dSeLow
                aReturnValues(4) = mlData.dSeClose
                ' Volume is stored as text with no decimal places, while the prices stay numeric.
                aReturnValues(5) = Format(mlData.dSeVolume, "0")
                ' Open interest of zero or below is shown as 0.
                If mlData.dSeOpenInterest > 0 Then
                    aReturnValues(6) = mlData.dSeOpenInterest
                Else
                    aReturnValues(6) = 0
                End If
                rowData.SetValues(aReturnValues)
            Loop
            mlData.CloseSecurity()
            mlData.CloseSecurity()
        Catch ex As Exception
            InitForEOD = False
            MsgBox(ex.Message)
        End Try
	
	End Function
	
	''' <summary>
	''' Unlike the end-of-day loader, an empty result leaves the grid empty and still returns True.
	''' </summary>
	Public Function InitForID(ByVal sStockCode As String) As Boolean

		Dim rowData As DataGridViewRow
        Dim aReturnValues(6) As Object
		
		Dim i As Integer
		
		i = 0
		dgData.ClipboardCopyMode = DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
		dgData.ReadOnly = True
		
		msStockCode = sStockCode
		
		InitForID = True

		Try
			dgData.AllowUserToOrderColumns = False
			
			For Each c As DataGridViewColumn In dgData.Columns
				c.SortMode = DataGridViewColumnSortMode.NotSortable
			Next 
			dgData.RowHeadersVisible = False
			
			lblStockAct.Text = sStockCode
			
			Dim sSQL As String

            Dim arows As DataTable
            Dim sDate As String
            Dim sTime As String


            sSQL = "SELECT * FROM RTDATA WHERE Stock = " & DataLibrary.EncloseStrInQuotes(sStockCode)
			sSQL = sSQL & "ORDER BY TickDate DESC, TickTime DESC"


            ' The query orders results newest first, and row i of the table fills grid row i, so
            ' the newest tick appears at the top.
            arows = OleDBLibrary.GetDataTable(sSQL, "T", gsIDConStr, Nothing, 0)

            With arows
                If arows.Rows.Count Then
                    dgData.Rows.Add(arows.Rows.Count)
                    i = 0
                    Do While i <= arows.Rows.Count - 1
                        rowData = dgData.Rows(i)
                        sDate = (DataLibrary.GetColumnValue(arows.Rows(i), "TickDate"))
                        ' TickDate text is sliced like FormatDate does, so it must have at least
                        ' eight characters in YYYYMMDD order.
                        sDate = sDate.Substring(6, 2) & "." & sDate.Substring(4, 2) & "." & sDate.Substring(0, 4)
                        sTime = DataLibrary.GetColumnValue(arows.Rows(i), "TickTime")
                        aReturnValues(0) = sDate & " " & sTime
                        ' Val turns missing or non-numeric text into 0 instead of throwing.
                        aReturnValues(1) = Val(DataLibrary.GetColumnValue(arows.Rows(i), "OPENRATE"))
                        aReturnValues(2) = Val(DataLibrary.GetColumnValue(arows.Rows(i), "HIGHRATE"))
                        aReturnValues(3) = Val(DataLibrary.GetColumnValue(arows.Rows(i), "LOWRATE"))
                        aReturnValues(4) = Val(DataLibrary.GetColumnValue(arows.Rows(i), "CLOSERATE"))
                        aReturnValues(5) = Format(Val(DataLibrary.GetColumnValue(arows.Rows(i), "StockVolume")), "0")
                        ' The last slot takes the OkToDownload field, and a value of zero or below
                        ' is shown as 0.
                        If Val(DataLibrary.GetColumnValue(arows.Rows(i), "OkToDownload")) > 0 Then
                            aReturnValues(6) = Val(DataLibrary.GetColumnValue(arows.Rows(i), "OkToDownload"))
                        Else
                            aReturnValues(6) = 0
                        End If
                        rowData.SetValues(aReturnValues)
                        i = i + 1
                    Loop
                End If
            End With
		Catch ex As Exception
			InitForID = False
			MsgBox(ex.Message)
		End Try

    End Function
	
	''' <summary>
	''' An empty path, including Nothing because VB compares it equal to "", selects the intraday
	''' database loader.
	''' </summary>
	Public Function Initialise(ByVal sStockCode As String, ByVal sStockPath As String) As Boolean
		
		If sStockPath = "" Then
			Initialise = InitForID(sStockCode)
		Else
			Initialise = InitForEOD(sStockCode, sStockPath)
		End If
		
	End Function
	
	Private Sub cmdClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdClose.Click
		' Setting DialogResult closes a form shown with ShowDialog and hands Cancel back to the
		' caller.
		Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
	End Sub
	
End Class
