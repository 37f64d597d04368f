<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DataWindowSettings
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
        Me.chkShowDataWindow = New System.Windows.Forms.CheckBox
        Me.cmdClose = New System.Windows.Forms.Button
        Me.cmdSave = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.chkDate = New System.Windows.Forms.CheckBox
        Me.chkOpen = New System.Windows.Forms.CheckBox
        Me.chkHigh = New System.Windows.Forms.CheckBox
        Me.chkLow = New System.Windows.Forms.CheckBox
        Me.chkClose = New System.Windows.Forms.CheckBox
        Me.chkMedian = New System.Windows.Forms.CheckBox
        Me.chkVolume = New System.Windows.Forms.CheckBox
        Me.chk52WeekHigh = New System.Windows.Forms.CheckBox
        Me.chk52WeekLow = New System.Windows.Forms.CheckBox
        Me.chkOI = New System.Windows.Forms.CheckBox
        Me.chk52WeekLowLow = New System.Windows.Forms.CheckBox
        Me.chk52WeekHighHigh = New System.Windows.Forms.CheckBox
        Me.chkATL = New System.Windows.Forms.CheckBox
        Me.chkATH = New System.Windows.Forms.CheckBox
        Me.chkATLL = New System.Windows.Forms.CheckBox
        Me.chkATHH = New System.Windows.Forms.CheckBox
        Me.SuspendLayout()
        '
        'chkShowDataWindow
        '
        Me.chkShowDataWindow.AutoSize = True
        Me.chkShowDataWindow.Location = New System.Drawing.Point(3, 2)
        Me.chkShowDataWindow.Name = "chkShowDataWindow"
        Me.chkShowDataWindow.Size = New System.Drawing.Size(208, 17)
        Me.chkShowDataWindow.TabIndex = 76
        Me.chkShowDataWindow.Tag = "When selected, the data window displaying Open, High, Low, Close and Volume data " & _
            "for a candle is displayed."
        Me.chkShowDataWindow.Text = "Display data window (overlay on chart)"
        Me.chkShowDataWindow.UseVisualStyleBackColor = True
        '
        'cmdClose
        '
        Me.cmdClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdClose.Location = New System.Drawing.Point(306, 222)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(75, 23)
        Me.cmdClose.TabIndex = 137
        Me.cmdClose.Tag = "Closes the dialog box."
        Me.cmdClose.Text = "Close"
        Me.cmdClose.UseVisualStyleBackColor = True
        '
        'cmdSave
        '
        Me.cmdSave.Location = New System.Drawing.Point(225, 222)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(75, 23)
        Me.cmdSave.TabIndex = 136
        Me.cmdSave.Tag = "Saves the system parameters."
        Me.cmdSave.Text = "&Save"
        Me.cmdSave.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(0, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(104, 13)
        Me.Label1.TabIndex = 138
        Me.Label1.Text = "Data to be displayed"
        '
        'chkDate
        '
        Me.chkDate.AutoSize = True
        Me.chkDate.Location = New System.Drawing.Point(3, 38)
        Me.chkDate.Name = "chkDate"
        Me.chkDate.Size = New System.Drawing.Size(49, 17)
        Me.chkDate.TabIndex = 139
        Me.chkDate.Tag = ""
        Me.chkDate.Text = "Date"
        Me.chkDate.UseVisualStyleBackColor = True
        '
        'chkOpen
        '
        Me.chkOpen.AutoSize = True
        Me.chkOpen.Location = New System.Drawing.Point(3, 61)
        Me.chkOpen.Name = "chkOpen"
        Me.chkOpen.Size = New System.Drawing.Size(52, 17)
        Me.chkOpen.TabIndex = 140
        Me.chkOpen.Tag = ""
        Me.chkOpen.Text = "Open"
        Me.chkOpen.UseVisualStyleBackColor = True
        '
        'chkHigh
        '
        Me.chkHigh.AutoSize = True
        Me.chkHigh.Location = New System.Drawing.Point(3, 84)
        Me.chkHigh.Name = "chkHigh"
        Me.chkHigh.Size = New System.Drawing.Size(48, 17)
        Me.chkHigh.TabIndex = 141
        Me.chkHigh.Tag = ""
        Me.chkHigh.Text = "High"
        Me.chkHigh.UseVisualStyleBackColor = True
        '
        'chkLow
        '
        Me.chkLow.AutoSize = True
        Me.chkLow.Location = New System.Drawing.Point(3, 107)
        Me.chkLow.Name = "chkLow"
        Me.chkLow.Size = New System.Drawing.Size(46, 17)
        Me.chkLow.TabIndex = 142
        Me.chkLow.Tag = ""
        Me.chkLow.Text = "Low"
        Me.chkLow.UseVisualStyleBackColor = True
        '
        'chkClose
        '
        Me.chkClose.AutoSize = True
        Me.chkClose.Location = New System.Drawing.Point(3, 130)
        Me.chkClose.Name = "chkClose"
        Me.chkClose.Size = New System.Drawing.Size(52, 17)
        Me.chkClose.TabIndex = 143
        Me.chkClose.Tag = ""
        Me.chkClose.Text = "Close"
        Me.chkClose.UseVisualStyleBackColor = True
        '
        'chkMedian
        '
        Me.chkMedian.AutoSize = True
        Me.chkMedian.Location = New System.Drawing.Point(3, 153)
        Me.chkMedian.Name = "chkMedian"
        Me.chkMedian.Size = New System.Drawing.Size(61, 17)
        Me.chkMedian.TabIndex = 144
        Me.chkMedian.Tag = ""
        Me.chkMedian.Text = "Median"
        Me.chkMedian.UseVisualStyleBackColor = True
        '
        'chkVolume
        '
        Me.chkVolume.AutoSize = True
        Me.chkVolume.Location = New System.Drawing.Point(3, 176)
        Me.chkVolume.Name = "chkVolume"
        Me.chkVolume.Size = New System.Drawing.Size(61, 17)
        Me.chkVolume.TabIndex = 145
        Me.chkVolume.Tag = ""
        Me.chkVolume.Text = "Volume"
        Me.chkVolume.UseVisualStyleBackColor = True
        '
        'chk52WeekHigh
        '
        Me.chk52WeekHigh.AutoSize = True
        Me.chk52WeekHigh.Location = New System.Drawing.Point(195, 38)
        Me.chk52WeekHigh.Name = "chk52WeekHigh"
        Me.chk52WeekHigh.Size = New System.Drawing.Size(174, 17)
        Me.chk52WeekHigh.TabIndex = 146
        Me.chk52WeekHigh.Tag = ""
        Me.chk52WeekHigh.Text = "200 Candle High (Closing price)"
        Me.chk52WeekHigh.UseVisualStyleBackColor = True
        '
        'chk52WeekLow
        '
        Me.chk52WeekLow.AutoSize = True
        Me.chk52WeekLow.Location = New System.Drawing.Point(195, 61)
        Me.chk52WeekLow.Name = "chk52WeekLow"
        Me.chk52WeekLow.Size = New System.Drawing.Size(172, 17)
        Me.chk52WeekLow.TabIndex = 147
        Me.chk52WeekLow.Tag = ""
        Me.chk52WeekLow.Text = "200 Candle Low (Closing price)"
        Me.chk52WeekLow.UseVisualStyleBackColor = True
        '
        'chkOI
        '
        Me.chkOI.AutoSize = True
        Me.chkOI.Location = New System.Drawing.Point(3, 197)
        Me.chkOI.Name = "chkOI"
        Me.chkOI.Size = New System.Drawing.Size(161, 17)
        Me.chkOI.TabIndex = 148
        Me.chkOI.Tag = ""
        Me.chkOI.Text = "Open Interest (Futures chart)"
        Me.chkOI.UseVisualStyleBackColor = True
        '
        'chk52WeekLowLow
        '
        Me.chk52WeekLowLow.AutoSize = True
        Me.chk52WeekLowLow.Location = New System.Drawing.Point(195, 107)
        Me.chk52WeekLowLow.Name = "chk52WeekLowLow"
        Me.chk52WeekLowLow.Size = New System.Drawing.Size(158, 17)
        Me.chk52WeekLowLow.TabIndex = 150
        Me.chk52WeekLowLow.Tag = ""
        Me.chk52WeekLowLow.Text = "200 Candle Low (Low price)"
        Me.chk52WeekLowLow.UseVisualStyleBackColor = True
        '
        'chk52WeekHighHigh
        '
        Me.chk52WeekHighHigh.AutoSize = True
        Me.chk52WeekHighHigh.Location = New System.Drawing.Point(195, 84)
        Me.chk52WeekHighHigh.Name = "chk52WeekHighHigh"
        Me.chk52WeekHighHigh.Size = New System.Drawing.Size(162, 17)
        Me.chk52WeekHighHigh.TabIndex = 149
        Me.chk52WeekHighHigh.Tag = ""
        Me.chk52WeekHighHigh.Text = "200 Candle High (High price)"
        Me.chk52WeekHighHigh.UseVisualStyleBackColor = True
        '
        'chkATL
        '
        Me.chkATL.AutoSize = True
        Me.chkATL.Location = New System.Drawing.Point(195, 153)
        Me.chkATL.Name = "chkATL"
        Me.chkATL.Size = New System.Drawing.Size(155, 17)
        Me.chkATL.TabIndex = 152
        Me.chkATL.Tag = ""
        Me.chkATL.Text = "All Time Low (Closing price)"
        Me.chkATL.UseVisualStyleBackColor = True
        '
        'chkATH
        '
        Me.chkATH.AutoSize = True
        Me.chkATH.Location = New System.Drawing.Point(195, 130)
        Me.chkATH.Name = "chkATH"
        Me.chkATH.Size = New System.Drawing.Size(157, 17)
        Me.chkATH.TabIndex = 151
        Me.chkATH.Tag = ""
        Me.chkATH.Text = "All Time High (Closing price)"
        Me.chkATH.UseVisualStyleBackColor = True
        '
        'chkATLL
        '
        Me.chkATLL.AutoSize = True
        Me.chkATLL.Location = New System.Drawing.Point(196, 199)
        Me.chkATLL.Name = "chkATLL"
        Me.chkATLL.Size = New System.Drawing.Size(141, 17)
        Me.chkATLL.TabIndex = 154
        Me.chkATLL.Tag = ""
        Me.chkATLL.Text = "All Time Low (Low price)"
        Me.chkATLL.UseVisualStyleBackColor = True
        '
        'chkATHH
        '
        Me.chkATHH.AutoSize = True
        Me.chkATHH.Location = New System.Drawing.Point(196, 176)
        Me.chkATHH.Name = "chkATHH"
        Me.chkATHH.Size = New System.Drawing.Size(145, 17)
        Me.chkATHH.TabIndex = 153
        Me.chkATHH.Tag = ""
        Me.chkATHH.Text = "All Time High (High price)"
        Me.chkATHH.UseVisualStyleBackColor = True
        '
        'DataWindowSettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdClose
        Me.ClientSize = New System.Drawing.Size(384, 254)
        Me.Controls.Add(Me.chkATLL)
        Me.Controls.Add(Me.chkATHH)
        Me.Controls.Add(Me.chkATL)
        Me.Controls.Add(Me.chkATH)
        Me.Controls.Add(Me.chk52WeekLowLow)
        Me.Controls.Add(Me.chk52WeekHighHigh)
        Me.Controls.Add(Me.chkOI)
        Me.Controls.Add(Me.chk52WeekLow)
        Me.Controls.Add(Me.chk52WeekHigh)
        Me.Controls.Add(Me.chkVolume)
        Me.Controls.Add(Me.chkMedian)
        Me.Controls.Add(Me.chkClose)
        Me.Controls.Add(Me.chkLow)
        Me.Controls.Add(Me.chkHigh)
        Me.Controls.Add(Me.chkOpen)
        Me.Controls.Add(Me.chkDate)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.cmdSave)
        Me.Controls.Add(Me.chkShowDataWindow)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DataWindowSettings"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Data Window Settings"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents chkShowDataWindow As System.Windows.Forms.CheckBox
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents cmdSave As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents chkDate As System.Windows.Forms.CheckBox
    Friend WithEvents chkOpen As System.Windows.Forms.CheckBox
    Friend WithEvents chkHigh As System.Windows.Forms.CheckBox
    Friend WithEvents chkLow As System.Windows.Forms.CheckBox
    Friend WithEvents chkClose As System.Windows.Forms.CheckBox
    Friend WithEvents chkMedian As System.Windows.Forms.CheckBox
    Friend WithEvents chkVolume As System.Windows.Forms.CheckBox
    Friend WithEvents chk52WeekHigh As System.Windows.Forms.CheckBox
    Friend WithEvents chk52WeekLow As System.Windows.Forms.CheckBox
    Friend WithEvents chkOI As System.Windows.Forms.CheckBox
    Friend WithEvents chk52WeekLowLow As System.Windows.Forms.CheckBox
    Friend WithEvents chk52WeekHighHigh As System.Windows.Forms.CheckBox
    Friend WithEvents chkATL As System.Windows.Forms.CheckBox
    Friend WithEvents chkATH As System.Windows.Forms.CheckBox
    Friend WithEvents chkATLL As System.Windows.Forms.CheckBox
    Friend WithEvents chkATHH As System.Windows.Forms.CheckBox
End Class
