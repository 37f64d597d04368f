<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SwingAssist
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
        Me.rbNifty = New System.Windows.Forms.RadioButton()
        Me.rbBankNifty = New System.Windows.Forms.RadioButton()
        Me.cmdExecute = New System.Windows.Forms.Button()
        Me.lvSignals = New System.Windows.Forms.ListView()
        Me.colTime = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colPrice = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colSignal = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colGLP = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colRemarks = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colPts = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.cmdCopyToClipboard = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'rbNifty
        '
        Me.rbNifty.AutoSize = True
        Me.rbNifty.Location = New System.Drawing.Point(10, 7)
        Me.rbNifty.Name = "rbNifty"
        Me.rbNifty.Size = New System.Drawing.Size(46, 17)
        Me.rbNifty.TabIndex = 0
        Me.rbNifty.TabStop = True
        Me.rbNifty.Text = "Nifty"
        Me.rbNifty.UseVisualStyleBackColor = True
        '
        'rbBankNifty
        '
        Me.rbBankNifty.AutoSize = True
        Me.rbBankNifty.Location = New System.Drawing.Point(74, 7)
        Me.rbBankNifty.Name = "rbBankNifty"
        Me.rbBankNifty.Size = New System.Drawing.Size(74, 17)
        Me.rbBankNifty.TabIndex = 1
        Me.rbBankNifty.TabStop = True
        Me.rbBankNifty.Text = "Bank Nifty"
        Me.rbBankNifty.UseVisualStyleBackColor = True
        '
        'cmdExecute
        '
        Me.cmdExecute.Location = New System.Drawing.Point(173, 4)
        Me.cmdExecute.Name = "cmdExecute"
        Me.cmdExecute.Size = New System.Drawing.Size(75, 23)
        Me.cmdExecute.TabIndex = 2
        Me.cmdExecute.Text = "Execute"
        Me.cmdExecute.UseVisualStyleBackColor = True
        '
        'lvSignals
        '
        Me.lvSignals.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colTime, Me.colPrice, Me.colSignal, Me.colGLP, Me.colRemarks, Me.colPts})
        Me.lvSignals.FullRowSelect = True
        Me.lvSignals.GridLines = True
        Me.lvSignals.HideSelection = False
        Me.lvSignals.Location = New System.Drawing.Point(10, 33)
        Me.lvSignals.Name = "lvSignals"
        Me.lvSignals.Size = New System.Drawing.Size(500, 470)
        Me.lvSignals.TabIndex = 28
        Me.lvSignals.UseCompatibleStateImageBehavior = False
        Me.lvSignals.View = System.Windows.Forms.View.Details
        '
        'colTime
        '
        Me.colTime.Text = "Signal Date"
        Me.colTime.Width = 100
        '
        'colPrice
        '
        Me.colPrice.DisplayIndex = 2
        Me.colPrice.Text = "Signal Price"
        Me.colPrice.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.colPrice.Width = 80
        '
        'colSignal
        '
        Me.colSignal.DisplayIndex = 1
        Me.colSignal.Text = "Signal"
        Me.colSignal.Width = 80
        '
        'colGLP
        '
        Me.colGLP.Text = "Gain/Loss %"
        Me.colGLP.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.colGLP.Width = 0
        '
        'colRemarks
        '
        Me.colRemarks.Text = "Remarks"
        Me.colRemarks.Width = 100
        '
        'colPts
        '
        Me.colPts.Text = "Profit/Loss"
        Me.colPts.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.colPts.Width = 80
        '
        'cmdClose
        '
        Me.cmdClose.Location = New System.Drawing.Point(435, 4)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(75, 23)
        Me.cmdClose.TabIndex = 29
        Me.cmdClose.Text = "Close"
        Me.cmdClose.UseVisualStyleBackColor = True
        '
        'cmdCopyToClipboard
        '
        Me.cmdCopyToClipboard.Location = New System.Drawing.Point(313, 4)
        Me.cmdCopyToClipboard.Name = "cmdCopyToClipboard"
        Me.cmdCopyToClipboard.Size = New System.Drawing.Size(116, 23)
        Me.cmdCopyToClipboard.TabIndex = 32
        Me.cmdCopyToClipboard.Text = "Copy to Clipboard"
        Me.cmdCopyToClipboard.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.Color.Red
        Me.Label1.Location = New System.Drawing.Point(12, 508)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(401, 13)
        Me.Label1.TabIndex = 33
        Me.Label1.Text = "Ensure that your data is up to date.  If data is missing then you will get wrong " &
    "signals"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.ForeColor = System.Drawing.Color.Red
        Me.Label2.Location = New System.Drawing.Point(12, 526)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(284, 13)
        Me.Label2.TabIndex = 34
        Me.Label2.Text = "Profit/Loss calculated considering a trading quantity of 200"
        '
        'SwingAssist
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(516, 548)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cmdCopyToClipboard)
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.lvSignals)
        Me.Controls.Add(Me.cmdExecute)
        Me.Controls.Add(Me.rbBankNifty)
        Me.Controls.Add(Me.rbNifty)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SwingAssist"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Swing Assist"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents rbNifty As System.Windows.Forms.RadioButton
    Friend WithEvents rbBankNifty As System.Windows.Forms.RadioButton
    Friend WithEvents cmdExecute As System.Windows.Forms.Button
    Friend WithEvents lvSignals As System.Windows.Forms.ListView
    Friend WithEvents colTime As System.Windows.Forms.ColumnHeader
    Friend WithEvents colPrice As System.Windows.Forms.ColumnHeader
    Friend WithEvents colSignal As System.Windows.Forms.ColumnHeader
    Friend WithEvents colRemarks As System.Windows.Forms.ColumnHeader
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents cmdCopyToClipboard As System.Windows.Forms.Button
    Friend WithEvents colGLP As System.Windows.Forms.ColumnHeader
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents colPts As System.Windows.Forms.ColumnHeader
    Friend WithEvents Label2 As System.Windows.Forms.Label
End Class
