' Builds print-preview pages as ordered collections of items: text, lines, boxes and pictures.
' Each AddItem method multiplies positions by 10 before storing a PageItem, but widths are not
' scaled. CopyPage and PageItem.Copy duplicate a page into another one. Fonts, pens and brushes
' are cloned in the copy, while images are shared.
Imports BELRATO.PrintPreviewNET


Public Class Page
    Public Orientation As enmPageOrientation
    Public PageSourceRawID As Integer = -1

    ''' <summary>
    ''' Fills the given page rather than returning a new one; copied items are appended after any
    ''' items the target already holds.
    ''' </summary>
    Public Sub CopyPage(ByVal objNewPage As Page)

        objNewPage.PageSet = PageSet
        objNewPage.Orientation = Orientation
        objNewPage.PageSourceRawID = PageSourceRawID

        For Each objItem As PageItem In mcolItems
            Dim objNewItem As New PageItem
            objItem.Copy(objNewItem)
            objNewPage.AddPageItem(objNewItem)
        Next
    End Sub

    ''' <summary>
    ''' A VB Collection, so indexes start at 1.
    ''' </summary>
    Private mcolItems As New Collection

    Private mnPageSet As Integer = 0
    Public Property PageSet() As Integer
        Get
            PageSet = mnPageSet
        End Get
        Set(ByVal Value As Integer)
            mnPageSet = Value
        End Set
    End Property

    Public Sub New(ByVal nPageSet As Integer)
        MyBase.New()
        mnPageSet = nPageSet
    End Sub

    ''' <summary>
    ''' Returns collection of objPageItems
    ''' </summary>
    Public Function Items() As Collection

        ' Returns the live collection, so changes made by the caller alter the page.
        Items = mcolItems
    End Function

    ''' <summary>
    ''' Position is scaled by 10 but Width is not, so X 2.5 is stored as 25; the font is cloned so
    ''' the caller may change or dispose its own.
    ''' </summary>
    Public Sub AddItem_Text(ByRef f As Font, ByVal X As Single, ByVal Y As Single, ByVal sText As String, ByVal Alignment As PageItem.enmTextAlignment, ByVal Width As Single)
        Dim objPageItem As PageItem

        objPageItem = New PageItem

        With objPageItem

            .TextAlignment = Alignment
            .ItemType = PageItem.enmItemType.itText
            .TextFont = f.Clone
            .X = X * 10
            .Y = Y * 10
            .Text = sText
            .Width = Width

        End With
        mcolItems.Add(objPageItem)
    End Sub
    ''' <summary>
    ''' Stores the item as given, with no scaling, so its coordinates must already be scaled, as
    ''' they are for items copied by CopyPage.
    ''' </summary>
    Public Sub AddPageItem(ByRef objPageItem As PageItem)
        mcolItems.Add(objPageItem)
    End Sub

    ''' <summary>
    ''' Both endpoints are scaled by 10; the line width, 0.1 by default, is stored unscaled.
    ''' </summary>
    Public Sub AddItem_Line(ByVal X As Single, ByVal Y As Single, ByVal X1 As Single, ByVal Y1 As Single, Optional ByVal sngWidth As Single = 0.1)

        Dim objPageItem As New PageItem
        objPageItem.ItemType = PageItem.enmItemType.itLine
        objPageItem.X = X * 10
        objPageItem.Y = Y * 10
        objPageItem.X1 = X1 * 10
        objPageItem.Y1 = Y1 * 10
        objPageItem.Width = sngWidth
        mcolItems.Add(objPageItem)
    End Sub


    Public Sub AddItem_Box(ByVal X As Single, ByVal Y As Single, ByVal X1 As Single, ByVal Y1 As Single, Optional ByVal p As Pen = Nothing, Optional ByVal b As Brush = Nothing, Optional ByVal sngWidth As Single = 0.1)

        Dim objPageItem As New PageItem
        objPageItem.ItemType = PageItem.enmItemType.itBox
        objPageItem.X = X * 10
        objPageItem.Y = Y * 10
        objPageItem.X1 = X1 * 10
        objPageItem.Y1 = Y1 * 10
        objPageItem.Width = sngWidth
        ' Without a pen, the shared system black pen is used; a pen from the caller is cloned,
        ' while the brush is kept by reference and may stay Nothing.
        If (p Is Nothing) Then
            objPageItem.BoxPen = Pens.Black
        Else
            objPageItem.BoxPen = p.Clone
        End If
        objPageItem.FillBrush = b
        mcolItems.Add(objPageItem)
    End Sub

    Public Sub AddItem_Picture(ByVal X As Single, ByVal Y As Single, ByRef p As Image)

        Dim objPageItem As New PageItem
        objPageItem.ItemType = PageItem.enmItemType.itPicture
        objPageItem.X = X * 10
        objPageItem.Y = Y * 10
        ' The image is stored by reference, not copied.
        objPageItem.Img = p
        mcolItems.Add(objPageItem)
    End Sub
End Class

Public Class PageItem
    Public Enum enmItemType
        itText = 0
        itLine = 1
        itPicture = 2
        itBox = 3
    End Enum

    ''' <summary>
    ''' The extra names are aliases with the same values, so for example RightText equals
    ''' RightAlign, which is 3.
    ''' </summary>
    Public Enum enmTextAlignment
        LeftAlign = 1
        CenterAlign = 2
        RightAlign = 3
        ' The names IxneRen uses for the same alignments.
        LeftPos = LeftAlign
        LeftText = LeftAlign
        enmLeft = LeftAlign
        Top = LeftAlign
        RightPos = RightAlign
        RightText = RightAlign
        enmRight = RightAlign
    End Enum
    Public ItemType As enmItemType
    Public TextAlignment As enmTextAlignment
    Public X As Single
    Public Y As Single
    Public Text As String
    Public TextFont As Font
    Public Width As Single
    Public X1 As Single
    Public Y1 As Single
    Public FillBrush As Brush
    Public BoxPen As Pen
    Public Img As Image

    ''' <summary>
    ''' Writes into the given item; when this item's font, brush or pen is Nothing, the target keeps
    ''' its own value rather than having it cleared.
    ''' </summary>
    Public Sub Copy(ByRef objNewItem As PageItem)

        objNewItem.ItemType = ItemType
        objNewItem.TextAlignment = TextAlignment
        objNewItem.X = X
        objNewItem.Y = Y
        objNewItem.Text = Text
        If (Not (TextFont Is Nothing)) Then
            objNewItem.TextFont = TextFont.Clone
        End If
        objNewItem.Width = Width
        objNewItem.X1 = X1
        objNewItem.Y1 = Y1
        If (Not (FillBrush Is Nothing)) Then
            objNewItem.FillBrush = FillBrush.Clone
        End If
        If (Not (BoxPen Is Nothing)) Then
            objNewItem.BoxPen = BoxPen.Clone
        End If
        objNewItem.Img = Img
    End Sub
End Class
