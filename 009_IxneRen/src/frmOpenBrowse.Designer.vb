<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOpenBrowse
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents cboDrive As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lvFiles As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdOpen As System.Windows.Forms.Button
    Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
    Friend WithEvents cmdSelect As System.Windows.Forms.Button
    Friend WithEvents cmdRemove As System.Windows.Forms.Button
    Friend WithEvents lstSelectedDir As System.Windows.Forms.ListBox
    Friend WithEvents cboView As System.Windows.Forms.ComboBox
    Friend WithEvents ColumnHeader6 As System.Windows.Forms.ColumnHeader
    Friend WithEvents cmdScannerResult As System.Windows.Forms.Button
    Friend WithEvents ContextMenu1 As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuAddToFavourites As System.Windows.Forms.MenuItem
    Friend WithEvents mnuRemoveFromFav As System.Windows.Forms.MenuItem
    Friend WithEvents mnuCopy As System.Windows.Forms.MenuItem
    Friend WithEvents mnuDelete As System.Windows.Forms.MenuItem
    Friend WithEvents lblFavHelp As System.Windows.Forms.Label
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents lblSelDir As System.Windows.Forms.Label
    Friend WithEvents lblStockGroup As System.Windows.Forms.Label
    Friend WithEvents lstStockGroup As System.Windows.Forms.CheckedListBox
    Friend WithEvents lblIcon As System.Windows.Forms.Label
    Friend WithEvents ColumnHeader8 As System.Windows.Forms.ColumnHeader
    Friend WithEvents tvDir As System.Windows.Forms.TreeView

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Friend WithEvents cboFav As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmOpenBrowse))
        Me.lvFiles = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader6 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader4 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader5 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader8 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.cboDrive = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdOpen = New System.Windows.Forms.Button()
        Me.cmdSelect = New System.Windows.Forms.Button()
        Me.cmdRemove = New System.Windows.Forms.Button()
        Me.lstSelectedDir = New System.Windows.Forms.ListBox()
        Me.cboView = New System.Windows.Forms.ComboBox()
        Me.cmdScannerResult = New System.Windows.Forms.Button()
        Me.ContextMenu1 = New System.Windows.Forms.ContextMenu()
        Me.mnuAddToFavourites = New System.Windows.Forms.MenuItem()
        Me.mnuRemoveFromFav = New System.Windows.Forms.MenuItem()
        Me.mnuCopy = New System.Windows.Forms.MenuItem()
        Me.mnuDelete = New System.Windows.Forms.MenuItem()
        Me.lblFavHelp = New System.Windows.Forms.Label()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.lblSelDir = New System.Windows.Forms.Label()
        Me.lblStockGroup = New System.Windows.Forms.Label()
        Me.lstStockGroup = New System.Windows.Forms.CheckedListBox()
        Me.lblIcon = New System.Windows.Forms.Label()
        Me.tvDir = New System.Windows.Forms.TreeView()
        Me.cboFav = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'lvFiles
        '
        Me.lvFiles.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader6, Me.ColumnHeader3, Me.ColumnHeader4, Me.ColumnHeader5, Me.ColumnHeader8})
        Me.lvFiles.FullRowSelect = True
        Me.lvFiles.GridLines = True
        Me.lvFiles.Location = New System.Drawing.Point(312, 28)
        Me.lvFiles.Name = "lvFiles"
        Me.lvFiles.Size = New System.Drawing.Size(500, 493)
        Me.lvFiles.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.lvFiles.TabIndex = 7
        Me.lvFiles.Tag = ""
        Me.lvFiles.UseCompatibleStateImageBehavior = False
        Me.lvFiles.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Symbol"
        Me.ColumnHeader1.Width = 150
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Name"
        Me.ColumnHeader2.Width = 150
        '
        'ColumnHeader6
        '
        Me.ColumnHeader6.Text = "Periodicity"
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "First date"
        Me.ColumnHeader3.Width = 70
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "Last date"
        Me.ColumnHeader4.Width = 70
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "Path"
        Me.ColumnHeader5.Width = 0
        '
        'ColumnHeader8
        '
        Me.ColumnHeader8.Text = "Close"
        Me.ColumnHeader8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader8.Width = 0
        '
        'cboDrive
        '
        Me.cboDrive.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDrive.Location = New System.Drawing.Point(44, 4)
        Me.cboDrive.Name = "cboDrive"
        Me.cboDrive.Size = New System.Drawing.Size(92, 21)
        Me.cboDrive.TabIndex = 1
        Me.cboDrive.Tag = "Displays the disk drives available."
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(7, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(32, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Drive"
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(737, 527)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(75, 23)
        Me.cmdCancel.TabIndex = 13
        Me.cmdCancel.Tag = "Closes the dialog box."
        Me.cmdCancel.Text = "Cancel"
        '
        'cmdOpen
        '
        Me.cmdOpen.Location = New System.Drawing.Point(657, 527)
        Me.cmdOpen.Name = "cmdOpen"
        Me.cmdOpen.Size = New System.Drawing.Size(75, 23)
        Me.cmdOpen.TabIndex = 12
        Me.cmdOpen.Tag = "Opens the selected charts."
        Me.cmdOpen.Text = "&Open"
        '
        'cmdSelect
        '
        Me.cmdSelect.Location = New System.Drawing.Point(316, 36)
        Me.cmdSelect.Name = "cmdSelect"
        Me.cmdSelect.Size = New System.Drawing.Size(75, 23)
        Me.cmdSelect.TabIndex = 7
        Me.cmdSelect.Tag = "Selects one or more directories to be used by the scanner."
        Me.cmdSelect.Text = "&Select ->"
        Me.cmdSelect.Visible = False
        '
        'cmdRemove
        '
        Me.cmdRemove.Location = New System.Drawing.Point(316, 64)
        Me.cmdRemove.Name = "cmdRemove"
        Me.cmdRemove.Size = New System.Drawing.Size(75, 23)
        Me.cmdRemove.TabIndex = 8
        Me.cmdRemove.Tag = "Removes one or more directories from the directories chosen to be scanned by the " &
    "stock scanner."
        Me.cmdRemove.Text = "<- Remove "
        Me.cmdRemove.Visible = False
        '
        'lstSelectedDir
        '
        Me.lstSelectedDir.Location = New System.Drawing.Point(396, 32)
        Me.lstSelectedDir.Name = "lstSelectedDir"
        Me.lstSelectedDir.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lstSelectedDir.Size = New System.Drawing.Size(416, 290)
        Me.lstSelectedDir.TabIndex = 8
        Me.lstSelectedDir.Tag = "Displays the directories select for use by the scanner."
        Me.lstSelectedDir.Visible = False
        '
        'cboView
        '
        Me.cboView.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboView.Items.AddRange(New Object() {"View by Symbol", "View by Name"})
        Me.cboView.Location = New System.Drawing.Point(140, 4)
        Me.cboView.Name = "cboView"
        Me.cboView.Size = New System.Drawing.Size(168, 21)
        Me.cboView.TabIndex = 2
        Me.cboView.Tag = "Allows you to select the way you wish to see the stock list. Either symbol as the " &
    "first column or the scrip name as the first column. The chosen setting is saved a" &
    "s default."
        '
        'cmdScannerResult
        '
        Me.cmdScannerResult.Location = New System.Drawing.Point(509, 527)
        Me.cmdScannerResult.Name = "cmdScannerResult"
        Me.cmdScannerResult.Size = New System.Drawing.Size(140, 23)
        Me.cmdScannerResult.TabIndex = 11
        Me.cmdScannerResult.Tag = "Displays the scanner result from its last successful run."
        Me.cmdScannerResult.Text = "Previous scanner result"
        '
        'ContextMenu1
        '
        Me.ContextMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuAddToFavourites, Me.mnuRemoveFromFav, Me.mnuCopy, Me.mnuDelete})
        '
        'mnuAddToFavourites
        '
        Me.mnuAddToFavourites.Index = 0
        Me.mnuAddToFavourites.Text = "Add to Favourites"
        '
        'mnuRemoveFromFav
        '
        Me.mnuRemoveFromFav.Index = 1
        Me.mnuRemoveFromFav.Text = "Remove from Favourites"
        '
        'mnuCopy
        '
        Me.mnuCopy.Index = 2
        Me.mnuCopy.Text = "Copy"
        Me.mnuCopy.Visible = False
        '
        'mnuDelete
        '
        Me.mnuDelete.Index = 3
        Me.mnuDelete.Text = "Delete"
        Me.mnuDelete.Visible = False
        '
        'lblFavHelp
        '
        Me.lblFavHelp.AutoSize = True
        Me.lblFavHelp.Location = New System.Drawing.Point(32, 532)
        Me.lblFavHelp.Name = "lblFavHelp"
        Me.lblFavHelp.Size = New System.Drawing.Size(469, 13)
        Me.lblFavHelp.TabIndex = 12
        Me.lblFavHelp.Text = "Entries marked with this symbol are special groups which help in classifying stock" &
    "s for easy access"
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "")
        Me.ImageList1.Images.SetKeyName(1, "")
        Me.ImageList1.Images.SetKeyName(2, "")
        Me.ImageList1.Images.SetKeyName(3, "CRDFLE08.ICO")
        Me.ImageList1.Images.SetKeyName(4, "SNOW.ICO")
        '
        'lblSelDir
        '
        Me.lblSelDir.AutoEllipsis = True
        Me.lblSelDir.Location = New System.Drawing.Point(312, 4)
        Me.lblSelDir.Name = "lblSelDir"
        Me.lblSelDir.Size = New System.Drawing.Size(500, 23)
        Me.lblSelDir.TabIndex = 6
        Me.lblSelDir.Tag = "Displays the current selected path."
        Me.lblSelDir.UseMnemonic = False
        '
        'lblStockGroup
        '
        Me.lblStockGroup.AutoSize = True
        Me.lblStockGroup.Location = New System.Drawing.Point(393, 325)
        Me.lblStockGroup.Name = "lblStockGroup"
        Me.lblStockGroup.Size = New System.Drawing.Size(72, 13)
        Me.lblStockGroup.TabIndex = 9
        Me.lblStockGroup.Text = "Stock Groups"
        '
        'lstStockGroup
        '
        Me.lstStockGroup.CheckOnClick = True
        Me.lstStockGroup.FormattingEnabled = True
        Me.lstStockGroup.Location = New System.Drawing.Point(393, 343)
        Me.lstStockGroup.Name = "lstStockGroup"
        Me.lstStockGroup.Size = New System.Drawing.Size(208, 169)
        Me.lstStockGroup.TabIndex = 10
        Me.lstStockGroup.Tag = "Displays a list of all stock groups available in FENDADEX. You can check/uncheck " &
    "one or more. The ones which are checked are used by the scanner."
        '
        'lblIcon
        '
        Me.lblIcon.ImageIndex = 4
        Me.lblIcon.ImageList = Me.ImageList1
        Me.lblIcon.Location = New System.Drawing.Point(2, 527)
        Me.lblIcon.Name = "lblIcon"
        Me.lblIcon.Size = New System.Drawing.Size(33, 23)
        Me.lblIcon.TabIndex = 17
        '
        'tvDir
        '
        Me.tvDir.FullRowSelect = True
        Me.tvDir.HideSelection = False
        Me.tvDir.ImageIndex = 0
        Me.tvDir.ImageList = Me.ImageList1
        Me.tvDir.Location = New System.Drawing.Point(4, 54)
        Me.tvDir.Name = "tvDir"
        Me.tvDir.SelectedImageIndex = 0
        Me.tvDir.ShowNodeToolTips = True
        Me.tvDir.Size = New System.Drawing.Size(304, 467)
        Me.tvDir.TabIndex = 5
        Me.tvDir.Tag = "Displays the directories in the chosen drive. Displays the directories as a tree s" &
    "tructure."
        '
        'cboFav
        '
        Me.cboFav.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFav.Enabled = False
        Me.cboFav.Location = New System.Drawing.Point(140, 28)
        Me.cboFav.Name = "cboFav"
        Me.cboFav.Size = New System.Drawing.Size(168, 21)
        Me.cboFav.TabIndex = 4
        Me.cboFav.Tag = "Allows you to select one of the favourite folder. It will be faster to choose on" &
    "e from this drop down that to navigate to a particular one in the directory list" &
    "."
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(7, 32)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(125, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Quick Access Favourites"
        '
        'frmOpenBrowse
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(818, 553)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cboFav)
        Me.Controls.Add(Me.tvDir)
        Me.Controls.Add(Me.lblIcon)
        Me.Controls.Add(Me.lstStockGroup)
        Me.Controls.Add(Me.lblStockGroup)
        Me.Controls.Add(Me.lblSelDir)
        Me.Controls.Add(Me.lblFavHelp)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cmdScannerResult)
        Me.Controls.Add(Me.cboView)
        Me.Controls.Add(Me.lstSelectedDir)
        Me.Controls.Add(Me.cmdRemove)
        Me.Controls.Add(Me.cmdSelect)
        Me.Controls.Add(Me.cmdOpen)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cboDrive)
        Me.Controls.Add(Me.lvFiles)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.HelpButton = True
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmOpenBrowse"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Browse file"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
