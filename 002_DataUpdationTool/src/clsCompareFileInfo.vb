' Orders FileInfo objects by last access time, with the most recently accessed first, for any sort
' that takes an IComparer.
Option Strict On
Option Explicit On 

Imports System
Imports System.IO
Imports System.Collections

Public Class clsCompareFileInfo : Implements IComparer

    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare

        Dim xInfo As System.IO.FileInfo
        Dim yInfo As System.IO.FileInfo

        Try

            xInfo = CType(x, FileInfo)
            yInfo = CType(y, FileInfo)

            ' The result is reversed: an older x returns 1, so newer access times sort ahead.
            If xInfo.LastAccessTime < yInfo.LastAccessTime Then
                Return 1
            ElseIf xInfo.LastAccessTime > yInfo.LastAccessTime Then
                Return -1
            Else
                Return 0
            End If
        Catch ex As Exception
            ' Any failure, such as a non-FileInfo or Nothing argument, reports the pair as equal
            ' instead of throwing.
            Return 0
        End Try

    End Function

End Class 'clsCompareFileInfo
