''' <summary>
''' Returns the fixed drive root C:\ without querying the system.
''' </summary>
Module Misc

    Public Function GetCurrentDrive() As String
        Dim retVal As String = "C:\"
        Return retVal
    End Function
End Module
