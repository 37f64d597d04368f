' Helps with ListView selection and sorts ListView rows by one column. The comparer reads a
' one-character type code for its column from the ListView's Tag string: empty or 0 for text, 1
' for numbers, 2 for dates. It reverses the result for descending order. Both selection lookups
' walk Items in order and return the first selected item.
Imports System.Windows.Forms
Imports System.Collections

'----------------------------------------------------------------------------------------------------------
' Class LISTVIEWLIBRARY
'----------------------------------------------------------------------------------------------------------
Public Class ListViewLibrary

  ''' <summary>
  ''' Late binding on Object means any control whose Items entries have Selected works; an empty
  ''' list is left as it is.
  ''' </summary>
  Shared Sub SelectFirstItemInListView(ByRef lv As Object)
        If lv.Items.Count > 0 Then
            lv.Items(0).Selected = True
        End If
    End Sub

    ''' <summary>
    ''' When no item is selected, the loop ends without Return, so the function gives Nothing.
    ''' </summary>
    Shared Function GetListViewSelectedItem(ByRef lv As Object) As Object
        Dim i As Object = Nothing
        For Each i In lv.Items
            If i.Selected = True Then
                Return i
            End If
        Next
        i = Nothing
    End Function

    ''' <summary>
    ''' A ListView argument binds to this typed overload instead of the late-bound one.
    ''' </summary>
    Shared Function GetListViewSelectedItem(ByRef lv As ListView) As ListViewItem
        Dim i As ListViewItem = Nothing
        For Each i In lv.Items
            If i.Selected = True Then
                Return i
            End If
        Next
        i = Nothing
    End Function
End Class
'----------------------------------------------------------------------------------------------------------
'Class LISTVIEWITEMCOMPARER
'----------------------------------------------------------------------------------------------------------
Public Class ListViewItemComparer
    Implements IComparer

    Private col As Integer
    Private order As SortOrder
        'Classe per l'ordinamento del Listview
        Public Sub New()
            col = 0
            order = SortOrder.Ascending
        End Sub

    ''' <summary>
    ''' sortorder is cast to SortOrder: 2 is Descending, while 0 (None) and 1 both sort ascending,
    ''' because only Descending is reversed.
    ''' </summary>
    Public Sub New(ByVal column As Integer, ByVal sortorder As Integer)
        col = column
        order = CType(sortorder, System.Windows.Forms.SortOrder)
    End Sub

    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
        Dim returnVal As Integer = -1
        '-----------------------------------------
        ' Carico il tag del listview
        '-----------------------------------------
        Dim myTag As String
        Try
            ' Column col uses character col+1 of the Tag: with Tag "012" and col 2 the code is
            ' "2", a date sort. A shorter Tag, or one that cannot be read, falls back to text
            ' order.
            myTag = Mid(CType(x, ListViewItem).ListView.Tag, col + 1, 1)
        Catch
            myTag = ""
        End Try
        Select Case myTag
            Case "", "0"                            'Ordine Alfabetico
                returnVal = String.Compare(CType(x, ListViewItem).SubItems(col).Text, CType(y, ListViewItem).SubItems(col).Text)
            Case "1"                                'Ordine Numerico
                Dim dx, dy As Double
                ' Commas are removed before Val, so "1,234.5" becomes 1234.5; text that Val cannot
                ' read as a number counts as 0.
                dx = Val(Replace(CType(x, ListViewItem).SubItems(col).Text, ",", ""))
                dy = Val(Replace(CType(y, ListViewItem).SubItems(col).Text, ",", ""))
                If dx < dy Then
                    returnVal = -1
                ElseIf dx > dy Then
                    returnVal = 1
                Else
                    returnVal = 0
                End If
            Case "2"                                'Ordine Data
                Dim sDataX, sDataY As String
                Dim dDataX, dDataY As Date
                sDataX = CType(x, ListViewItem).SubItems(col).Text
                sDataY = CType(y, ListViewItem).SubItems(col).Text
                ' An empty cell counts as the current time. Otherwise, the first ten characters
                ' and the text from the twelfth on go to DateLibrary.ConvertDateInternalToVB.
                If sDataX = "" Then dDataX = Now() Else dDataX = DateLibrary.ConvertDateInternalToVB(Mid(sDataX, 1, 10), Mid(sDataX, 12))
                If sDataY = "" Then dDataY = Now() Else dDataY = DateLibrary.ConvertDateInternalToVB(Mid(sDataY, 1, 10), Mid(sDataY, 12))
                If dDataX < dDataY Then
                    returnVal = -1
                ElseIf dDataX > dDataY Then
                    returnVal = 1
                Else
                    returnVal = 0
                End If
        End Select
        If order = SortOrder.Descending Then
            returnVal *= -1
        End If
        Return returnVal
    End Function

End Class
