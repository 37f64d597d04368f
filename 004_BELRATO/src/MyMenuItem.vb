''' <summary>
''' Extends the Windows Forms menu item with a separate name; setting Text through this class copies
''' the text into that name only while the name is still Nothing, so an earlier name, even an empty
''' one, is kept, and setting Text through a base MenuItem reference skips the copy.
''' </summary>
Public Class MyMenuItem
    Inherits System.Windows.Forms.MenuItem
    Private sName As String
    Public Property MyName() As String
        Get
            MyName = sName
        End Get
        Set(ByVal Value As String)
            sName = Value
        End Set
    End Property

    Public Overloads Property Text() As String
        Get
            Text = MyBase.Text
        End Get
        Set(ByVal Value As String)
            MyBase.Text = Value
            CopyTextToName()
        End Set
    End Property

    Public Sub CopyTextToName()
        If (Not (MyName Is Nothing)) Then Exit Sub
        If (Not (MyName = "")) Then Exit Sub
        MyName = Text
    End Sub
End Class
