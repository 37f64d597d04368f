''' <summary>
''' Holds a stock's code, name, volume and path, and orders instances by dVolume alone, so a sort
''' through IComparable puts smaller volumes first and treats equal volumes as equal whatever their
''' names; CompareTo casts its argument to CStockData, so any other type throws and Nothing fails on
''' reading dVolume.
''' </summary>
Public Class CStockData
    Implements IComparable
    Public sStockCode, sStockName As String
    Public dVolume As Double

    Public sStockPath As String

    Public Sub New(ByVal sCode As String, ByVal sName As String, ByVal dVol As Double, ByVal sPath As String)
        sStockCode = sCode
        sStockName = sName
        dVolume = dVol
        sStockPath = sPath
    End Sub

    Public Function CompareTo(ByVal obj As Object) As Integer Implements IComparable.CompareTo

        Dim blah As CStockData
        blah = CType(obj, CStockData)
        If Me.dVolume > blah.dVolume Then
            Return 1
        ElseIf Me.dVolume = blah.dVolume Then
            Return 0
        Else
            Return -1
        End If

    End Function

End Class
