' Provides a drop-down-list ComboBox that draws each item itself, placing an icon from its
' ImageList before the text, plus the item class it expects. OnDrawItem casts each entry to
' ComboBoxImageItem and uses its ImageIndex, where -1 means text only. When the cast or drawing
' fails, it falls back to the item's ToString, or to the control's Text when no item is being
' drawn.
Imports System.Windows.Forms
Imports System.Drawing

'----------------------------------------------------------------------------------------------------------
'Class IMAGECOMBO
'----------------------------------------------------------------------------------------------------------
Public Class ImageCombo
    Inherits ComboBox

    ''' <summary>
    ''' The field and the ImageList property are the same object, so assigning the property replaces
    ''' the list that OnDrawItem draws from and measures for the text offset.
    ''' </summary>
    Public ImgList As New ImageList
    Public Property ImageList() As ImageList
        Get
            Return Me.ImgList
        End Get
        Set(ByVal Value As ImageList)
            Me.ImgList = Value
        End Set
    End Property

    Public Sub New()
        ' OwnerDrawFixed is what makes the control call OnDrawItem for every item; DropDownList
        ' stops the user from typing free text.
        Me.DrawMode = Windows.Forms.DrawMode.OwnerDrawFixed
        Me.Text = "tImageCombo"
        Me.DropDownStyle = ComboBoxStyle.DropDownList
    End Sub

    Protected Overrides Sub OnDrawItem(ByVal ea As System.Windows.Forms.DrawItemEventArgs)
        ea.DrawBackground()
        ea.DrawFocusRectangle()
        '-------------------------
        Dim CBII As New ComboBoxImageItem
        Dim s As New Size
        s = ImgList.ImageSize
        Dim bounds As New Rectangle
        bounds = ea.Bounds
        ' The brush follows ea.ForeColor, so a selected item is drawn in the highlight text color
        ' the framework supplies.
        Using br As New SolidBrush(ea.ForeColor)
        Try
            'Add the image
            CBII = DirectCast(Me.Items(ea.Index), ComboBoxImageItem)                                    'Prendo il singolo item
            If CBII.ImageIndex <> -1 Then                                                               'Se non è senza immagine
                Me.ImageList.Draw(ea.Graphics, bounds.Left, bounds.Top, CBII.ImageIndex)                'Disegno l'immagine
                ' Text starts one image width to the right: with 16x16 images and bounds.Left at
                ' 0, it is drawn at x 16.
                ea.Graphics.DrawString(CBII.Text, ea.Font, br, _
                bounds.Left + s.Width, bounds.Top)                                      'Imposto il testo come fosse senza immagine
            Else
                ea.Graphics.DrawString(CBII.Text, ea.Font, br, _
                bounds.Left, bounds.Top)                                                'Carico direttamente il testo.
            End If
        Catch ex As Exception
            If ea.Index <> -1 Then                                                                      'Se non è vuoto
                ea.Graphics.DrawString( _
                    Me.Items(ea.Index).ToString, ea.Font, br, _
                    bounds.Left, bounds.Top)
            Else
                ea.Graphics.DrawString(Me.Text, ea.Font, br, _
                    bounds.Left, bounds.Top)
            End If
        End Try
        End Using
        ' Calling the base method still raises the DrawItem event for any attached handlers.
        MyBase.OnDrawItem(ea)
    End Sub

End Class
'----------------------------------------------------------------------------------------------------------
'Class COMBOBOXIMAGRITEM
'----------------------------------------------------------------------------------------------------------
Public Class ComboBoxImageItem

    Private _text As String                                                                                 'Valore visualizzato
    Private _ImageIndex As Integer                                                                          'Index dell'immagine
    Private _AltValue As String                                                                             'Valore alternativo pr i set sel

    Public Property Text() As String                                                                        'Getter e setter di text
        Get
            Return Me._text
        End Get
        Set(ByVal Value As String)
            Me._text = Value
        End Set
    End Property

    Public Property AltValue() As String                                                                    'Getter e setter di AltValue
        Get
            Return Me._AltValue
        End Get
        Set(ByVal Value As String)
            Me._AltValue = Value
        End Set
    End Property

    ''' <summary>
    ''' The one- and no-argument constructors leave this at 0, so those items draw image 0 unless
    ''' ImageIndex is set to -1.
    ''' </summary>
    Public Property ImageIndex() As Integer                                                                 'Getter e setter di ImageIndex
        Get
            Return Me._ImageIndex
        End Get
        Set(ByVal Value As Integer)
            Me._ImageIndex = Value
        End Set
    End Property

    Public Sub New()
        Me._text = ""
    End Sub

    Public Sub New(ByVal text As String)
        Me._text = text
    End Sub

    Public Sub New(ByVal text As String, ByVal imageIndex As Integer, ByVal AltValue As String)
        Me._text = text
        Me._ImageIndex = imageIndex
        Me._AltValue = AltValue
    End Sub

    ''' <summary>
    ''' Returning the text lets the Catch path in OnDrawItem and the control's own text handling
    ''' show the item.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return Me._text
    End Function

End Class
