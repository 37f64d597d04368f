' Holds the designer-side part of a Windows Forms form: its control fields, some form-level state,
' a Dispose override and a constructor that builds the controls. Disposal releases the designer
' component container before handing off to the base form. The controls are declared WithEvents,
' so Handles clauses can bind to their events.
Imports Easychart.Finance
Imports Easychart.Finance.Win
Imports OfficeOpenXml
Imports Newtonsoft.Json


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmPortfolioMaster
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' components stays Nothing when no designer component was added, and it is only disposed
        ' on the explicit disposing path, not from the finalizer.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs on both paths.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents colSL As System.Windows.Forms.ColumnHeader
    Friend WithEvents colTarget As System.Windows.Forms.ColumnHeader
    Friend WithEvents cmdSetSLTarget As System.Windows.Forms.Button
    Friend WithEvents colRemarks As System.Windows.Forms.ColumnHeader
    Friend WithEvents colPeriodicity As System.Windows.Forms.ColumnHeader
    Friend WithEvents colTimeTarget As System.Windows.Forms.ColumnHeader
    Friend WithEvents colStrength As System.Windows.Forms.ColumnHeader
    Friend WithEvents lvPMM As System.Windows.Forms.ListView
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents colMsg As System.Windows.Forms.ColumnHeader
    Friend WithEvents colReward As System.Windows.Forms.ColumnHeader
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents lblCurrentValuation As System.Windows.Forms.Label
    Friend WithEvents lblCurrentValPercent As System.Windows.Forms.Label
    Friend WithEvents colTaxStatus As ColumnHeader

    Public msSelectedPortfolio As Object = Nothing
    ''' <summary>
    ''' Starts at -1, outside the range of valid column indices.
    ''' </summary>
    Private sortColumn As Integer = -1
    Private mbIntraday As Boolean = False
    Private collStocks As New Collection
    Private bPortIsOptions As Boolean = False
    Private mbLoading As Boolean = True

    ''' <summary>
    ''' The control fields stay Nothing until InitializeComponent has run.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub
End Class
