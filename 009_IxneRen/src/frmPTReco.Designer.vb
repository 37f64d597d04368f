<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPTReco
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
    Me.ListView1 = New System.Windows.Forms.ListView()
    Me.RecoDate = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
    Me.Code = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
    Me.StockName = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
    Me.Close = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
    Me.Comment = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
    Me.cmdCancel = New System.Windows.Forms.Button()
    Me.cmdOpen = New System.Windows.Forms.Button()
    Me.Label1 = New System.Windows.Forms.Label()
    Me.cmdOpenAll = New System.Windows.Forms.Button()
    Me.Button1 = New System.Windows.Forms.Button()
    Me.SuspendLayout()
    '
    'ListView1
    '
    Me.ListView1.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.RecoDate, Me.Code, Me.StockName, Me.Close, Me.Comment})
    Me.ListView1.FullRowSelect = True
    Me.ListView1.GridLines = True
    Me.ListView1.HideSelection = False
    Me.ListView1.Location = New System.Drawing.Point(0, 1)
    Me.ListView1.Name = "ListView1"
    Me.ListView1.Size = New System.Drawing.Size(758, 222)
    Me.ListView1.TabIndex = 0
    Me.ListView1.UseCompatibleStateImageBehavior = False
    Me.ListView1.View = System.Windows.Forms.View.Details
    '
    'RecoDate
    '
    Me.RecoDate.Text = "Date"
    '
    'Code
    '
    Me.Code.Text = "Stock Code"
    Me.Code.Width = 80
    '
    'StockName
    '
    Me.StockName.Text = "Stock Name"
    Me.StockName.Width = 150
    '
    'Close
    '
    Me.Close.Text = "Close"
    '
    'Comment
    '
    Me.Comment.Text = "Comment"
    Me.Comment.Width = 400
    '
    'cmdCancel
    '
    Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
    Me.cmdCancel.Location = New System.Drawing.Point(683, 229)
    Me.cmdCancel.Name = "cmdCancel"
    Me.cmdCancel.Size = New System.Drawing.Size(75, 23)
    Me.cmdCancel.TabIndex = 1
    Me.cmdCancel.Text = "Cancel"
    Me.cmdCancel.UseVisualStyleBackColor = True
    '
    'cmdOpen
    '
    Me.cmdOpen.Location = New System.Drawing.Point(602, 229)
    Me.cmdOpen.Name = "cmdOpen"
    Me.cmdOpen.Size = New System.Drawing.Size(75, 23)
    Me.cmdOpen.TabIndex = 5
    Me.cmdOpen.Tag = "Opens chart of the selected scrip."
    Me.cmdOpen.Text = "&Open Chart"
    '
    'Label1
    '
    Me.Label1.AutoSize = True
    Me.Label1.Location = New System.Drawing.Point(5, 229)
    Me.Label1.Name = "Label1"
    Me.Label1.Size = New System.Drawing.Size(305, 13)
    Me.Label1.TabIndex = 6
    Me.Label1.Text = "For more information see help on Stock Assist under Help menu"
    '
    'cmdOpenAll
    '
    Me.cmdOpenAll.Location = New System.Drawing.Point(521, 229)
    Me.cmdOpenAll.Name = "cmdOpenAll"
    Me.cmdOpenAll.Size = New System.Drawing.Size(75, 23)
    Me.cmdOpenAll.TabIndex = 7
    Me.cmdOpenAll.Tag = "Opens the chart for all stocks"
    Me.cmdOpenAll.Text = "&Open All"
    '
    'Button1
    '
    Me.Button1.Location = New System.Drawing.Point(392, 229)
    Me.Button1.Name = "Button1"
    Me.Button1.Size = New System.Drawing.Size(123, 23)
    Me.Button1.TabIndex = 107
    Me.Button1.Text = "Copy to Clipboard"
    Me.Button1.UseVisualStyleBackColor = True
    '
    'frmPTReco
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.CancelButton = Me.cmdCancel
    Me.ClientSize = New System.Drawing.Size(760, 254)
    Me.Controls.Add(Me.Button1)
    Me.Controls.Add(Me.cmdOpenAll)
    Me.Controls.Add(Me.Label1)
    Me.Controls.Add(Me.cmdOpen)
    Me.Controls.Add(Me.cmdCancel)
    Me.Controls.Add(Me.ListView1)
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "frmPTReco"
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
    Me.Text = "Probable Pattern List"
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents Code As System.Windows.Forms.ColumnHeader
    Friend WithEvents StockName As System.Windows.Forms.ColumnHeader
    Friend WithEvents Close As System.Windows.Forms.ColumnHeader
    Friend WithEvents Comment As System.Windows.Forms.ColumnHeader
    Friend WithEvents cmdOpen As System.Windows.Forms.Button
  Friend WithEvents RecoDate As System.Windows.Forms.ColumnHeader
    Friend WithEvents Label1 As Windows.Forms.Label
  Friend WithEvents cmdOpenAll As Windows.Forms.Button
  Friend WithEvents Button1 As Windows.Forms.Button
End Class
