Imports BELRATO
Imports Easychart.Finance.DataProvider

''' <summary>
''' Trading-system monitor: while watching, runs a trading system (its SIGNAL_ formula) on each
''' stock's 5-minute intraday bars after every download and lists the buy and sell signals.
''' </summary>
Public Class frmTM
    ''' <summary>
    ''' Watching flag: Start sets it, Stop and form closing clear it, and
    ''' IntraFileChangedNotification returns at once while it is False, so callers can keep
    ''' notifying without knowing the state.
    ''' </summary>
    Dim mbActive As Boolean = False

    Private Sub frmTM_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' WindowOpacity is stored as a percentage, so a stored 80 gives an opacity of 0.8.
        Me.Opacity = Val(GetKeyValue("WindowOpacity", "")) / 100
        ' TSID is the value member, so the selected system's TSID is what
        ' IntraFileChangedNotification appends to SIGNAL_ to name the formula.
        cboSystem.DataSource = OleDBLibrary.GetDataTable("SELECT TSID, TSName FROM TSBMaster ORDER BY TSName", "T", gsConStr)
        cboSystem.DisplayMember = "TSName"
        cboSystem.ValueMember = "TSID"
        ' Watching is offered only when IntradayActive is exactly "1"; any other value still lists
        ' the systems but leaves Start disabled.
        If GetKeyValue("IntradayActive", "") <> "1" Then cmdStartStop.Enabled = False
    End Sub

    Private Sub cmdStartStop_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdStartStop.Click
        ' One button toggles: a running monitor is stopped, otherwise a system must be selected
        ' before starting, and the combo is locked while running so the formula name cannot change
        ' between scans.
        If mbActive Then
            mbActive = False
            cmdStartStop.Text = "Start"
            cboSystem.Enabled = True
        ElseIf cboSystem.SelectedItem Is Nothing Then
            MsgBox("Select a trading system", MsgBoxStyle.OkOnly, LicensedTo())
        Else
            mbActive = True
            cmdStartStop.Text = "Stop"
            cboSystem.Enabled = False
            Me.Text = "Trading System Monitor - " & cboSystem.Text
            ' Scans once straight away instead of waiting for the next intraday download.
            IntraFileChangedNotification()
        End If
    End Sub

    ''' <summary>
    ''' Runs the chosen system on every intraday stock; only while watching.
    ''' </summary>
    Public Sub IntraFileChangedNotification()
        If mbActive = False Then Exit Sub
        Dim objExplorer As New CExplorer
        Dim mgr As New DBDataManager
        ' For example a system with TSID 7 runs the formula SIGNAL_7.
        Dim sFormula As String = "SIGNAL_" & cboSystem.SelectedValue
        Dim sSymbol As String, sTime As String = ""
        Dim dClose, dOpen, dHigh, dLow As Double
        Dim nSignal As Integer
        Dim li As ListViewItem

        Try
            lblStatus.Text = "Running..."
            lblStatus.Refresh()
            lvSignals.BeginUpdate()
            ' The list is rebuilt on every pass, so it shows only the signals of the latest scan.
            lvSignals.Items.Clear()
            For Each row As DataRow In mgr.GetTable("@@STK@@").Rows
                sSymbol = General.RemoveUnPrintableChars(DataLibrary.GetColumnValue(row, "Symbol"))
                ' Reset per symbol so a value from the previous symbol is not listed again if the
                ' call leaves nSignal untouched.
                nSignal = 0
                ' The call fills sTime, dClose, nSignal and the open, high and low through its
                ' arguments; a False return skips the symbol.
                If objExplorer.TejiMandiSignal(sTime, dClose, nSignal, sFormula, sSymbol, 5, dOpen, dHigh, dLow) Then
                    ' 1 is listed as a buy in green, 2 as a sell in red, and any other value is
                    ' not listed.
                    If nSignal = 1 Or nSignal = 2 Then
                        ' Columns are time, symbol, close with two decimals and side; the
                        ' double-click handler relies on the symbol being sub-item 1.
                        li = lvSignals.Items.Add(sTime)
                        li.SubItems.Add(sSymbol)
                        li.SubItems.Add(Format(dClose, "0.00"))
                        li.SubItems.Add(IIf(nSignal = 1, BUY, SELL))
                        li.ForeColor = IIf(nSignal = 1, Color.Green, Color.Red)
                    End If
                End If
            Next
            ' Stamped only when every symbol was scanned; an exception leaves "Running..." showing
            ' and is reported through GenericErrorMessage.
            lblStatus.Text = "Last Tick: " & Format(Now, "HH:mm")
        Catch ex As Exception
            GenericErrorMessage(ex, "TM")
        Finally
            ' In Finally so the list repaints even after an error.
            lvSignals.EndUpdate()
        End Try
    End Sub

    Private Sub lvSignals_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles lvSignals.DoubleClick
        If lvSignals.SelectedItems.Count > 0 Then
            ' Opens the selected row's symbol on a minute timeframe chart.
            OpenChart("", lvSignals.SelectedItems(0).SubItems(1).Text, True, False, "", False, MetaStockTimeFrame.Minutes, True)
        End If
    End Sub

    Private Sub frmTM_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        ' Clearing the flag makes any notification arriving while the form closes return without
        ' touching its controls.
        mbActive = False
    End Sub
End Class
