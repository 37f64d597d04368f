Imports System.Windows.Forms

' What the test classes share: the connection string the program builds for its Jet databases, and a control of a form
' found by name at any depth.
Friend Module TestHelpers
    Friend Function JetConStr(sFile As String) As String
        Return "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & sFile & ";Jet OLEDB:Database Password=YOUR_DB_PASSWORD;"
    End Function

    Friend Function Ctl(frm As Form, sName As String) As Object
        Return frm.Controls.Find(sName, True)(0)
    End Function
End Module
