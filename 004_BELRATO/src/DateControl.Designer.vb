<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DateControl
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents txtCalendar As System.Windows.Forms.TextBox
    Friend WithEvents btnCalendarSel As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.txtCalendar = New System.Windows.Forms.TextBox
        Me.btnCalendarSel = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'txtCalendar
        '
        Me.txtCalendar.Location = New System.Drawing.Point(0, 0)
        Me.txtCalendar.MaxLength = 10
        Me.txtCalendar.Name = "txtCalendar"
        Me.txtCalendar.Size = New System.Drawing.Size(60, 20)
        Me.txtCalendar.TabIndex = 0
        '
        'btnCalendarSel
        '
        Me.btnCalendarSel.Location = New System.Drawing.Point(62, 0)
        Me.btnCalendarSel.Name = "btnCalendarSel"
        Me.btnCalendarSel.Size = New System.Drawing.Size(24, 20)
        Me.btnCalendarSel.TabIndex = 1
        Me.btnCalendarSel.TabStop = False
        Me.btnCalendarSel.Text = "C"
        '
        'DateControl
        '
        Me.Controls.Add(Me.btnCalendarSel)
        Me.Controls.Add(Me.txtCalendar)
        Me.Name = "DateControl"
        Me.Size = New System.Drawing.Size(88, 22)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
