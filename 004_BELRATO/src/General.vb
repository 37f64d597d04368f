''' <summary>
''' The pages that PrintPreviewNET builds and shows, shared by its instances.
''' </summary>
Friend Module General
    Public gcollPages As Collection

    ''' <summary>
    ''' Empties a collection; Nothing is left alone.
    ''' </summary>
    Public Sub ClearCollection(ByVal col As Collection)
        If col Is Nothing Then Exit Sub
        col.Clear()
    End Sub
End Module
