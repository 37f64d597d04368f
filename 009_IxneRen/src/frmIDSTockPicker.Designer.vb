<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmIDSTockPicker
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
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

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.cmdSearch = New System.Windows.Forms.Button()
        Me.rbIDTopVolume = New System.Windows.Forms.RadioButton()
        Me.lvStocks = New System.Windows.Forms.ListView()
        Me.colStockCode = CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader)
        Me.colStockName = CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader)
        Me.colVolume = CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader)
        Me.colPath = CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader)
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.txtDate = New System.Windows.Forms.TextBox()
        Me.lblDate = New System.Windows.Forms.Label()
        Me.txtNrItems = New System.Windows.Forms.TextBox()
        Me.lblItems = New System.Windows.Forms.Label()
        Me.cmdOpen = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtSumTime = New BELRATO.TimeControl()
        Me.rbGLPrevious = New System.Windows.Forms.RadioButton()
        Me.lvGainers = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader4 = CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader7 = CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader8 = CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader9 = CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader11 = CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader)
        Me.lvLoosers = New System.Windows.Forms.ListView()
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader5 = CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader6 = CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader10 = CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader12 = CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader)
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtGLPercent = New System.Windows.Forms.TextBox()
        Me.cmdPerformance = New System.Windows.Forms.Button()
        Me.SuspendLayout
        '
        'cmdClose
        '
        Me.cmdClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdClose.Location = New System.Drawing.Point(623, 2)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(75, 23)
        Me.cmdClose.TabIndex = 0
        Me.cmdClose.Text = "Close"
        Me.cmdClose.UseVisualStyleBackColor = true
        '
        'cmdSearch
        '
        Me.cmdSearch.Location = New System.Drawing.Point(542, 2)
        Me.cmdSearch.Name = "cmdSearch"
        Me.cmdSearch.Size = New System.Drawing.Size(75, 23)
        Me.cmdSearch.TabIndex = 1
        Me.cmdSearch.Text = "Search"
        Me.cmdSearch.UseVisualStyleBackColor = true
        '
        'rbIDTopVolume
        '
        Me.rbIDTopVolume.AutoSize = true
        Me.rbIDTopVolume.Checked = true
        Me.rbIDTopVolume.Location = New System.Drawing.Point(12, 8)
        Me.rbIDTopVolume.Name = "rbIDTopVolume"
        Me.rbIDTopVolume.Size = New System.Drawing.Size(136, 17)
        Me.rbIDTopVolume.TabIndex = 2
        Me.rbIDTopVolume.TabStop = true
        Me.rbIDTopVolume.Text = "Volume wise top stocks"
        Me.rbIDTopVolume.UseVisualStyleBackColor = true
        '
        'lvStocks
        '
        Me.lvStocks.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colStockCode, Me.colStockName, Me.colVolume, Me.colPath})
        Me.lvStocks.FullRowSelect = true
        Me.lvStocks.GridLines = true
        Me.lvStocks.Location = New System.Drawing.Point(12, 80)
        Me.lvStocks.Name = "lvStocks"
        Me.lvStocks.Size = New System.Drawing.Size(686, 228)
        Me.lvStocks.Sorting = System.Windows.Forms.SortOrder.Descending
        Me.lvStocks.TabIndex = 5
        Me.lvStocks.UseCompatibleStateImageBehavior = false
        Me.lvStocks.View = System.Windows.Forms.View.Details
        '
        'colStockCode
        '
        Me.colStockCode.Text = "Stock Code"
        Me.colStockCode.Width = 100
        '
        'colStockName
        '
        Me.colStockName.Text = "Name"
        Me.colStockName.Width = 150
        '
        'colVolume
        '
        Me.colVolume.Text = "Volume"
        '
        'colPath
        '
        Me.colPath.Text = "Path"
        Me.colPath.Width = 0
        '
        'lblStatus
        '
        Me.lblStatus.AutoSize = true
        Me.lblStatus.Location = New System.Drawing.Point(539, 32)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(0, 13)
        Me.lblStatus.TabIndex = 6
        '
        'txtDate
        '
        Me.txtDate.Location = New System.Drawing.Point(77, 51)
        Me.txtDate.Name = "txtDate"
        Me.txtDate.Size = New System.Drawing.Size(83, 20)
        Me.txtDate.TabIndex = 8
        '
        'lblDate
        '
        Me.lblDate.AutoSize = true
        Me.lblDate.Location = New System.Drawing.Point(17, 54)
        Me.lblDate.Name = "lblDate"
        Me.lblDate.Size = New System.Drawing.Size(30, 13)
        Me.lblDate.TabIndex = 7
        Me.lblDate.Text = "Date"
        '
        'txtNrItems
        '
        Me.txtNrItems.Location = New System.Drawing.Point(273, 54)
        Me.txtNrItems.Name = "txtNrItems"
        Me.txtNrItems.Size = New System.Drawing.Size(43, 20)
        Me.txtNrItems.TabIndex = 10
        Me.txtNrItems.Text = "15"
        '
        'lblItems
        '
        Me.lblItems.AutoSize = true
        Me.lblItems.Location = New System.Drawing.Point(166, 57)
        Me.lblItems.Name = "lblItems"
        Me.lblItems.Size = New System.Drawing.Size(101, 13)
        Me.lblItems.TabIndex = 9
        Me.lblItems.Text = "Nr. of Items to show"
        '
        'cmdOpen
        '
        Me.cmdOpen.Location = New System.Drawing.Point(12, 314)
        Me.cmdOpen.Name = "cmdOpen"
        Me.cmdOpen.Size = New System.Drawing.Size(75, 23)
        Me.cmdOpen.TabIndex = 11
        Me.cmdOpen.Text = "Open"
        Me.cmdOpen.UseVisualStyleBackColor = true
        '
        'Label1
        '
        Me.Label1.AutoSize = true
        Me.Label1.Location = New System.Drawing.Point(12, 32)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(59, 13)
        Me.Label1.TabIndex = 12
        Me.Label1.Text = "Summation"
        '
        'txtSumTime
        '
        Me.txtSumTime.Location = New System.Drawing.Point(77, 25)
        Me.txtSumTime.Name = "txtSumTime"
        Me.txtSumTime.Size = New System.Drawing.Size(39, 20)
        Me.txtSumTime.TabIndex = 13
        '
        'rbGLPrevious
        '
        Me.rbGLPrevious.AutoSize = true
        Me.rbGLPrevious.Location = New System.Drawing.Point(12, 343)
        Me.rbGLPrevious.Name = "rbGLPrevious"
        Me.rbGLPrevious.Size = New System.Drawing.Size(246, 17)
        Me.rbGLPrevious.TabIndex = 14
        Me.rbGLPrevious.Text = "Gainers/Loosers compared to previous session"
        Me.rbGLPrevious.UseVisualStyleBackColor = true
        '
        'lvGainers
        '
        Me.lvGainers.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader4, Me.ColumnHeader7, Me.ColumnHeader8, Me.ColumnHeader9, Me.ColumnHeader11})
        Me.lvGainers.FullRowSelect = true
        Me.lvGainers.GridLines = true
        Me.lvGainers.Location = New System.Drawing.Point(12, 366)
        Me.lvGainers.Name = "lvGainers"
        Me.lvGainers.Size = New System.Drawing.Size(295, 185)
        Me.lvGainers.Sorting = System.Windows.Forms.SortOrder.Descending
        Me.lvGainers.TabIndex = 15
        Me.lvGainers.UseCompatibleStateImageBehavior = false
        Me.lvGainers.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Stock Code"
        Me.ColumnHeader1.Width = 100
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "Path"
        Me.ColumnHeader4.Width = 0
        '
        'ColumnHeader7
        '
        Me.ColumnHeader7.Text = "CMP"
        '
        'ColumnHeader8
        '
        Me.ColumnHeader8.Text = "Previous Day"
        Me.ColumnHeader8.Width = 80
        '
        'ColumnHeader9
        '
        Me.ColumnHeader9.Text = "%"
        Me.ColumnHeader9.Width = 50
        '
        'ColumnHeader11
        '
        Me.ColumnHeader11.Text = "Volume"
        '
        'lvLoosers
        '
        Me.lvLoosers.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader2, Me.ColumnHeader3, Me.ColumnHeader5, Me.ColumnHeader6, Me.ColumnHeader10, Me.ColumnHeader12})
        Me.lvLoosers.FullRowSelect = true
        Me.lvLoosers.GridLines = true
        Me.lvLoosers.Location = New System.Drawing.Point(313, 366)
        Me.lvLoosers.Name = "lvLoosers"
        Me.lvLoosers.Size = New System.Drawing.Size(295, 185)
        Me.lvLoosers.Sorting = System.Windows.Forms.SortOrder.Descending
        Me.lvLoosers.TabIndex = 16
        Me.lvLoosers.UseCompatibleStateImageBehavior = false
        Me.lvLoosers.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Stock Code"
        Me.ColumnHeader2.Width = 100
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Path"
        Me.ColumnHeader3.Width = 0
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "CMP"
        '
        'ColumnHeader6
        '
        Me.ColumnHeader6.Text = "Previous Day"
        Me.ColumnHeader6.Width = 80
        '
        'ColumnHeader10
        '
        Me.ColumnHeader10.Text = "%"
        Me.ColumnHeader10.Width = 50
        '
        'ColumnHeader12
        '
        Me.ColumnHeader12.Text = "Volume"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(12, 557)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 17
        Me.Button1.Text = "Open"
        Me.Button1.UseVisualStyleBackColor = true
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(313, 557)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(75, 23)
        Me.Button2.TabIndex = 18
        Me.Button2.Text = "Open"
        Me.Button2.UseVisualStyleBackColor = true
        '
        'Label2
        '
        Me.Label2.AutoSize = true
        Me.Label2.Location = New System.Drawing.Point(379, 345)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(15, 13)
        Me.Label2.TabIndex = 19
        Me.Label2.Text = "%"
        '
        'Label3
        '
        Me.Label3.AutoSize = true
        Me.Label3.Location = New System.Drawing.Point(436, 345)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(262, 13)
        Me.Label3.TabIndex = 21
        Me.Label3.Text = "keep the % field empty for a simply gainer/looser query"
        '
        'txtGLPercent
        '
        Me.txtGLPercent.Location = New System.Drawing.Point(400, 343)
        Me.txtGLPercent.Name = "txtGLPercent"
        Me.txtGLPercent.Size = New System.Drawing.Size(30, 20)
        Me.txtGLPercent.TabIndex = 22
        '
        'cmdPerformance
        '
        Me.cmdPerformance.Location = New System.Drawing.Point(451, 2)
        Me.cmdPerformance.Name = "cmdPerformance"
        Me.cmdPerformance.Size = New System.Drawing.Size(88, 23)
        Me.cmdPerformance.TabIndex = 23
        Me.cmdPerformance.Text = "Performance"
        Me.cmdPerformance.UseVisualStyleBackColor = true
        '
        'frmIDSTockPicker
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 13!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdClose
        Me.ClientSize = New System.Drawing.Size(700, 583)
        Me.Controls.Add(Me.cmdPerformance)
        Me.Controls.Add(Me.txtGLPercent)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.lvLoosers)
        Me.Controls.Add(Me.lvGainers)
        Me.Controls.Add(Me.rbGLPrevious)
        Me.Controls.Add(Me.txtSumTime)
        Me.Controls.Add(Me.lblStatus)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cmdOpen)
        Me.Controls.Add(Me.txtNrItems)
        Me.Controls.Add(Me.lblItems)
        Me.Controls.Add(Me.txtDate)
        Me.Controls.Add(Me.lblDate)
        Me.Controls.Add(Me.lvStocks)
        Me.Controls.Add(Me.rbIDTopVolume)
        Me.Controls.Add(Me.cmdSearch)
        Me.Controls.Add(Me.cmdClose)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = false
        Me.MinimizeBox = false
        Me.Name = "frmIDSTockPicker"
        Me.ShowInTaskbar = false
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Intraday Stock Picker"
        Me.ResumeLayout(false)
        Me.PerformLayout

End Sub
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents cmdSearch As System.Windows.Forms.Button
    Friend WithEvents rbIDTopVolume As System.Windows.Forms.RadioButton
    Friend WithEvents lvStocks As System.Windows.Forms.ListView
    Friend WithEvents colStockCode As System.Windows.Forms.ColumnHeader
    Friend WithEvents colStockName As System.Windows.Forms.ColumnHeader
    Friend WithEvents colVolume As System.Windows.Forms.ColumnHeader
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Friend WithEvents txtDate As System.Windows.Forms.TextBox
    Friend WithEvents lblDate As System.Windows.Forms.Label
    Friend WithEvents txtNrItems As System.Windows.Forms.TextBox
    Friend WithEvents lblItems As System.Windows.Forms.Label
    Friend WithEvents cmdOpen As System.Windows.Forms.Button
    Friend WithEvents colPath As System.Windows.Forms.ColumnHeader
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtSumTime As BELRATO.TimeControl
    Friend WithEvents rbGLPrevious As System.Windows.Forms.RadioButton
    Friend WithEvents lvGainers As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader7 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader8 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader9 As System.Windows.Forms.ColumnHeader
    Friend WithEvents lvLoosers As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader6 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader10 As System.Windows.Forms.ColumnHeader
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtGLPercent As System.Windows.Forms.TextBox
    Friend WithEvents ColumnHeader11 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader12 As System.Windows.Forms.ColumnHeader
    Friend WithEvents cmdPerformance As System.Windows.Forms.Button
End Class
