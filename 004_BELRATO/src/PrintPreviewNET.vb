Imports System.Drawing.Printing
Imports System.Windows.Forms

Imports System.ComponentModel

Imports System.Drawing
Imports System
Public Class PrintPreviewNET

    ''' <summary>
    ''' The current text font state: TextHeight, TextWidth and DrawText build a Font from these five
    ''' fields, and PrintPage overwrites them with each text item's font while rendering, so they
    ''' hold the last rendered item's font afterwards.
    ''' </summary>
    Public FontFace As String
    Public FontSize As Single
    Public FontBold As Boolean
    Public FontItalics As Boolean
    Public FontUnderline As Boolean
    Public FooterFontFace As String
    Public FooterFontSize As Single
    ''' <summary>
    ''' Margin and correction offsets are added to coordinates by AdjustXYValues when an item is
    ''' recorded, so changing them later does not move items already stored on a page.
    ''' </summary>
    Public CorrectionLeft As Single
    Public CorrectionTop As Single
    Public MarginLeft As Single
    Public MarginTop As Single

    ''' <summary>
    ''' Tag given to each new Page; DuplicatePageSet selects pages by this tag.
    ''' </summary>
    Private mnPageSet As Integer = 0
    ''' <summary>
    ''' 1-based index into General.gcollPages of the page being recorded or rendered; it stays -1
    ''' until StartDoc sets it to 1.
    ''' </summary>
    Private mnCurPage As Integer = -1
    ''' <summary>
    ''' True between StartDoc and EndDoc: Draw calls record only while it is set, and PreviewPage
    ''' and PrintAllPages return at once while it is set.
    ''' </summary>
    Private mbInPrinting As Boolean = False
    Private mobjCurPage As Page
    Private mPageFooterX As Single
    Private mPageFooterY As Single
    ''' <summary>
    ''' While this is Nothing, AddFooterToPage records no footer.
    ''' </summary>
    Private msPageFooterText As String

    ''' <summary>
    ''' Inclusive page range that BeginPrint and PrintPage walk through when the document is printed
    ''' or previewed.
    ''' </summary>
    Public mnPrintEnd As Integer
    Public mnPrintStart As Integer

    ''' <summary>
    ''' Measures sText, or a single "H" when it is empty, in the current font with millimetre units,
    ''' and returns a tenth of the height, so the result is in centimetres. Without a Graphics it
    ''' measures on the preview control's graphics; a passed Graphics is left set to millimetres.
    ''' </summary>
    Function TextHeight(Optional ByVal gr As Graphics = Nothing, Optional ByVal sText As String = "") As Single

        Dim objFont As Font
        Dim objStyle As FontStyle
        Dim gr2 As Graphics
        Dim objSize As SizeF

        If FontBold Then
            objStyle = objStyle Or System.Drawing.FontStyle.Bold
        End If
        If FontItalics Then
            objStyle = objStyle Or System.Drawing.FontStyle.Italic
        End If
        If FontUnderline Then
            objStyle = objStyle Or System.Drawing.FontStyle.Underline
        End If

        objFont = New Font(FontFace, FontSize, objStyle, GraphicsUnit.Point)

        If gr Is Nothing Then
            gr2 = ppMain.CreateGraphics
        Else
            gr2 = gr
        End If

        gr2.PageUnit = GraphicsUnit.Millimeter

        If sText = "" Then sText = "H"
        objSize = gr2.MeasureString(sText, objFont)
        objFont.Dispose()

        ' Millimetres divided by 10: a measured height of 4.2 mm returns 0.42.
        TextHeight = objSize.Height / 10

    End Function
    ''' <summary>
    ''' Same measurement as TextHeight but returns width; empty text measures one "W", which
    ''' ReturnTextAccordingToTheWidth uses as the width of a single character.
    ''' </summary>
    Function TextWidth(Optional ByVal gr As Graphics = Nothing, Optional ByVal sText As String = "") As Single

        Dim objFont As Font
        Dim objStyle As FontStyle
        Dim gr2 As Graphics
        Dim objSize As SizeF

        If FontBold Then
            objStyle = objStyle Or System.Drawing.FontStyle.Bold
        End If
        If FontItalics Then
            objStyle = objStyle Or System.Drawing.FontStyle.Italic
        End If
        If FontUnderline Then
            objStyle = objStyle Or System.Drawing.FontStyle.Underline
        End If

        objFont = New Font(FontFace, FontSize, objStyle, GraphicsUnit.Point)

        If gr Is Nothing Then
            gr2 = ppMain.CreateGraphics
        Else
            gr2 = gr
        End If

        gr2.PageUnit = GraphicsUnit.Millimeter

        If sText = "" Then sText = "W"
        objSize = gr2.MeasureString(sText, objFont)
        objFont.Dispose()

        ' PrintPage multiplies this by 10 to get back to millimetres for alignment.
        TextWidth = objSize.Width / 10

    End Function

    ''' <summary>
    ''' enmPortrait and Landscape are aliases carrying the same values as PagePortrait and
    ''' PageLandscape.
    ''' </summary>
    Enum enmPageOrientation
        PagePortrait = 1
        PageLandscape = 2
        enmPortrait = PagePortrait
        Landscape = PageLandscape
    End Enum
    Enum enmPaperSize
        psA4 = 9
        enmA4 = psA4
        A2 = 66
    End Enum

    ''' <summary>
    ''' Current orientation is copied onto each page created by StartDoc and NewPage.
    ''' </summary>
    Dim PageOrientation As enmPageOrientation = enmPageOrientation.PagePortrait
    Dim TextAlignment As PageItem.enmTextAlignment = PageItem.enmTextAlignment.LeftAlign
    Dim CurrentPaperSize As enmPaperSize = enmPaperSize.psA4

    ''' <summary>
    ''' Raised before each page is printed or previewed. It applies the stored page's orientation
    ''' and paper tray and chooses A4 paper, reading mnCurPage, which BeginPrint and PrintPage keep
    ''' pointing at the page about to be rendered.
    ''' </summary>
    Private Sub PrintDocument1_QueryPageSettings(ByVal sender As Object, ByVal e As System.Drawing.Printing.QueryPageSettingsEventArgs) Handles PrintDocument1.QueryPageSettings

        Dim s As System.Drawing.Printing.PaperSource
        Dim p As System.Drawing.Printing.PaperSize

        mobjCurPage = CType(General.gcollPages(mnCurPage), Page)

        If mobjCurPage.Orientation = enmPageOrientation.PageLandscape Then
            e.PageSettings.Landscape = True
        Else
            e.PageSettings.Landscape = False
        End If

        ' -1 means no tray was chosen. Trays are matched by RawKind; when none matches, the tray
        ' stays as it was, and errors while searching are ignored.
        If ((mobjCurPage.PageSourceRawID <> -1)) Then
            Try
                For Each s In Me.PrintDocument1.PrinterSettings.PaperSources
                    If s.RawKind = mobjCurPage.PageSourceRawID Then
                        PrintDocument1.DefaultPageSettings.PaperSource = s
                        e.PageSettings.PaperSource = s
                        Exit For
                    End If
                Next
            Catch Ex As Exception

            End Try
        End If

        ' Only A4 is looked for; with any other CurrentPaperSize the loop finds no match and the
        ' paper size is left as the printer supplies it.
        For Each p In e.PageSettings.PrinterSettings.PaperSizes
            If Me.CurrentPaperSize = enmPaperSize.psA4 And p.Kind = PaperKind.A4 Then
                e.PageSettings.PaperSize = p
                Exit Sub
            End If
        Next

    End Sub

    ''' <summary>
    ''' Returns sText cut to fit sngMaxCharWidth in TextWidth units. It estimates how many
    ''' characters fit from the width of one "W", then grows the prefix one character at a time
    ''' until its measured width reaches the limit or the whole text is used.
    ''' </summary>
    Private Function ReturnTextAccordingToTheWidth(ByRef g As Graphics, ByVal sText As String, ByVal sngMaxCharWidth As Single) As String

        Dim lngIncrement As Long

        ReturnTextAccordingToTheWidth = ""

        Dim sngItemCharWidth As Single = Me.TextWidth(g)
        ' -1 means no limit, so the text is returned unchanged.
        If sngMaxCharWidth = -1 Then
            ReturnTextAccordingToTheWidth = sText
            Exit Function
        End If

        Dim lngLen As Long = Len(sText)
        Dim sngNumCharPossible As Single
        Dim nNumCharPossible As Integer

        ' Example: a limit of 5.0 and a "W" width of 0.5 give an estimate of 10; an 8-character
        ' text is returned whole, a 20-character text goes on to measure its first 10 characters.
        sngNumCharPossible = CSng(sngMaxCharWidth / sngItemCharWidth)
        nNumCharPossible = CInt(sngNumCharPossible)
        If nNumCharPossible >= lngLen Then
            ReturnTextAccordingToTheWidth = sText
            Exit Function
        End If
        Dim sTemp As String = CStr(Mid(sText, 1, nNumCharPossible))
        ' When one more character would reach the limit, the estimated prefix is returned without
        ' growing it.
        If Me.TextWidth(g, sTemp) + sngItemCharWidth >= sngMaxCharWidth Then
            ReturnTextAccordingToTheWidth = sTemp
            Exit Function
        End If
        ' Returns the first prefix whose measured width is at least the limit, or the whole text
        ' if every prefix up to its full length falls short.
        Do
            nNumCharPossible = nNumCharPossible + 1
            sTemp = CStr(Mid(sText, 1, nNumCharPossible))
            If lngLen <= nNumCharPossible Then
                ReturnTextAccordingToTheWidth = sText
                Exit Function
            End If
            If Me.TextWidth(g, sTemp) >= sngMaxCharWidth Then Exit Do
        Loop
        ReturnTextAccordingToTheWidth = sTemp
    End Function


    Private msPrinter As String
    ''' <summary>
    ''' Zoom that PrintPage reapplies to the preview after each rendered page; PreviewPage sets the
    ''' control's zoom to 1 directly without changing this value.
    ''' </summary>
    Private dZoom As Double = 1.0

    ''' <summary>
    ''' Paper tray RawKind stamped on each new page; -1 leaves the printer's tray.
    ''' </summary>
    Private nPaperSource As Integer = -1
    ''' <summary>
    ''' Setting the tray also changes the page currently being recorded, not only pages created
    ''' later.
    ''' </summary>
    Public Property PaperSource() As Integer
        Get
            Return nPaperSource
        End Get
        Set(ByVal Value As Integer)
            nPaperSource = Value
            If mobjCurPage IsNot Nothing Then
                mobjCurPage.PageSourceRawID = nPaperSource
            End If
        End Set
    End Property


    ''' <summary>
    ''' When set, PrintPage writes the page's tray id in the top-left corner of each page.
    ''' </summary>
    Private bDebugMode As Boolean = False
    Public Property DebugMode() As Boolean
        Get
            Return bDebugMode
        End Get
        Set(ByVal Value As Boolean)
            bDebugMode = Value
        End Set
    End Property
    Public Property PaperSize() As enmPaperSize
        Get
            Return CurrentPaperSize
        End Get
        Set(ByVal Value As enmPaperSize)
            CurrentPaperSize = Value
        End Set
    End Property
    ''' <summary>
    ''' Shifts a point in place by the margin and then the correction offsets; with MarginLeft 15
    ''' and CorrectionLeft -2, X = 10 becomes 23.
    ''' </summary>
    Public Sub AdjustXYValues(ByRef X As Single, ByRef Y As Single, Optional ByVal bUseCorrection As Boolean = True, Optional ByVal bUseMargin As Boolean = True)
        If bUseMargin Then
            X += MarginLeft
            Y += MarginTop
        End If
        If bUseCorrection Then
            X += CorrectionLeft
            Y += CorrectionTop
        End If
    End Sub
    Public Property PageSet() As Integer
        Get
            Return mnPageSet
        End Get
        Set(ByVal Value As Integer)
            mnPageSet = Value
        End Set
    End Property

    Public Property ObjectAlign() As PageItem.enmTextAlignment
        Get
            Return TextAlignment
        End Get
        Set(ByVal Value As PageItem.enmTextAlignment)
            TextAlignment = Value
        End Set
    End Property
    ''' <summary>
    ''' Setting the orientation also changes the page being recorded, and becomes the orientation of
    ''' pages created later.
    ''' </summary>
    Public Property Orientation() As enmPageOrientation
        Get
            Return PageOrientation
        End Get
        Set(ByVal Value As enmPageOrientation)
            PageOrientation = Value
            If mobjCurPage IsNot Nothing Then
                mobjCurPage.Orientation = Value
            End If
        End Set
    End Property

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ' The printer name starts as the print document's current printer.
        msPrinter = PrintDocument1.PrinterSettings.PrinterName
    End Sub

    ''' <summary>
    ''' Footer font for AddFooterToPage; it must be set before StartDoc or NewPage for footers
    ''' recorded on those pages to use it.
    ''' </summary>
    Sub SetPageFooterFont()
        FooterFontFace = "Arial"
        FooterFontSize = 8
    End Sub
    Sub SetFont(ByVal sFont As String, ByVal sngSize As Single)
        FontFace = sFont
        FontSize = sngSize
    End Sub

    ''' <summary>
    ''' Returns -1 when no page collection exists yet, distinct from 0 for an empty one.
    ''' </summary>
    Public Function TotalPages() As Integer
        If General.gcollPages Is Nothing Then
            TotalPages = -1
        Else
            TotalPages = General.gcollPages.Count
        End If
    End Function
    ''' <summary>
    ''' Records the footer as a left-aligned text item on the current page in the footer font, then
    ''' restores the caller's font face, size and alignment. Bold, italic and underline are not
    ''' switched, so they apply to the footer as well. StartDoc and NewPage call it, so footer text,
    ''' location and font must be set before those calls.
    ''' </summary>
    Private Sub AddFooterToPage()
        If Me.msPageFooterText Is Nothing Then Exit Sub
        Dim sCurFont As String
        Dim sngCurFontSize As Single
        Dim objCurAlignment As PageItem.enmTextAlignment

        sCurFont = FontFace
        sngCurFontSize = FontSize
        objCurAlignment = ObjectAlign

        ObjectAlign = PageItem.enmTextAlignment.LeftAlign
        Me.SetFont(FooterFontFace, FooterFontSize)
        ' DrawText adds margins and corrections, so the footer location is in the same coordinates
        ' as other items.
        DrawText(mPageFooterX, mPageFooterY, msPageFooterText)
        SetFont(sCurFont, sngCurFontSize)
        ObjectAlign = objCurAlignment
    End Sub
    ''' <summary>
    ''' Setting matches the name case-insensitively against installed printers; with no match,
    ''' msPrinter becomes "" and the print document keeps its previous printer.
    ''' </summary>
    Public Property PrinterName() As String
        Get
            Return msPrinter
        End Get
        Set(ByVal Value As String)

            Dim sAvPrinter As String
            Dim i As Integer

            msPrinter = ""
            For i = 0 To PrinterSettings.InstalledPrinters.Count - 1
                sAvPrinter = PrinterSettings.InstalledPrinters.Item(i)
                If UCase(sAvPrinter) = UCase(Value) Then
                    msPrinter = sAvPrinter
                    Exit For
                End If
            Next i
            If msPrinter <> "" Then PrintDocument1.PrinterSettings.PrinterName = msPrinter
        End Set
    End Property
    ''' <summary>
    ''' Discards all recorded pages, starts a new collection holding page 1, resets the font to
    ''' plain Arial 10 and enters recording mode; every Draw call then goes to the current page
    ''' until NewPage or EndDoc.
    ''' </summary>
    Sub StartDoc()
        General.ClearCollection(General.gcollPages)
        General.gcollPages = New Collection
        Dim p As Page
        ' The VB Collection is 1-based, so the first page is index 1.
        mnCurPage = 1
        mbInPrinting = True
        p = New Page(PageSet)
        p.PageSourceRawID = Me.nPaperSource
        General.gcollPages.Add(p)
        FontFace = "Arial"
        FontSize = 10
        FontBold = False
        FontItalics = False
        FontUnderline = False
        mobjCurPage = CType(General.gcollPages(mnCurPage), Page)
        mobjCurPage.Orientation = Me.PageOrientation

        Call AddFooterToPage()
    End Sub
    ''' <summary>
    ''' Appends a page and makes it current; it reads the new page back by index mnCurPage, so the
    ''' counter must equal the collection's count before the call, as it does after StartDoc and
    ''' earlier NewPage calls.
    ''' </summary>
    Sub NewPage()
        Dim p As Page
        mnCurPage = mnCurPage + 1
        p = New Page(PageSet)
        p.PageSourceRawID = Me.nPaperSource
        General.gcollPages.Add(p)
        mobjCurPage = CType(General.gcollPages(mnCurPage), Page)
        mobjCurPage.Orientation = Me.PageOrientation
        Call AddFooterToPage()
    End Sub
    ''' <summary>
    ''' Leaves recording mode; PreviewPage and PrintAllPages do nothing until this is called.
    ''' </summary>
    Sub EndDoc()
        mbInPrinting = False
    End Sub
    Sub SetPageFooterLocation(ByVal X As Single, ByVal Y As Single)
        mPageFooterX = X
        mPageFooterY = Y
    End Sub
    Sub SetPageFooter(ByVal sText As String)
        msPageFooterText = sText
    End Sub
    ''' <summary>
    ''' Ignored while recording or when nPage is outside 1 to the page count. Sets the range from
    ''' nPage to the last page and attaches the document to the preview control, whose rendering
    ''' raises the PrintDocument events, so the preview begins at nPage.
    ''' </summary>
    Sub PreviewPage(ByVal nPage As Integer)
        If mbInPrinting Then Exit Sub
        If nPage < 1 Or nPage > General.gcollPages.Count Then Exit Sub
        mnCurPage = nPage
        mobjCurPage = CType(General.gcollPages(mnCurPage), Page)
        mnPrintStart = mnCurPage
        mnPrintEnd = TotalPages()
        ppMain.Document = PrintDocument1
        ppMain.Zoom = 1
    End Sub
    Sub ShowPage(ByVal nPage As Integer)
        ' StartPage is 0-based and counts the pages the preview rendered, which begin at the page
        ' given to PreviewPage.
        Me.ppMain.StartPage = nPage - 1
    End Sub
    ''' <summary>
    ''' Shows the print dialog and prints pages 1 to the last only when it returns OK; the range and
    ''' the preview's document are set even when the dialog is cancelled.
    ''' </summary>
    Sub PrintAllPages()
        If mbInPrinting Then Exit Sub
        Dim pd As System.Drawing.Printing.PageSettings = New System.Drawing.Printing.PageSettings
        Dim dlg As PrintDialog = New PrintDialog
        dlg.Document = PrintDocument1
        Dim stRes As DialogResult = dlg.ShowDialog()
        mnPrintStart = 1
        mnPrintEnd = TotalPages()
        mnCurPage = mnPrintStart
        ppMain.Document = PrintDocument1
        ppMain.StartPage = 0
        ' Mono's preview leaves its own controller on the document; the printer gets the standard one.
        PrintDocument1.PrintController = New StandardPrintController
        If stRes = DialogResult.OK Then PrintDocument1.Print()
    End Sub
    ''' <summary>
    ''' Records a text item using a new Font built from the current font state, the current
    ''' alignment and the adjusted position; nothing is recorded outside StartDoc and EndDoc.
    ''' TextWidth is a width limit applied when rendering, with -1 for none, and X is the left edge,
    ''' centre or right edge depending on alignment.
    ''' </summary>
    Sub DrawText(ByVal X As Single, ByVal Y As Single, ByVal sText As String, Optional ByVal TextWidth As Single = -1)
        If Not mbInPrinting Then Exit Sub
        Dim objStyle As FontStyle
        If FontBold Then
            objStyle = objStyle Or System.Drawing.FontStyle.Bold
        End If
        If FontItalics Then
            objStyle = objStyle Or System.Drawing.FontStyle.Italic
        End If
        If FontUnderline Then
            objStyle = objStyle Or System.Drawing.FontStyle.Underline
        End If
        Call AdjustXYValues(X, Y)
        mobjCurPage.AddItem_Text(New Font(FontFace, FontSize, objStyle, GraphicsUnit.Point), X, Y, sText, Me.TextAlignment, TextWidth)
    End Sub
    ''' <summary>
    ''' Records a line between the two adjusted points; sngWidth becomes the pen width in
    ''' millimetres because rendering uses millimetre units.
    ''' </summary>
    Sub DrawLine(ByVal X As Single, ByVal Y As Single, ByVal X1 As Single, ByVal Y1 As Single, Optional ByVal sngWidth As Single = 0.1)
        If Not mbInPrinting Then Exit Sub
        Dim objStyle As FontStyle
        If FontBold Then
            objStyle = objStyle Or System.Drawing.FontStyle.Bold
        End If
        If FontItalics Then
            objStyle = objStyle Or System.Drawing.FontStyle.Italic
        End If
        If FontUnderline Then
            objStyle = objStyle Or System.Drawing.FontStyle.Underline
        End If
        Call AdjustXYValues(X, Y)
        Call AdjustXYValues(X1, Y1)
        mobjCurPage.AddItem_Line(X, Y, X1, Y1, sngWidth)
    End Sub
    ''' <summary>
    ''' Records a box with corners (X, Y) and (X1, Y1); when rendered it is outlined in black at
    ''' sngWidth if no brush is given, otherwise filled with the brush and drawn without an outline.
    ''' </summary>
    Sub DrawBox(ByVal X As Single, ByVal Y As Single, ByVal X1 As Single, ByVal Y1 As Single,
        Optional ByVal p As Pen = Nothing, Optional ByVal b As Brush = Nothing, Optional ByVal sngWidth As Single = 0.1)
        If Not mbInPrinting Then Exit Sub
        Dim objStyle As FontStyle
        If FontBold = True Then
            objStyle = objStyle Or FontStyle.Bold
        End If
        If FontItalics = True Then
            objStyle = objStyle Or FontStyle.Italic
        End If
        If FontUnderline = True Then
            objStyle = objStyle Or FontStyle.Underline
        End If
        Call AdjustXYValues(X, Y)
        Call AdjustXYValues(X1, Y1)
        mobjCurPage.AddItem_Box(X, Y, X1, Y1, p, b, sngWidth)
    End Sub
    ''' <summary>
    ''' The image is drawn at its own size with its top-left corner at the adjusted point.
    ''' </summary>
    Sub DrawPicture(ByVal X As Single, ByVal Y As Single, ByRef pict As Image)
        If Not mbInPrinting Then Exit Sub
        Call AdjustXYValues(X, Y)
        mobjCurPage.AddItem_Picture(X, Y, pict)
    End Sub

    Private Sub PrintDocument1_BeginPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles PrintDocument1.BeginPrint
        ' Rewinds to the start of the range on each print or preview run; with no start set, the
        ' current page is left as it is.
        If mnPrintStart > 0 Then mnCurPage = mnPrintStart
    End Sub

    ''' <summary>
    ''' Renders one stored page per call in millimetre units, then advances mnCurPage and sets
    ''' HasMorePages while pages remain in the range; for a range of 2 to 4 it renders pages 2, 3
    ''' and 4, and the third call sets HasMorePages to False.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage

        Dim g As Graphics = e.Graphics
        Dim cItem As PageItem
        Dim cPen As Pen
        Dim x As Single
        Dim y As Single
        Dim sText As String
        Dim nLoc As Single
        mobjCurPage = CType(General.gcollPages(mnCurPage), Page)
        g.PageUnit = GraphicsUnit.Millimeter

        If Me.bDebugMode Then
            Dim objFont As Font
            objFont = New Font("Arial", 10, FontStyle.Bold, GraphicsUnit.Point)
            g.DrawString(mobjCurPage.PageSourceRawID.ToString(), objFont, Brushes.Black, 1, 1)
        End If

        ' Items are drawn in the order they were recorded, so later items paint over earlier ones.
        For Each cItem In mobjCurPage.Items
            If cItem.ItemType = PageItem.enmItemType.itLine Then
                ' A clone of the shared black pen, so changing its width leaves Pens.Black
                ' untouched.
                cPen = CType(Pens.Black.Clone, Pen)
                cPen.Width = cItem.Width
                g.DrawLine(cPen, cItem.X, cItem.Y, cItem.X1, cItem.Y1)
                cPen.Dispose()
            ElseIf cItem.ItemType = PageItem.enmItemType.itBox Then
                cPen = CType(Pens.Black.Clone, Pen)
                cPen.Width = cItem.Width
                If cItem.FillBrush Is Nothing Then
                    g.DrawRectangle(cPen, cItem.X, cItem.Y, cItem.X1 - cItem.X, cItem.Y1 - cItem.Y)
                Else
                    g.FillRectangle(cItem.FillBrush, cItem.X, cItem.Y, cItem.X1 - cItem.X, cItem.Y1 - cItem.Y)
                End If
                cPen.Dispose()
                cPen = Nothing
            ElseIf cItem.ItemType = PageItem.enmItemType.itPicture Then
                g.DrawImage(cItem.Img, cItem.X, cItem.Y)
            ElseIf cItem.ItemType = PageItem.enmItemType.itText Then
                sText = cItem.Text
                ' The total is the whole collection's count, not the size of the printed range.
                sText = Replace(sText, "/@@CURPAGE@@/", mnCurPage.ToString)
                sText = Replace(sText, "/@@TOTPAGE@@/", TotalPages.ToString)
                ' Copies the item's font into the current font fields so TextWidth below measures
                ' with the font being drawn.
                Call SetFont(cItem.TextFont.Name, cItem.TextFont.Size)
                FontBold = cItem.TextFont.Bold
                FontItalics = cItem.TextFont.Italic
                FontUnderline = cItem.TextFont.Underline
                If cItem.Width <> -1 Then sText = ReturnTextAccordingToTheWidth(g, sText, cItem.Width)
                If cItem.TextAlignment = PageItem.enmTextAlignment.LeftAlign Then
                    nLoc = cItem.X
                ElseIf cItem.TextAlignment = PageItem.enmTextAlignment.CenterAlign Then
                    ' TextWidth returns centimetres, so times 10 gives millimetres; centred text 3
                    ' cm wide at X = 100 starts at 85.
                    nLoc = cItem.X - (TextWidth(g, sText) * 10 / 2)
                ElseIf cItem.TextAlignment = PageItem.enmTextAlignment.RightAlign Then
                    nLoc = cItem.X - TextWidth(g, sText) * 10
                End If
                g.DrawString(sText, cItem.TextFont, Brushes.Black, nLoc, cItem.Y)
            End If
        Next
        If mnCurPage + 1 <= mnPrintEnd Then
            mnCurPage = mnCurPage + 1
            e.HasMorePages = True
        Else
            e.HasMorePages = False
        End If
        ' Rendering runs again whenever the preview regenerates, and reapplying the stored zoom
        ' here keeps the preview at the factor last given to Zoom.
        Me.ppMain.Zoom = dZoom
    End Sub

    ''' <summary>
    ''' Appends a copy of each page tagged nSet, tagging the copies nSet + 1000. The page count is
    ''' read before the loop, so the copies added during it are not scanned again, and they all land
    ''' after the existing pages.
    ''' </summary>
    Sub DuplicatePageSet(ByVal nSet As Integer)
        Dim nPage As Integer
        Dim nTotPages As Integer = TotalPages()
        Dim p As Page
        Dim pp As Page

        For nPage = 1 To nTotPages
            p = CType(General.gcollPages(nPage), Page)
            If p IsNot Nothing Then
                If p.PageSet = nSet Then
                    pp = New Page(nSet + 1000)
                    p.CopyPage(pp)
                    General.gcollPages.Add(pp)
                End If
            End If
        Next nPage

    End Sub
    ''' <summary>
    ''' The factor is kept so PrintPage can reapply it after rendering.
    ''' </summary>
    Sub Zoom(ByVal dFactor As Double)
        dZoom = dFactor
        Me.ppMain.Zoom = dFactor
    End Sub

End Class
