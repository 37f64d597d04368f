' Pairs the sCommodity string with the nCount integer, with no behaviour.
Option Strict On
Option Explicit On

Public Class ComCount

    Public sCommodity As String
    Public nCount As Integer

End Class
