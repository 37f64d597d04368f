Option Strict On
Option Explicit On 
Imports System.Windows
''' <summary>
''' A ListView column header that also carries a Field string, kept apart from the caption in Text,
''' so a column can show one label and name another field.
''' </summary>
Public Class DataColumnHeader
    Inherits Windows.Forms.ColumnHeader

    Dim mField As String

    Public Property Field() As String
        Get

            Return mField


        End Get
        Set(ByVal Value As String)

            mField = Value


        End Set
    End Property

End Class

''' <summary>
''' Typed list of DataColumnHeader; every insert, replace, remove or clear ends in the Invalidate
''' event, so a listener can redraw its columns after any change.
''' </summary>
Public Class DataColumnHeaderCollection
    Inherits CollectionBase

    Public Event Invalidate()
    ''' <summary>
    ''' Caption and field share one string, so Add("Name") gives Text and Field both "Name".
    ''' </summary>
    Public Sub Add(ByVal Field As String) 'call with Add("HEADER")
		Dim dch As New DataColumnHeader()
		dch.Text = Field
		dch.Field = Field

		List.Add(dch)

    End Sub
    Public Sub Add(ByVal Field As String, ByVal Width As Integer) 'call with Add("HEADER", Width)
		Dim dch As New DataColumnHeader()
		dch.Text = Field
		dch.Field = Field
		dch.Width = Width

		List.Add(dch)

    End Sub
    Public Sub Add(ByVal Text As String, ByVal Field As String) 'call with Add("HEADER", "Field")
        Dim dch As New DataColumnHeader()
        dch.Text = Text
        dch.Field = Field

        List.Add(dch)

    End Sub
    Public Sub Add(ByVal Text As String, ByVal Field As String, ByVal Width As Integer) 'call with Add("HEADER", "Field", Width)
        Dim dch As New DataColumnHeader()
        dch.Text = Text
        dch.Field = Field
        dch.Width = Width

        List.Add(dch)

    End Sub
    ''' <summary>
    ''' Goes through List rather than InnerList, so OnInsertComplete runs and Invalidate is raised.
    ''' </summary>
    Public Sub Add(ByVal Item As DataColumnHeader)
        List.Add(Item)

    End Sub
    Protected  Overrides Sub OnRemoveComplete(ByVal index As Integer, ByVal value As Object)
		OnInvalidate()
    End Sub
    Protected Overrides Sub OnInsertComplete(ByVal index As Integer, ByVal value As Object)
		OnInvalidate()

    End Sub
    Protected Overrides Sub OnSetComplete(ByVal index As Integer, ByVal oldValue As Object, ByVal newValue As Object)

		OnInvalidate()

    End Sub
    Protected Overrides Sub OnClearComplete()

		OnInvalidate()

    End Sub


    Public Sub New()
        MyBase.New()


    End Sub

    ''' <summary>
    ''' Runs only after CollectionBase finishes a change, so listeners see the updated list.
    ''' </summary>
    Protected Sub OnInvalidate()

        RaiseEvent Invalidate()


    End Sub

	''' <summary>
	''' An index outside 0 to Count minus one throws.
	''' </summary>
	Default Public ReadOnly Property Item(ByVal Index As Integer) As DataColumnHeader

		Get

			Return CType(List.Item(Index), DataColumnHeader)

		End Get

	End Property


End Class
