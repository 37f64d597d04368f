Imports Easychart.Finance.Win
Imports Easychart.Finance
Imports Easychart.Finance.DataProvider
Imports Easychart.Finance.Objects

Partial Public Class frmChart
    Inherits System.Windows.Forms.Form

    Private msRightClickBarDate As String = ""


    Public OriginalChartDataInterval As Single = 0
    Public msDateFormat As String = "dd.MM.yyyy"
#Region "Windows Form Designer generated code "
#Region "Code from VB6 RichClientArea"
    Private SelectedColor As Color = Color.Black
    ''' <summary>
    ''' Field initializers run after MyBase.New but before InitializeComponent, so this takes the
    ''' form's font as it was at that point, not any font the designer sets later.
    ''' </summary>
    Private SelectedFont As Font = Me.Font
    Private Weight As Integer = 1

#End Region

#Region "Indicator Properties Dialog"

    Private bTimer1Load As Boolean = True

    Public mbAreaZoomed As Boolean = False

    Private mbInRefresh As Boolean = False


#End Region

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'We must load the plugin and check the existance of plugin
        PluginManager.Load(FormulaHelper.Root & "Plugins\")

        ' -1 means no match; if no PeriodicityDisplay entry has the chosen periodicity, the combo
        ' box is left with no selection.
        Dim i As Integer, SelectedIndex As Integer = -1

        'Initialize the combobox

        ChartDataPeriodicity = MetaStockTimeFrame.Day

        cboPeriodicity.DisplayMember = "Text"
        ' Items go in in array order, so combo index i matches PeriodicityDisplay(i); if several
        ' entries share the periodicity value, the last match wins.
        For i = 0 To UBound(PeriodicityDisplay) Step 1
            cboPeriodicity.Items.Add(PeriodicityDisplay(i).Text)
            If PeriodicityDisplay(i).Value = ChartDataPeriodicity Then SelectedIndex = i

        Next i

        If SelectedIndex <> -1 Then cboPeriodicity.SelectedIndex = SelectedIndex

        ' A new identifier is made for every form instance, so each chart window has its own
        ' value.
        myGuid = System.Guid.NewGuid.ToString

    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are released only on an explicit Dispose, never from the finalizer path.
        If disposing Then
            ' components may be Nothing when the designer created no container-owned components.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer

#End Region

    Public WithEvents chart As Easychart.Finance.Win.ChartWinControl

End Class
