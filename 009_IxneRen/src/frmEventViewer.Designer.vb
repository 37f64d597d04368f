<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEventViewer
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEventViewer))
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.lvEvents = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colStockClose = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colStockStopLoss = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colStockGainLoss = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader4 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader3 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader5 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader8 = New System.Windows.Forms.ColumnHeader()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.lvOptions = New System.Windows.Forms.ListView()
        Me.ColumnHeader6 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader7 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colOptClose = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colOptSignal = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colOptGainLoss = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader12 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader13 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'cmdClose
        '
        Me.cmdClose.Location = New System.Drawing.Point(573, 156)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(75, 23)
        Me.cmdClose.TabIndex = 0
        Me.cmdClose.Text = "Close"
        Me.cmdClose.UseVisualStyleBackColor = True
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        Me.Timer1.Interval = 60000
        '
        'lvEvents
        '
        Me.lvEvents.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.colStockClose, Me.colStockStopLoss, Me.colStockGainLoss, Me.ColumnHeader4, Me.ColumnHeader3, Me.ColumnHeader5, Me.ColumnHeader8})
        Me.lvEvents.FullRowSelect = True
        Me.lvEvents.GridLines = True
        Me.lvEvents.HideSelection = False
        Me.lvEvents.Location = New System.Drawing.Point(1, 3)
        Me.lvEvents.Name = "lvEvents"
        Me.lvEvents.Size = New System.Drawing.Size(728, 118)
        Me.lvEvents.TabIndex = 1
        Me.lvEvents.UseCompatibleStateImageBehavior = False
        Me.lvEvents.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Time"
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Stock"
        Me.ColumnHeader2.Width = 120
        '
        'colStockClose
        '
        Me.colStockClose.Text = "Close"
        Me.colStockClose.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'colStockStopLoss
        '
        Me.colStockStopLoss.Text = "Stop loss"
        Me.colStockStopLoss.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.colStockStopLoss.Width = 0
        '
        'colStockGainLoss
        '
        Me.colStockGainLoss.DisplayIndex = 7
        Me.colStockGainLoss.Text = "Gain/Loss"
        Me.colStockGainLoss.Width = 0
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.DisplayIndex = 8
        Me.ColumnHeader4.Text = "Event"
        Me.ColumnHeader4.Width = 250
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.DisplayIndex = 4
        Me.ColumnHeader3.Text = "Status"
        Me.ColumnHeader3.Width = 120
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.DisplayIndex = 5
        Me.ColumnHeader5.Text = "Sq. Off Time"
        Me.ColumnHeader5.Width = 80
        '
        'ColumnHeader8
        '
        Me.ColumnHeader8.DisplayIndex = 6
        Me.ColumnHeader8.Text = "Sq. Off Price"
        Me.ColumnHeader8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader8.Width = 80
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(654, 127)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 18
        Me.Button1.Text = "Open"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(11, 127)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(139, 23)
        Me.Button2.TabIndex = 19
        Me.Button2.Text = "How to use this feature?"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(156, 127)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(139, 23)
        Me.Button3.TabIndex = 20
        Me.Button3.Text = "Performance"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'lvOptions
        '
        Me.lvOptions.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader6, Me.ColumnHeader7, Me.colOptClose, Me.colOptSignal, Me.colOptGainLoss, Me.ColumnHeader12, Me.ColumnHeader13})
        Me.lvOptions.FullRowSelect = True
        Me.lvOptions.GridLines = True
        Me.lvOptions.HideSelection = False
        Me.lvOptions.Location = New System.Drawing.Point(1, 156)
        Me.lvOptions.Name = "lvOptions"
        Me.lvOptions.Size = New System.Drawing.Size(647, 118)
        Me.lvOptions.TabIndex = 22
        Me.lvOptions.UseCompatibleStateImageBehavior = False
        Me.lvOptions.View = System.Windows.Forms.View.Details
        Me.lvOptions.Visible = False
        '
        'ColumnHeader6
        '
        Me.ColumnHeader6.Text = "Time"
        '
        'ColumnHeader7
        '
        Me.ColumnHeader7.Text = "Option"
        Me.ColumnHeader7.Width = 150
        '
        'colOptClose
        '
        Me.colOptClose.Text = "Close"
        Me.colOptClose.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'colOptSignal
        '
        Me.colOptSignal.Text = "Event"
        Me.colOptSignal.Width = 50
        '
        'colOptGainLoss
        '
        Me.colOptGainLoss.Text = "Gain/Loss"
        Me.colOptGainLoss.Width = 70
        '
        'ColumnHeader12
        '
        Me.ColumnHeader12.Text = "Sq Off Time"
        Me.ColumnHeader12.Width = 80
        '
        'ColumnHeader13
        '
        Me.ColumnHeader13.Text = "Sq Off Price"
        Me.ColumnHeader13.Width = 80
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(573, 280)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(75, 23)
        Me.Button4.TabIndex = 23
        Me.Button4.Text = "Open"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.ForeColor = System.Drawing.Color.Red
        Me.Label2.Location = New System.Drawing.Point(12, 156)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(477, 115)
        Me.Label2.TabIndex = 24
        Me.Label2.Text = resources.GetString("Label2.Text")
        '
        'frmEventViewer
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(732, 276)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.lvOptions)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.lvEvents)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.cmdClose)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frmEventViewer"
        Me.ShowInTaskbar = False
        Me.Text = "Intraday Action Viewer"
        Me.TopMost = True
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents lvEvents As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents colStockClose As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents colStockStopLoss As System.Windows.Forms.ColumnHeader
    Friend WithEvents lvOptions As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader6 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader7 As System.Windows.Forms.ColumnHeader
    Friend WithEvents colOptClose As System.Windows.Forms.ColumnHeader
    Friend WithEvents colOptSignal As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader12 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader13 As System.Windows.Forms.ColumnHeader
    Friend WithEvents colStockGainLoss As System.Windows.Forms.ColumnHeader
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents colOptGainLoss As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader8 As System.Windows.Forms.ColumnHeader
End Class
