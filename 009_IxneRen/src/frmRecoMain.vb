''' <summary>
''' Form for viewing and saving a daily recommendation, which is one NewsLetter row keyed by
''' RecoDate, through OLE DB. On load it sets the reco date to today and the analysis date to the
''' previous weekday. Leaving the reco date box loads that row into the fields; if there is no row,
''' it clears them and reads the NIFTY and SENSEX closes for the analysis date from the symbol data
''' folder. Saving writes the row, logs the statement text in TR_Reco and disposes the form. Leaving
''' the analysis date box refreshes both closes.
''' </summary>
Public Class frmRecoMain

    ''' <summary>
    ''' Set by PopulateRecos: True when no live NewsLetter row exists for the reco date, False when
    ''' one was loaded.
    ''' </summary>
    Dim mbNew As Boolean = True


    ''' <summary>
    ''' Refreshing here means a new analysis date replaces the closes, even those just loaded from a
    ''' saved row.
    ''' </summary>
    Private Sub txtPrevDay_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPrevDay.Leave

        FillClosingValues()

    End Sub

    ''' <summary>
    ''' Reads every symbol in the data manager opened on the DDLChkPath setting. Only rows whose
    ''' cleaned Symbol equals NIFTY or SENSEX exactly (case-sensitive) fetch that symbol's bar for
    ''' the txtPrevDay date. Each writes its close with two decimals. A symbol missing from the
    ''' table leaves its box as it was.
    ''' </summary>
    Private Sub FillClosingValues()

        Dim datTB As DataTable
        Dim datRow As DataRow

        Dim niftyClose As Double

        Try

            Dim dp As New Easychart.Finance.DataProvider.MSDataManager(General.GetKeyValue("DDLChkPath", ""))
            datTB = dp.GetTable()

            For Each datRow In datTB.Rows

                If "NIFTY" = General.RemoveUnPrintableChars(BELRATO.DataLibrary.GetColumnValue(datRow, "Symbol")) Then

                    Dim d As DateTime = BELRATO.DateLibrary.ConvertDateInternalToVB(Me.txtPrevDay.Text, "")

                    Dim cp As Easychart.Finance.DataProvider.CommonDataProvider = CType(dp("NIFTY"), Easychart.Finance.DataProvider.CommonDataProvider)

                    Dim niftyOpen As Double = 0, niftyHigh As Double = 0, niftyLow As Double = 0, niftyVolume As Double = 0
                    ' Only the close is used; open, high, low and volume are discarded.
                    Metastock.GetDataForDate(d, cp, niftyOpen, niftyHigh, niftyLow, niftyClose, niftyVolume)

                    Me.txtNiftyClose.Text = Format(niftyClose, "0.00")

                ElseIf "SENSEX" = General.RemoveUnPrintableChars(BELRATO.DataLibrary.GetColumnValue(datRow, "Symbol")) Then

                    Dim sensexClose As Double
                    Dim d As DateTime = BELRATO.DateLibrary.ConvertDateInternalToVB(Me.txtPrevDay.Text, "")
                    Dim cp As Easychart.Finance.DataProvider.CommonDataProvider = CType(dp("SENSEX"), Easychart.Finance.DataProvider.CommonDataProvider)

                    Dim nseSENSEXOpen As Double = 0, nseSENSEXHigh As Double = 0, nseSENSEXLow As Double = 0, nseSENSEXVolume As Double = 0
                    Metastock.GetDataForDate(d, cp, nseSENSEXOpen, nseSENSEXHigh, nseSENSEXLow, sensexClose, nseSENSEXVolume)
                    Me.txtSensexClose.Text = Format(sensexClose, "0.00")

                End If

            Next

            dp = Nothing

        Catch ex As Exception
            ' Any failure blanks both boxes, including one already filled earlier in the loop,
            ' then shows the error.
            Me.txtNiftyClose.Text = ""
            Me.txtSensexClose.Text = ""
            General.GenericErrorMessage(ex, "")
        End Try

    End Sub

    Private Sub PopulateRecos()

        Dim datTB As DataTable

        Dim sSQLCmd As String

        ' The SQL date literal's single quotes become #, the date delimiter Jet/Access SQL
        ' expects, so 'x' turns into #x#. Rows flagged DeletedYN are excluded.
        sSQLCmd = "SELECT * FROM NewsLetter " _
                    & "WHERE RecoDate = " & BELRATO.DateLibrary.ConvertDateInternalToSQL(txtRecoDate.Text, "").Replace("'", "#")
        sSQLCmd = sSQLCmd & " AND DeletedYN = 0"

        datTB = BELRATO.OleDBLibrary.GetDataTable(sSQLCmd, "T", Main.gsRecoConstr, Nothing, 0)

        ' No row means a new record, so the closes come from the data folder and the typed fields
        ' are cleared.
        If datTB.Rows.Count = 0 Then
            mbNew = True
            FillClosingValues()
            Me.txtNiftyResistance.Text = ""
            Me.txtNiftySupport.Text = ""
            Me.txtSensexResistance.Text = ""
            Me.txtSensexSuport.Text = ""
            Me.txtViewIndex.Text = ""
            Me.txtViewDay.Text = ""
        Else
            mbNew = False
            ' Only the first row is read. Val turns a non-numeric stored value into 0, shown as
            ' 0.00.
            Me.txtNiftyClose.Text = Format(Val(BELRATO.DataLibrary.GetColumnValue(datTB.Rows(0), "NiftyClose")), "0.00")
            Me.txtSensexClose.Text = Format(Val(BELRATO.DataLibrary.GetColumnValue(datTB.Rows(0), "SensexClose")), "0.00")

            Me.txtNiftyResistance.Text = BELRATO.DataLibrary.GetColumnValue(datTB.Rows(0), "NiftyResistance")
            Me.txtNiftySupport.Text = BELRATO.DataLibrary.GetColumnValue(datTB.Rows(0), "NiftySupport")

            Me.txtSensexResistance.Text = BELRATO.DataLibrary.GetColumnValue(datTB.Rows(0), "SensexResistance")
            Me.txtSensexSuport.Text = BELRATO.DataLibrary.GetColumnValue(datTB.Rows(0), "SensexSupport")

            Me.txtViewIndex.Text = BELRATO.DataLibrary.GetColumnValue(datTB.Rows(0), "ViewIndex")
            Me.txtViewDay.Text = BELRATO.DataLibrary.GetColumnValue(datTB.Rows(0), "ViewDay")

        End If

    End Sub

    Private Sub frmRecoMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Uses the same dd.MM.yyyy text that the other handlers pass to the DateLibrary
        ' converters. PopulateRecos is not called here, so the fields stay empty until the date
        ' box is left.
        Me.txtRecoDate.Text = Format(Now, "dd.MM.yyyy")


        ' Weekday with Sunday first returns 1 for Sunday and 7 for Saturday. Run on a Monday,
        ' yesterday is Sunday, minus 2 gives Friday. Run on a Sunday, yesterday is Saturday, minus
        ' 1 gives Friday. Holidays are not skipped.
        Dim analDay As DateTime = Now.AddDays(-1)

        If Weekday(analDay, FirstDayOfWeek.Sunday) = 1 Then
            analDay = analDay.AddDays(-2)
        ElseIf Weekday(analDay, FirstDayOfWeek.Sunday) = 7 Then
            analDay = analDay.AddDays(-1)
        End If
        Me.txtPrevDay.Text = Format(analDay, "dd.MM.yyyy")

    End Sub

    Private Sub txtRecoDate_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtRecoDate.Leave
        PopulateRecos()
    End Sub

    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        Dim sInsrtStr As String
        Dim sValueStr As String

        Dim sSQLCmd As String

        ' CDbl reads the box in the current culture and throws on empty or non-numeric text before
        ' anything is deleted. The invariant culture then makes sure the SQL uses a dot as the
        ' decimal separator.
        Dim sNiftyClose As String = CDbl(txtNiftyClose.Text).ToString(System.Globalization.CultureInfo.InvariantCulture)
        Dim sSensexClose As String = CDbl(txtSensexClose.Text).ToString(System.Globalization.CultureInfo.InvariantCulture)

        ' Removes every row for the date, flagged or not, so the insert below replaces the record.
        ' The statements run separately, so if the insert fails the date is left with no row.
        sSQLCmd = "DELETE FROM NewsLetter " _
                   & "WHERE RecoDate = " & BELRATO.DateLibrary.ConvertDateInternalToSQL(txtRecoDate.Text, "").Replace("'", "#")

        BELRATO.OleDBLibrary.FireSQL(sSQLCmd, Nothing, Main.gsRecoConstr, -1, -1L)

        mbNew = True

        If mbNew = True Then

            ' Each call adds a column name to sInsrtStr and its value to sValueStr, building the
            ' two halves of the INSERT in step. The date values here keep their single quotes,
            ' unlike the WHERE clauses.
            BELRATO.DataLibrary.BuildSQLForInsert(sInsrtStr, sValueStr, "RecoDate", BELRATO.DateLibrary.ConvertDateInternalToSQL(txtRecoDate.Text, ""))
            BELRATO.DataLibrary.BuildSQLForInsert(sInsrtStr, sValueStr, "AnalysisDate", BELRATO.DateLibrary.ConvertDateInternalToSQL(txtPrevDay.Text, ""))
            BELRATO.DataLibrary.BuildSQLForInsert(sInsrtStr, sValueStr, "NiftyClose", sNiftyClose)
            ' Text fields are quoted by EncloseStrInQuotes, while closes and DeletedYN go in as
            ' bare numbers.
            BELRATO.DataLibrary.BuildSQLForInsert(sInsrtStr, sValueStr, "NiftySupport", BELRATO.DataLibrary.EncloseStrInQuotes(txtNiftySupport.Text))
            BELRATO.DataLibrary.BuildSQLForInsert(sInsrtStr, sValueStr, "NiftyResistance", BELRATO.DataLibrary.EncloseStrInQuotes(txtNiftyResistance.Text))

            BELRATO.DataLibrary.BuildSQLForInsert(sInsrtStr, sValueStr, "SensexClose", sSensexClose)
            BELRATO.DataLibrary.BuildSQLForInsert(sInsrtStr, sValueStr, "SensexSupport", BELRATO.DataLibrary.EncloseStrInQuotes(txtSensexSuport.Text))
            BELRATO.DataLibrary.BuildSQLForInsert(sInsrtStr, sValueStr, "SensexResistance", BELRATO.DataLibrary.EncloseStrInQuotes(txtSensexResistance.Text))

            BELRATO.DataLibrary.BuildSQLForInsert(sInsrtStr, sValueStr, "ViewIndex", BELRATO.DataLibrary.EncloseStrInQuotes(txtViewIndex.Text))
            BELRATO.DataLibrary.BuildSQLForInsert(sInsrtStr, sValueStr, "ViewDay", BELRATO.DataLibrary.EncloseStrInQuotes(txtViewDay.Text))

            BELRATO.DataLibrary.BuildSQLForInsert(sInsrtStr, sValueStr, "DeletedYN", "0")

            sSQLCmd = "INSERT INTO NewsLetter " _
                & sInsrtStr & " VALUES " & sValueStr

            BELRATO.OleDBLibrary.FireSQL(sSQLCmd, Nothing, Main.gsRecoConstr, -1, -1L)

        Else   'For update

            BELRATO.DataLibrary.BuildSQLForUpdate(sInsrtStr, "AnalysisDate", BELRATO.DateLibrary.ConvertDateInternalToSQL(txtPrevDay.Text, ""))
            BELRATO.DataLibrary.BuildSQLForUpdate(sInsrtStr, "NiftyClose", CDbl(txtNiftyClose.Text).ToString(System.Globalization.CultureInfo.InvariantCulture))
            BELRATO.DataLibrary.BuildSQLForUpdate(sInsrtStr, "NiftySupport", BELRATO.DataLibrary.EncloseStrInQuotes(txtNiftySupport.Text))
            BELRATO.DataLibrary.BuildSQLForUpdate(sInsrtStr, "NiftyResistance", BELRATO.DataLibrary.EncloseStrInQuotes(txtNiftyResistance.Text))

            BELRATO.DataLibrary.BuildSQLForUpdate(sInsrtStr, "SensexClose", CDbl(txtSensexClose.Text).ToString(System.Globalization.CultureInfo.InvariantCulture))
            BELRATO.DataLibrary.BuildSQLForUpdate(sInsrtStr, "SensexSupport", BELRATO.DataLibrary.EncloseStrInQuotes(txtSensexSuport.Text))
            BELRATO.DataLibrary.BuildSQLForUpdate(sInsrtStr, "SensexResistance", BELRATO.DataLibrary.EncloseStrInQuotes(txtSensexResistance.Text))

            BELRATO.DataLibrary.BuildSQLForUpdate(sInsrtStr, "ViewIndex", BELRATO.DataLibrary.EncloseStrInQuotes(txtViewIndex.Text))
            BELRATO.DataLibrary.BuildSQLForUpdate(sInsrtStr, "ViewDay", BELRATO.DataLibrary.EncloseStrInQuotes(txtViewDay.Text))

            BELRATO.DataLibrary.BuildSQLForUpdate(sInsrtStr, "DeletedYN", "0")

            sSQLCmd = "UPDATE NewsLetter " _
                & sInsrtStr _
                & " WHERE RecoDate = " & BELRATO.DateLibrary.ConvertDateInternalToSQL(txtRecoDate.Text, "").Replace("'", "#")

            BELRATO.OleDBLibrary.FireSQL(sSQLCmd, Nothing, Main.gsRecoConstr, -1, -1L)

        End If

        ' Cleared so that the log insert holds only its own column. sSQLCmd still holds the
        ' NewsLetter statement just run.
        sInsrtStr = ""
        sValueStr = ""
        ' The whole statement text is stored as a quoted string in the bracketed SQLStmt column.
        BELRATO.DataLibrary.BuildSQLForInsert(sInsrtStr, sValueStr, "[SQLStmt]", BELRATO.DataLibrary.EncloseStrInQuotes(sSQLCmd))

        sSQLCmd = "INSERT INTO TR_Reco " _
            & sInsrtStr & " VALUES " & sValueStr

        BELRATO.OleDBLibrary.FireSQL(sSQLCmd, Nothing, Main.gsRecoConstr, -1, -1L)

        ' Closes the form straight after the log insert, with no confirmation.
        Me.Dispose()

    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click

        ' Closes the form without writing anything.
        Me.Dispose()

    End Sub

End Class
