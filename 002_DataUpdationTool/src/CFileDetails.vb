' Groups three public strings, sFilename, sSymbol and sSecName, with no behaviour.
Option Strict On
Option Explicit On

Public Class CFileDetails
    Public sFilename As String
    Public sSymbol As String
    Public sSecName As String

End Class
