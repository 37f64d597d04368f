<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.mnuMain = New System.Windows.Forms.MenuStrip()
        Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFileOpenBrowse = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFileOpenSearch = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFileOpenIntraday = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFileOpenIntradayOptions = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuChart = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuComment = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDeliveryData = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuScanner = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuScannerSep1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuScannerTS = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuScannerParam = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuScannerHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuScannerSep2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuDefineTS = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDefineGroups = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCreateSGFromExcel = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAlerts = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPortfolio = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPortfolioTracker = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPortfolioTrackerID = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuIntradayProfile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMaxLoss = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuIntraday = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDownloadIntraDB = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDownloadIntraDBCommodities = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuIntradaySep1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuMarketAction = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMarketActionCommodities = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuStochastics = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOBOS = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMorningBreakout = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuIntraQuote = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuTM1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuTM2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuIntradayVolumeQuery = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuIntraStockPicks = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuIntradaySep2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuStockEventViewer = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuStockAction = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuIDStockPicker = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuIntradaySep3 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuDataWindowSettings = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAssist = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPTOptionsTrader = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDashboard = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOptionAssist = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSwingAssist = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuTrendAssistFO = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuTrendAssistCash = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCommodityAssist = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPrecisionAssist = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAssistSep1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuMarketActivity = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCommodityActivity = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuLotSize = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPTRecoStocks = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPTRecoCommodities = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuViewDeals = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuViewProMessages = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAssistSep2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuProTrader = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuProTraderInv = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuProTraderPos = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuProTraderDer = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuProGuidelines = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuProWelcome = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAssistSep3 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuPivotPoint = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPivotPointPerformance = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRRCalculator = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuViewReco = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRegisterIDSP = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuTools = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuToolsSystemSettings = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuToolsPrepareQuickSearch = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCopyDataCD = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuInstallationAssist = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuInstallationAssistPro = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCompactDB = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAdmin = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCTMain = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuProEvents = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRecoMain = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuUpdateIntraStockPicks = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRegisteredMobileNumbers = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDBDumpData = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelpTradingSystems = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelpLicence = New System.Windows.Forms.ToolStripMenuItem()
        Me.tbMain = New System.Windows.Forms.ToolStrip()
        Me.tbbFileOpenBrowse = New System.Windows.Forms.ToolStripButton()
        Me.tbbFileOpenSearch = New System.Windows.Forms.ToolStripButton()
        Me.tbbSep1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tbbSave = New System.Windows.Forms.ToolStripButton()
        Me.tbbPrintPreview = New System.Windows.Forms.ToolStripButton()
        Me.tbbFundInfo = New System.Windows.Forms.ToolStripButton()
        Me.tbbRefresh = New System.Windows.Forms.ToolStripButton()
        Me.tbbAlert = New System.Windows.Forms.ToolStripButton()
        Me.tbbCopy = New System.Windows.Forms.ToolStripButton()
        Me.tbbToggleDataWindow = New System.Windows.Forms.ToolStripButton()
        Me.tbbSep2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tbbOpenPortfolio = New System.Windows.Forms.ToolStripButton()
        Me.tbbOpenPortfolioID = New System.Windows.Forms.ToolStripButton()
        Me.tbbSep3 = New System.Windows.Forms.ToolStripSeparator()
        Me.tbbToggleTM = New System.Windows.Forms.ToolStripButton()
        Me.tbbCursorCrossHair = New System.Windows.Forms.ToolStripButton()
        Me.tbbCursorPointer = New System.Windows.Forms.ToolStripButton()
        Me.tbbPriceLine = New System.Windows.Forms.ToolStripButton()
        Me.tbbDrawTrendline = New System.Windows.Forms.ToolStripButton()
        Me.tbbDrawText = New System.Windows.Forms.ToolStripButton()
        Me.tbbDrawCircle = New System.Windows.Forms.ToolStripButton()
        Me.tbbDrawFibo = New System.Windows.Forms.ToolStripButton()
        Me.tbbDrawTriangle = New System.Windows.Forms.ToolStripButton()
        Me.tbbDrawRect = New System.Windows.Forms.ToolStripButton()
        Me.tbbDrawErrorChannel = New System.Windows.Forms.ToolStripButton()
        Me.tbbDrawHorizLine = New System.Windows.Forms.ToolStripButton()
        Me.tbbDrawVertline = New System.Windows.Forms.ToolStripButton()
        Me.tbbColor = New System.Windows.Forms.ToolStripButton()
        Me.tbbImage = New System.Windows.Forms.ToolStripButton()
        Me.tbbZoomAll = New System.Windows.Forms.ToolStripButton()
        Me.tbbCandleCount = New System.Windows.Forms.ToolStripButton()
        Me.tbbSep4 = New System.Windows.Forms.ToolStripSeparator()
        Me.tbbComment = New System.Windows.Forms.ToolStripButton()
        Me.stsMain = New System.Windows.Forms.StatusStrip()
        Me.lblIntradayMsg = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tabIntraday = New System.Windows.Forms.TabControl()
        Me.tabMessages = New System.Windows.Forms.TabPage()
        Me.lstIntradayMsg = New System.Windows.Forms.ListBox()
        Me.tabRiskMgmt = New System.Windows.Forms.TabPage()
        Me.lstRiskMgmt = New System.Windows.Forms.ListBox()
        Me.tabRisk = New System.Windows.Forms.TabPage()
        Me.lstRisk = New System.Windows.Forms.ListBox()
        Me.mnuMain.SuspendLayout()
        Me.tbMain.SuspendLayout()
        Me.stsMain.SuspendLayout()
        Me.tabIntraday.SuspendLayout()
        Me.tabMessages.SuspendLayout()
        Me.tabRiskMgmt.SuspendLayout()
        Me.tabRisk.SuspendLayout()
        Me.SuspendLayout()
        '
        'mnuMain
        '
        Me.mnuMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile, Me.mnuChart, Me.mnuScanner, Me.mnuPortfolio, Me.mnuIntraday, Me.mnuAssist, Me.mnuTools, Me.mnuAdmin, Me.mnuHelp})
        Me.mnuMain.Location = New System.Drawing.Point(0, 0)
        Me.mnuMain.Name = "mnuMain"
        Me.mnuMain.Size = New System.Drawing.Size(1024, 24)
        Me.mnuMain.TabIndex = 0
        '
        'mnuFile
        '
        Me.mnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFileOpenBrowse, Me.mnuFileOpenSearch, Me.mnuFileOpenIntraday, Me.mnuFileOpenIntradayOptions})
        Me.mnuFile.Name = "mnuFile"
        Me.mnuFile.Text = "&File"
        Me.mnuFileOpenBrowse.Name = "mnuFileOpenBrowse"
        Me.mnuFileOpenBrowse.Text = "Open Chart: &Browse..."
        Me.mnuFileOpenSearch.Name = "mnuFileOpenSearch"
        Me.mnuFileOpenSearch.Text = "Open Chart: &Search..."
        Me.mnuFileOpenIntraday.Name = "mnuFileOpenIntraday"
        Me.mnuFileOpenIntraday.Text = "Open &Intraday Charts..."
        Me.mnuFileOpenIntradayOptions.Name = "mnuFileOpenIntradayOptions"
        Me.mnuFileOpenIntradayOptions.Text = "Open &Option Charts..."
        '
        'mnuChart
        '
        Me.mnuChart.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuComment, Me.mnuDeliveryData})
        Me.mnuChart.Name = "mnuChart"
        Me.mnuChart.Text = "&Chart"
        Me.mnuComment.Name = "mnuComment"
        Me.mnuComment.Text = "Stock &Comment"
        Me.mnuDeliveryData.Name = "mnuDeliveryData"
        Me.mnuDeliveryData.Text = "&Delivery Data"
        '
        'mnuScanner
        '
        Me.mnuScanner.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuScannerSep1, Me.mnuScannerTS, Me.mnuScannerParam, Me.mnuScannerHelp, Me.mnuScannerSep2, Me.mnuDefineTS, Me.mnuDefineGroups, Me.mnuCreateSGFromExcel, Me.mnuAlerts})
        Me.mnuScanner.Name = "mnuScanner"
        Me.mnuScanner.Text = "&Scanner"
        Me.mnuScannerSep1.Name = "mnuScannerSep1"
        Me.mnuScannerTS.Name = "mnuScannerTS"
        Me.mnuScannerTS.Text = "&Trading System Scanner..."
        Me.mnuScannerParam.Name = "mnuScannerParam"
        Me.mnuScannerParam.Text = "Scanner &Periodicity..."
        Me.mnuScannerHelp.Name = "mnuScannerHelp"
        Me.mnuScannerHelp.Text = "Scanner &Help"
        Me.mnuScannerSep2.Name = "mnuScannerSep2"
        Me.mnuDefineTS.Name = "mnuDefineTS"
        Me.mnuDefineTS.Text = "&Define Trading Systems..."
        Me.mnuDefineGroups.Name = "mnuDefineGroups"
        Me.mnuDefineGroups.Text = "Define Stock &Groups..."
        Me.mnuCreateSGFromExcel.Name = "mnuCreateSGFromExcel"
        Me.mnuCreateSGFromExcel.Text = "Create Stock Group from &Excel..."
        Me.mnuAlerts.Name = "mnuAlerts"
        Me.mnuAlerts.Text = "&Alerts..."
        '
        'mnuPortfolio
        '
        Me.mnuPortfolio.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuPortfolioTracker, Me.mnuPortfolioTrackerID, Me.mnuIntradayProfile, Me.mnuMaxLoss})
        Me.mnuPortfolio.Name = "mnuPortfolio"
        Me.mnuPortfolio.Text = "&Portfolio"
        Me.mnuPortfolioTracker.Name = "mnuPortfolioTracker"
        Me.mnuPortfolioTracker.Text = "Portfolio &Tracker..."
        Me.mnuPortfolioTrackerID.Name = "mnuPortfolioTrackerID"
        Me.mnuPortfolioTrackerID.Text = "&Intraday Portfolio Tracker..."
        Me.mnuIntradayProfile.Name = "mnuIntradayProfile"
        Me.mnuIntradayProfile.Text = "Intraday Trading &Profile..."
        Me.mnuMaxLoss.Name = "mnuMaxLoss"
        Me.mnuMaxLoss.Text = "&Max Loss..."
        '
        'mnuIntraday
        '
        Me.mnuIntraday.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuDownloadIntraDB, Me.mnuDownloadIntraDBCommodities, Me.mnuIntradaySep1, Me.mnuMarketAction, Me.mnuMarketActionCommodities, Me.mnuStochastics, Me.mnuOBOS, Me.mnuMorningBreakout, Me.mnuIntraQuote, Me.mnuTM1, Me.mnuTM2, Me.mnuIntradayVolumeQuery, Me.mnuIntraStockPicks, Me.mnuIntradaySep2, Me.mnuStockEventViewer, Me.mnuStockAction, Me.mnuIDStockPicker, Me.mnuIntradaySep3, Me.mnuDataWindowSettings})
        Me.mnuIntraday.Name = "mnuIntraday"
        Me.mnuIntraday.Text = "&Intraday"
        Me.mnuDownloadIntraDB.Name = "mnuDownloadIntraDB"
        Me.mnuDownloadIntraDB.Text = "Download Intraday Data (&Stocks)"
        Me.mnuDownloadIntraDBCommodities.Name = "mnuDownloadIntraDBCommodities"
        Me.mnuDownloadIntraDBCommodities.Text = "Download Intraday Data (&Commodities)"
        Me.mnuIntradaySep1.Name = "mnuIntradaySep1"
        Me.mnuMarketAction.Name = "mnuMarketAction"
        Me.mnuMarketAction.Text = "&Market Action (Stocks)"
        Me.mnuMarketActionCommodities.Name = "mnuMarketActionCommodities"
        Me.mnuMarketActionCommodities.Text = "Market Action (C&ommodities)"
        Me.mnuStochastics.Name = "mnuStochastics"
        Me.mnuStochastics.Text = "S&tochastics (R&&D)"
        Me.mnuOBOS.Name = "mnuOBOS"
        Me.mnuOBOS.Text = "Over&bought/Oversold Stocks"
        Me.mnuMorningBreakout.Name = "mnuMorningBreakout"
        Me.mnuMorningBreakout.Text = "Morning B&reakout"
        Me.mnuIntraQuote.Name = "mnuIntraQuote"
        Me.mnuIntraQuote.Text = "Intra &Quote"
        Me.mnuTM1.Name = "mnuTM1"
        Me.mnuTM1.Text = "Trading System Monitor &1"
        Me.mnuTM2.Name = "mnuTM2"
        Me.mnuTM2.Text = "Trading System Monitor &2"
        Me.mnuIntradayVolumeQuery.Name = "mnuIntradayVolumeQuery"
        Me.mnuIntradayVolumeQuery.Text = "Intraday &Volume Query"
        Me.mnuIntraStockPicks.Name = "mnuIntraStockPicks"
        Me.mnuIntraStockPicks.Text = "Intraday Stock &Picks"
        Me.mnuIntradaySep2.Name = "mnuIntradaySep2"
        Me.mnuStockEventViewer.Name = "mnuStockEventViewer"
        Me.mnuStockEventViewer.Text = "Intraday &Action Viewer"
        Me.mnuStockAction.Name = "mnuStockAction"
        Me.mnuStockAction.Text = "Stoc&k Action"
        Me.mnuIDStockPicker.Name = "mnuIDStockPicker"
        Me.mnuIDStockPicker.Text = "Intraday Stock Pick&er"
        Me.mnuIntradaySep3.Name = "mnuIntradaySep3"
        Me.mnuDataWindowSettings.Name = "mnuDataWindowSettings"
        Me.mnuDataWindowSettings.Text = "&Data Window Settings..."
        '
        'mnuAssist
        '
        Me.mnuAssist.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuPTOptionsTrader, Me.mnuDashboard, Me.mnuOptionAssist, Me.mnuSwingAssist, Me.mnuTrendAssistFO, Me.mnuTrendAssistCash, Me.mnuCommodityAssist, Me.mnuPrecisionAssist, Me.mnuAssistSep1, Me.mnuMarketActivity, Me.mnuCommodityActivity, Me.mnuLotSize, Me.mnuPTRecoStocks, Me.mnuPTRecoCommodities, Me.mnuViewDeals, Me.mnuViewProMessages, Me.mnuAssistSep2, Me.mnuProTrader, Me.mnuProGuidelines, Me.mnuProWelcome, Me.mnuAssistSep3, Me.mnuPivotPoint, Me.mnuPivotPointPerformance, Me.mnuRRCalculator, Me.mnuViewReco, Me.mnuRegisterIDSP})
        Me.mnuAssist.Name = "mnuAssist"
        Me.mnuAssist.Text = "&Assist"
        Me.mnuPTOptionsTrader.Name = "mnuPTOptionsTrader"
        Me.mnuPTOptionsTrader.Text = "PT &Option Trader"
        Me.mnuDashboard.Name = "mnuDashboard"
        Me.mnuDashboard.Text = "FENDADEX Trend &Dashboard"
        Me.mnuOptionAssist.Name = "mnuOptionAssist"
        Me.mnuOptionAssist.Text = "O&ption Assist"
        Me.mnuSwingAssist.Name = "mnuSwingAssist"
        Me.mnuSwingAssist.Text = "&Swing Assist"
        Me.mnuTrendAssistFO.Name = "mnuTrendAssistFO"
        Me.mnuTrendAssistFO.Text = "&Trend Assist (F&&O)"
        Me.mnuTrendAssistCash.Name = "mnuTrendAssistCash"
        Me.mnuTrendAssistCash.Text = "Trend Assist (Cas&h)"
        Me.mnuCommodityAssist.Name = "mnuCommodityAssist"
        Me.mnuCommodityAssist.Text = "&Commodity Assist"
        Me.mnuPrecisionAssist.Name = "mnuPrecisionAssist"
        Me.mnuPrecisionAssist.Text = "P&recision Assist"
        Me.mnuAssistSep1.Name = "mnuAssistSep1"
        Me.mnuMarketActivity.Name = "mnuMarketActivity"
        Me.mnuMarketActivity.Text = "F&&O &Market Activity"
        Me.mnuCommodityActivity.Name = "mnuCommodityActivity"
        Me.mnuCommodityActivity.Text = "Commodity Assist &Reports"
        Me.mnuLotSize.Name = "mnuLotSize"
        Me.mnuLotSize.Text = "F&&O &Lot Size"
        Me.mnuPTRecoStocks.Name = "mnuPTRecoStocks"
        Me.mnuPTRecoStocks.Text = "Probable Pattern List (Stoc&ks)"
        Me.mnuPTRecoCommodities.Name = "mnuPTRecoCommodities"
        Me.mnuPTRecoCommodities.Text = "Probable Pattern List (Co&mmodities)"
        Me.mnuViewDeals.Name = "mnuViewDeals"
        Me.mnuViewDeals.Text = "View &Bulk Deals"
        Me.mnuViewProMessages.Name = "mnuViewProMessages"
        Me.mnuViewProMessages.Text = "View Pro M&essages"
        Me.mnuAssistSep2.Name = "mnuAssistSep2"
        Me.mnuProTrader.Name = "mnuProTrader"
        Me.mnuProTrader.Text = "Pro Trader"
        Me.mnuProTrader.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuProTraderInv, Me.mnuProTraderPos, Me.mnuProTraderDer})
        Me.mnuProTraderInv.Name = "mnuProTraderInv"
        Me.mnuProTraderInv.Text = "&Investment"
        Me.mnuProTraderPos.Name = "mnuProTraderPos"
        Me.mnuProTraderPos.Text = "&Positional"
        Me.mnuProTraderDer.Name = "mnuProTraderDer"
        Me.mnuProTraderDer.Text = "&Derivatives"
        Me.mnuProGuidelines.Name = "mnuProGuidelines"
        Me.mnuProGuidelines.Text = "Pro &Guidelines"
        Me.mnuProWelcome.Name = "mnuProWelcome"
        Me.mnuProWelcome.Text = "FENDADEX Pro &Welcome"
        Me.mnuAssistSep3.Name = "mnuAssistSep3"
        Me.mnuPivotPoint.Name = "mnuPivotPoint"
        Me.mnuPivotPoint.Text = "Pivot Po&int"
        Me.mnuPivotPointPerformance.Name = "mnuPivotPointPerformance"
        Me.mnuPivotPointPerformance.Text = "Pivot Point Per&formance"
        Me.mnuRRCalculator.Name = "mnuRRCalculator"
        Me.mnuRRCalculator.Text = "Risk Reward &Calculator"
        Me.mnuViewReco.Name = "mnuViewReco"
        Me.mnuViewReco.Text = "Recomme&ndations"
        Me.mnuRegisterIDSP.Name = "mnuRegisterIDSP"
        Me.mnuRegisterIDSP.Text = "Register Mobile &Number..."
        '
        'mnuTools
        '
        Me.mnuTools.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuToolsSystemSettings, Me.mnuToolsPrepareQuickSearch, Me.mnuCopyDataCD, Me.mnuInstallationAssist, Me.mnuInstallationAssistPro, Me.mnuCompactDB})
        Me.mnuTools.Name = "mnuTools"
        Me.mnuTools.Text = "&Tools"
        Me.mnuToolsSystemSettings.Name = "mnuToolsSystemSettings"
        Me.mnuToolsSystemSettings.Text = "&System Settings..."
        Me.mnuToolsPrepareQuickSearch.Name = "mnuToolsPrepareQuickSearch"
        Me.mnuToolsPrepareQuickSearch.Text = "Prepare &QuickSearch Database"
        Me.mnuCopyDataCD.Name = "mnuCopyDataCD"
        Me.mnuCopyDataCD.Text = "Copy Data from &CD"
        Me.mnuInstallationAssist.Name = "mnuInstallationAssist"
        Me.mnuInstallationAssist.Text = "&Installation Assist..."
        Me.mnuInstallationAssistPro.Name = "mnuInstallationAssistPro"
        Me.mnuInstallationAssistPro.Text = "Installation Assist (&Pro)..."
        Me.mnuCompactDB.Name = "mnuCompactDB"
        Me.mnuCompactDB.Text = "C&ompact Database"
        '
        'mnuAdmin
        '
        Me.mnuAdmin.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuCTMain, Me.mnuProEvents, Me.mnuRecoMain, Me.mnuUpdateIntraStockPicks, Me.mnuRegisteredMobileNumbers, Me.mnuDBDumpData})
        Me.mnuAdmin.Name = "mnuAdmin"
        Me.mnuAdmin.Text = "A&dmin"
        Me.mnuCTMain.Name = "mnuCTMain"
        Me.mnuCTMain.Text = "&Commodity Assist (Admin)"
        Me.mnuProEvents.Name = "mnuProEvents"
        Me.mnuProEvents.Text = "Pro &Events"
        Me.mnuRecoMain.Name = "mnuRecoMain"
        Me.mnuRecoMain.Text = "&Recommendation Management"
        Me.mnuUpdateIntraStockPicks.Name = "mnuUpdateIntraStockPicks"
        Me.mnuUpdateIntraStockPicks.Text = "&Update Intra Stock Picks"
        Me.mnuRegisteredMobileNumbers.Name = "mnuRegisteredMobileNumbers"
        Me.mnuRegisteredMobileNumbers.Text = "Registered &Mobile Numbers"
        Me.mnuDBDumpData.Name = "mnuDBDumpData"
        Me.mnuDBDumpData.Text = "&Dump Data to Server"
        '
        'mnuHelp
        '
        Me.mnuHelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuHelpTradingSystems, Me.mnuHelpLicence})
        Me.mnuHelp.Name = "mnuHelp"
        Me.mnuHelp.Text = "&Help"
        Me.mnuHelpTradingSystems.Name = "mnuHelpTradingSystems"
        Me.mnuHelpTradingSystems.Text = "Help on &Trading Systems"
        Me.mnuHelpLicence.Name = "mnuHelpLicence"
        Me.mnuHelpLicence.Text = "Display &Licence Information"
        '
        'tbMain
        '
        Me.tbMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tbbFileOpenBrowse, Me.tbbFileOpenSearch, Me.tbbSep1, Me.tbbSave, Me.tbbPrintPreview, Me.tbbFundInfo, Me.tbbRefresh, Me.tbbAlert, Me.tbbCopy, Me.tbbToggleDataWindow, Me.tbbSep2, Me.tbbOpenPortfolio, Me.tbbOpenPortfolioID, Me.tbbSep3, Me.tbbToggleTM, Me.tbbCursorCrossHair, Me.tbbCursorPointer, Me.tbbPriceLine, Me.tbbDrawTrendline, Me.tbbDrawText, Me.tbbDrawCircle, Me.tbbDrawFibo, Me.tbbDrawTriangle, Me.tbbDrawRect, Me.tbbDrawErrorChannel, Me.tbbDrawHorizLine, Me.tbbDrawVertline, Me.tbbColor, Me.tbbImage, Me.tbbZoomAll, Me.tbbCandleCount, Me.tbbSep4, Me.tbbComment})
        Me.tbMain.Location = New System.Drawing.Point(0, 24)
        Me.tbMain.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Flow
        Me.tbMain.Name = "tbMain"
        Me.tbMain.Size = New System.Drawing.Size(1024, 25)
        Me.tbMain.TabIndex = 1
        Me.tbbFileOpenBrowse.Name = "fileopenbrowse"
        Me.tbbFileOpenBrowse.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tbbFileOpenBrowse.Text = "Browse"
        Me.tbbFileOpenSearch.Name = "fileopensearch"
        Me.tbbFileOpenSearch.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tbbFileOpenSearch.Text = "Search"
        Me.tbbSep1.Name = "tbbSep1"
        Me.tbbSave.Name = "save"
        Me.tbbSave.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tbbSave.Text = "Save"
        Me.tbbPrintPreview.Name = "printpreview"
        Me.tbbPrintPreview.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tbbPrintPreview.Text = "Preview"
        Me.tbbFundInfo.Name = "fundinfo"
        Me.tbbFundInfo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tbbFundInfo.Text = "Fund. Info"
        Me.tbbRefresh.Name = "refresh"
        Me.tbbRefresh.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tbbRefresh.Text = "Refresh"
        Me.tbbAlert.Name = "alert"
        Me.tbbAlert.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tbbAlert.Text = "Alert"
        Me.tbbCopy.Name = "copy"
        Me.tbbCopy.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tbbCopy.Text = "Copy"
        Me.tbbToggleDataWindow.Name = "toggledatawindow"
        Me.tbbToggleDataWindow.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tbbToggleDataWindow.Text = "Data Window"
        Me.tbbSep2.Name = "tbbSep2"
        Me.tbbOpenPortfolio.Name = "openportfolio"
        Me.tbbOpenPortfolio.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tbbOpenPortfolio.Text = "Portfolio"
        Me.tbbOpenPortfolioID.Name = "openportfolioid"
        Me.tbbOpenPortfolioID.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tbbOpenPortfolioID.Text = "Intraday Portfolio"
        Me.tbbSep3.Name = "tbbSep3"
        Me.tbbToggleTM.Name = "toggletm"
        Me.tbbToggleTM.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tbbToggleTM.Text = "TM"
        Me.tbbCursorCrossHair.Name = "tbbCursorCrossHair"
        Me.tbbCursorCrossHair.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tbbCursorCrossHair.Text = "Crosshair"
        Me.tbbCursorPointer.Name = "tbbCursorPointer"
        Me.tbbCursorPointer.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tbbCursorPointer.Text = "Pointer"
        Me.tbbPriceLine.Name = "tbbPriceLine"
        Me.tbbPriceLine.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tbbPriceLine.Text = "Price Line"
        Me.tbbDrawTrendline.Name = "tbbDrawTrendline"
        Me.tbbDrawTrendline.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tbbDrawTrendline.Text = "Trendline"
        Me.tbbDrawText.Name = "tbbDrawText"
        Me.tbbDrawText.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tbbDrawText.Text = "Text"
        Me.tbbDrawCircle.Name = "tbbDrawCircle"
        Me.tbbDrawCircle.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tbbDrawCircle.Text = "Circle"
        Me.tbbDrawFibo.Name = "tbbDrawFibo"
        Me.tbbDrawFibo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tbbDrawFibo.Text = "Fibonacci"
        Me.tbbDrawTriangle.Name = "tbbDrawTriangle"
        Me.tbbDrawTriangle.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tbbDrawTriangle.Text = "Triangle"
        Me.tbbDrawRect.Name = "tbbDrawRect"
        Me.tbbDrawRect.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tbbDrawRect.Text = "Rectangle"
        Me.tbbDrawErrorChannel.Name = "tbbDrawErrorChannel"
        Me.tbbDrawErrorChannel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tbbDrawErrorChannel.Text = "Error Channel"
        Me.tbbDrawHorizLine.Name = "tbbDrawHorizLine"
        Me.tbbDrawHorizLine.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tbbDrawHorizLine.Text = "H Line"
        Me.tbbDrawVertline.Name = "tbbDrawVertline"
        Me.tbbDrawVertline.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tbbDrawVertline.Text = "V Line"
        Me.tbbColor.Name = "tbbColor"
        Me.tbbColor.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tbbColor.Text = "Color"
        Me.tbbImage.Name = "tbbImage"
        Me.tbbImage.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tbbImage.Text = "Image"
        Me.tbbZoomAll.Name = "tbbZoomAll"
        Me.tbbZoomAll.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tbbZoomAll.Text = "Zoom All"
        Me.tbbCandleCount.Name = "tbbCandleCount"
        Me.tbbCandleCount.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tbbCandleCount.Text = "Candle Count"
        Me.tbbSep4.Name = "tbbSep4"
        Me.tbbComment.Name = "stockcomment"
        Me.tbbComment.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tbbComment.Text = "Comment"
        '
        'stsMain
        '
        Me.stsMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lblIntradayMsg})
        Me.stsMain.Location = New System.Drawing.Point(0, 706)
        Me.stsMain.Name = "stsMain"
        Me.stsMain.Size = New System.Drawing.Size(1024, 22)
        Me.stsMain.TabIndex = 3
        '
        'lblIntradayMsg
        '
        Me.lblIntradayMsg.Name = "lblIntradayMsg"
        Me.lblIntradayMsg.Spring = True
        Me.lblIntradayMsg.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tabIntraday
        '
        Me.tabIntraday.Controls.Add(Me.tabMessages)
        Me.tabIntraday.Controls.Add(Me.tabRiskMgmt)
        Me.tabIntraday.Controls.Add(Me.tabRisk)
        Me.tabIntraday.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.tabIntraday.Name = "tabIntraday"
        Me.tabIntraday.Size = New System.Drawing.Size(1024, 120)
        Me.tabIntraday.TabIndex = 2
        Me.tabIntraday.Visible = False
        '
        'tabMessages
        '
        Me.tabMessages.Controls.Add(Me.lstIntradayMsg)
        Me.tabMessages.Name = "tabMessages"
        Me.tabMessages.Text = "Messages"
        '
        'lstIntradayMsg
        '
        Me.lstIntradayMsg.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstIntradayMsg.HorizontalScrollbar = True
        Me.lstIntradayMsg.Name = "lstIntradayMsg"
        '
        'tabRiskMgmt
        '
        Me.tabRiskMgmt.Controls.Add(Me.lstRiskMgmt)
        Me.tabRiskMgmt.Name = "tabRiskMgmt"
        Me.tabRiskMgmt.Text = "Risk Management"
        '
        'lstRiskMgmt
        '
        Me.lstRiskMgmt.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstRiskMgmt.HorizontalScrollbar = True
        Me.lstRiskMgmt.Name = "lstRiskMgmt"
        '
        'tabRisk
        '
        Me.tabRisk.Controls.Add(Me.lstRisk)
        Me.tabRisk.Name = "tabRisk"
        Me.tabRisk.Text = "Errors"
        '
        'lstRisk
        '
        Me.lstRisk.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstRisk.HorizontalScrollbar = True
        Me.lstRisk.Name = "lstRisk"
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1024, 728)
        Me.Controls.Add(Me.tabIntraday)
        Me.Controls.Add(Me.stsMain)
        Me.Controls.Add(Me.tbMain)
        Me.Controls.Add(Me.mnuMain)
        Me.IsMdiContainer = True
        Me.MainMenuStrip = Me.mnuMain
        Me.Name = "frmMain"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.mnuMain.ResumeLayout(False)
        Me.mnuMain.PerformLayout()
        Me.tbMain.ResumeLayout(False)
        Me.tbMain.PerformLayout()
        Me.stsMain.ResumeLayout(False)
        Me.stsMain.PerformLayout()
        Me.tabIntraday.ResumeLayout(False)
        Me.tabMessages.ResumeLayout(False)
        Me.tabRiskMgmt.ResumeLayout(False)
        Me.tabRisk.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents mnuMain As System.Windows.Forms.MenuStrip
    Friend WithEvents tbMain As System.Windows.Forms.ToolStrip
    Friend WithEvents mnuFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFileOpenBrowse As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFileOpenSearch As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFileOpenIntraday As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFileOpenIntradayOptions As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuChart As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuComment As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDeliveryData As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuScanner As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuScannerSep1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuScannerTS As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuScannerParam As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuScannerHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuScannerSep2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuDefineTS As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDefineGroups As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCreateSGFromExcel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAlerts As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPortfolio As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPortfolioTracker As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPortfolioTrackerID As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuIntradayProfile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMaxLoss As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuIntraday As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDownloadIntraDB As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDownloadIntraDBCommodities As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuIntradaySep1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuMarketAction As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMarketActionCommodities As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuStochastics As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuOBOS As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMorningBreakout As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuIntraQuote As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuTM1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuTM2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuIntradayVolumeQuery As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuIntraStockPicks As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuIntradaySep2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuStockEventViewer As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuStockAction As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuIDStockPicker As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuIntradaySep3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuDataWindowSettings As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAssist As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPTOptionsTrader As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDashboard As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuOptionAssist As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSwingAssist As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuTrendAssistFO As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuTrendAssistCash As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCommodityAssist As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPrecisionAssist As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAssistSep1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuMarketActivity As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCommodityActivity As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuLotSize As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPTRecoStocks As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPTRecoCommodities As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuViewDeals As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuViewProMessages As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAssistSep2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuProTrader As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuProTraderInv As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuProTraderPos As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuProTraderDer As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuProGuidelines As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuProWelcome As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAssistSep3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuPivotPoint As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPivotPointPerformance As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRRCalculator As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuViewReco As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRegisterIDSP As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuTools As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuToolsSystemSettings As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuToolsPrepareQuickSearch As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCopyDataCD As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuInstallationAssist As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuInstallationAssistPro As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCompactDB As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAdmin As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCTMain As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuProEvents As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRecoMain As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuUpdateIntraStockPicks As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRegisteredMobileNumbers As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDBDumpData As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelpTradingSystems As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelpLicence As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tbbFileOpenBrowse As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbbFileOpenSearch As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbbSep1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tbbSave As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbbPrintPreview As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbbFundInfo As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbbRefresh As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbbAlert As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbbCopy As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbbToggleDataWindow As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbbSep2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tbbOpenPortfolio As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbbOpenPortfolioID As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbbSep3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tbbToggleTM As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbbCursorCrossHair As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbbCursorPointer As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbbPriceLine As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbbDrawTrendline As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbbDrawText As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbbDrawCircle As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbbDrawFibo As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbbDrawTriangle As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbbDrawRect As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbbDrawErrorChannel As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbbDrawHorizLine As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbbDrawVertline As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbbColor As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbbImage As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbbZoomAll As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbbCandleCount As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbbSep4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tbbComment As System.Windows.Forms.ToolStripButton

    Friend WithEvents stsMain As System.Windows.Forms.StatusStrip
    Friend WithEvents lblIntradayMsg As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tabIntraday As System.Windows.Forms.TabControl
    Friend WithEvents tabMessages As System.Windows.Forms.TabPage
    Friend WithEvents lstIntradayMsg As System.Windows.Forms.ListBox
    Friend WithEvents tabRiskMgmt As System.Windows.Forms.TabPage
    Friend WithEvents lstRiskMgmt As System.Windows.Forms.ListBox
    Friend WithEvents tabRisk As System.Windows.Forms.TabPage
    Friend WithEvents lstRisk As System.Windows.Forms.ListBox
End Class
