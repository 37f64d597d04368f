' Lets a user define a trading system with two rules, buy and sell. Each rule is two indicators
' joined by "Crosses Above" or "Crosses Below". The form saves the system and registers chart
' formulas built from it. Initialise fills the indicator, action and colour combos first, then,
' for an existing TSID, loads the saved master and detail rows back into the controls; the fill
' must come first because loading sets SelectedIndex and SelectedValue against those items.
' Changing an indicator or action shows or hides its parameter boxes and rebuilds the
' plain-English preview labels. On save the form validates the inputs, writes TSBMaster and one
' TSBDetail row, then builds three formula strings from the same controls and passes each to
' General.AddTradingSystem, adding two scanner rows when the system is first created. Indicators
' are stored and compared by list position, so the INDEX_ constants must follow the order of the
' list in FillIndicatorCombox.
Imports BELRATO.DataLibrary
Imports BELRATO.OLEDBLibrary
Imports Easychart.Finance.Objects
Imports System.Data.OleDb

Public Class frmDefineTSDetail

    ''' <summary>
    ''' ID of the system being edited, kept as text. Empty means a new system that has not been
    ''' saved yet. cmdSave_Click assigns an ID on the first save, so any later save on the same form
    ''' takes the update path. The value is placed into SQL as a bare number, with no quotes.
    ''' </summary>
    Private msTSID As String
    ''' <summary>
    ''' Pairs the colour name shown in the colour combos with the internal name. The internal name
    ''' is stored in TSBDetail and substituted into the display formula.
    ''' </summary>
    Protected Structure SignalColors
        Private ColorDisplayName As String
        Private ColorInternalName As String

        ''' <summary>
        ''' The values are set only here, and the structure exposes them only through the read-only
        ''' properties below.
        ''' </summary>
        Public Sub New(ByVal dname As String, ByVal iname As String)
            ColorDisplayName = dname
            ColorInternalName = iname
        End Sub
        ''' <summary>
        ''' The colour combos bind DisplayMember and ValueMember to these property names, which is
        ''' why the values are exposed as public properties while the fields themselves stay
        ''' private.
        ''' </summary>
        Public ReadOnly Property getColorDisplayName() As String
            Get
                Return ColorDisplayName
            End Get
        End Property
        Public ReadOnly Property getColorInternalName() As String
            Get
                Return ColorInternalName
            End Get
        End Property
    End Structure

    ''' <summary>
    ''' Each constant is an item's position in the indicator list built by FillIndicatorCombox.
    ''' Indices 0 and 1 are the closing price and a typed constant, "Value". TSBDetail stores these
    ''' positions, and every formula builder switches on them, so inserting or reordering a list
    ''' item changes the meaning of saved systems.
    ''' </summary>
    Private Const INDEX_CLOSE As Integer = 0
    Private Const INDEX_NUMBER As Integer = 1
    Private Const INDEX_SMA As Integer = 2
    Private Const INDEX_EMA As Integer = 3
    Private Const INDEX_WMA As Integer = 4
    Private Const INDEX_RSI As Integer = 5
    Private Const INDEX_ADX As Integer = 6
    Private Const INDEX_ADX_PDI As Integer = 7
    Private Const INDEX_ADX_MDI As Integer = 8

    ''' <summary>
    ''' Indices 9 and 10 add a period; the formula builders give both of them a second argument that
    ''' is fixed in code.
    ''' </summary>
    Private Const INDEX_ROC As Integer = 9
    Private Const INDEX_CCI As Integer = 10

    ''' <summary>
    ''' Indices 11 and 12 are the two stochastic lines. These, together with 15 and 16, are the only
    ''' indicators whose two extra boxes (M1, M2) are enabled.
    ''' </summary>
    Private Const INDEX_PK_STOC As Integer = 11
    Private Const INDEX_PD_STOC As Integer = 12

    ''' <summary>
    ''' Open interest items take no parameters: IndicatorHasParameters returns False for 13 and 14,
    ''' so their parameter group is hidden.
    ''' </summary>
    Private Const INDEX_OI As Integer = 13
    Private Const INDEX_OI_CHANGE As Integer = 14

    ''' <summary>
    ''' MACD items use the period and extra boxes. TSMACD reads only the period and M1, while
    ''' TSMACDSIGNAL reads all three.
    ''' </summary>
    Private Const INDEX_MACD As Integer = 15
    Private Const INDEX_MACD_SIGNAL As Integer = 16

    ''' <summary>
    ''' Last item in the list, also without parameters. Any new indicator has to be appended after
    ''' it, and handled in every Select Case that switches on an indicator index.
    ''' </summary>
    Private Const INDEX_OI_CHANGEP As Integer = 17

    ''' <summary>
    ''' Entry point that prepares the form. Pass an empty string to create a new system, or an
    ''' existing TSID to edit one.
    ''' </summary>
    Public Sub Initialise(ByVal sTSID As String)
        msTSID = sTSID

        ' The combos are filled before PopulateSystem runs because loading assigns SelectedIndex
        ' and SelectedValue, which need the items (and the colour DataSource) to be present
        ' already.
        FillIndicatorCombox()
        FillActionCombo()
        FillColorCombo()

        ' Saved data is loaded only when editing. A new system keeps the default colours chosen in
        ' FillColorCombo and leaves the other combos unselected.
        If (msTSID <> "") Then
            PopulateSystem()
            ' Rebuilds the preview labels from the loaded selections, so they are correct as soon
            ' as the form opens.
            ConstructTextualQuery()
        End If
    End Sub
    ''' <summary>
    ''' Binds the buy and sell colour combos to the same ten colours and selects green for buy and
    ''' red for sell.
    ''' </summary>
    Public Sub FillColorCombo()
        ' Each combo gets its own list. If both were bound to one list object, WinForms would give
        ' them a shared position in the form's BindingContext, and choosing a colour in one combo
        ' would change the other.
        Dim arrBuyColors As ArrayList = New ArrayList
        Dim arrSellColors As ArrayList = New ArrayList

        With arrBuyColors
            .Add(New SignalColors("Red", "RED"))
            .Add(New SignalColors("Green", "GREEN"))
            .Add(New SignalColors("Light Green", "LIGHTGREEN"))
            .Add(New SignalColors("Blue", "BLUE"))
            .Add(New SignalColors("Light Blue", "LIGHTBLUE"))
            .Add(New SignalColors("Cyan", "CYAN"))
            .Add(New SignalColors("Black", "BLACK"))
            .Add(New SignalColors("Gray", "GRAY"))
            .Add(New SignalColors("Light Gray", "LIGHTGRAY"))
            .Add(New SignalColors("Magenta", "MAGENTA"))
        End With
        With arrSellColors
            .Add(New SignalColors("Red", "RED"))
            .Add(New SignalColors("Green", "GREEN"))
            .Add(New SignalColors("Light Green", "LIGHTGREEN"))
            .Add(New SignalColors("Blue", "BLUE"))
            .Add(New SignalColors("Light Blue", "LIGHTBLUE"))
            .Add(New SignalColors("Cyan", "CYAN"))
            .Add(New SignalColors("Black", "BLACK"))
            .Add(New SignalColors("Gray", "GRAY"))
            .Add(New SignalColors("Light Gray", "LIGHTGRAY"))
            .Add(New SignalColors("Magenta", "MAGENTA"))
        End With
        ' DisplayMember and ValueMember name the SignalColors properties. SelectedValue therefore
        ' returns the internal name, for example "GREEN", and that text is what gets saved and
        ' substituted into formulas.
        With cboBuyColor
            .DataSource = arrBuyColors
            .DisplayMember = "getColorDisplayName"
            .ValueMember = "getColorInternalName"
        End With
        With cboSellColor
            .DataSource = arrSellColors
            .DisplayMember = "getColorDisplayName"
            .ValueMember = "getColorInternalName"
        End With

        ' The defaults are set after DataSource, because SelectedValue is matched against the
        ' bound items. When editing, PopulateSystem later replaces them with the stored colours.
        cboBuyColor.SelectedValue = "GREEN"
        cboSellColor.SelectedValue = "RED"
    End Sub
    ''' <summary>
    ''' Loads one system: the name, description and two checkboxes from TSBMaster, then the
    ''' indicator, action, colour and parameter selections from TSBDetail.
    ''' </summary>
    Public Sub PopulateSystem()
        'Master
        Dim dr As OleDbDataReader
        Dim sSQL As String = "Select * FROM TSBMaster WHERE TSID = " & msTSID
        dr = GetDataReader(sSQL, gsConStr, Nothing, 0)
        ' If no master row matches, the name, description and checkboxes keep their current values
        ' and no error is raised.
        If dr.Read Then
            txtSystemName.Text = GetColumnValue(dr, "TSName")
            txtDescription.Text = GetColumnValue(dr, "TSDescription")

            ' The flags are stored as the text "1" or "0", matching what cmdSave_Click writes
            ' through IIf. Any other stored value leaves the box unchecked.
            If GetColumnValue(dr, "ShowArrows") = "1" Then
                chkShowArrows.Checked = True
            Else
                chkShowArrows.Checked = False
            End If

            If GetColumnValue(dr, "Protected") = "1" Then
                chkProtected.Checked = True
            Else
                chkProtected.Checked = False
            End If
        End If
        dr.Close()

        'Detail
        sSQL = "Select * FROM TSBDetail WHERE TSID = " & msTSID
        dr = GetDataReader(sSQL, gsConStr, Nothing, 0)
        ' Every matching detail row is applied in turn, so if there were several the last one
        ' would win. InsertFormulaDetailData deletes before inserting, which keeps a single row
        ' per TSID.
        While dr.Read
            ' The stored column holds a list position, and Val turns it back into a number; an
            ' empty column gives Val 0, which selects Closing Price. Setting SelectedIndex raises
            ' Indicator_SelectedIndexChanged, which shows or hides the parameter group, enables or
            ' disables M1/M2 and refreshes the preview before the code below fills the boxes.
            cboBuy1Indicator.SelectedIndex = Val(GetColumnValue(dr, "BuyLeftParamName"))
            cboBuy2Indicator.SelectedIndex = Val(GetColumnValue(dr, "BuyRightParamName"))
            cboSell1Indicator.SelectedIndex = Val(GetColumnValue(dr, "SellLeftParamName"))
            cboSell2Indicator.SelectedIndex = Val(GetColumnValue(dr, "SellRightParamName"))

            ' Action positions follow FillActionCombo: 0 is "Crosses Above" and 1 is "Crosses
            ' Below". The formula builders rely on exactly these two values.
            cboBuyAction.SelectedIndex = Val(GetColumnValue(dr, "BuyCondition"))
            cboSellAction.SelectedIndex = Val(GetColumnValue(dr, "SellCondition"))

            ' The stored text is matched against the internal colour names such as "RED", not the
            ' display names.
            cboBuyColor.SelectedValue = GetColumnValue(dr, "BuyColor")
            cboSellColor.SelectedValue = GetColumnValue(dr, "SellColor")

            ' The period box is filled only for indicators that take parameters, and cleared
            ' otherwise. For example, a stored position of 2 (Simple MA) with BuyLeftParam1 "20"
            ' shows the group with 20 in it.
            If IndicatorHasParameters(cboBuy1Indicator) Then
                grpBuy1MA.Visible = True
                txtBuy1Period.Text = GetColumnValue(dr, "BuyLeftParam1")
            Else
                grpBuy1MA.Visible = False
                txtBuy1Period.Text = ""
            End If
            If IndicatorHasParameters(cboBuy2Indicator) Then
                grpBuy2MA.Visible = True
                txtBuy2Period.Text = GetColumnValue(dr, "BuyRightParam1")
            Else
                grpBuy2MA.Visible = False
                txtBuy2Period.Text = ""
            End If

            If IndicatorHasParameters(cboSell1Indicator) Then
                grpSell1MA.Visible = True
                txtSell1Period.Text = GetColumnValue(dr, "SellLeftParam1")
            Else
                grpSell1MA.Visible = False
                txtSell1Period.Text = ""
            End If
            If IndicatorHasParameters(cboSell2Indicator) Then
                grpSell2MA.Visible = True
                txtSell2Period.Text = GetColumnValue(dr, "SellRightParam1")
            Else
                grpSell2MA.Visible = False
                txtSell2Period.Text = ""
            End If

            ' The extra values are loaded whatever the indicator is. The columns are written only
            ' for visible groups with enabled boxes, so for other indicators they usually come
            ' back empty.
            txtBuy1M1.Text = GetColumnValue(dr, "BuyLeftParam2")
            txtBuy1M2.Text = GetColumnValue(dr, "BuyLeftParam3")
            txtBuy2M1.Text = GetColumnValue(dr, "BuyRightParam2")
            txtBuy2M2.Text = GetColumnValue(dr, "BuyRightParam3")
            txtSell1M1.Text = GetColumnValue(dr, "SellLeftParam2")
            txtSell1M2.Text = GetColumnValue(dr, "SellLeftParam3")
            txtSell2M1.Text = GetColumnValue(dr, "SellRightParam2")
            txtSell2M2.Text = GetColumnValue(dr, "SellRightParam3")
        End While
        dr.Close()
    End Sub
    ''' <summary>
    ''' Fills both action combos in the same order. Position 0 ("Crosses Above") and position 1
    ''' ("Crosses Below") are what the formula builders and TSBDetail use, so the order must not
    ''' change.
    ''' </summary>
    Public Sub FillActionCombo()
        With cboBuyAction
            .Items.Add("Crosses Above")
            .Items.Add("Crosses Below")
        End With
        With cboSellAction
            .Items.Add("Crosses Above")
            .Items.Add("Crosses Below")
        End With
    End Sub
    ''' <summary>
    ''' Validates the form, writes the master and detail rows, registers the DISPLAY_, SIGNALCONT_
    ''' and SIGNAL_ formulas, and adds scanner entries for a new system. It closes the dialog only
    ''' if every step got through.
    ''' </summary>
    Private Sub cmdSave_Click(sender As Object, e As EventArgs) Handles cmdSave.Click
        Dim sNames As String = ""
        Dim sValues As String = ""
        Dim sChartSQL As String = ""

        ' As a Static local, this flag keeps its value between clicks on the same form instance.
        ' It becomes True when a new ID is assigned and returns to False only after the scanner
        ' rows are written. If an AddTradingSystem call returns early, a second click takes the
        ' update path but still adds the scanner rows.
        Static bNewEntry As Boolean = False

        Dim sFormula As String

        ' The checks run in order and stop at the first failure, focusing the offending control:
        ' name, then description, then all three buy selections, then all three sell selections.
        If txtSystemName.Text = "" Then
            MsgBox("Enter a name for the trading system")
            txtSystemName.Focus()
        ElseIf txtDescription.Text = "" Then
            MsgBox("Enter a description for the trading system")
            txtDescription.Focus()
        ElseIf ((cboBuy1Indicator.SelectedIndex = -1) Or _
                (cboBuyAction.SelectedIndex = -1) Or
                (cboBuy2Indicator.SelectedIndex = -1)) Then
            ' Buy criteria need both indicators and the action selected. An unselected combo has
            ' SelectedIndex -1, which would otherwise make the formula builders emit empty
            ' arguments.
            MsgBox("Enter proper buy criteria for the trading system")
            cboBuy1Indicator.Focus()
        ElseIf ((cboSell1Indicator.SelectedIndex = -1) Or _
                (cboSellAction.SelectedIndex = -1) Or
                (cboSell2Indicator.SelectedIndex = -1)) Then
            MsgBox("Enter proper Sell criteria for the trading system")
            cboSell1Indicator.Focus()
        Else
            'validate the fields
            If grpBuy1MA.Visible Then
                ' Only boxes inside a visible group are checked, and only for being non-empty. The
                ' period boxes accept only numeric key entry through their KeyPress handlers. M1
                ' and M2 are checked only when enabled, which happens for the stochastic and MACD
                ' indicators.
                If txtBuy1Period.Text = "" Then
                    MsgBox("Enter a proper numeric value")
                    txtBuy1Period.Focus()
                    Exit Sub
                End If
                If txtBuy1M1.Enabled Then
                    If txtBuy1M1.Text = "" Then
                        MsgBox("Enter a proper numeric value for: " & lblBuy1M1.Text)
                        txtBuy1M1.Focus()
                        Exit Sub
                    End If
                End If
                If txtBuy1M2.Enabled Then
                    If txtBuy1M2.Text = "" Then
                        MsgBox("Enter a proper numeric value for: " & lblBuy1M2.Text)
                        txtBuy1M2.Focus()
                        Exit Sub
                    End If
                End If
            End If

            ' Same checks for the right-hand buy indicator and its boxes.
            If grpBuy2MA.Visible Then
                If txtBuy2Period.Text = "" Then
                    MsgBox("Enter a proper numeric value")
                    txtBuy2Period.Focus()
                    Exit Sub
                End If
                If txtBuy2M1.Enabled Then
                    If txtBuy2M1.Text = "" Then
                        MsgBox("Enter a proper numeric value for: " & lblBuy2M1.Text)
                        txtBuy2M1.Focus()
                        Exit Sub
                    End If
                End If
                If txtBuy2M2.Enabled Then
                    If txtBuy2M2.Text = "" Then
                        MsgBox("Enter a proper numeric value for: " & lblBuy2M2.Text)
                        txtBuy2M2.Focus()
                        Exit Sub
                    End If
                End If
            End If

            ' Same checks for the left-hand sell indicator.
            If grpSell1MA.Visible Then
                If txtSell1Period.Text = "" Then
                    MsgBox("Enter a proper numeric value")
                    txtSell1Period.Focus()
                    Exit Sub
                End If
                If txtSell1M1.Enabled Then
                    If txtSell1M1.Text = "" Then
                        MsgBox("Enter a proper numeric value for: " & lblSell1M1.Text)
                        txtSell1M1.Focus()
                        Exit Sub
                    End If
                End If
                If txtSell1M2.Enabled Then
                    If txtSell1M2.Text = "" Then
                        MsgBox("Enter a proper numeric value for: " & lblSell1M2.Text)
                        txtSell1M2.Focus()
                        Exit Sub
                    End If
                End If
            End If

            ' Same checks for the right-hand sell indicator.
            If grpSell2MA.Visible Then
                If txtSell2Period.Text = "" Then
                    MsgBox("Enter a proper numeric value")
                    txtSell2Period.Focus()
                    Exit Sub
                End If
                If txtSell2M1.Enabled Then
                    If txtSell2M1.Text = "" Then
                        MsgBox("Enter a proper numeric value for: " & lblSell2M1.Text)
                        txtSell2M1.Focus()
                        Exit Sub
                    End If
                End If
                If txtSell2M2.Enabled Then
                    If txtSell2M2.Text = "" Then
                        MsgBox("Enter a proper numeric value for: " & lblSell2M2.Text)
                        txtSell2M2.Focus()
                        Exit Sub
                    End If
                End If
            End If

            'master table
            If msTSID = "" Then
                ' Remembers that this save created the system, so the scanner rows are added
                ' further down.
                bNewEntry = True

                ' Protected systems take IDs from 1000 upward and unprotected ones stay below
                ' 1000. GetMaxID is given the matching condition so each range is numbered
                ' separately.
                If chkProtected.Checked = True Then
                    msTSID = GetMaxID("TSBMaster", "TSID", gsConStr, "TSID >= 1000")
                    ' A result of "1" from the protected-range lookup is replaced with 1000, so
                    ' the first protected system starts at 1000 rather than inside the unprotected
                    ' range.
                    If msTSID = "1" Then
                        msTSID = "1000"
                    End If
                Else
                    ' Unprotected systems take their ID from the range below 1000.
                    msTSID = GetMaxID("TSBMaster", "TSID", gsConStr, "TSID < 1000")
                End If

                ' BuildSQLForInsert is called once per column, each call adding that column and
                ' its value to sNames and sValues in the same order. The text values are wrapped
                ' by EncloseStrInQuotes, while TSID and the flags go in unquoted.
                BuildSQLForInsert(sNames, sValues, "TSID", msTSID)
                BuildSQLForInsert(sNames, sValues, "TSName", EncloseStrInQuotes(txtSystemName.Text))
                BuildSQLForInsert(sNames, sValues, "TSDescription", EncloseStrInQuotes(txtDescription.Text))
                ' IIf produces "1" or "0", the same strings PopulateSystem compares against.
                BuildSQLForInsert(sNames, sValues, "ShowArrows", IIf(chkShowArrows.Checked, "1", "0"))
                BuildSQLForInsert(sNames, sValues, "Protected", IIf(chkProtected.Checked, "1", "0"))

                ' sNames and sValues are each built into a complete list, and this joins them into
                ' one INSERT statement.
                sChartSQL = "INSERT INTO TSBMaster " & sNames & " VALUES " & sValues

                FireSQL(sChartSQL, Nothing, gsConStr, -1, -1)

                ' The detail row is written after the master row, using the msTSID just assigned.
                InsertFormulaDetailData()
            Else
                ' For an existing system only the four master fields are rewritten; the TSID stays
                ' the same, and with it the range it was numbered in, even if the protected box
                ' has been changed.
                BuildSQLForUpdate(sNames, "TSName", EncloseStrInQuotes(txtSystemName.Text))
                BuildSQLForUpdate(sNames, "TSDescription", EncloseStrInQuotes(txtDescription.Text))
                BuildSQLForUpdate(sNames, "ShowArrows", IIf(chkShowArrows.Checked, "1", "0"))
                BuildSQLForUpdate(sNames, "Protected", IIf(chkProtected.Checked, "1", "0"))

                sChartSQL = "UPDATE TSBMaster " & sNames & " WHERE TSID = " & msTSID

                FireSQL(sChartSQL, Nothing, gsConStr, -1, -1)

                ' The detail row is rebuilt on every save, because InsertFormulaDetailData deletes
                ' the old one first.
                InsertFormulaDetailData()
            End If

            'Display System
            sFormula = ConstructLongFormulaForDisplay("LONG", cboBuyAction, cboBuy1Indicator, cboBuy2Indicator, txtBuy1Period, txtBuy2Period, txtBuy1M1, txtBuy1M2, txtBuy2M1, txtBuy2M2) & vbNewLine
            sFormula = sFormula & ConstructLongFormulaForDisplay("SHORT", cboSellAction, cboSell1Indicator, cboSell2Indicator, txtSell1Period, txtSell2Period, txtSell1M1, txtSell1M2, txtSell2M1, txtSell2M2) & vbNewLine
            ' Draws STOCK on bars where LONGP or SHORTP is 1 and NAN elsewhere. @@COLORBUY@@ and
            ' @@COLORSELL@@ are placeholders filled in just below.
            sFormula = sFormula & "IF(LONGP==1,STOCK,NAN),MONOSTOCK,BRUSH@@COLORBUY@@,COLOR@@COLORBUY@@;" & vbNewLine
            sFormula = sFormula & "IF(SHORTP==1,STOCK,NAN),MONOSTOCK,BRUSH@@COLORSELL@@,COLOR@@COLORSELL@@;" & vbNewLine
            ' The system name goes into @SETNAME in square brackets and single quotes, as typed.
            ' txtSystemName accepts only alphanumeric key entry.
            sFormula = sFormula & "@SETNAME('[" & txtSystemName.Text & "]');" & vbNewLine
            sFormula = sFormula & "@SETVALUETEXTMODE('None');" & vbNewLine
            ' The placeholders are replaced after the colour lines and before the arrow lines are
            ' appended. For example, a buy colour of "GREEN" turns BRUSH@@COLORBUY@@ into
            ' BRUSHGREEN.
            sFormula = sFormula.Replace("@@COLORBUY@@", CStr(cboBuyColor.SelectedValue))
            sFormula = sFormula.Replace("@@COLORSELL@@", CStr(cboSellColor.SelectedValue))
            If chkShowArrows.Checked Then
                ' Arrow positions sit half a percent beyond the bar. With LOW 200, LOWONEPER is
                ' 200 - 1 = 199; with HIGH 200, HIGHONEPER is 201. Buy icons are drawn below bars
                ' where LONG is 1, sell icons above bars where SHORT is 1.
                sFormula = sFormula & "LOWONEPER:=LOW-(LOW*0.005);" & vbNewLine
                sFormula = sFormula & "HIGHONEPER:=HIGH+(HIGH*0.005);" & vbNewLine
                sFormula = sFormula & "DRAWICON(LONG==1,LOWONEPER,'01.gif');" & vbNewLine
                sFormula = sFormula & "DRAWICON(SHORT==1,HIGHONEPER,'02.gif');" & vbNewLine
            End If
            ' If registration fails, the handler returns without setting DialogResult, so the form
            ' stays open. The TSBMaster and TSBDetail rows are already written by then, and msTSID
            ' now holds the ID, so the next save updates them.
            If Not General.AddTradingSystem("DISPLAY_" & msTSID,
                                            txtSystemName.Text & ":" & txtDescription.Text,
                                            sFormula, chkProtected.Checked) Then
                Return
            End If


            'Chart System (FULL SIGNAL)
            If Not General.AddTradingSystem("SIGNALCONT_" & msTSID,
                                            txtSystemName.Text & ":" & txtDescription.Text,
                                            ConstructLongFormulaForDisplay("LONG", cboBuyAction, cboBuy1Indicator, cboBuy2Indicator, txtBuy1Period, txtBuy2Period, txtBuy1M1, txtBuy1M2, txtBuy2M1, txtBuy2M2) & vbNewLine & _
                                            ConstructLongFormulaForDisplay("SHORT", cboSellAction, cboSell1Indicator, cboSell2Indicator, txtSell1Period, txtSell2Period, txtSell1M1, txtSell1M2, txtSell2M1, txtSell2M2) & vbNewLine & _
                                            "TEMP:=IF(LONGP==1,1,IF(SHORTP==1,2,0));" & vbNewLine & _
                                            "TEMP" & vbNewLine, chkProtected.Checked) Then
                Return
            End If


            'Chart System (SIGNAL)
            If Not General.AddTradingSystem("SIGNAL_" & msTSID,
                                            txtSystemName.Text & ":" & txtDescription.Text,
                                            "FINALSIGNAL:=0;" & vbNewLine & _
                                            "FINALSIGNAL:=FINALSIGNAL+" & ConstructLongFormulaForSignal("1", cboBuyAction, cboBuy1Indicator, cboBuy2Indicator, txtBuy1Period, txtBuy2Period, txtBuy1M1, txtBuy1M2, txtBuy2M1, txtBuy2M2) & vbNewLine & _
                                            "FINALSIGNAL:=FINALSIGNAL+" & ConstructLongFormulaForSignal("2", cboSellAction, cboSell1Indicator, cboSell2Indicator, txtSell1Period, txtSell2Period, txtSell1M1, txtSell1M2, txtSell2M1, txtSell2M2) & vbNewLine & _
                                            "FINALSIGNAL;", chkProtected.Checked) Then
                Return
            End If

            'Scanner
            If bNewEntry Then
                ' Two scanner rows are added for a new system, bullish with LongShort 1 and
                ' bearish with LongShort 2. They point to formula names LSIGNAL_ and SSIGNAL_
                ' followed by the ID. Single quotes in the name are doubled so the SQL literal
                ' stays intact.
                sChartSQL = "insert into scanner (scannername, scannerformulaname, userdefined, LongShort) values ('" & txtSystemName.Text.Replace("'", "''") & " (Bullish)', 'LSIGNAL_" & msTSID & "', 1, 1)"
                FireSQL(sChartSQL, Nothing, gsConStr, -1, -1)
                sChartSQL = "insert into scanner (scannername, scannerformulaname, userdefined, LongShort) values ('" & txtSystemName.Text.Replace("'", "''") & " (Bearish)', 'SSIGNAL_" & msTSID & "', 1, 2)"
                FireSQL(sChartSQL, Nothing, gsConStr, -1, -1)
                ' Cleared so later saves on this form instance do not add the scanner rows again.
                bNewEntry = False
            End If

            ' Setting DialogResult closes a form shown with ShowDialog and tells the caller the
            ' save got through.
            Me.DialogResult = DialogResult.OK
        End If
    End Sub
    ''' <summary>
    ''' Replaces the TSBDetail row for msTSID by deleting any existing row and inserting one built
    ''' from the current controls. msTSID must already be set; both save paths call this after
    ''' writing the master row.
    ''' </summary>
    Public Sub InsertFormulaDetailData()
        Dim sNames As String = ""
        Dim sValues As String = ""
        Dim sChartSQL As String = ""

        'delete the old setup
        FireSQL("DELETE FROM TSBDetail WHERE TSID = " & msTSID, Nothing, gsConStr, -1, -1)

        'Then add the current setup
        BuildSQLForInsert(sNames, sValues, "TSID", msTSID)
        ' Indicator and action choices are stored as list positions, unquoted. PopulateSystem
        ' reads them back with Val and assigns them to SelectedIndex.
        BuildSQLForInsert(sNames, sValues, "BuyLeftParamName", cboBuy1Indicator.SelectedIndex)
        BuildSQLForInsert(sNames, sValues, "BuyRightParamName", cboBuy2Indicator.SelectedIndex)
        BuildSQLForInsert(sNames, sValues, "SellLeftParamName", cboSell1Indicator.SelectedIndex)
        BuildSQLForInsert(sNames, sValues, "SellRightParamName", cboSell2Indicator.SelectedIndex)

        BuildSQLForInsert(sNames, sValues, "BuyCondition", cboBuyAction.SelectedIndex)
        BuildSQLForInsert(sNames, sValues, "SellCondition", cboSellAction.SelectedIndex)

        ' Colours are stored as quoted internal names such as "GREEN" taken from SelectedValue,
        ' not as positions.
        BuildSQLForInsert(sNames, sValues, "BuyColor", EncloseStrInQuotes(cboBuyColor.SelectedValue))
        BuildSQLForInsert(sNames, sValues, "SellColor", EncloseStrInQuotes(cboSellColor.SelectedValue))

        'the parameters are stored only for indicators that have them
        If grpBuy1MA.Visible Then
            ' Parameter columns are added only for visible groups and, for M1/M2, only when
            ' enabled; any other parameter column is left out of the INSERT. A hidden group's
            ' boxes may still hold old text, but that text is never saved.
            BuildSQLForInsert(sNames, sValues, "BuyLeftParam1", EncloseStrInQuotes(txtBuy1Period.Text))
            If txtBuy1M1.Enabled Then BuildSQLForInsert(sNames, sValues, "BuyLeftParam2", EncloseStrInQuotes(txtBuy1M1.Text))
            If txtBuy1M2.Enabled Then BuildSQLForInsert(sNames, sValues, "BuyLeftParam3", EncloseStrInQuotes(txtBuy1M2.Text))
        End If
        If grpBuy2MA.Visible Then
            BuildSQLForInsert(sNames, sValues, "BuyRightParam1", EncloseStrInQuotes(txtBuy2Period.Text))
            If txtBuy2M1.Enabled Then BuildSQLForInsert(sNames, sValues, "BuyRightParam2", EncloseStrInQuotes(txtBuy2M1.Text))
            If txtBuy2M2.Enabled Then BuildSQLForInsert(sNames, sValues, "BuyRightParam3", EncloseStrInQuotes(txtBuy2M2.Text))
        End If
        If grpSell1MA.Visible Then
            BuildSQLForInsert(sNames, sValues, "SellLeftParam1", EncloseStrInQuotes(txtSell1Period.Text))
            If txtSell1M1.Enabled Then BuildSQLForInsert(sNames, sValues, "SellLeftParam2", EncloseStrInQuotes(txtSell1M1.Text))
            If txtSell1M2.Enabled Then BuildSQLForInsert(sNames, sValues, "SellLeftParam3", EncloseStrInQuotes(txtSell1M2.Text))
        End If
        If grpSell2MA.Visible Then
            BuildSQLForInsert(sNames, sValues, "SellRightParam1", EncloseStrInQuotes(txtSell2Period.Text))
            If txtSell2M1.Enabled Then BuildSQLForInsert(sNames, sValues, "SellRightParam2", EncloseStrInQuotes(txtSell2M1.Text))
            If txtSell2M2.Enabled Then BuildSQLForInsert(sNames, sValues, "SellRightParam3", EncloseStrInQuotes(txtSell2M2.Text))
        End If

        ' Values are added in the same order as the column names, so the two lists line up in the
        ' INSERT.
        sChartSQL = "INSERT INTO TSBDetail " & sNames & " VALUES " & sValues

        FireSQL(sChartSQL, Nothing, gsConStr, -1, -1)
    End Sub
    ''' <summary>
    ''' Shared handler for the four indicator combos. It also runs when PopulateSystem or
    ''' cmdCopy_Click set SelectedIndex in code, so those paths get the same visibility and enabled
    ''' states as a user selection.
    ''' </summary>
    Private Sub Indicator_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboBuy1Indicator.SelectedIndexChanged, cboBuy2Indicator.SelectedIndexChanged, cboSell1Indicator.SelectedIndexChanged, cboSell2Indicator.SelectedIndexChanged
        'to support the numbers
        Select Case sender.name.toupper
            ' sender is Object, so Name is resolved at run time. Both sides are upper-cased so the
            ' comparison ignores case.
            Case UCase("cboBuy1Indicator")
                If IndicatorHasParameters(cboBuy1Indicator) Then
                    grpBuy1MA.Visible = True
                    ' Position 1 is the typed constant, so its box is labelled "Value"; for every
                    ' other indicator with parameters it is labelled "Period".
                    If cboBuy1Indicator.SelectedIndex = 1 Then
                        lblBuy1Period.Text = "Value"
                    Else
                        lblBuy1Period.Text = "Period"
                    End If
                    'to support stochastic pk and mcad
                    If cboBuy1Indicator.SelectedIndex = INDEX_PD_STOC Or _
                        cboBuy1Indicator.SelectedIndex = INDEX_PK_STOC Or _
                        cboBuy1Indicator.SelectedIndex = INDEX_MACD Or _
                        cboBuy1Indicator.SelectedIndex = INDEX_MACD_SIGNAL Then
                        txtBuy1M1.Enabled = True
                        txtBuy1M2.Enabled = True
                    Else
                        txtBuy1M1.Enabled = False
                        txtBuy1M2.Enabled = False
                    End If
                Else
                    ' Hiding the group does not clear its boxes. Validation, saving and the
                    ' formulas ignore them because they check grpBuy1MA.Visible first.
                    grpBuy1MA.Visible = False
                End If
            ' The remaining three cases repeat the same logic for their own combo, label, boxes
            ' and group.
            Case UCase("cboBuy2Indicator")
                If IndicatorHasParameters(cboBuy2Indicator) Then
                    grpBuy2MA.Visible = True
                    If cboBuy2Indicator.SelectedIndex = 1 Then
                        lblBuy2Period.Text = "Value"
                    Else
                        lblBuy2Period.Text = "Period"
                    End If
                    'to support stochastic pk and mcad
                    If cboBuy2Indicator.SelectedIndex = INDEX_PD_STOC Or _
                        cboBuy2Indicator.SelectedIndex = INDEX_PK_STOC Or _
                        cboBuy2Indicator.SelectedIndex = INDEX_MACD Or _
                        cboBuy2Indicator.SelectedIndex = INDEX_MACD_SIGNAL Then
                        txtBuy2M1.Enabled = True
                        txtBuy2M2.Enabled = True
                    Else
                        txtBuy2M1.Enabled = False
                        txtBuy2M2.Enabled = False
                    End If
                Else
                    grpBuy2MA.Visible = False
                End If
            Case UCase("cboSell1Indicator")
                If IndicatorHasParameters(cboSell1Indicator) Then
                    grpSell1MA.Visible = True
                    If cboSell1Indicator.SelectedIndex = 1 Then
                        lblSell1Period.Text = "Value"
                    Else
                        lblSell1Period.Text = "Period"
                    End If
                    'to support stochastic pk and mcad
                    If cboSell1Indicator.SelectedIndex = INDEX_PD_STOC Or _
                        cboSell1Indicator.SelectedIndex = INDEX_PK_STOC Or _
                        cboSell1Indicator.SelectedIndex = INDEX_MACD Or _
                        cboSell1Indicator.SelectedIndex = INDEX_MACD_SIGNAL Then
                        txtSell1M1.Enabled = True
                        txtSell1M2.Enabled = True
                    Else
                        txtSell1M1.Enabled = False
                        txtSell1M2.Enabled = False
                    End If
                Else
                    grpSell1MA.Visible = False
                End If
            Case UCase("cboSell2Indicator")
                If IndicatorHasParameters(cboSell2Indicator) Then
                    grpSell2MA.Visible = True
                    If cboSell2Indicator.SelectedIndex = 1 Then
                        lblSell2Period.Text = "Value"
                    Else
                        lblSell2Period.Text = "Period"
                    End If
                    'to support stochastic pk and mcad
                    If cboSell2Indicator.SelectedIndex = INDEX_PD_STOC Or _
                        cboSell2Indicator.SelectedIndex = INDEX_PK_STOC Or _
                        cboSell2Indicator.SelectedIndex = INDEX_MACD Or _
                        cboSell2Indicator.SelectedIndex = INDEX_MACD_SIGNAL Then
                        txtSell2M1.Enabled = True
                        txtSell2M2.Enabled = True
                    Else
                        txtSell2M1.Enabled = False
                        txtSell2M2.Enabled = False
                    End If
                Else
                    grpSell2MA.Visible = False
                End If
        End Select

        ' The preview is rebuilt after every indicator change, including an index of -1, which
        ' shows as [x].
        ConstructTextualQuery()
    End Sub

    ''' <summary>
    ''' Writes one sentence per side to lblBuyText and lblSellText, with [x] for anything not yet
    ''' chosen. For example, Simple MA 10, Crosses Above, Simple MA 20 gives "BUY when 10 period
    ''' Simple MA Crosses Above 20 period Simple MA".
    ''' </summary>
    Public Sub ConstructTextualQuery()
        Dim sText As String

        sText = "BUY when "
        sText = sText & ConstructTextualQuery_Indicators(cboBuy1Indicator, txtBuy1Period)

        ' -1 means no action is selected yet. Otherwise the action's text is used as shown in the
        ' combo.
        If cboBuyAction.SelectedIndex = -1 Then
            sText = sText & " [x] "
        Else
            sText = sText & " " & cboBuyAction.Text & " "
        End If

        sText = sText & ConstructTextualQuery_Indicators(cboBuy2Indicator, txtBuy2Period)

        lblBuyText.Text = sText

        ' The sell sentence is built the same way from the sell controls.
        sText = "SELL when "
        sText = sText & ConstructTextualQuery_Indicators(cboSell1Indicator, txtSell1Period)

        If cboSellAction.SelectedIndex = -1 Then
            sText = sText & " [x] "
        Else
            sText = sText & " " & cboSellAction.Text & " "
        End If

        sText = sText & ConstructTextualQuery_Indicators(cboSell2Indicator, txtSell2Period)

        lblSellText.Text = sText
    End Sub

    ''' <summary>
    ''' Any key rejected by ValidateCharEntry under the numeric-only rule is marked handled, so it
    ''' never reaches the box. The three handlers below do the same for the other period boxes. The
    ''' M1/M2 boxes have no such filter in this class.
    ''' </summary>
    Private Sub txtBuy1Period_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtBuy1Period.KeyPress
        If Not BELRATO.GeneralLibrary.ValidateCharEntry(Asc(e.KeyChar), BELRATO.GeneralLibrary.enmEntryType.NumericOnly, txtBuy1Period, "") Then
            e.Handled = True
        End If
    End Sub
    Private Sub txtBuy2Period_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtBuy2Period.KeyPress
        If Not BELRATO.GeneralLibrary.ValidateCharEntry(Asc(e.KeyChar), BELRATO.GeneralLibrary.enmEntryType.NumericOnly, txtBuy2Period, "") Then
            e.Handled = True
        End If
    End Sub
    Private Sub txtSell1Period_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtSell1Period.KeyPress
        If Not BELRATO.GeneralLibrary.ValidateCharEntry(Asc(e.KeyChar), BELRATO.GeneralLibrary.enmEntryType.NumericOnly, txtSell1Period, "") Then
            e.Handled = True
        End If
    End Sub
    Private Sub txtSell2Period_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtSell2Period.KeyPress
        If Not BELRATO.GeneralLibrary.ValidateCharEntry(Asc(e.KeyChar), BELRATO.GeneralLibrary.enmEntryType.NumericOnly, txtSell2Period, "") Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Action changes do not affect parameter visibility, so only the preview is rebuilt.
    ''' </summary>
    Private Sub cboAction_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboBuyAction.SelectedIndexChanged, cboSellAction.SelectedIndexChanged
        ConstructTextualQuery()
    End Sub
    ''' <summary>
    ''' The preview reads the period boxes, and it refreshes only when one of them loses focus, not
    ''' on every keystroke.
    ''' </summary>
    Private Sub txtPeriod_LostFocus(sender As Object, e As EventArgs) Handles txtBuy1Period.LostFocus, txtBuy2Period.LostFocus, txtSell1Period.LostFocus, txtSell2Period.LostFocus
        ConstructTextualQuery()
    End Sub
    Private Sub txtSystemName_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtSystemName.KeyPress
        If Not BELRATO.GeneralLibrary.ValidateCharEntry(Asc(e.KeyChar), BELRATO.GeneralLibrary.enmEntryType.Alphanumeric, txtSystemName, "") Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Copies the buy indicators, action, period and extra values to the sell side. Colours are not
    ''' copied. The indices are set first, so the change handler shows the right sell groups before
    ''' the text is filled in.
    ''' </summary>
    Private Sub cmdCopy_Click(sender As Object, e As EventArgs) Handles cmdCopy.Click
        cboSell1Indicator.SelectedIndex = cboBuy1Indicator.SelectedIndex
        cboSell2Indicator.SelectedIndex = cboBuy2Indicator.SelectedIndex
        cboSellAction.SelectedIndex = cboBuyAction.SelectedIndex
        txtSell1Period.Text = txtBuy1Period.Text
        txtSell2Period.Text = txtBuy2Period.Text
        txtSell1M1.Text = txtBuy1M1.Text
        txtSell1M2.Text = txtBuy1M2.Text
        txtSell2M1.Text = txtBuy2M1.Text
        txtSell2M2.Text = txtBuy2M2.Text
        ConstructTextualQuery()
    End Sub
    ''' <summary>
    ''' Returns True for positions 1 through 12, 15 and 16. It returns False for Closing Price (0),
    ''' the three open interest items (13, 14, 17) and no selection (-1). Its result decides whether
    ''' a side's parameter group is shown and therefore whether its values are checked and saved.
    ''' </summary>
    Public Function IndicatorHasParameters(ByRef cbo As ComboBox) As Boolean
        If cbo.SelectedIndex = INDEX_SMA Or _
           cbo.SelectedIndex = INDEX_EMA Or _
           cbo.SelectedIndex = INDEX_WMA Or _
           cbo.SelectedIndex = INDEX_RSI Or _
           cbo.SelectedIndex = INDEX_NUMBER Or _
           cbo.SelectedIndex = INDEX_ADX Or _
           cbo.SelectedIndex = INDEX_ADX_PDI Or _
           cbo.SelectedIndex = INDEX_ADX_MDI Or _
           cbo.SelectedIndex = INDEX_ROC Or _
           cbo.SelectedIndex = INDEX_CCI Or _
           cbo.SelectedIndex = INDEX_PK_STOC Or _
           cbo.SelectedIndex = INDEX_PD_STOC Or _
           cbo.SelectedIndex = INDEX_MACD Or _
           cbo.SelectedIndex = INDEX_MACD_SIGNAL Then
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' The list order fixes each item's position, and the INDEX_ constants and stored TSBDetail
    ''' values depend on it. Each name is added to all four indicator combos, so they always share
    ''' one numbering.
    ''' </summary>
    Public Sub FillIndicatorCombox()
        Dim arrIndicators() As String = {"Closing Price", "Value", "Simple MA", "Exponential MA" _
                                         , "Weighted MA", "Relative Strength Index", "ADX", "ADX +DI", "ADX -DI" _
                                         , "Rate of Change", "Commodity Channel Index", "%K - Stochastic", "%D - Stochastic" _
                                         , "Open Interest", "Open Interest Change", "MACD", "MACD Signal", "Open Interest Change %"}

        For Each s As String In arrIndicators
            cboBuy1Indicator.Items.Add(s)
            cboBuy2Indicator.Items.Add(s)
            cboSell1Indicator.Items.Add(s)
            cboSell2Indicator.Items.Add(s)
        Next
    End Sub

    ''' <summary>
    ''' Returns two formula statements for one side, named by sVariable: a CROSS statement and a
    ''' state statement named sVariable &amp; "P". For example, "LONG" with Crosses Above, Simple MA
    ''' 10 and Simple MA 20 gives LONG:=CROSS("MA(10)","MA(20)"); then LONGP:="MA(10)"&gt;"MA(20)";.
    ''' Most indicator names are written inside double quotes; the Value constant and $OI are
    ''' written bare.
    ''' </summary>
    Public Function ConstructLongFormulaForDisplay(ByVal sVariable As String, ByRef cboAction As ComboBox, ByRef cboInd1 As ComboBox, ByRef cboInd2 As ComboBox, ByRef txtP1 As TextBox, ByRef txtP2 As TextBox, ByRef txtB1M1 As TextBox, ByRef txtB1M2 As TextBox, ByRef txtB2M1 As TextBox, ByRef txtB2M2 As TextBox) As String
        Dim sFormula As String

        sFormula = sVariable & ":=CROSS("
        ' Action 0 puts the first indicator first in CROSS; action 1 puts the second indicator
        ' first. If no action were selected, neither case would run and the result would be
        ' CROSS() with empty arguments.
        Select Case cboAction.SelectedIndex
            Case 0
                Select Case cboInd1.SelectedIndex
                    Case INDEX_CLOSE
                        sFormula = sFormula & """CLOSE"""
                    Case INDEX_SMA
                        sFormula = sFormula & """MA(" & txtP1.Text & ")"""
                    Case INDEX_EMA
                        sFormula = sFormula & """EMA(" & txtP1.Text & ")"""
                    Case INDEX_WMA
                        sFormula = sFormula & """WMA(" & txtP1.Text & ")"""
                    Case INDEX_RSI
                        sFormula = sFormula & """RSI(" & txtP1.Text & ")[RSI]"""
                    ' The constant is written as typed, with no quotes. A period of "30" gives
                    ' CROSS("CLOSE",30) when Closing Price is the other side.
                    Case INDEX_NUMBER
                        sFormula = sFormula & txtP1.Text
                    Case INDEX_ADX
                        sFormula = sFormula & """ADX(" & txtP1.Text & ")"""
                    Case INDEX_ADX_PDI
                        sFormula = sFormula & """ADX(" & txtP1.Text & ")[+DI]"""
                    Case INDEX_ADX_MDI
                        sFormula = sFormula & """ADX(" & txtP1.Text & ")[-DI]"""
                    Case INDEX_ROC
                        ' The ROC and CCI terms always get 6 as their second argument; only the
                        ' first comes from the period box.
                        sFormula = sFormula & """ROC(" & txtP1.Text & ",6)[ROC]"""
                    Case INDEX_CCI
                        sFormula = sFormula & """CCI(" & txtP1.Text & ",6)"""
                    Case INDEX_PK_STOC
                        ' Stochastic terms take the period and both extra boxes. The first
                        ' indicator reads txtB1M1/txtB1M2, and the second reads txtB2M1/txtB2M2
                        ' further down.
                        sFormula = sFormula & """PKSTOC(" & txtP1.Text & "," & txtB1M1.Text & "," & txtB1M2.Text & ")"""
                    Case INDEX_PD_STOC
                        sFormula = sFormula & """PDSTOC(" & txtP1.Text & "," & txtB1M1.Text & "," & txtB1M2.Text & ")"""
                    ' Open interest is emitted unquoted as $OI.
                    Case INDEX_OI
                        sFormula = sFormula & "$OI"
                    Case INDEX_OI_CHANGE
                        sFormula = sFormula & """OICHANGE"""
                    Case INDEX_MACD
                        ' TSMACD takes the period and M1 only; TSMACDSIGNAL below also takes M2.
                        sFormula = sFormula & """TSMACD(" & txtP1.Text & "," & txtB1M1.Text & ")"""
                    Case INDEX_MACD_SIGNAL
                        sFormula = sFormula & """TSMACDSIGNAL(" & txtP1.Text & "," & txtB1M1.Text & "," & txtB1M2.Text & ")"""
                    Case INDEX_OI_CHANGEP
                        sFormula = sFormula & """OICHANGEP"""
                End Select
                ' The comma separates the two CROSS arguments; the cases below build the second
                ' indicator the same way from txtP2 and the B2 boxes.
                sFormula = sFormula & ","
                Select Case cboInd2.SelectedIndex
                    Case INDEX_CLOSE
                        sFormula = sFormula & """CLOSE"""
                    Case INDEX_SMA
                        sFormula = sFormula & """MA(" & txtP2.Text & ")"""
                    Case INDEX_EMA
                        sFormula = sFormula & """EMA(" & txtP2.Text & ")"""
                    Case INDEX_WMA
                        sFormula = sFormula & """WMA(" & txtP2.Text & ")"""
                    Case INDEX_RSI
                        sFormula = sFormula & """RSI(" & txtP2.Text & ")[RSI]"""
                    Case INDEX_NUMBER
                        sFormula = sFormula & txtP2.Text
                    Case INDEX_ADX
                        sFormula = sFormula & """ADX(" & txtP2.Text & ")"""
                    Case INDEX_ADX_PDI
                        sFormula = sFormula & """ADX(" & txtP2.Text & ")[+DI]"""
                    Case INDEX_ADX_MDI
                        sFormula = sFormula & """ADX(" & txtP2.Text & ")[-DI]"""
                    Case INDEX_ROC
                        sFormula = sFormula & """ROC(" & txtP2.Text & ",6)[ROC]"""
                    Case INDEX_CCI
                        sFormula = sFormula & """CCI(" & txtP2.Text & ",6)"""
                    Case INDEX_PK_STOC
                        sFormula = sFormula & """PKSTOC(" & txtP2.Text & "," & txtB2M1.Text & "," & txtB2M2.Text & ")"""
                    Case INDEX_PD_STOC
                        sFormula = sFormula & """PDSTOC(" & txtP2.Text & "," & txtB2M1.Text & "," & txtB2M2.Text & ")"""
                    Case INDEX_OI
                        sFormula = sFormula & "$OI"
                    Case INDEX_OI_CHANGE
                        sFormula = sFormula & """OICHANGE"""
                    Case INDEX_MACD
                        sFormula = sFormula & """TSMACD(" & txtP2.Text & "," & txtB2M1.Text & ")"""
                    Case INDEX_MACD_SIGNAL
                        sFormula = sFormula & """TSMACDSIGNAL(" & txtP2.Text & "," & txtB2M1.Text & "," & txtB2M2.Text & ")"""
                    Case INDEX_OI_CHANGEP
                        sFormula = sFormula & """OICHANGEP"""
                End Select
            ' For "Crosses Below", CROSS is given the second indicator first. Example: Simple MA
            ' 10 crossing below Simple MA 20 gives CROSS("MA(20)","MA(10)").
            Case 1
                Select Case cboInd2.SelectedIndex
                    Case INDEX_CLOSE
                        sFormula = sFormula & """CLOSE"""
                    Case INDEX_SMA
                        sFormula = sFormula & """MA(" & txtP2.Text & ")"""
                    Case INDEX_EMA
                        sFormula = sFormula & """EMA(" & txtP2.Text & ")"""
                    Case INDEX_WMA
                        sFormula = sFormula & """WMA(" & txtP2.Text & ")"""
                    Case INDEX_RSI
                        sFormula = sFormula & """RSI(" & txtP2.Text & ")[RSI]"""
                    Case INDEX_NUMBER
                        sFormula = sFormula & txtP2.Text
                    Case INDEX_ADX
                        sFormula = sFormula & """ADX(" & txtP2.Text & ")"""
                    Case INDEX_ADX_PDI
                        sFormula = sFormula & """ADX(" & txtP2.Text & ")[+DI]"""
                    Case INDEX_ADX_MDI
                        sFormula = sFormula & """ADX(" & txtP2.Text & ")[-DI]"""
                    Case INDEX_ROC
                        sFormula = sFormula & """ROC(" & txtP2.Text & ",6)[ROC]"""
                    Case INDEX_CCI
                        sFormula = sFormula & """CCI(" & txtP2.Text & ",6)"""
                    Case INDEX_PK_STOC
                        sFormula = sFormula & """PKSTOC(" & txtP2.Text & "," & txtB2M1.Text & "," & txtB2M2.Text & ")"""
                    Case INDEX_PD_STOC
                        sFormula = sFormula & """PDSTOC(" & txtP2.Text & "," & txtB2M1.Text & "," & txtB2M2.Text & ")"""
                    Case INDEX_OI
                        sFormula = sFormula & "$OI"
                    Case INDEX_OI_CHANGE
                        sFormula = sFormula & """OICHANGE"""
                    Case INDEX_MACD
                        sFormula = sFormula & """TSMACD(" & txtP2.Text & "," & txtB2M1.Text & ")"""
                    Case INDEX_MACD_SIGNAL
                        sFormula = sFormula & """TSMACDSIGNAL(" & txtP2.Text & "," & txtB2M1.Text & "," & txtB2M2.Text & ")"""
                    Case INDEX_OI_CHANGEP
                        sFormula = sFormula & """OICHANGEP"""
                End Select
                sFormula = sFormula & ","
                Select Case cboInd1.SelectedIndex
                    Case INDEX_CLOSE
                        sFormula = sFormula & """CLOSE"""
                    Case INDEX_SMA
                        sFormula = sFormula & """MA(" & txtP1.Text & ")"""
                    Case INDEX_EMA
                        sFormula = sFormula & """EMA(" & txtP1.Text & ")"""
                    Case INDEX_WMA
                        sFormula = sFormula & """WMA(" & txtP1.Text & ")"""
                    Case INDEX_RSI
                        sFormula = sFormula & """RSI(" & txtP1.Text & ")[RSI]"""
                    Case INDEX_NUMBER
                        sFormula = sFormula & txtP1.Text
                    Case INDEX_ADX
                        sFormula = sFormula & """ADX(" & txtP1.Text & ")"""
                    Case INDEX_ADX_PDI
                        sFormula = sFormula & """ADX(" & txtP1.Text & ")[+DI]"""
                    Case INDEX_ADX_MDI
                        sFormula = sFormula & """ADX(" & txtP1.Text & ")[-DI]"""
                    Case INDEX_ROC
                        sFormula = sFormula & """ROC(" & txtP1.Text & ",6)[ROC]"""
                    Case INDEX_CCI
                        sFormula = sFormula & """CCI(" & txtP1.Text & ",6)"""
                    Case INDEX_PK_STOC
                        sFormula = sFormula & """PKSTOC(" & txtP1.Text & "," & txtB1M1.Text & "," & txtB1M2.Text & ")"""
                    Case INDEX_PD_STOC
                        sFormula = sFormula & """PDSTOC(" & txtP1.Text & "," & txtB1M1.Text & "," & txtB1M2.Text & ")"""
                    Case INDEX_OI
                        sFormula = sFormula & "$OI"
                    Case INDEX_OI_CHANGE
                        sFormula = sFormula & """OICHANGE"""
                    Case INDEX_MACD
                        sFormula = sFormula & """TSMACD(" & txtP1.Text & "," & txtB1M1.Text & ")"""
                    Case INDEX_MACD_SIGNAL
                        sFormula = sFormula & """TSMACDSIGNAL(" & txtP1.Text & "," & txtB1M1.Text & "," & txtB1M2.Text & ")"""
                    Case INDEX_OI_CHANGEP
                        sFormula = sFormula & """OICHANGEP"""
                End Select
        End Select
        ' Closes the CROSS call and ends the line, so the state statement follows on its own line.
        sFormula = sFormula & ");"
        sFormula = sFormula & vbNewLine

        ' The state statement compares the two indicators in their original order instead of
        ' swapping them. For example, LONGP:="MA(10)">"MA(20)" for Crosses Above, or with "<" for
        ' Crosses Below.
        sFormula = sFormula & sVariable & "P:="
        Select Case cboAction.SelectedIndex
            Case 0
                Select Case cboInd1.SelectedIndex
                    Case INDEX_CLOSE
                        sFormula = sFormula & """CLOSE"""
                    Case INDEX_SMA
                        sFormula = sFormula & """MA(" & txtP1.Text & ")"""
                    Case INDEX_EMA
                        sFormula = sFormula & """EMA(" & txtP1.Text & ")"""
                    Case INDEX_WMA
                        sFormula = sFormula & """WMA(" & txtP1.Text & ")"""
                    Case INDEX_RSI
                        sFormula = sFormula & """RSI(" & txtP1.Text & ")[RSI]"""
                    Case INDEX_NUMBER
                        sFormula = sFormula & txtP1.Text
                    Case INDEX_ADX
                        sFormula = sFormula & """ADX(" & txtP1.Text & ")"""
                    Case INDEX_ADX_PDI
                        sFormula = sFormula & """ADX(" & txtP1.Text & ")[+DI]"""
                    Case INDEX_ADX_MDI
                        sFormula = sFormula & """ADX(" & txtP1.Text & ")[-DI]"""
                    Case INDEX_ROC
                        sFormula = sFormula & """ROC(" & txtP1.Text & ",6)[ROC]"""
                    Case INDEX_CCI
                        sFormula = sFormula & """CCI(" & txtP1.Text & ",6)"""
                    Case INDEX_PK_STOC
                        sFormula = sFormula & """PKSTOC(" & txtP1.Text & "," & txtB1M1.Text & "," & txtB1M2.Text & ")"""
                    Case INDEX_PD_STOC
                        sFormula = sFormula & """PDSTOC(" & txtP1.Text & "," & txtB1M1.Text & "," & txtB1M2.Text & ")"""
                    Case INDEX_OI
                        sFormula = sFormula & "$OI"
                    Case INDEX_OI_CHANGE
                        sFormula = sFormula & """OICHANGE"""
                    Case INDEX_MACD
                        sFormula = sFormula & """TSMACD(" & txtP1.Text & "," & txtB1M1.Text & ")"""
                    Case INDEX_MACD_SIGNAL
                        sFormula = sFormula & """TSMACDSIGNAL(" & txtP1.Text & "," & txtB1M1.Text & "," & txtB1M2.Text & ")"""
                    Case INDEX_OI_CHANGEP
                        sFormula = sFormula & """OICHANGEP"""
                End Select
                ' ">" is used for "Crosses Above": the state holds while the first indicator is
                ' above the second.
                sFormula = sFormula & ">"
                Select Case cboInd2.SelectedIndex
                    Case INDEX_CLOSE
                        sFormula = sFormula & """CLOSE"""
                    Case INDEX_SMA
                        sFormula = sFormula & """MA(" & txtP2.Text & ")"""
                    Case INDEX_EMA
                        sFormula = sFormula & """EMA(" & txtP2.Text & ")"""
                    Case INDEX_WMA
                        sFormula = sFormula & """WMA(" & txtP2.Text & ")"""
                    Case INDEX_RSI
                        sFormula = sFormula & """RSI(" & txtP2.Text & ")[RSI]"""
                    Case INDEX_NUMBER
                        sFormula = sFormula & txtP2.Text
                    Case INDEX_ADX
                        sFormula = sFormula & """ADX(" & txtP2.Text & ")"""
                    Case INDEX_ADX_PDI
                        sFormula = sFormula & """ADX(" & txtP2.Text & ")[+DI]"""
                    Case INDEX_ADX_MDI
                        sFormula = sFormula & """ADX(" & txtP2.Text & ")[-DI]"""
                    Case INDEX_ROC
                        sFormula = sFormula & """ROC(" & txtP2.Text & ",6)[ROC]"""
                    Case INDEX_CCI
                        sFormula = sFormula & """CCI(" & txtP2.Text & ",6)"""
                    Case INDEX_PK_STOC
                        sFormula = sFormula & """PKSTOC(" & txtP2.Text & "," & txtB2M1.Text & "," & txtB2M2.Text & ")"""
                    Case INDEX_PD_STOC
                        sFormula = sFormula & """PDSTOC(" & txtP2.Text & "," & txtB2M1.Text & "," & txtB2M2.Text & ")"""
                    Case INDEX_OI
                        sFormula = sFormula & "$OI"
                    Case INDEX_OI_CHANGE
                        sFormula = sFormula & """OICHANGE"""
                    Case INDEX_MACD
                        sFormula = sFormula & """TSMACD(" & txtP2.Text & "," & txtB2M1.Text & ")"""
                    Case INDEX_MACD_SIGNAL
                        sFormula = sFormula & """TSMACDSIGNAL(" & txtP2.Text & "," & txtB2M1.Text & "," & txtB2M2.Text & ")"""
                    Case INDEX_OI_CHANGEP
                        sFormula = sFormula & """OICHANGEP"""
                End Select
            ' "Crosses Below" repeats the same first-then-second order and only changes the
            ' operator.
            Case 1
                Select Case cboInd1.SelectedIndex
                    Case INDEX_CLOSE
                        sFormula = sFormula & """CLOSE"""
                    Case INDEX_SMA
                        sFormula = sFormula & """MA(" & txtP1.Text & ")"""
                    Case INDEX_EMA
                        sFormula = sFormula & """EMA(" & txtP1.Text & ")"""
                    Case INDEX_WMA
                        sFormula = sFormula & """WMA(" & txtP1.Text & ")"""
                    Case INDEX_RSI
                        sFormula = sFormula & """RSI(" & txtP1.Text & ")[RSI]"""
                    Case INDEX_NUMBER
                        sFormula = sFormula & txtP1.Text
                    Case INDEX_ADX
                        sFormula = sFormula & """ADX(" & txtP1.Text & ")"""
                    Case INDEX_ADX_PDI
                        sFormula = sFormula & """ADX(" & txtP1.Text & ")[+DI]"""
                    Case INDEX_ADX_MDI
                        sFormula = sFormula & """ADX(" & txtP1.Text & ")[-DI]"""
                    Case INDEX_ROC
                        sFormula = sFormula & """ROC(" & txtP1.Text & ",6)[ROC]"""
                    Case INDEX_CCI
                        sFormula = sFormula & """CCI(" & txtP1.Text & ",6)"""
                    Case INDEX_PK_STOC
                        sFormula = sFormula & """PKSTOC(" & txtP1.Text & "," & txtB1M1.Text & "," & txtB1M2.Text & ")"""
                    Case INDEX_PD_STOC
                        sFormula = sFormula & """PDSTOC(" & txtP1.Text & "," & txtB1M1.Text & "," & txtB1M2.Text & ")"""
                    Case INDEX_OI
                        sFormula = sFormula & "$OI"
                    Case INDEX_OI_CHANGE
                        sFormula = sFormula & """OICHANGE"""
                    Case INDEX_MACD
                        sFormula = sFormula & """TSMACD(" & txtP1.Text & "," & txtB1M1.Text & ")"""
                    Case INDEX_MACD_SIGNAL
                        sFormula = sFormula & """TSMACDSIGNAL(" & txtP1.Text & "," & txtB1M1.Text & "," & txtB1M2.Text & ")"""
                    Case INDEX_OI_CHANGEP
                        sFormula = sFormula & """OICHANGEP"""
                End Select
                ' "<" is used for "Crosses Below": the state holds while the first indicator is
                ' below the second.
                sFormula = sFormula & "<"
                Select Case cboInd2.SelectedIndex
                    Case INDEX_CLOSE
                        sFormula = sFormula & """CLOSE"""
                    Case INDEX_SMA
                        sFormula = sFormula & """MA(" & txtP2.Text & ")"""
                    Case INDEX_EMA
                        sFormula = sFormula & """EMA(" & txtP2.Text & ")"""
                    Case INDEX_WMA
                        sFormula = sFormula & """WMA(" & txtP2.Text & ")"""
                    Case INDEX_RSI
                        sFormula = sFormula & """RSI(" & txtP2.Text & ")[RSI]"""
                    Case INDEX_NUMBER
                        sFormula = sFormula & txtP2.Text
                    Case INDEX_ADX
                        sFormula = sFormula & """ADX(" & txtP2.Text & ")"""
                    Case INDEX_ADX_PDI
                        sFormula = sFormula & """ADX(" & txtP2.Text & ")[+DI]"""
                    Case INDEX_ADX_MDI
                        sFormula = sFormula & """ADX(" & txtP2.Text & ")[-DI]"""
                    Case INDEX_ROC
                        sFormula = sFormula & """ROC(" & txtP2.Text & ",6)[ROC]"""
                    Case INDEX_CCI
                        sFormula = sFormula & """CCI(" & txtP2.Text & ",6)"""
                    Case INDEX_PK_STOC
                        sFormula = sFormula & """PKSTOC(" & txtP2.Text & "," & txtB2M1.Text & "," & txtB2M2.Text & ")"""
                    Case INDEX_PD_STOC
                        sFormula = sFormula & """PDSTOC(" & txtP2.Text & "," & txtB2M1.Text & "," & txtB2M2.Text & ")"""
                    Case INDEX_OI
                        sFormula = sFormula & "$OI"
                    Case INDEX_OI_CHANGE
                        sFormula = sFormula & """OICHANGE"""
                    Case INDEX_MACD
                        sFormula = sFormula & """TSMACD(" & txtP2.Text & "," & txtB2M1.Text & ")"""
                    Case INDEX_MACD_SIGNAL
                        sFormula = sFormula & """TSMACDSIGNAL(" & txtP2.Text & "," & txtB2M1.Text & "," & txtB2M2.Text & ")"""
                    Case INDEX_OI_CHANGEP
                        sFormula = sFormula & """OICHANGEP"""
                End Select
        End Select
        ' Only a semicolon is added here, with no line break; the callers add vbNewLine between
        ' the blocks.
        sFormula = sFormula & ";"

        Return sFormula
    End Function
    ''' <summary>
    ''' Returns one IF expression that yields sValue on a bar where the crossing occurs and 0
    ''' otherwise. cmdSave_Click adds it to FINALSIGNAL. For example, sValue "1", Crosses Above,
    ''' Simple MA 10 and Simple MA 20 gives IF(LONGCROSS("MA(10)","MA(20)",1),1,0);.
    ''' </summary>
    Public Function ConstructLongFormulaForSignal(ByVal sValue As String, ByRef cboAction As ComboBox, ByRef cboInd1 As ComboBox, ByRef cboInd2 As ComboBox, ByRef txtP1 As TextBox, ByRef txtP2 As TextBox, ByRef txtB1M1 As TextBox, ByRef txtB1M2 As TextBox, ByRef txtB2M1 As TextBox, ByRef txtB2M2 As TextBox) As String
        Dim sFormula As String

        ' The argument order inside LONGCROSS follows the same rule as
        ' ConstructLongFormulaForDisplay: indicator 1 first for action 0, indicator 2 first for
        ' action 1.
        sFormula = "IF(LONGCROSS("
        Select Case cboAction.SelectedIndex
            Case 0
                Select Case cboInd1.SelectedIndex
                    Case INDEX_CLOSE
                        sFormula = sFormula & """CLOSE"""
                    Case INDEX_SMA
                        sFormula = sFormula & """MA(" & txtP1.Text & ")"""
                    Case INDEX_EMA
                        sFormula = sFormula & """EMA(" & txtP1.Text & ")"""
                    Case INDEX_WMA
                        sFormula = sFormula & """WMA(" & txtP1.Text & ")"""
                    Case INDEX_RSI
                        sFormula = sFormula & """RSI(" & txtP1.Text & ")[RSI]"""
                    Case INDEX_NUMBER
                        sFormula = sFormula & txtP1.Text
                    Case INDEX_ADX
                        sFormula = sFormula & """ADX(" & txtP1.Text & ")"""
                    Case INDEX_ADX_PDI
                        sFormula = sFormula & """ADX(" & txtP1.Text & ")[+DI]"""
                    Case INDEX_ADX_MDI
                        sFormula = sFormula & """ADX(" & txtP1.Text & ")[-DI]"""
                    Case INDEX_ROC
                        sFormula = sFormula & """ROC(" & txtP1.Text & ",6)[ROC]"""
                    Case INDEX_CCI
                        sFormula = sFormula & """CCI(" & txtP1.Text & ",6)"""
                    Case INDEX_PK_STOC
                        sFormula = sFormula & """PKSTOC(" & txtP1.Text & "," & txtB1M1.Text & "," & txtB1M2.Text & ")"""
                    Case INDEX_PD_STOC
                        sFormula = sFormula & """PDSTOC(" & txtP1.Text & "," & txtB1M1.Text & "," & txtB1M2.Text & ")"""
                    Case INDEX_OI
                        sFormula = sFormula & "$OI"
                    Case INDEX_OI_CHANGE
                        sFormula = sFormula & """OICHANGE"""
                    Case INDEX_MACD
                        sFormula = sFormula & """TSMACD(" & txtP1.Text & "," & txtB1M1.Text & ")"""
                    Case INDEX_MACD_SIGNAL
                        sFormula = sFormula & """TSMACDSIGNAL(" & txtP1.Text & "," & txtB1M1.Text & "," & txtB1M2.Text & ")"""
                    Case INDEX_OI_CHANGEP
                        sFormula = sFormula & """OICHANGEP"""
                End Select
                ' The comma separates the two indicator arguments; the second is built from txtP2
                ' and the B2 boxes.
                sFormula = sFormula & ","
                Select Case cboInd2.SelectedIndex
                    Case INDEX_CLOSE
                        sFormula = sFormula & """CLOSE"""
                    Case INDEX_SMA
                        sFormula = sFormula & """MA(" & txtP2.Text & ")"""
                    Case INDEX_EMA
                        sFormula = sFormula & """EMA(" & txtP2.Text & ")"""
                    Case INDEX_WMA
                        sFormula = sFormula & """WMA(" & txtP2.Text & ")"""
                    Case INDEX_RSI
                        sFormula = sFormula & """RSI(" & txtP2.Text & ")[RSI]"""
                    Case INDEX_NUMBER
                        sFormula = sFormula & txtP2.Text
                    Case INDEX_ADX
                        sFormula = sFormula & """ADX(" & txtP2.Text & ")"""
                    Case INDEX_ADX_PDI
                        sFormula = sFormula & """ADX(" & txtP2.Text & ")[+DI]"""
                    Case INDEX_ADX_MDI
                        sFormula = sFormula & """ADX(" & txtP2.Text & ")[-DI]"""
                    Case INDEX_ROC
                        sFormula = sFormula & """ROC(" & txtP2.Text & ",6)[ROC]"""
                    Case INDEX_CCI
                        sFormula = sFormula & """CCI(" & txtP2.Text & ",6)"""
                    Case INDEX_PK_STOC
                        sFormula = sFormula & """PKSTOC(" & txtP2.Text & "," & txtB2M1.Text & "," & txtB2M2.Text & ")"""
                    Case INDEX_PD_STOC
                        sFormula = sFormula & """PDSTOC(" & txtP2.Text & "," & txtB2M1.Text & "," & txtB2M2.Text & ")"""
                    Case INDEX_OI
                        sFormula = sFormula & "$OI"
                    Case INDEX_OI_CHANGE
                        sFormula = sFormula & """OICHANGE"""
                    Case INDEX_MACD
                        sFormula = sFormula & """TSMACD(" & txtP2.Text & "," & txtB2M1.Text & ")"""
                    Case INDEX_MACD_SIGNAL
                        sFormula = sFormula & """TSMACDSIGNAL(" & txtP2.Text & "," & txtB2M1.Text & "," & txtB2M2.Text & ")"""
                    Case INDEX_OI_CHANGEP
                        sFormula = sFormula & """OICHANGEP"""
                End Select
            ' For "Crosses Below" the indicators are swapped, so Simple MA 10 below Simple MA 20
            ' gives LONGCROSS("MA(20)","MA(10)",1).
            Case 1
                Select Case cboInd2.SelectedIndex
                    Case INDEX_CLOSE
                        sFormula = sFormula & """CLOSE"""
                    Case INDEX_SMA
                        sFormula = sFormula & """MA(" & txtP2.Text & ")"""
                    Case INDEX_EMA
                        sFormula = sFormula & """EMA(" & txtP2.Text & ")"""
                    Case INDEX_WMA
                        sFormula = sFormula & """WMA(" & txtP2.Text & ")"""
                    Case INDEX_RSI
                        sFormula = sFormula & """RSI(" & txtP2.Text & ")[RSI]"""
                    Case INDEX_NUMBER
                        sFormula = sFormula & txtP2.Text
                    Case INDEX_ADX
                        sFormula = sFormula & """ADX(" & txtP2.Text & ")"""
                    Case INDEX_ADX_PDI
                        sFormula = sFormula & """ADX(" & txtP2.Text & ")[+DI]"""
                    Case INDEX_ADX_MDI
                        sFormula = sFormula & """ADX(" & txtP2.Text & ")[-DI]"""
                    Case INDEX_ROC
                        sFormula = sFormula & """ROC(" & txtP2.Text & ",6)[ROC]"""
                    Case INDEX_CCI
                        sFormula = sFormula & """CCI(" & txtP2.Text & ",6)"""
                    Case INDEX_PK_STOC
                        sFormula = sFormula & """PKSTOC(" & txtP2.Text & "," & txtB2M1.Text & "," & txtB2M2.Text & ")"""
                    Case INDEX_PD_STOC
                        sFormula = sFormula & """PDSTOC(" & txtP2.Text & "," & txtB2M1.Text & "," & txtB2M2.Text & ")"""
                    Case INDEX_OI
                        sFormula = sFormula & "$OI"
                    Case INDEX_OI_CHANGE
                        sFormula = sFormula & """OICHANGE"""
                    Case INDEX_MACD
                        sFormula = sFormula & """TSMACD(" & txtP2.Text & "," & txtB2M1.Text & ")"""
                    Case INDEX_MACD_SIGNAL
                        sFormula = sFormula & """TSMACDSIGNAL(" & txtP2.Text & "," & txtB2M1.Text & "," & txtB2M2.Text & ")"""
                    Case INDEX_OI_CHANGEP
                        sFormula = sFormula & """OICHANGEP"""
                End Select
                ' After the swapped first argument, the first indicator comes second, built from
                ' txtP1 and the B1 boxes.
                sFormula = sFormula & ","
                Select Case cboInd1.SelectedIndex
                    Case INDEX_CLOSE
                        sFormula = sFormula & """CLOSE"""
                    Case INDEX_SMA
                        sFormula = sFormula & """MA(" & txtP1.Text & ")"""
                    Case INDEX_EMA
                        sFormula = sFormula & """EMA(" & txtP1.Text & ")"""
                    Case INDEX_WMA
                        sFormula = sFormula & """WMA(" & txtP1.Text & ")"""
                    Case INDEX_RSI
                        sFormula = sFormula & """RSI(" & txtP1.Text & ")[RSI]"""
                    Case INDEX_NUMBER
                        sFormula = sFormula & txtP1.Text
                    Case INDEX_ADX
                        sFormula = sFormula & """ADX(" & txtP1.Text & ")"""
                    Case INDEX_ADX_PDI
                        sFormula = sFormula & """ADX(" & txtP1.Text & ")[+DI]"""
                    Case INDEX_ADX_MDI
                        sFormula = sFormula & """ADX(" & txtP1.Text & ")[-DI]"""
                    Case INDEX_ROC
                        sFormula = sFormula & """ROC(" & txtP1.Text & ",6)[ROC]"""
                    Case INDEX_CCI
                        sFormula = sFormula & """CCI(" & txtP1.Text & ",6)"""
                    Case INDEX_PK_STOC
                        sFormula = sFormula & """PKSTOC(" & txtP1.Text & "," & txtB1M1.Text & "," & txtB1M2.Text & ")"""
                    Case INDEX_PD_STOC
                        sFormula = sFormula & """PDSTOC(" & txtP1.Text & "," & txtB1M1.Text & "," & txtB1M2.Text & ")"""
                    Case INDEX_OI
                        sFormula = sFormula & "$OI"
                    Case INDEX_OI_CHANGE
                        sFormula = sFormula & """OICHANGE"""
                    Case INDEX_MACD
                        sFormula = sFormula & """TSMACD(" & txtP1.Text & "," & txtB1M1.Text & ")"""
                    Case INDEX_MACD_SIGNAL
                        sFormula = sFormula & """TSMACDSIGNAL(" & txtP1.Text & "," & txtB1M1.Text & "," & txtB1M2.Text & ")"""
                    Case INDEX_OI_CHANGEP
                        sFormula = sFormula & """OICHANGEP"""
                End Select
        End Select
        ' Adds LONGCROSS's fixed third argument 1, then sValue and 0 as the IF results. The buy
        ' call passes "1" and the sell call passes "2", which lets FINALSIGNAL tell them apart.
        sFormula = sFormula & ",1)," & sValue & ",0);"

        Return sFormula
    End Function

    ''' <summary>
    ''' Returns the preview phrase for one indicator combo and its period box. It gives " [x] " when
    ''' nothing is selected, "N period " plus the name for positions 2 through 5, "N " plus the name
    ''' for Value, and just the name for the rest.
    ''' </summary>
    Public Function ConstructTextualQuery_Indicators(ByRef cbo As ComboBox, ByRef txt As TextBox) As String
        Dim sText As String = ""

        If cbo.SelectedIndex = -1 Then
            sText = sText & " [x] "
        Else
            ' The range check covers only Simple, Exponential and Weighted MA and RSI (2 to 5
            ' inclusive). ADX, ROC, CCI, stochastic and MACD show their name without a period.
            If cbo.SelectedIndex >= INDEX_SMA And cbo.SelectedIndex <= INDEX_RSI Then
                ' Val reads the leading number. "20" gives "20 period Simple MA", while empty or
                ' non-numeric text gives 0 and shows " [x] period ".
                If Val(txt.Text) > 0 Then
                    sText = sText & Val(txt.Text).ToString & " period "
                Else
                    sText = sText & " [x] period "
                End If
            ElseIf cbo.SelectedIndex = INDEX_NUMBER Then
                ' The Value item shows its number then the item text. For example, "30" gives "30
                ' Value", and empty text gives "0 Value".
                sText = sText & Val(txt.Text).ToString & " "
            End If
            ' The visible combo text is appended for every selected indicator, after any number
            ' prefix.
            sText = sText & cbo.Text
        End If

        Return sText
    End Function
    ''' <summary>
    ''' chkProtected is made visible here only when gbAdminMode is True. Otherwise it keeps the
    ''' visibility set in the designer. PopulateSystem and cmdSave_Click still read and write its
    ''' Checked state either way.
    ''' </summary>
    Private Sub frmDefineTSDetail_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If gbAdminMode = True Then
            chkProtected.Visible = True
        End If
    End Sub
End Class
