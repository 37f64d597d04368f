''' <summary>
''' Saves the captions of a WinForms form, its controls and its menus to an INI file, and reads them
''' back to relabel the UI in another language. The Dump routines walk the form's control tree and
''' write key/text pairs through INILibrary.INIWrite into a section named after the form. They
''' recurse into tab pages, group boxes and panels. The ChangeText routines walk the same tree and
''' read the same keys through INILibrary.INIRead. A key is the control's name, or name plus "_" and
''' an index for list columns, tab pages and toolbar buttons. Forms and controls are typed as Object
''' and late bound, so members are resolved at run time.
''' </summary>
Public Class MultiLangINI

    Public Shared Sub DumpMenuStripToINI(ByRef frmSrc As Object, ByRef ms As MenuStrip, ByVal INIPath As String)

        Dim frm As Object = frmSrc
        Dim sForm As String = Trim(frm.Name)

        ' INIPath is concatenated directly, so it must end with a path separator; for a form named
        ' "frmMain" and a folder "Lang\", the file is "Lang\frmMain.ini".
        Dim INIFile As String = INIPath & sForm & ".ini"

        Dim sControlName As String
        Dim sControlText As String

        ' Every top-level item is cast to ToolStripMenuItem. Only one level of drop-down items is
        ' written; deeper items are not visited.
        For Each m As ToolStripMenuItem In ms.Items
            sControlName = m.Name
            sControlText = m.Text
            INILibrary.INIWrite(INIFile, sForm, sControlName, sControlText)

            For Each suBm As ToolStripItem In m.DropDownItems
                sControlName = suBm.Name
                sControlText = suBm.Text
                INILibrary.INIWrite(INIFile, sForm, sControlName, sControlText)
            Next
        Next

    End Sub

    ''' <summary>
    ''' Writes the form caption under a key equal to the form name, then every child control, then
    ''' any classic MainMenu tree. Everything goes into one section, so control names must be unique
    ''' across the whole form.
    ''' </summary>
    Public Shared Sub DumpFormToINI(ByRef frmSrc As Object, ByVal INIPath As String)
        Dim mnu As System.Windows.Forms.MenuItem
        Dim ctrl As Object

        Dim frm As Object = frmSrc
        Dim sForm As String = Trim(frm.Name)

        Dim INIFile As String = INIPath & sForm & ".ini"

        'домашняя форма
        Dim sControlName As String = sForm
        Dim sControlText As String = frm.Text
        INILibrary.INIWrite(INIFile, sForm, sControlName, sControlText)

        'Controls
        For i As Integer = 0 To frm.Controls.Count - 1
            ctrl = frm.Controls(i)
            DumpControlToINI(ctrl, sForm, INIFile)
        Next

        ' Menu is only read when the object really is a Form, because the late-bound call would
        ' fail on containers that lack that property.
        If TypeOf frmSrc Is Form AndAlso frm.Menu IsNot Nothing Then
            For Each mnu In frm.Menu.MenuItems
                sControlName = mnu.Name
                sControlText = mnu.Text
                INILibrary.INIWrite(INIFile, sForm, sControlName, sControlText)
                ' Each top-level item is written before its children, which are then walked
                ' recursively.
                DumpSubMenuToINI(mnu, sForm, INIFile)
                ctrl = Nothing
            Next
        End If

    End Sub

    ''' <summary>
    ''' Walks a menu depth-first. An item with children recurses before writing its own key, so
    ''' grandchildren land in the file ahead of their parent item.
    ''' </summary>
    Private Shared Function DumpSubMenuToINI(ByVal mnu As MenuItem, ByVal sFormTag As String, ByVal INIFile As String) As Boolean
        Dim mnuItem As MenuItem
        Dim sControlName As String
        Dim sControlText As String

        For Each mnuItem In mnu.MenuItems
            If mnuItem.MenuItems.Count <> 0 Then DumpSubMenuToINI(mnuItem, sFormTag, INIFile)

            sControlName = mnuItem.Name
            sControlText = mnuItem.Text
            INILibrary.INIWrite(INIFile, sFormTag, sControlName, sControlText)

        Next
    End Function

    ''' <summary>
    ''' Writes one control, or recurses through its children. ListView columns and tab pages get
    ''' indexed keys, and tab pages, group boxes and panels pass the same section down to their
    ''' children.
    ''' </summary>
    Private Shared Function DumpControlToINI(ByVal Ctrl As Object, ByVal sFormTag As String, ByVal INIFile As String) As Boolean
        Dim sControlName As String
        Dim sControlText As String
        Dim i As Integer
        Dim j As Integer

        Dim ctrlSub As Object

        If TypeOf Ctrl Is ListView Then
            sControlName = Trim(Ctrl.Name)
            sControlText = sFormTag & sControlName
            For i = 0 To Ctrl.Columns.Count - 1
                ' Str(2) gives " 2", and Trim turns it into "2", so column 2 of "lvData" is stored
                ' as "lvData_2". ChangeTextForControl builds the same key with plain
                ' concatenation.
                sControlName = Trim(Ctrl.Name) & "_" & Trim(Str(i))
                sControlText = Ctrl.columns(i).text
                INILibrary.INIWrite(INIFile, sFormTag, sControlName, sControlText)
            Next

        ElseIf TypeOf Ctrl Is TabControl Then
            For i = 0 To Ctrl.TabPages.Count - 1
                sControlName = Trim(Ctrl.Name) & "_" & Trim(Str(i))
                sControlText = Ctrl.TabPages(i).Text
                INILibrary.INIWrite(INIFile, sFormTag, sControlName, sControlText)
                ' Controls on each page are dumped with the form's section, not a page-specific
                ' one.
                For j = 0 To Ctrl.TabPages(i).Controls.count - 1
                    ctrlSub = Ctrl.TabPages(i).Controls(j)
                    DumpControlToINI(ctrlSub, sFormTag, INIFile)
                    ctrlSub = Nothing
                Next
            Next

        ElseIf TypeOf Ctrl Is GroupBox Or TypeOf Ctrl Is Panel Then
            sControlName = Trim(Ctrl.Name)
            sControlText = Ctrl.Text
            INILibrary.INIWrite(INIFile, sFormTag, sControlName, sControlText)
            For i = 0 To Ctrl.Controls.count - 1
                ctrlSub = Ctrl.Controls(i)
                DumpControlToINI(ctrlSub, sFormTag, INIFile)
                ctrlSub = Nothing
            Next

        ElseIf TypeOf Ctrl Is Label Or _
            TypeOf Ctrl Is CheckBox Or _
            TypeOf Ctrl Is TextBox Or _
            TypeOf Ctrl Is Button Or _
            TypeOf Ctrl Is RadioButton Or _
            TypeOf Ctrl Is ToolBar Or _
            TypeOf Ctrl Is ComboBox Then
            ' Text boxes, combo boxes and toolbars match the outer type test but write nothing.
            ' Only labels, check boxes, buttons and radio buttons produce a key here.
            If TypeOf Ctrl Is TextBox Or TypeOf Ctrl Is ComboBox Then Exit Function
            If TypeOf Ctrl Is ToolBar Then Exit Function
            If TypeOf Ctrl Is Label Then
                ' A label whose text is blank or only spaces is skipped, so it gets no key in the
                ' file.
                If Trim(Ctrl.Text) = "" Then Exit Function
                sControlName = Ctrl.Name
                sControlText = Ctrl.Text
                INILibrary.INIWrite(INIFile, sFormTag, sControlName, sControlText)
            Else
                sControlName = Ctrl.Name
                sControlText = Ctrl.Text
                INILibrary.INIWrite(INIFile, sFormTag, sControlName, sControlText)
            End If

        End If

    End Function


    ''' <summary>
    ''' Uses the same section (the trimmed form name) and the same item names as DumpMenuStripToINI,
    ''' so a file dumped there can be read back here.
    ''' </summary>
    Public Shared Sub ChangeTextForStrip(ByRef frmSrc As Object, ByRef ms As MenuStrip, ByVal INIPath As String)
        Dim sControlText As String
        Dim frm As Object = frmSrc
        Dim sForm As String = Trim(frm.Name)
        Dim sControlName As String

        For Each m As ToolStripMenuItem In ms.Items
            sControlName = m.Name

            ' Here INIPath is the file itself, not a folder as in DumpMenuStripToINI. The current
            ' caption is the default, so any item without a key keeps its text.
            m.Text = INILibrary.INIRead(INIPath, sForm, sControlName, m.Text)

            For Each subM As ToolStripItem In m.DropDownItems
                sControlName = subM.Name
                subM.Text = INILibrary.INIRead(INIPath, sForm, sControlName, subM.Text)
            Next

        Next

    End Sub

    ''' <summary>
    ''' sFormName, when not empty, replaces the form's own name as the section. This lets a form
    ''' read captions stored under another name.
    ''' </summary>
    Public Shared Sub ChangeTextForLanguage(ByRef frmSrc As Object, ByVal INIFile As String, Optional ByVal sFormName As String = "")

        Dim sControlText As String
        Dim ctrl As Object
        Dim frm As Object = frmSrc
        Dim sActFormName As String = frm.Name
        If sFormName <> "" Then
            sActFormName = sFormName
        End If

        'домашняя форма
        sControlText = INILibrary.INIRead(INIFile, sActFormName, sActFormName)

        If (Trim(sControlText) <> "") Then
            frm.Text = sControlText
        End If

        'Controls
        For i As Integer = 0 To frm.Controls.Count - 1
            ctrl = frm.Controls(i)
            ChangeTextForControl(ctrl, sActFormName, INIFile)
        Next

        If TypeOf frmSrc Is Form AndAlso frm.Menu IsNot Nothing Then
            For Each mnu As System.Windows.Forms.MenuItem In frm.Menu.MenuItems
                ' The item that lists MDI child windows is skipped, so its text is not translated.
                If mnu.MdiList = False Then
                    ' Keys come from MyMenuItem.MyName, not the Name used by DumpFormToINI. Every
                    ' top-level item must actually be a MyMenuItem, or the cast throws.
                    Dim sControlName As String = CType(mnu, MyMenuItem).MyName
                    sControlText = mnu.Text
                    ' The current text is passed as the default, so an item without a key keeps
                    ' its caption.
                    sControlText = INILibrary.INIRead(INIFile, sActFormName, sControlName, sControlText)
                    mnu.Text = sControlText
                    ChangeTextForSubMenu(CType(mnu, MyMenuItem), sActFormName, INIFile)
                End If
            Next
        End If

        ctrl = Nothing

    End Sub

    ''' <summary>
    ''' Applies translations depth-first, children before the parent item. The current text is the
    ''' default, so a missing key leaves the item unchanged.
    ''' </summary>
    Private Shared Function ChangeTextForSubMenu(ByVal mnu As MyMenuItem, ByVal sFormTag As String, ByVal INIFile As String) As Boolean
        Dim mnuItem As MyMenuItem
        Dim sControlName As String
        Dim sControlText As String

        For Each mnuItem In mnu.MenuItems
            If mnuItem.MenuItems.Count <> 0 Then ChangeTextForSubMenu(mnuItem, sFormTag, INIFile)

            sControlName = mnuItem.MyName
            sControlText = mnuItem.Text

            sControlText = INILibrary.INIRead(INIFile, sFormTag, sControlName, sControlText)
            mnuItem.Text = sControlText

        Next
    End Function

    ''' <summary>
    ''' Mirrors DumpControlToINI's walk, but only overwrites a caption when the INI value is not
    ''' blank. It also handles toolbars, which the dump skips.
    ''' </summary>
    Private Shared Sub ChangeTextForControl(ByVal ctrl As Object, ByVal sActFormName As String, ByVal INIFile As String)

        Dim sControlName As String
        Dim sControlText As String
        Dim i As Integer
        Dim j As Integer
        Dim ctrlSub As Object

        If TypeOf ctrl Is ListView Then
            For i = 0 To ctrl.Columns.Count - 1
                sControlName = Trim(ctrl.Name) & "_" & i
                sControlText = INILibrary.INIRead(INIFile, sActFormName, sControlName)
                If Trim(sControlText) <> "" Then
                    ctrl.columns(i).text = sControlText
                End If
            Next

        ElseIf TypeOf ctrl Is TabControl Then
            For i = 0 To ctrl.TabPages.Count - 1
                sControlName = Trim(ctrl.Name) & "_" & Trim(Str(i))
                sControlText = INILibrary.INIRead(INIFile, sActFormName, sControlName)
                If Trim(sControlText) <> "" Then
                    ctrl.TabPages(i).Text = sControlText
                End If
                For j = 0 To ctrl.TabPages(i).Controls.count - 1
                    ctrlSub = ctrl.TabPages(i).Controls(j)
                    ChangeTextForControl(ctrlSub, sActFormName, INIFile)
                    ctrlSub = Nothing
                Next
            Next

        ElseIf TypeOf ctrl Is GroupBox Or TypeOf ctrl Is Panel Then
            sControlName = Trim(ctrl.Name)
            sControlText = INILibrary.INIRead(INIFile, sActFormName, sControlName)
            If Trim(sControlText) <> "" Then
                ctrl.text = sControlText
            End If
            For i = 0 To ctrl.Controls.count - 1
                ctrlSub = ctrl.Controls(i)
                ChangeTextForControl(ctrlSub, sActFormName, INIFile)
                ctrlSub = Nothing
            Next

        ElseIf TypeOf ctrl Is ToolBar Then
            ' Toolbar keys are one-based: "tbMain_1" sets the tooltip of Buttons(0), and so on up
            ' to Count.
            For i = 1 To ctrl.Buttons.Count
                sControlName = Trim(ctrl.Name) & "_" & Trim(Str(i))
                sControlText = INILibrary.INIRead(INIFile, sActFormName, sControlName)
                If Trim(sControlText) <> "" Then
                    ctrl.Buttons(i - 1).ToolTipText = sControlText
                End If
            Next

        ElseIf TypeOf ctrl Is Label Or _
           TypeOf ctrl Is CheckBox Or _
           TypeOf ctrl Is TextBox Or _
           TypeOf ctrl Is Button Or _
           TypeOf ctrl Is RadioButton Then


            If TypeOf ctrl Is System.Windows.Forms.Menu Then
            Else
                ' For labels, check boxes, text boxes, buttons and radio buttons, the key is the
                ' trimmed control name.
                sControlName = Trim(ctrl.Name)
            End If

            Dim val = INILibrary.INIRead(INIFile, sActFormName, sControlName)
            sControlText = val
            If Trim(sControlText) <> "" Then
                ' A text box leaves the routine before assignment, so typed or loaded content is
                ' never replaced, even when a key exists.
                If TypeOf ctrl Is TextBox Then Exit Sub
                If TypeOf ctrl Is Button Then
                    If ctrl.image IsNot Nothing Then
                        ctrl.text = sControlText
                    Else
                        ctrl.text = sControlText
                    End If
                Else
                    ctrl.text = sControlText
                End If

            End If

        End If

    End Sub


End Class
