' Module holding one project-wide public string field and a key/value setter method.
Imports SoldeVik.NetRegistry
Module General


    Public gsConStr As String


#Region "Registry Access methods"

    Public Sub SetKeyValue(ByVal sKey As String, _
         ByVal sValue As String)




    End Sub


   

#End Region

End Module
