<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmChartIntraday
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents cboPeriodicity As System.Windows.Forms.ComboBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents sizetool As Easychart.Finance.Win.SizeToolControl
    Friend WithEvents toolpanel As Easychart.Finance.Objects.ObjectToolPanel
    Friend WithEvents ObjectTree As Easychart.Finance.Objects.ObjectTree
    Friend WithEvents pg As System.Windows.Forms.PropertyGrid
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents ContextMenu1 As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuAddToFavourites As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAddAlert As System.Windows.Forms.MenuItem
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents mnuZoom As System.Windows.Forms.MenuItem
    Friend WithEvents mnuResetZoom As System.Windows.Forms.MenuItem
    Public WithEvents chart As Easychart.Finance.Win.ChartWinControl
    Friend WithEvents mnuAdd As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAddSMA As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAddEMA As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAddWMA As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAddSR As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAddBB As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmChartIntraday))
        Dim ExchangeIntraday2 As Easychart.Finance.ExchangeIntraday = New Easychart.Finance.ExchangeIntraday
        Me.cboPeriodicity = New System.Windows.Forms.ComboBox
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.lblQuantity = New System.Windows.Forms.Label
        Me.cmdAddTick = New System.Windows.Forms.Button
        Me.lblGrp = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblDir = New System.Windows.Forms.Label
        Me.cmdNext = New System.Windows.Forms.Button
        Me.cmdPrev = New System.Windows.Forms.Button
        Me.Button1 = New System.Windows.Forms.Button
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.sizetool = New Easychart.Finance.Win.SizeToolControl
        Me.chart = New Easychart.Finance.Win.ChartWinControl
        Me.toolpanel = New Easychart.Finance.Objects.ObjectToolPanel
        Me.ObjectTree = New Easychart.Finance.Objects.ObjectTree
        Me.pg = New System.Windows.Forms.PropertyGrid
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.ContextMenu1 = New System.Windows.Forms.ContextMenu
        Me.mnuAdmin = New System.Windows.Forms.MenuItem
        Me.mnuAddEditIndicators = New System.Windows.Forms.MenuItem
        Me.mnuReco = New System.Windows.Forms.MenuItem
        Me.mnuChangeName = New System.Windows.Forms.MenuItem
        Me.mnuShowFilename = New System.Windows.Forms.MenuItem
        Me.mnuTM510 = New System.Windows.Forms.MenuItem
        Me.mnuSendDeleteScripCommand = New System.Windows.Forms.MenuItem
        Me.mnuViewData = New System.Windows.Forms.MenuItem
        Me.mnuCopyLastCandleValues = New System.Windows.Forms.MenuItem
        Me.mnuAddCandle = New System.Windows.Forms.MenuItem
        Me.MenuItem7 = New System.Windows.Forms.MenuItem
        Me.mnuRestoreDefaultView = New System.Windows.Forms.MenuItem
        Me.mnuSaveViewDefault = New System.Windows.Forms.MenuItem
        Me.MenuItem8 = New System.Windows.Forms.MenuItem
        Me.cmdRestoreOriginal = New System.Windows.Forms.MenuItem
        Me.MenuItem10 = New System.Windows.Forms.MenuItem
        Me.mnuBackTestSystem = New System.Windows.Forms.MenuItem
        Me.MenuItem6 = New System.Windows.Forms.MenuItem
        Me.mnuAdd = New System.Windows.Forms.MenuItem
        Me.mnuAddSMA = New System.Windows.Forms.MenuItem
        Me.mnuAddEMA = New System.Windows.Forms.MenuItem
        Me.mnuAddWMA = New System.Windows.Forms.MenuItem
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.mnuAddSR = New System.Windows.Forms.MenuItem
        Me.mnuAddBB = New System.Windows.Forms.MenuItem
        Me.mnuAddAdx = New System.Windows.Forms.MenuItem
        Me.mnuAddSAR = New System.Windows.Forms.MenuItem
        Me.mnuZigZag = New System.Windows.Forms.MenuItem
        Me.mnuAddROC = New System.Windows.Forms.MenuItem
        Me.mnuAddWilliams = New System.Windows.Forms.MenuItem
        Me.mnuAddATR = New System.Windows.Forms.MenuItem
        Me.mnuAddAroon = New System.Windows.Forms.MenuItem
        Me.mnuAddAcuSwingIndex = New System.Windows.Forms.MenuItem
        Me.mnuAddOBV = New System.Windows.Forms.MenuItem
        Me.mnuAddCMF = New System.Windows.Forms.MenuItem
        Me.mnuAddWilliamsAD = New System.Windows.Forms.MenuItem
        Me.mnuAddCCI = New System.Windows.Forms.MenuItem
        Me.mnuAddVolMA = New System.Windows.Forms.MenuItem
        Me.mnuAddStochastic = New System.Windows.Forms.MenuItem
        Me.mnuAddRSI = New System.Windows.Forms.MenuItem
        Me.mnuAddMACD = New System.Windows.Forms.MenuItem
        Me.mnuMACDHistogram = New System.Windows.Forms.MenuItem
        Me.mnuMoneyFlowIndicator = New System.Windows.Forms.MenuItem
        Me.mnu52wHigh = New System.Windows.Forms.MenuItem
        Me.mnu52WLow = New System.Windows.Forms.MenuItem
        Me.MenuItem5 = New System.Windows.Forms.MenuItem
        Me.mnuAddOI = New System.Windows.Forms.MenuItem
        Me.mnuAddOIChange = New System.Windows.Forms.MenuItem
        Me.mnuTest = New System.Windows.Forms.MenuItem
        Me.MenuItem4 = New System.Windows.Forms.MenuItem
        Me.mnuAddToFavourites = New System.Windows.Forms.MenuItem
        Me.mnuAddAlert = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.mnuZoom = New System.Windows.Forms.MenuItem
        Me.mnuResetZoom = New System.Windows.Forms.MenuItem
        Me.MenuItem3 = New System.Windows.Forms.MenuItem
        Me.mnuCreateParallel = New System.Windows.Forms.MenuItem
        Me.MenuItem9 = New System.Windows.Forms.MenuItem
        Me.mnuRepairChartData = New System.Windows.Forms.MenuItem
        Me.btnClose = New System.Windows.Forms.PictureBox
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.MenuItem11 = New System.Windows.Forms.MenuItem
        Me.MenuItem12 = New System.Windows.Forms.MenuItem
        Me.Panel1.SuspendLayout()
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cboPeriodicity
        '
        Me.cboPeriodicity.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPeriodicity.Location = New System.Drawing.Point(8, 4)
        Me.cboPeriodicity.Name = "cboPeriodicity"
        Me.cboPeriodicity.Size = New System.Drawing.Size(116, 21)
        Me.cboPeriodicity.TabIndex = 7
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.lblQuantity)
        Me.Panel1.Controls.Add(Me.cmdAddTick)
        Me.Panel1.Controls.Add(Me.lblGrp)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.lblDir)
        Me.Panel1.Controls.Add(Me.cmdNext)
        Me.Panel1.Controls.Add(Me.cmdPrev)
        Me.Panel1.Controls.Add(Me.Button1)
        Me.Panel1.Controls.Add(Me.cboPeriodicity)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(768, 28)
        Me.Panel1.TabIndex = 8
        '
        'lblQuantity
        '
        Me.lblQuantity.AutoSize = True
        Me.lblQuantity.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblQuantity.Location = New System.Drawing.Point(194, 5)
        Me.lblQuantity.Name = "lblQuantity"
        Me.lblQuantity.Size = New System.Drawing.Size(58, 13)
        Me.lblQuantity.TabIndex = 19
        Me.lblQuantity.Tag = "Quantity:"
        Me.lblQuantity.Text = "Quantity:"
        '
        'cmdAddTick
        '
        Me.cmdAddTick.Location = New System.Drawing.Point(660, 1)
        Me.cmdAddTick.Name = "cmdAddTick"
        Me.cmdAddTick.Size = New System.Drawing.Size(75, 23)
        Me.cmdAddTick.TabIndex = 17
        Me.cmdAddTick.Text = "Add Tick"
        Me.cmdAddTick.UseVisualStyleBackColor = True
        Me.cmdAddTick.Visible = False
        '
        'lblGrp
        '
        Me.lblGrp.AutoSize = True
        Me.lblGrp.Location = New System.Drawing.Point(592, 5)
        Me.lblGrp.Name = "lblGrp"
        Me.lblGrp.Size = New System.Drawing.Size(0, 13)
        Me.lblGrp.TabIndex = 16
        Me.lblGrp.UseMnemonic = False
        Me.lblGrp.Visible = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(541, 4)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(45, 13)
        Me.Label2.TabIndex = 15
        Me.Label2.Text = "Group:"
        Me.Label2.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(287, 4)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(46, 13)
        Me.Label1.TabIndex = 14
        Me.Label1.Text = "Folder:"
        Me.Label1.Visible = False
        '
        'lblDir
        '
        Me.lblDir.AutoSize = True
        Me.lblDir.Location = New System.Drawing.Point(329, 4)
        Me.lblDir.Name = "lblDir"
        Me.lblDir.Size = New System.Drawing.Size(0, 13)
        Me.lblDir.TabIndex = 13
        Me.lblDir.UseMnemonic = False
        Me.lblDir.Visible = False
        '
        'cmdNext
        '
        Me.cmdNext.Location = New System.Drawing.Point(162, 2)
        Me.cmdNext.Name = "cmdNext"
        Me.cmdNext.Size = New System.Drawing.Size(26, 23)
        Me.cmdNext.TabIndex = 12
        Me.cmdNext.Text = ">"
        Me.ToolTip1.SetToolTip(Me.cmdNext, "Next Stock")
        Me.cmdNext.UseVisualStyleBackColor = True
        '
        'cmdPrev
        '
        Me.cmdPrev.Location = New System.Drawing.Point(130, 2)
        Me.cmdPrev.Name = "cmdPrev"
        Me.cmdPrev.Size = New System.Drawing.Size(26, 23)
        Me.cmdPrev.TabIndex = 11
        Me.cmdPrev.Text = "<"
        Me.ToolTip1.SetToolTip(Me.cmdPrev, "Previous Stock")
        Me.cmdPrev.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.ImageIndex = 0
        Me.Button1.ImageList = Me.ImageList1
        Me.Button1.Location = New System.Drawing.Point(128, 1)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(28, 23)
        Me.Button1.TabIndex = 10
        Me.Button1.Tag = "0"
        Me.Button1.Visible = False
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "")
        Me.ImageList1.Images.SetKeyName(1, "")
        '
        'sizetool
        '
        Me.sizetool.ChartControl = Me.chart
        Me.sizetool.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.sizetool.Location = New System.Drawing.Point(0, 301)
        Me.sizetool.Name = "sizetool"
        Me.sizetool.Size = New System.Drawing.Size(768, 20)
        Me.sizetool.TabIndex = 10
        '
        'chart
        '
        Me.chart.AreaPercent = "1;1;1;6;1"
        Me.chart.CausesValidation = False
        Me.chart.DefaultFormulas = "MAIN"
        Me.chart.Designing = False
        Me.chart.Dock = System.Windows.Forms.DockStyle.Fill
        Me.chart.EndTime = New Date(CType(0, Long))
        Me.chart.FavoriteFormulas = "MAVol;AreaRSI;CCI;OBV;ATR;FastSTO;SlowSTO;ROC;TRIX;WR;AD;CMF;PPO;StochRSI;ULT;B" & _
            "BWidth;PVO"
        Me.chart.IntradayChart = False
        ExchangeIntraday2.TimePeriods = New Easychart.Finance.TimePeriod(-1) {}
        ExchangeIntraday2.TimeZone = -4
        Me.chart.IntradayInfo = ExchangeIntraday2
        Me.chart.LatestValueType = Easychart.Finance.LatestValueType.None
        Me.chart.Location = New System.Drawing.Point(96, 28)
        Me.chart.MaxPrice = 0
        Me.chart.MedianDifference = 1
        Me.chart.MinPrice = 0
        Me.chart.Name = "chart"
        Me.chart.PriceLabelFormat = "O:{OPEN} H:{HIGH} L:{LOW} C:{CLOSE}"
        Me.chart.ScaleType = Easychart.Finance.ScaleType.Logarithmic
        Me.chart.ShortStatisticsWindow = False
        Me.chart.ShowIndicatorValues = False
        Me.chart.ShowOverlayValues = True
        Me.chart.ShowStatistic = False
        Me.chart.Size = New System.Drawing.Size(672, 273)
        Me.chart.StartTime = New Date(CType(0, Long))
        Me.chart.StatsWindowFlags = "00000000000000000000"
        Me.chart.StockRenderType = Easychart.Finance.StockRenderType.Candle
        Me.chart.TabIndex = 18
        '
        'toolpanel
        '
        Me.toolpanel.Dock = System.Windows.Forms.DockStyle.Left
        Me.toolpanel.Location = New System.Drawing.Point(0, 28)
        Me.toolpanel.Name = "toolpanel"
        Me.toolpanel.ResetAfterEachDraw = True
        Me.toolpanel.Size = New System.Drawing.Size(96, 273)
        Me.toolpanel.TabIndex = 11
        Me.toolpanel.Visible = False
        '
        'ObjectTree
        '
        Me.ObjectTree.Location = New System.Drawing.Point(524, 96)
        Me.ObjectTree.Name = "ObjectTree"
        Me.ObjectTree.Size = New System.Drawing.Size(168, 400)
        Me.ObjectTree.TabIndex = 12
        Me.ObjectTree.Visible = False
        '
        'pg
        '
        Me.pg.LineColor = System.Drawing.SystemColors.ScrollBar
        Me.pg.Location = New System.Drawing.Point(452, 121)
        Me.pg.Name = "pg"
        Me.pg.Size = New System.Drawing.Size(130, 130)
        Me.pg.TabIndex = 14
        Me.pg.Visible = False
        '
        'Timer1
        '
        '
        'ContextMenu1
        '
        Me.ContextMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuAdmin, Me.mnuViewData, Me.mnuCopyLastCandleValues, Me.mnuAddCandle, Me.MenuItem7, Me.MenuItem10, Me.mnuBackTestSystem, Me.MenuItem6, Me.mnuAdd, Me.MenuItem4, Me.mnuAddToFavourites, Me.mnuAddAlert, Me.MenuItem2, Me.mnuZoom, Me.mnuResetZoom, Me.MenuItem3, Me.mnuCreateParallel, Me.MenuItem9, Me.mnuRepairChartData})
        '
        'mnuAdmin
        '
        Me.mnuAdmin.Index = 0
        Me.mnuAdmin.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuAddEditIndicators, Me.mnuReco, Me.mnuChangeName, Me.mnuShowFilename, Me.mnuTM510, Me.MenuItem11, Me.mnuSendDeleteScripCommand, Me.MenuItem12})
        Me.mnuAdmin.Text = "Admin"
        Me.mnuAdmin.Visible = False
        '
        'mnuAddEditIndicators
        '
        Me.mnuAddEditIndicators.Index = 0
        Me.mnuAddEditIndicators.Text = "Add/Edit Indicators"
        '
        'mnuReco
        '
        Me.mnuReco.Index = 1
        Me.mnuReco.Shortcut = System.Windows.Forms.Shortcut.CtrlR
        Me.mnuReco.Text = "Recommendation"
        '
        'mnuChangeName
        '
        Me.mnuChangeName.Index = 2
        Me.mnuChangeName.Text = "Change Name"
        '
        'mnuShowFilename
        '
        Me.mnuShowFilename.Index = 3
        Me.mnuShowFilename.Text = "Show filename"
        '
        'mnuTM510
        '
        Me.mnuTM510.Index = 4
        Me.mnuTM510.Text = "Add Teji Mandi 5x13"
        '
        'mnuSendDeleteScripCommand
        '
        Me.mnuSendDeleteScripCommand.Index = 6
        Me.mnuSendDeleteScripCommand.Text = "Send Delete Scrip Command"
        '
        'mnuViewData
        '
        Me.mnuViewData.Index = 1
        Me.mnuViewData.Text = "View Stock Data for each candle"
        '
        'mnuCopyLastCandleValues
        '
        Me.mnuCopyLastCandleValues.Index = 2
        Me.mnuCopyLastCandleValues.Text = "Copy last candle values"
        Me.mnuCopyLastCandleValues.Visible = False
        '
        'mnuAddCandle
        '
        Me.mnuAddCandle.Index = 3
        Me.mnuAddCandle.Text = "Edit Candle"
        '
        'MenuItem7
        '
        Me.MenuItem7.Index = 4
        Me.MenuItem7.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuRestoreDefaultView, Me.mnuSaveViewDefault, Me.MenuItem8, Me.cmdRestoreOriginal})
        Me.MenuItem7.Text = "View"
        '
        'mnuRestoreDefaultView
        '
        Me.mnuRestoreDefaultView.Index = 0
        Me.mnuRestoreDefaultView.Text = "Restore Default View"
        '
        'mnuSaveViewDefault
        '
        Me.mnuSaveViewDefault.Index = 1
        Me.mnuSaveViewDefault.Text = "Save Current View as default"
        '
        'MenuItem8
        '
        Me.MenuItem8.Index = 2
        Me.MenuItem8.Text = "-"
        '
        'cmdRestoreOriginal
        '
        Me.cmdRestoreOriginal.Index = 3
        Me.cmdRestoreOriginal.Text = "Restore Original FENDADEX View (Ctrl-L)"
        '
        'MenuItem10
        '
        Me.MenuItem10.Index = 5
        Me.MenuItem10.Text = "-"
        '
        'mnuBackTestSystem
        '
        Me.mnuBackTestSystem.Index = 6
        Me.mnuBackTestSystem.Text = "Back Test Trading System"
        Me.mnuBackTestSystem.Visible = False
        '
        'MenuItem6
        '
        Me.MenuItem6.Index = 7
        Me.MenuItem6.Text = "-"
        '
        'mnuAdd
        '
        Me.mnuAdd.Index = 8
        Me.mnuAdd.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuAddSMA, Me.mnuAddEMA, Me.mnuAddWMA, Me.MenuItem1, Me.mnuAddSR, Me.mnuAddBB, Me.mnuAddAdx, Me.mnuAddSAR, Me.mnuZigZag, Me.mnuAddROC, Me.mnuAddWilliams, Me.mnuAddATR, Me.mnuAddAroon, Me.mnuAddAcuSwingIndex, Me.mnuAddOBV, Me.mnuAddCMF, Me.mnuAddWilliamsAD, Me.mnuAddCCI, Me.mnuAddVolMA, Me.mnuAddStochastic, Me.mnuAddRSI, Me.mnuAddMACD, Me.mnuMACDHistogram, Me.mnuMoneyFlowIndicator, Me.mnu52wHigh, Me.mnu52WLow, Me.MenuItem5, Me.mnuAddOI, Me.mnuAddOIChange, Me.mnuTest})
        Me.mnuAdd.Text = "Add"
        '
        'mnuAddSMA
        '
        Me.mnuAddSMA.Index = 0
        Me.mnuAddSMA.Text = "Simple Moving Average"
        '
        'mnuAddEMA
        '
        Me.mnuAddEMA.Index = 1
        Me.mnuAddEMA.Text = "Exponential Moving Average"
        '
        'mnuAddWMA
        '
        Me.mnuAddWMA.Index = 2
        Me.mnuAddWMA.Text = "Weighted Moving Average"
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 3
        Me.MenuItem1.Text = "-"
        '
        'mnuAddSR
        '
        Me.mnuAddSR.Index = 4
        Me.mnuAddSR.Text = "Support and Resistance"
        '
        'mnuAddBB
        '
        Me.mnuAddBB.Index = 5
        Me.mnuAddBB.Text = "Bollinger bands"
        '
        'mnuAddAdx
        '
        Me.mnuAddAdx.Index = 6
        Me.mnuAddAdx.Text = "Average Directional Index (ADX)"
        '
        'mnuAddSAR
        '
        Me.mnuAddSAR.Index = 7
        Me.mnuAddSAR.Text = "Parabolic SAR (Stop And Reverse)"
        '
        'mnuZigZag
        '
        Me.mnuZigZag.Index = 8
        Me.mnuZigZag.Text = "Zig Zag"
        '
        'mnuAddROC
        '
        Me.mnuAddROC.Index = 9
        Me.mnuAddROC.Text = "Price Rate of Change (ROC)"
        '
        'mnuAddWilliams
        '
        Me.mnuAddWilliams.Index = 10
        Me.mnuAddWilliams.Text = "Williams %R"
        '
        'mnuAddATR
        '
        Me.mnuAddATR.Index = 11
        Me.mnuAddATR.Text = "Average True Range (ATR)"
        '
        'mnuAddAroon
        '
        Me.mnuAddAroon.Index = 12
        Me.mnuAddAroon.Text = "Aroon"
        '
        'mnuAddAcuSwingIndex
        '
        Me.mnuAddAcuSwingIndex.Index = 13
        Me.mnuAddAcuSwingIndex.Text = "Accumulation Swing Index"
        '
        'mnuAddOBV
        '
        Me.mnuAddOBV.Index = 14
        Me.mnuAddOBV.Text = "On Balance Volume"
        '
        'mnuAddCMF
        '
        Me.mnuAddCMF.Index = 15
        Me.mnuAddCMF.Text = "Chaikin Money Flow"
        '
        'mnuAddWilliamsAD
        '
        Me.mnuAddWilliamsAD.Index = 16
        Me.mnuAddWilliamsAD.Text = "William's Accumulation/Distribution"
        '
        'mnuAddCCI
        '
        Me.mnuAddCCI.Index = 17
        Me.mnuAddCCI.Text = "Commodity Channel Index"
        '
        'mnuAddVolMA
        '
        Me.mnuAddVolMA.Index = 18
        Me.mnuAddVolMA.Text = "Volume Moving Average"
        '
        'mnuAddStochastic
        '
        Me.mnuAddStochastic.Index = 19
        Me.mnuAddStochastic.Text = "Stochastic"
        '
        'mnuAddRSI
        '
        Me.mnuAddRSI.Index = 20
        Me.mnuAddRSI.Text = "RSI"
        '
        'mnuAddMACD
        '
        Me.mnuAddMACD.Index = 21
        Me.mnuAddMACD.Text = "MACD"
        '
        'mnuMACDHistogram
        '
        Me.mnuMACDHistogram.Index = 22
        Me.mnuMACDHistogram.Text = "MACD Histogram"
        '
        'mnuMoneyFlowIndicator
        '
        Me.mnuMoneyFlowIndicator.Index = 23
        Me.mnuMoneyFlowIndicator.Text = "Money Flow Indicator (MFI)"
        '
        'mnu52wHigh
        '
        Me.mnu52wHigh.Index = 24
        Me.mnu52wHigh.Text = "52 Week High Line"
        '
        'mnu52WLow
        '
        Me.mnu52WLow.Index = 25
        Me.mnu52WLow.Text = "52 Week Low Line"
        '
        'MenuItem5
        '
        Me.MenuItem5.Index = 26
        Me.MenuItem5.Text = "-"
        '
        'mnuAddOI
        '
        Me.mnuAddOI.Index = 27
        Me.mnuAddOI.Text = "Open Interest (for Futures chart)"
        '
        'mnuAddOIChange
        '
        Me.mnuAddOIChange.Index = 28
        Me.mnuAddOIChange.Text = "Open Interest Change (for Futures chart)"
        '
        'mnuTest
        '
        Me.mnuTest.Index = 29
        Me.mnuTest.Text = "Test"
        Me.mnuTest.Visible = False
        '
        'MenuItem4
        '
        Me.MenuItem4.Index = 9
        Me.MenuItem4.Text = "-"
        '
        'mnuAddToFavourites
        '
        Me.mnuAddToFavourites.Index = 10
        Me.mnuAddToFavourites.Text = "Add to Favourite"
        '
        'mnuAddAlert
        '
        Me.mnuAddAlert.Index = 11
        Me.mnuAddAlert.Text = "Add Alert (Ctrl-A)"
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 12
        Me.MenuItem2.Text = "-"
        '
        'mnuZoom
        '
        Me.mnuZoom.Index = 13
        Me.mnuZoom.Text = "Maximise Chart Area (Ctrl-Z)"
        '
        'mnuResetZoom
        '
        Me.mnuResetZoom.Index = 14
        Me.mnuResetZoom.Text = "Restore Chart Area"
        '
        'MenuItem3
        '
        Me.MenuItem3.Index = 15
        Me.MenuItem3.Text = "-"
        Me.MenuItem3.Visible = False
        '
        'mnuCreateParallel
        '
        Me.mnuCreateParallel.Index = 16
        Me.mnuCreateParallel.Text = "Create Parallel"
        Me.mnuCreateParallel.Visible = False
        '
        'MenuItem9
        '
        Me.MenuItem9.Index = 17
        Me.MenuItem9.Text = "-"
        '
        'mnuRepairChartData
        '
        Me.mnuRepairChartData.Index = 18
        Me.mnuRepairChartData.Text = "Repair Chart Data"
        '
        'btnClose
        '
        Me.btnClose.BackColor = System.Drawing.Color.White
        Me.btnClose.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.btnClose.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnClose.Location = New System.Drawing.Point(393, 144)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(16, 16)
        Me.btnClose.TabIndex = 20
        Me.btnClose.TabStop = False
        Me.btnClose.Visible = False
        '
        'MenuItem11
        '
        Me.MenuItem11.Index = 5
        Me.MenuItem11.Text = "-"
        '
        'MenuItem12
        '
        Me.MenuItem12.Index = 7
        Me.MenuItem12.Text = "Send Delete Tick Command"
        '
        'frmChartIntraday
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(768, 321)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.chart)
        Me.Controls.Add(Me.pg)
        Me.Controls.Add(Me.ObjectTree)
        Me.Controls.Add(Me.toolpanel)
        Me.Controls.Add(Me.sizetool)
        Me.Controls.Add(Me.Panel1)
        Me.KeyPreview = True
        Me.Name = "frmChartIntraday"
        Me.Text = "Chart form"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents lblQuantity As System.Windows.Forms.Label
    Friend WithEvents mnuSendDeleteScripCommand As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem11 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem12 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAddEditIndicators As System.Windows.Forms.MenuItem
    Friend WithEvents mnuRestoreDefaultView As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAddAdx As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAddSAR As System.Windows.Forms.MenuItem
    Friend WithEvents mnuZigZag As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAddROC As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAddWilliams As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAddATR As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAddAroon As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAddAcuSwingIndex As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAddOBV As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAddCMF As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAddWilliamsAD As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSaveViewDefault As System.Windows.Forms.MenuItem
    Friend WithEvents cmdRestoreOriginal As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem6 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem7 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem8 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAddCCI As System.Windows.Forms.MenuItem
    Friend WithEvents btnClose As System.Windows.Forms.PictureBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAddOI As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAddOIChange As System.Windows.Forms.MenuItem
    Friend WithEvents cmdNext As System.Windows.Forms.Button
    Friend WithEvents cmdPrev As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents mnuTest As System.Windows.Forms.MenuItem
    Friend WithEvents lblGrp As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents mnuReco As System.Windows.Forms.MenuItem
    Friend WithEvents mnuCopyLastCandleValues As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAddVolMA As System.Windows.Forms.MenuItem
    Friend WithEvents mnuViewData As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAddCandle As System.Windows.Forms.MenuItem
    Friend WithEvents mnuCreateParallel As System.Windows.Forms.MenuItem
    Friend WithEvents mnuChangeName As System.Windows.Forms.MenuItem
    Friend WithEvents cmdAddTick As System.Windows.Forms.Button
    Friend WithEvents mnuAdmin As System.Windows.Forms.MenuItem
    Friend WithEvents mnuMACDHistogram As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem9 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuRepairChartData As System.Windows.Forms.MenuItem
    Friend WithEvents mnuShowFilename As System.Windows.Forms.MenuItem
    Friend WithEvents mnuMoneyFlowIndicator As System.Windows.Forms.MenuItem
    Friend WithEvents mnuTM510 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuBackTestSystem As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem10 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAddMACD As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAddRSI As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAddStochastic As System.Windows.Forms.MenuItem
    Friend WithEvents mnu52wHigh As System.Windows.Forms.MenuItem
    Friend WithEvents mnu52WLow As System.Windows.Forms.MenuItem
    Friend WithEvents lblDir As System.Windows.Forms.Label
End Class
