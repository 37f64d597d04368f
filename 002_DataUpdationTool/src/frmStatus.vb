Imports System.IO

Public Class frmStatus
    Public Function Initialise() As Boolean

        Initialise = False
        If gsFendadexDataPath = "" Then
            Exit Function
        End If
        ' The True argument lets the reader detect a byte-order mark; the text box receives the
        ' whole report that WriteToReport appends to.
        Dim fss As StreamReader = New StreamReader(gsFendadexDataPath & "datareport.txt", True)
        Me.TextBox1.Text = fss.ReadToEnd
        fss.Close()
        fss = Nothing
        Initialise = True
    End Function
End Class
