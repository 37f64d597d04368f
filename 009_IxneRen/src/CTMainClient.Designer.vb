<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CTMainClient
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
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmdOpen = New System.Windows.Forms.Button()
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.lvCTStocks = New System.Windows.Forms.ListView()
        Me.colCode = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colName = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colPath = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colSignal = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colSignalGenOn = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colSignalPrice = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colCMP = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colCMPDate = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colChangePercent = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Label4 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(4, 320)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(501, 13)
        Me.Label3.TabIndex = 32
        Me.Label3.Text = "If no signal to be displayed then the columns - Signal, Signal Generated On, Sign" & _
            "al Price will remain blank"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(646, 122)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(68, 13)
        Me.Label2.TabIndex = 31
        Me.Label2.Text = "B: Buy signal"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.Color.Red
        Me.Label1.Location = New System.Drawing.Point(646, 147)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(67, 13)
        Me.Label1.TabIndex = 30
        Me.Label1.Text = "S: Sell signal"
        '
        'cmdOpen
        '
        Me.cmdOpen.Location = New System.Drawing.Point(646, 6)
        Me.cmdOpen.Name = "cmdOpen"
        Me.cmdOpen.Size = New System.Drawing.Size(75, 23)
        Me.cmdOpen.TabIndex = 29
        Me.cmdOpen.Text = "Open"
        Me.cmdOpen.UseVisualStyleBackColor = True
        '
        'cmdClose
        '
        Me.cmdClose.Location = New System.Drawing.Point(646, 291)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(75, 23)
        Me.cmdClose.TabIndex = 28
        Me.cmdClose.Text = "Close"
        Me.cmdClose.UseVisualStyleBackColor = True
        '
        'lvCTStocks
        '
        Me.lvCTStocks.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colCode, Me.colName, Me.colPath, Me.colSignal, Me.colSignalGenOn, Me.colSignalPrice, Me.colCMP, Me.colCMPDate, Me.colChangePercent})
        Me.lvCTStocks.FullRowSelect = True
        Me.lvCTStocks.GridLines = True
        Me.lvCTStocks.HideSelection = False
        Me.lvCTStocks.Location = New System.Drawing.Point(2, 6)
        Me.lvCTStocks.Name = "lvCTStocks"
        Me.lvCTStocks.Size = New System.Drawing.Size(638, 308)
        Me.lvCTStocks.TabIndex = 25
        Me.lvCTStocks.UseCompatibleStateImageBehavior = False
        Me.lvCTStocks.View = System.Windows.Forms.View.Details
        '
        'colCode
        '
        Me.colCode.Text = "Code"
        Me.colCode.Width = 80
        '
        'colName
        '
        Me.colName.Text = "Name"
        Me.colName.Width = 100
        '
        'colPath
        '
        Me.colPath.Text = "Path"
        Me.colPath.Width = 0
        '
        'colSignal
        '
        Me.colSignal.Text = "Signal"
        '
        'colSignalGenOn
        '
        Me.colSignalGenOn.Text = "Signal Gen. On"
        Me.colSignalGenOn.Width = 100
        '
        'colSignalPrice
        '
        Me.colSignalPrice.Text = "Signal Price"
        Me.colSignalPrice.Width = 80
        '
        'colCMP
        '
        Me.colCMP.Text = "CMP"
        '
        'colCMPDate
        '
        Me.colCMPDate.Text = "CMP Date"
        Me.colCMPDate.Width = 70
        '
        'colChangePercent
        '
        Me.colChangePercent.Text = "Change %"
        Me.colChangePercent.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.colChangePercent.Width = 70
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(4, 346)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(422, 13)
        Me.Label4.TabIndex = 33
        Me.Label4.Text = "Note – The above calculations do not include ‘cost of carry’, brokerage and other" & _
            " taxes."
        '
        'CTMainClient
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(723, 368)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cmdOpen)
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.lvCTStocks)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "CTMainClient"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Commodity Assist"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmdOpen As System.Windows.Forms.Button
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents lvCTStocks As System.Windows.Forms.ListView
    Friend WithEvents colCode As System.Windows.Forms.ColumnHeader
    Friend WithEvents colName As System.Windows.Forms.ColumnHeader
    Friend WithEvents colPath As System.Windows.Forms.ColumnHeader
    Friend WithEvents colSignal As System.Windows.Forms.ColumnHeader
    Friend WithEvents colSignalGenOn As System.Windows.Forms.ColumnHeader
    Friend WithEvents colSignalPrice As System.Windows.Forms.ColumnHeader
    Friend WithEvents colCMP As System.Windows.Forms.ColumnHeader
    Friend WithEvents colCMPDate As System.Windows.Forms.ColumnHeader
    Friend WithEvents colChangePercent As System.Windows.Forms.ColumnHeader
    Friend WithEvents Label4 As Label
End Class
