Imports System.ComponentModel
Imports Easychart.Finance
Imports Easychart.Finance.Objects
Imports System.Drawing.Imaging
Imports System.IO
Imports System.Threading
Imports Easychart.Finance.DataProvider
Imports System.Math

Partial Public Class frmChart
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' The designer may regenerate this region and overwrite hand edits, including the plain fields
    ''' declared among the controls.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Because this field is WithEvents, any Handles clause bound to it follows whatever ComboBox
    ''' is assigned here, and assigning a new instance detaches those handlers from the old control.
    ''' </summary>
    Friend WithEvents cboPeriodicity As System.Windows.Forms.ComboBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents sizetool As Easychart.Finance.Win.SizeToolControl
    ''' <summary>
    ''' Friend lets other code in the same assembly reach these controls directly, so changing their
    ''' names or types can break callers outside this form.
    ''' </summary>
    Friend WithEvents toolpanel As Easychart.Finance.Objects.ObjectToolPanel
    Friend WithEvents ObjectTree As Easychart.Finance.Objects.ObjectTree
    ''' <summary>
    ''' Private, unlike the Friend controls, so only this form can reach or replace the manager and
    ''' its Handles bindings.
    ''' </summary>
    Private WithEvents Manager As Easychart.Finance.Objects.ObjectManager
    ''' <summary>
    ''' A PropertyGrid shows and edits the public properties of the object assigned to its own
    ''' SelectedObject property, through reflection.
    ''' </summary>
    Friend WithEvents pg As System.Windows.Forms.PropertyGrid
    ''' <summary>
    ''' A Windows Forms timer ticks on the UI thread through the message loop, so its handler may
    ''' use controls, and a slow handler delays later ticks rather than overlapping them.
    ''' </summary>
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    ''' <summary>
    ''' ContextMenu is the older Windows Forms menu type, so its entries are MenuItem objects rather
    ''' than ToolStripMenuItem.
    ''' </summary>
    Friend WithEvents ContextMenu1 As System.Windows.Forms.ContextMenu

    Friend WithEvents mnuAddToFavourites As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAddAlert As System.Windows.Forms.MenuItem

    Friend WithEvents Button1 As System.Windows.Forms.Button
    ''' <summary>
    ''' An ImageList keeps its images in order, and controls that point to images by index show a
    ''' different image if that order changes.
    ''' </summary>
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents mnuZoom As System.Windows.Forms.MenuItem
    Friend WithEvents mnuResetZoom As System.Windows.Forms.MenuItem

    ''' <summary>
    ''' This field is separate from the PropertyGrid's own SelectedObject property, so setting it
    ''' does not change what pg shows. It is not WithEvents, so no Handles clause can bind to its
    ''' events.
    ''' </summary>
    Private SelectedObject As Easychart.Finance.Objects.BaseObject

    ''' <summary>
    ''' A Private Const is fixed when the code is compiled, is used only inside this class and never
    ''' changes while the program runs.
    ''' </summary>
    Private Const ID_STOCKBARS As Integer = 100
    ''' <summary>
    ''' Code running on this thread must not touch form controls directly; it has to marshal control
    ''' access back through Invoke or BeginInvoke.
    ''' </summary>
    Private t As System.Threading.Thread
    ''' <summary>
    ''' Declared with the base type, so any DataManagerBase subclass can be stored here, but code
    ''' can only call the base type's members through this field.
    ''' </summary>
    Private dmMeta As DataManagerBase

    Private SelectedImageFile As String
    ''' <summary>
    ''' Public String fields start as Nothing, not an empty string, until some code assigns them.
    ''' </summary>
    Public myGuid As String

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
    Public ChartDataPeriodicity As MetaStockTimeFrame
    ''' <summary>
    ''' Single keeps about seven significant digits and starts at 0 until it is assigned.
    ''' </summary>
    Public ChartDataInterval As Single
    Public msSavePath As String
    Private msFormulas As String
    Private msAreaSize As String
    Friend WithEvents mnuAddEditIndicators As System.Windows.Forms.MenuItem
    Public SecuritySymbol As String
    Public SecurityName As String
    Public SecurityFilename As String
    Public SecurityFilePath As String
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
    ''' <summary>
    ''' A PictureBox raises Click like a button but cannot take keyboard focus, so the keyboard
    ''' alone cannot reach this close control.
    ''' </summary>
    Friend WithEvents btnClose As System.Windows.Forms.PictureBox
    ''' <summary>
    ''' A ToolTip component stores each control's text through SetToolTip, so the text is not held
    ''' on the controls themselves.
    ''' </summary>
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAddOI As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAddOIChange As System.Windows.Forms.MenuItem
    Friend WithEvents cmdNext As System.Windows.Forms.Button
    Friend WithEvents cmdPrev As System.Windows.Forms.Button
    ''' <summary>
    ''' The range ends are kept as text rather than Date, so the fields themselves check no date
    ''' format and no order between from and to.
    ''' </summary>
    Private msDateFrom As String
    Private msDateTo As String
    Private msStockGroup As String
    ''' <summary>
    ''' Boolean fields start as False, so the group counts as not a favourite until some code sets
    ''' this.
    ''' </summary>
    Private mbGroupIsFav As Boolean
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
    Friend WithEvents Button2 As System.Windows.Forms.Button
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
    ''' <summary>
    ''' MenuItem and Label resolve here only through a project-level import of System.Windows.Forms,
    ''' since this file does not import that namespace.
    ''' </summary>
    Friend WithEvents mnu52wHigh As MenuItem
    Friend WithEvents mnu52WLow As MenuItem
    Friend WithEvents lblDir As Label
    ''' <summary>
    ''' Any code can write this Public Double directly, and it stays 0 until assigned.
    ''' </summary>
    Public mdClose As Double
    Friend WithEvents mnuAddOIChangePercent As MenuItem
    Friend WithEvents mnuPractical As MenuItem
    Friend WithEvents mnuPSView As MenuItem
    Friend WithEvents mnuPSNew As MenuItem
    Friend WithEvents mnuAL1Text As MenuItem
    Friend WithEvents mnuAL2Text As MenuItem
    Friend WithEvents mnuAL3Text As MenuItem
    ''' <summary>
    ''' Public and False by default, so the chart counts as not intraday unless a caller sets it.
    ''' </summary>
    Public mbIntraday As Boolean

#End Region

End Class
