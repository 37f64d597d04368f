' Declares the chart form's file system watcher, with its events available to Handles clauses.
Imports Easychart.Finance
Imports Easychart.Finance.Win
Imports Easychart.Finance.Objects

Partial Public Class frmChart
    Inherits System.Windows.Forms.Form

    Private WithEvents FileSystemWatcher1 As System.IO.FileSystemWatcher
End Class
