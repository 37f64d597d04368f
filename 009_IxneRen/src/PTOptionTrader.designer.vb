<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PTOptionTrader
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PTOptionTrader))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtQuantity = New System.Windows.Forms.TextBox()
        Me.cmdStart = New System.Windows.Forms.Button()
        Me.lvBuySignals = New System.Windows.Forms.ListView()
        Me.colTime = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colStrikePrice = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colOptionType = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colSignal = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colPrice = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colQuantity = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.col25P1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.col25P1Time = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.col25P2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.col25P2Time = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colSqOffTime = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colSqOffPrice = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.lblPE = New System.Windows.Forms.Label()
        Me.lblCE = New System.Windows.Forms.Label()
        Me.lblSpot = New System.Windows.Forms.Label()
        Me.cmdSquareOff = New System.Windows.Forms.Button()
        Me.cmdOpen = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cmdCopyToClipboard = New System.Windows.Forms.Button()
        Me.cmdPerformance = New System.Windows.Forms.Button()
        Me.lblTime = New System.Windows.Forms.Label()
        Me.cmdDeleteExistingSignals = New System.Windows.Forms.Button()
        Me.lvSellSignals = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader4 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader5 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader6 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader7 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader8 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader9 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader10 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader11 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader12 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cmdCopyToClipboardSell = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(46, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Quantity"
        Me.Label1.Visible = False
        '
        'txtQuantity
        '
        Me.txtQuantity.Location = New System.Drawing.Point(64, 5)
        Me.txtQuantity.Name = "txtQuantity"
        Me.txtQuantity.Size = New System.Drawing.Size(60, 20)
        Me.txtQuantity.TabIndex = 1
        Me.txtQuantity.Visible = False
        '
        'cmdStart
        '
        Me.cmdStart.Location = New System.Drawing.Point(15, 3)
        Me.cmdStart.Name = "cmdStart"
        Me.cmdStart.Size = New System.Drawing.Size(75, 23)
        Me.cmdStart.TabIndex = 3
        Me.cmdStart.Text = "Start"
        Me.cmdStart.UseVisualStyleBackColor = True
        '
        'lvBuySignals
        '
        Me.lvBuySignals.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colTime, Me.colStrikePrice, Me.colOptionType, Me.colSignal, Me.colPrice, Me.colQuantity, Me.col25P1, Me.col25P1Time, Me.col25P2, Me.col25P2Time, Me.colSqOffTime, Me.colSqOffPrice})
        Me.lvBuySignals.FullRowSelect = True
        Me.lvBuySignals.GridLines = True
        Me.lvBuySignals.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lvBuySignals.HideSelection = False
        Me.lvBuySignals.Location = New System.Drawing.Point(15, 53)
        Me.lvBuySignals.MultiSelect = False
        Me.lvBuySignals.Name = "lvBuySignals"
        Me.lvBuySignals.Size = New System.Drawing.Size(849, 128)
        Me.lvBuySignals.TabIndex = 4
        Me.lvBuySignals.UseCompatibleStateImageBehavior = False
        Me.lvBuySignals.View = System.Windows.Forms.View.Details
        '
        'colTime
        '
        Me.colTime.Text = "Time"
        '
        'colStrikePrice
        '
        Me.colStrikePrice.Text = "Strike Price"
        Me.colStrikePrice.Width = 80
        '
        'colOptionType
        '
        Me.colOptionType.Text = "Option Type"
        Me.colOptionType.Width = 80
        '
        'colSignal
        '
        Me.colSignal.Text = "Signal"
        '
        'colPrice
        '
        Me.colPrice.Text = "Price"
        '
        'colQuantity
        '
        Me.colQuantity.Text = "Qty"
        Me.colQuantity.Width = 0
        '
        'col25P1
        '
        Me.col25P1.Text = "Sq. off 50% Qty"
        Me.col25P1.Width = 90
        '
        'col25P1Time
        '
        Me.col25P1Time.Text = "Time"
        '
        'col25P2
        '
        Me.col25P2.Text = "Sq. off 25% Qty"
        Me.col25P2.Width = 90
        '
        'col25P2Time
        '
        Me.col25P2Time.Text = "Time"
        '
        'colSqOffTime
        '
        Me.colSqOffTime.Text = "Sq. Off. Time"
        Me.colSqOffTime.Width = 100
        '
        'colSqOffPrice
        '
        Me.colSqOffPrice.Text = "Sq. Off. Price"
        Me.colSqOffPrice.Width = 100
        '
        'lblPE
        '
        Me.lblPE.AutoSize = True
        Me.lblPE.ForeColor = System.Drawing.Color.Red
        Me.lblPE.Location = New System.Drawing.Point(339, 12)
        Me.lblPE.Name = "lblPE"
        Me.lblPE.Size = New System.Drawing.Size(16, 13)
        Me.lblPE.TabIndex = 6
        Me.lblPE.Text = "..."
        '
        'lblCE
        '
        Me.lblCE.AutoSize = True
        Me.lblCE.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblCE.Location = New System.Drawing.Point(437, 12)
        Me.lblCE.Name = "lblCE"
        Me.lblCE.Size = New System.Drawing.Size(16, 13)
        Me.lblCE.TabIndex = 7
        Me.lblCE.Text = "..."
        '
        'lblSpot
        '
        Me.lblSpot.AutoSize = True
        Me.lblSpot.Location = New System.Drawing.Point(221, 12)
        Me.lblSpot.Name = "lblSpot"
        Me.lblSpot.Size = New System.Drawing.Size(16, 13)
        Me.lblSpot.TabIndex = 8
        Me.lblSpot.Text = "..."
        '
        'cmdSquareOff
        '
        Me.cmdSquareOff.Location = New System.Drawing.Point(567, 8)
        Me.cmdSquareOff.Name = "cmdSquareOff"
        Me.cmdSquareOff.Size = New System.Drawing.Size(75, 23)
        Me.cmdSquareOff.TabIndex = 9
        Me.cmdSquareOff.Text = "Square off"
        Me.cmdSquareOff.UseVisualStyleBackColor = True
        Me.cmdSquareOff.Visible = False
        '
        'cmdOpen
        '
        Me.cmdOpen.Location = New System.Drawing.Point(96, 3)
        Me.cmdOpen.Name = "cmdOpen"
        Me.cmdOpen.Size = New System.Drawing.Size(75, 23)
        Me.cmdOpen.TabIndex = 10
        Me.cmdOpen.Text = "Open"
        Me.cmdOpen.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.ForeColor = System.Drawing.Color.Red
        Me.Label2.Location = New System.Drawing.Point(12, 349)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(608, 104)
        Me.Label2.TabIndex = 11
        Me.Label2.Text = resources.GetString("Label2.Text")
        '
        'cmdCopyToClipboard
        '
        Me.cmdCopyToClipboard.Location = New System.Drawing.Point(748, 23)
        Me.cmdCopyToClipboard.Name = "cmdCopyToClipboard"
        Me.cmdCopyToClipboard.Size = New System.Drawing.Size(116, 23)
        Me.cmdCopyToClipboard.TabIndex = 22
        Me.cmdCopyToClipboard.Text = "Copy to Clipboard"
        Me.cmdCopyToClipboard.UseVisualStyleBackColor = True
        '
        'cmdPerformance
        '
        Me.cmdPerformance.Location = New System.Drawing.Point(676, 378)
        Me.cmdPerformance.Name = "cmdPerformance"
        Me.cmdPerformance.Size = New System.Drawing.Size(186, 23)
        Me.cmdPerformance.TabIndex = 23
        Me.cmdPerformance.Text = "Performance"
        Me.cmdPerformance.UseVisualStyleBackColor = True
        '
        'lblTime
        '
        Me.lblTime.AutoSize = True
        Me.lblTime.Location = New System.Drawing.Point(823, 440)
        Me.lblTime.Name = "lblTime"
        Me.lblTime.Size = New System.Drawing.Size(0, 13)
        Me.lblTime.TabIndex = 24
        '
        'cmdDeleteExistingSignals
        '
        Me.cmdDeleteExistingSignals.Location = New System.Drawing.Point(676, 349)
        Me.cmdDeleteExistingSignals.Name = "cmdDeleteExistingSignals"
        Me.cmdDeleteExistingSignals.Size = New System.Drawing.Size(186, 23)
        Me.cmdDeleteExistingSignals.TabIndex = 25
        Me.cmdDeleteExistingSignals.Text = "Delete Existing Signals"
        Me.cmdDeleteExistingSignals.UseVisualStyleBackColor = True
        Me.cmdDeleteExistingSignals.Visible = False
        '
        'lvSellSignals
        '
        Me.lvSellSignals.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3, Me.ColumnHeader4, Me.ColumnHeader5, Me.ColumnHeader6, Me.ColumnHeader7, Me.ColumnHeader8, Me.ColumnHeader9, Me.ColumnHeader10, Me.ColumnHeader11, Me.ColumnHeader12})
        Me.lvSellSignals.FullRowSelect = True
        Me.lvSellSignals.GridLines = True
        Me.lvSellSignals.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lvSellSignals.HideSelection = False
        Me.lvSellSignals.Location = New System.Drawing.Point(15, 215)
        Me.lvSellSignals.MultiSelect = False
        Me.lvSellSignals.Name = "lvSellSignals"
        Me.lvSellSignals.Size = New System.Drawing.Size(849, 128)
        Me.lvSellSignals.TabIndex = 26
        Me.lvSellSignals.UseCompatibleStateImageBehavior = False
        Me.lvSellSignals.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Time"
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Strike Price"
        Me.ColumnHeader2.Width = 80
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Option Type"
        Me.ColumnHeader3.Width = 80
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "Signal"
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "Price"
        '
        'ColumnHeader6
        '
        Me.ColumnHeader6.Text = "Qty"
        Me.ColumnHeader6.Width = 0
        '
        'ColumnHeader7
        '
        Me.ColumnHeader7.Text = "Sq. off 50% Qty"
        Me.ColumnHeader7.Width = 90
        '
        'ColumnHeader8
        '
        Me.ColumnHeader8.Text = "Time"
        '
        'ColumnHeader9
        '
        Me.ColumnHeader9.Text = "Sq. off 25% Qty"
        Me.ColumnHeader9.Width = 90
        '
        'ColumnHeader10
        '
        Me.ColumnHeader10.Text = "Time"
        '
        'ColumnHeader11
        '
        Me.ColumnHeader11.Text = "Sq. Off. Time"
        Me.ColumnHeader11.Width = 100
        '
        'ColumnHeader12
        '
        Me.ColumnHeader12.Text = "Sq. Off. Price"
        Me.ColumnHeader12.Width = 100
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(15, 33)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(66, 13)
        Me.Label3.TabIndex = 27
        Me.Label3.Text = "BUY Signals"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.ForeColor = System.Drawing.Color.Red
        Me.Label4.Location = New System.Drawing.Point(15, 197)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(70, 13)
        Me.Label4.TabIndex = 28
        Me.Label4.Text = "SELL Signals"
        '
        'cmdCopyToClipboardSell
        '
        Me.cmdCopyToClipboardSell.Location = New System.Drawing.Point(748, 187)
        Me.cmdCopyToClipboardSell.Name = "cmdCopyToClipboardSell"
        Me.cmdCopyToClipboardSell.Size = New System.Drawing.Size(116, 23)
        Me.cmdCopyToClipboardSell.TabIndex = 29
        Me.cmdCopyToClipboardSell.Text = "Copy to Clipboard"
        Me.cmdCopyToClipboardSell.UseVisualStyleBackColor = True
        '
        'PTOptionTrader
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(868, 458)
        Me.Controls.Add(Me.cmdCopyToClipboardSell)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.lvSellSignals)
        Me.Controls.Add(Me.cmdDeleteExistingSignals)
        Me.Controls.Add(Me.lblTime)
        Me.Controls.Add(Me.cmdPerformance)
        Me.Controls.Add(Me.cmdCopyToClipboard)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cmdOpen)
        Me.Controls.Add(Me.cmdSquareOff)
        Me.Controls.Add(Me.lblSpot)
        Me.Controls.Add(Me.lblCE)
        Me.Controls.Add(Me.lblPE)
        Me.Controls.Add(Me.lvBuySignals)
        Me.Controls.Add(Me.cmdStart)
        Me.Controls.Add(Me.txtQuantity)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.Name = "PTOptionTrader"
        Me.ShowInTaskbar = False
        Me.Text = "PTOptionTrader"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtQuantity As System.Windows.Forms.TextBox
    Friend WithEvents cmdStart As System.Windows.Forms.Button
    Friend WithEvents lvBuySignals As System.Windows.Forms.ListView
    Friend WithEvents colTime As System.Windows.Forms.ColumnHeader
    Friend WithEvents colStrikePrice As System.Windows.Forms.ColumnHeader
    Friend WithEvents colOptionType As System.Windows.Forms.ColumnHeader
    Friend WithEvents colSignal As System.Windows.Forms.ColumnHeader
    Friend WithEvents colPrice As System.Windows.Forms.ColumnHeader
    Friend WithEvents colQuantity As System.Windows.Forms.ColumnHeader
    Friend WithEvents colSqOffTime As System.Windows.Forms.ColumnHeader
    Friend WithEvents colSqOffPrice As System.Windows.Forms.ColumnHeader
    Friend WithEvents lblPE As System.Windows.Forms.Label
    Friend WithEvents lblCE As System.Windows.Forms.Label
    Friend WithEvents lblSpot As System.Windows.Forms.Label
    Friend WithEvents cmdSquareOff As System.Windows.Forms.Button
    Friend WithEvents col25P1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents col25P1Time As System.Windows.Forms.ColumnHeader
    Friend WithEvents col25P2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents col25P2Time As System.Windows.Forms.ColumnHeader
    Friend WithEvents cmdOpen As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmdCopyToClipboard As System.Windows.Forms.Button
    Friend WithEvents cmdPerformance As System.Windows.Forms.Button
    Friend WithEvents lblTime As System.Windows.Forms.Label
    Friend WithEvents cmdDeleteExistingSignals As System.Windows.Forms.Button
    Friend WithEvents lvSellSignals As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader6 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader7 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader8 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader9 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader10 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader11 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader12 As System.Windows.Forms.ColumnHeader
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cmdCopyToClipboardSell As System.Windows.Forms.Button
End Class
