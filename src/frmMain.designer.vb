Partial Class frmMain
    Inherits AlleDor.frmTemplate

    'Hinweis: Für die Prozedur ist der folgende Methodenstub erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.LabelDateTime = New System.Windows.Forms.ToolStripStatusLabel()
        Me.LabelProgVersion = New System.Windows.Forms.ToolStripStatusLabel()
        Me.LabelDataBase = New System.Windows.Forms.ToolStripStatusLabel()
        Me.StatusStripMenue = New System.Windows.Forms.StatusStrip()
        Me.LabelCount = New System.Windows.Forms.ToolStripStatusLabel()
        Me.LabelLicence = New System.Windows.Forms.ToolStripStatusLabel()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.TheMainMenuStrip = New System.Windows.Forms.MenuStrip()
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsFileNew = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsFileLoad = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsFileImport = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsFileSave = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsFileSaveAs = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsFileExport = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsProcessWord = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSMRU1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMRU2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMRU3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMRU4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMRU5 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsFileQuit = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsEdit = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsItemAdd = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem9 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsItemDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem10 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsCopyItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsPasteItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsItemState = New System.Windows.Forms.ToolStripMenuItem()
        Me.InWorkToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DoneToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.StopToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ViewToolstripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditWindowToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsSearchInet = New System.Windows.Forms.ToolStripMenuItem()
        Me.OptionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsLanguage = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsSettings = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsShowHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem6 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsHomePage = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsEmail = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsAbout = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem7 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem8 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.tbExit = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tbSave = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsSearchWeb = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.btDeleteEntry = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.btNewEntry = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.lstEntries = New AlleDor.ListBoxEx()
        Me.lbEntry = New System.Windows.Forms.Label()
        Me.txEntry = New AlleDor.TextBoxEx()
        Me.txTranslation = New AlleDor.TextBoxEx()
        Me.lbTranslation = New System.Windows.Forms.Label()
        Me.lbSLID = New System.Windows.Forms.Label()
        Me.lbSLIDS = New System.Windows.Forms.Label()
        Me.txSLID = New AlleDor.TextBoxEx()
        Me.txSLIDS = New AlleDor.TextBoxEx()
        Me.lbGrammarSL = New System.Windows.Forms.Label()
        Me.txGrammarSL = New AlleDor.TextBoxEx()
        Me.txGrammarTL = New AlleDor.TextBoxEx()
        Me.lbGrammarTL = New System.Windows.Forms.Label()
        Me.txTLIDS = New AlleDor.TextBoxEx()
        Me.txTLID = New AlleDor.TextBoxEx()
        Me.lbTLIDS = New System.Windows.Forms.Label()
        Me.lbTLID = New System.Windows.Forms.Label()
        Me.txDomainSL = New AlleDor.TextBoxEx()
        Me.lbDomainSL = New System.Windows.Forms.Label()
        Me.txSubDomainSL = New AlleDor.TextBoxEx()
        Me.lbSubdomainSL = New System.Windows.Forms.Label()
        Me.lbDefinitionSL = New System.Windows.Forms.Label()
        Me.txDefinitionSL = New AlleDor.RichTextBoxEx()
        Me.txDefinitionTL = New AlleDor.RichTextBoxEx()
        Me.lbDefinitionTL = New System.Windows.Forms.Label()
        Me.txContextSL = New AlleDor.RichTextBoxEx()
        Me.txContextTL = New AlleDor.RichTextBoxEx()
        Me.lbContextSL = New System.Windows.Forms.Label()
        Me.lbContextTL = New System.Windows.Forms.Label()
        Me.lbReferenceDefTL = New System.Windows.Forms.Label()
        Me.lbReferenceDefSL = New System.Windows.Forms.Label()
        Me.txReferenceDefTL = New AlleDor.RichTextBoxEx()
        Me.txReferenceDefSL = New AlleDor.RichTextBoxEx()
        Me.lbComment = New System.Windows.Forms.Label()
        Me.txComment = New AlleDor.RichTextBoxEx()
        Me.txSubDomainTL = New AlleDor.TextBoxEx()
        Me.lbSubDomainTL = New System.Windows.Forms.Label()
        Me.txDomainTL = New AlleDor.TextBoxEx()
        Me.lbDomainTL = New System.Windows.Forms.Label()
        Me.lbReferenceEntrySL = New System.Windows.Forms.Label()
        Me.txReferenceEntrySL = New AlleDor.RichTextBoxEx()
        Me.lbReferenceEntryTL = New System.Windows.Forms.Label()
        Me.txReferenceEntryTL = New AlleDor.RichTextBoxEx()
        Me.cmdBuySoftware = New AlleDor.CmdButtonEx()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.cmdState = New AlleDor.CmdButtonEx()
        Me.StatusStripMenue.SuspendLayout()
        Me.TheMainMenuStrip.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'LabelDateTime
        '
        Me.LabelDateTime.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me.LabelDateTime.Name = "LabelDateTime"
        Me.LabelDateTime.Size = New System.Drawing.Size(75, 17)
        Me.LabelDateTime.Text = "Date+Time"
        Me.LabelDateTime.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelProgVersion
        '
        Me.LabelProgVersion.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me.LabelProgVersion.Name = "LabelProgVersion"
        Me.LabelProgVersion.Size = New System.Drawing.Size(54, 17)
        Me.LabelProgVersion.Text = "Version"
        '
        'LabelDataBase
        '
        Me.LabelDataBase.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me.LabelDataBase.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.LabelDataBase.Name = "LabelDataBase"
        Me.LabelDataBase.Size = New System.Drawing.Size(65, 17)
        Me.LabelDataBase.Text = "Database"
        '
        'StatusStripMenue
        '
        Me.StatusStripMenue.Font = New System.Drawing.Font("Verdana", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusStripMenue.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.LabelDateTime, Me.LabelProgVersion, Me.LabelDataBase, Me.LabelCount, Me.LabelLicence})
        Me.StatusStripMenue.Location = New System.Drawing.Point(0, 722)
        Me.StatusStripMenue.Name = "StatusStripMenue"
        Me.StatusStripMenue.Padding = New System.Windows.Forms.Padding(1, 0, 12, 0)
        Me.StatusStripMenue.ShowItemToolTips = True
        Me.StatusStripMenue.Size = New System.Drawing.Size(990, 22)
        Me.StatusStripMenue.TabIndex = 2
        Me.StatusStripMenue.Text = "StatusStrip1"
        '
        'LabelCount
        '
        Me.LabelCount.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me.LabelCount.Name = "LabelCount"
        Me.LabelCount.Size = New System.Drawing.Size(45, 17)
        Me.LabelCount.Text = "Count"
        '
        'LabelLicence
        '
        Me.LabelLicence.Name = "LabelLicence"
        Me.LabelLicence.Size = New System.Drawing.Size(49, 17)
        Me.LabelLicence.Text = "Licence"
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        '
        'TheMainMenuStrip
        '
        Me.TheMainMenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.tsEdit, Me.ViewToolstripMenuItem, Me.OptionsToolStripMenuItem, Me.HelpToolStripMenuItem})
        Me.TheMainMenuStrip.Location = New System.Drawing.Point(0, 0)
        Me.TheMainMenuStrip.Name = "TheMainMenuStrip"
        Me.TheMainMenuStrip.Padding = New System.Windows.Forms.Padding(5, 2, 0, 2)
        Me.TheMainMenuStrip.Size = New System.Drawing.Size(990, 24)
        Me.TheMainMenuStrip.TabIndex = 4
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsFileNew, Me.ToolStripSeparator11, Me.tsFileLoad, Me.tsFileImport, Me.ToolStripSeparator10, Me.tsFileSave, Me.tsFileSaveAs, Me.tsFileExport, Me.ToolStripSeparator9, Me.tsProcessWord, Me.ToolStripSeparator8, Me.TSMRU1, Me.TSMRU2, Me.TSMRU3, Me.TSMRU4, Me.TSMRU5, Me.ToolStripSeparator7, Me.tsFileQuit})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(40, 20)
        Me.FileToolStripMenuItem.Text = "&File"
        '
        'tsFileNew
        '
        Me.tsFileNew.Image = My.Resources.Resources.new_16
        Me.tsFileNew.Name = "tsFileNew"
        Me.tsFileNew.Size = New System.Drawing.Size(196, 22)
        Me.tsFileNew.Text = "&New"
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(193, 6)
        '
        'tsFileLoad
        '
        Me.tsFileLoad.Image = My.Resources.Resources.folder_open_16
        Me.tsFileLoad.Name = "tsFileLoad"
        Me.tsFileLoad.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys)
        Me.tsFileLoad.Size = New System.Drawing.Size(196, 22)
        Me.tsFileLoad.Text = "&Load"
        '
        'tsFileImport
        '
        Me.tsFileImport.Image = My.Resources.Resources.import_table
        Me.tsFileImport.Name = "tsFileImport"
        Me.tsFileImport.Size = New System.Drawing.Size(196, 22)
        Me.tsFileImport.Text = "Import"
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(193, 6)
        '
        'tsFileSave
        '
        Me.tsFileSave.Image = My.Resources.Resources.save_16
        Me.tsFileSave.Name = "tsFileSave"
        Me.tsFileSave.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.tsFileSave.Size = New System.Drawing.Size(196, 22)
        Me.tsFileSave.Text = "&Save"
        '
        'tsFileSaveAs
        '
        Me.tsFileSaveAs.Image = My.Resources.Resources.saveas_16
        Me.tsFileSaveAs.Name = "tsFileSaveAs"
        Me.tsFileSaveAs.Size = New System.Drawing.Size(196, 22)
        Me.tsFileSaveAs.Text = "Save &as"
        '
        'tsFileExport
        '
        Me.tsFileExport.Image = My.Resources.Resources.documents_16
        Me.tsFileExport.Name = "tsFileExport"
        Me.tsFileExport.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
            Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.tsFileExport.Size = New System.Drawing.Size(196, 22)
        Me.tsFileExport.Text = "E&xport"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(193, 6)
        '
        'tsProcessWord
        '
        Me.tsProcessWord.Image = My.Resources.Resources.Word_16
        Me.tsProcessWord.Name = "tsProcessWord"
        Me.tsProcessWord.Size = New System.Drawing.Size(196, 22)
        Me.tsProcessWord.Text = "Process with Word"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(193, 6)
        '
        'TSMRU1
        '
        Me.TSMRU1.Name = "TSMRU1"
        Me.TSMRU1.Size = New System.Drawing.Size(196, 22)
        Me.TSMRU1.Text = "&1"
        '
        'TSMRU2
        '
        Me.TSMRU2.Name = "TSMRU2"
        Me.TSMRU2.Size = New System.Drawing.Size(196, 22)
        Me.TSMRU2.Text = "&2"
        '
        'TSMRU3
        '
        Me.TSMRU3.Name = "TSMRU3"
        Me.TSMRU3.Size = New System.Drawing.Size(196, 22)
        Me.TSMRU3.Text = "&3"
        '
        'TSMRU4
        '
        Me.TSMRU4.Name = "TSMRU4"
        Me.TSMRU4.Size = New System.Drawing.Size(196, 22)
        Me.TSMRU4.Text = "&4"
        '
        'TSMRU5
        '
        Me.TSMRU5.Name = "TSMRU5"
        Me.TSMRU5.Size = New System.Drawing.Size(196, 22)
        Me.TSMRU5.Text = "&5"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(193, 6)
        '
        'tsFileQuit
        '
        Me.tsFileQuit.Image = My.Resources.Resources.ShutDown
        Me.tsFileQuit.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsFileQuit.Name = "tsFileQuit"
        Me.tsFileQuit.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Q), System.Windows.Forms.Keys)
        Me.tsFileQuit.Size = New System.Drawing.Size(196, 22)
        Me.tsFileQuit.Text = "&Quit"
        '
        'tsEdit
        '
        Me.tsEdit.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsItemAdd, Me.ToolStripMenuItem9, Me.tsItemDelete, Me.ToolStripMenuItem10, Me.tsCopyItem, Me.tsPasteItem, Me.ToolStripSeparator6, Me.tsItemState})
        Me.tsEdit.Name = "tsEdit"
        Me.tsEdit.Size = New System.Drawing.Size(41, 20)
        Me.tsEdit.Text = "&Edit"
        '
        'tsItemAdd
        '
        Me.tsItemAdd.Image = My.Resources.Resources.New32
        Me.tsItemAdd.Name = "tsItemAdd"
        Me.tsItemAdd.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.N), System.Windows.Forms.Keys)
        Me.tsItemAdd.Size = New System.Drawing.Size(200, 22)
        Me.tsItemAdd.Text = "&New item"
        '
        'ToolStripMenuItem9
        '
        Me.ToolStripMenuItem9.Name = "ToolStripMenuItem9"
        Me.ToolStripMenuItem9.Size = New System.Drawing.Size(197, 6)
        '
        'tsItemDelete
        '
        Me.tsItemDelete.Image = My.Resources.Resources.trash_16
        Me.tsItemDelete.Name = "tsItemDelete"
        Me.tsItemDelete.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.L), System.Windows.Forms.Keys)
        Me.tsItemDelete.Size = New System.Drawing.Size(200, 22)
        Me.tsItemDelete.Text = "Delete item"
        '
        'ToolStripMenuItem10
        '
        Me.ToolStripMenuItem10.Name = "ToolStripMenuItem10"
        Me.ToolStripMenuItem10.Size = New System.Drawing.Size(197, 6)
        '
        'tsCopyItem
        '
        Me.tsCopyItem.Image = My.Resources.Resources.btnCopy_Image
        Me.tsCopyItem.Name = "tsCopyItem"
        Me.tsCopyItem.Size = New System.Drawing.Size(200, 22)
        Me.tsCopyItem.Text = "Copy"
        '
        'tsPasteItem
        '
        Me.tsPasteItem.Image = My.Resources.Resources.btnPaste_Image
        Me.tsPasteItem.Name = "tsPasteItem"
        Me.tsPasteItem.Size = New System.Drawing.Size(200, 22)
        Me.tsPasteItem.Text = "Paste"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(197, 6)
        '
        'tsItemState
        '
        Me.tsItemState.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.InWorkToolStripMenuItem, Me.DoneToolStripMenuItem, Me.StopToolStripMenuItem})
        Me.tsItemState.Name = "tsItemState"
        Me.tsItemState.Size = New System.Drawing.Size(200, 22)
        Me.tsItemState.Text = "State"
        '
        'InWorkToolStripMenuItem
        '
        Me.InWorkToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.InWorkToolStripMenuItem.Name = "InWorkToolStripMenuItem"
        Me.InWorkToolStripMenuItem.Size = New System.Drawing.Size(130, 22)
        Me.InWorkToolStripMenuItem.Text = "InWork"
        '
        'DoneToolStripMenuItem
        '
        Me.DoneToolStripMenuItem.Name = "DoneToolStripMenuItem"
        Me.DoneToolStripMenuItem.Size = New System.Drawing.Size(130, 22)
        Me.DoneToolStripMenuItem.Text = "Done"
        '
        'StopToolStripMenuItem
        '
        Me.StopToolStripMenuItem.Name = "StopToolStripMenuItem"
        Me.StopToolStripMenuItem.Size = New System.Drawing.Size(130, 22)
        Me.StopToolStripMenuItem.Text = "Stop"
        '
        'ViewToolstripMenuItem
        '
        Me.ViewToolstripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EditWindowToolStripMenuItem, Me.tsSearchInet})
        Me.ViewToolstripMenuItem.Name = "ViewToolstripMenuItem"
        Me.ViewToolstripMenuItem.Size = New System.Drawing.Size(48, 20)
        Me.ViewToolstripMenuItem.Text = "&View"
        '
        'EditWindowToolStripMenuItem
        '
        Me.EditWindowToolStripMenuItem.Image = My.Resources.Resources.page_edit_32
        Me.EditWindowToolStripMenuItem.Name = "EditWindowToolStripMenuItem"
        Me.EditWindowToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F4
        Me.EditWindowToolStripMenuItem.Size = New System.Drawing.Size(200, 22)
        Me.EditWindowToolStripMenuItem.Text = "Edit-Window"
        '
        'tsSearchInet
        '
        Me.tsSearchInet.Image = My.Resources.Resources.web_16
        Me.tsSearchInet.Name = "tsSearchInet"
        Me.tsSearchInet.ShortcutKeys = System.Windows.Forms.Keys.F5
        Me.tsSearchInet.Size = New System.Drawing.Size(200, 22)
        Me.tsSearchInet.Text = "Internet Search"
        '
        'OptionsToolStripMenuItem
        '
        Me.OptionsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsLanguage, Me.tsSettings})
        Me.OptionsToolStripMenuItem.Name = "OptionsToolStripMenuItem"
        Me.OptionsToolStripMenuItem.Size = New System.Drawing.Size(63, 20)
        Me.OptionsToolStripMenuItem.Text = "&Options"
        '
        'tsLanguage
        '
        Me.tsLanguage.Image = My.Resources.Resources.language_32
        Me.tsLanguage.Name = "tsLanguage"
        Me.tsLanguage.Size = New System.Drawing.Size(144, 22)
        Me.tsLanguage.Text = "&Language"
        '
        'tsSettings
        '
        Me.tsSettings.Image = My.Resources.Resources.applications_16
        Me.tsSettings.Name = "tsSettings"
        Me.tsSettings.Size = New System.Drawing.Size(144, 22)
        Me.tsSettings.Text = "Settings"
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsShowHelp, Me.ToolStripMenuItem6, Me.tsHomePage, Me.tsEmail, Me.ToolStripMenuItem5, Me.tsAbout})
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(45, 20)
        Me.HelpToolStripMenuItem.Text = "&Help"
        '
        'tsShowHelp
        '
        Me.tsShowHelp.Image = My.Resources.Resources.Help
        Me.tsShowHelp.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsShowHelp.Name = "tsShowHelp"
        Me.tsShowHelp.ShortcutKeys = System.Windows.Forms.Keys.F1
        Me.tsShowHelp.Size = New System.Drawing.Size(172, 22)
        Me.tsShowHelp.Text = "Show Help"
        '
        'ToolStripMenuItem6
        '
        Me.ToolStripMenuItem6.Name = "ToolStripMenuItem6"
        Me.ToolStripMenuItem6.Size = New System.Drawing.Size(169, 6)
        '
        'tsHomePage
        '
        Me.tsHomePage.Image = My.Resources.Resources.HOME_16
        Me.tsHomePage.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsHomePage.Name = "tsHomePage"
        Me.tsHomePage.Size = New System.Drawing.Size(172, 22)
        Me.tsHomePage.Text = "Home-Page"
        '
        'tsEmail
        '
        Me.tsEmail.Image = My.Resources.Resources.SendEMail
        Me.tsEmail.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsEmail.Name = "tsEmail"
        Me.tsEmail.Size = New System.Drawing.Size(172, 22)
        Me.tsEmail.Text = "Email"
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        Me.ToolStripMenuItem5.Size = New System.Drawing.Size(169, 6)
        '
        'tsAbout
        '
        Me.tsAbout.Image = My.Resources.Resources.AboutInfo
        Me.tsAbout.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsAbout.Name = "tsAbout"
        Me.tsAbout.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.I), System.Windows.Forms.Keys)
        Me.tsAbout.Size = New System.Drawing.Size(172, 22)
        Me.tsAbout.Text = "About"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(193, 6)
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(193, 6)
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(193, 6)
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(193, 6)
        '
        'ToolStripMenuItem7
        '
        Me.ToolStripMenuItem7.Name = "ToolStripMenuItem7"
        Me.ToolStripMenuItem7.Size = New System.Drawing.Size(193, 6)
        '
        'ToolStripMenuItem8
        '
        Me.ToolStripMenuItem8.Name = "ToolStripMenuItem8"
        Me.ToolStripMenuItem8.Size = New System.Drawing.Size(197, 6)
        '
        'ToolStrip1
        '
        Me.ToolStrip1.AllowMerge = False
        Me.ToolStrip1.Font = New System.Drawing.Font("Verdana", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(32, 32)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tbExit, Me.ToolStripSeparator1, Me.tbSave, Me.ToolStripSeparator3, Me.tsSearchWeb, Me.ToolStripSeparator4, Me.btDeleteEntry, Me.ToolStripSeparator5, Me.btNewEntry})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 24)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(990, 39)
        Me.ToolStrip1.TabIndex = 6
        '
        'tbExit
        '
        Me.tbExit.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbExit.Image = My.Resources.Resources.ShutDown
        Me.tbExit.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbExit.Name = "tbExit"
        Me.tbExit.Size = New System.Drawing.Size(36, 36)
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 39)
        '
        'tbSave
        '
        Me.tbSave.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbSave.Image = My.Resources.Resources.save_32
        Me.tbSave.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbSave.Name = "tbSave"
        Me.tbSave.Size = New System.Drawing.Size(36, 36)
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 39)
        '
        'tsSearchWeb
        '
        Me.tsSearchWeb.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsSearchWeb.Image = My.Resources.Resources.web_32
        Me.tsSearchWeb.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsSearchWeb.Name = "tsSearchWeb"
        Me.tsSearchWeb.Size = New System.Drawing.Size(36, 36)
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 39)
        '
        'btDeleteEntry
        '
        Me.btDeleteEntry.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btDeleteEntry.Image = My.Resources.Resources.trash_32
        Me.btDeleteEntry.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btDeleteEntry.Name = "btDeleteEntry"
        Me.btDeleteEntry.Size = New System.Drawing.Size(36, 36)
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(6, 39)
        '
        'btNewEntry
        '
        Me.btNewEntry.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btNewEntry.Image = My.Resources.Resources.New32
        Me.btNewEntry.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btNewEntry.Name = "btNewEntry"
        Me.btNewEntry.Size = New System.Drawing.Size(36, 36)
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 39)
        '
        'lstEntries
        '
        Me.lstEntries.FormattingEnabled = True
        Me.lstEntries.ItemHeight = 12
        Me.lstEntries.Location = New System.Drawing.Point(3, 66)
        Me.lstEntries.Name = "lstEntries"
        Me.lstEntries.ScrollAlwaysVisible = True
        Me.lstEntries.Size = New System.Drawing.Size(126, 652)
        Me.lstEntries.TabIndex = 7
        '
        'lbEntry
        '
        Me.lbEntry.AutoSize = True
        Me.lbEntry.Location = New System.Drawing.Point(137, 66)
        Me.lbEntry.Name = "lbEntry"
        Me.lbEntry.Size = New System.Drawing.Size(37, 13)
        Me.lbEntry.TabIndex = 8
        Me.lbEntry.Text = "Entry"
        '
        'txEntry
        '
        Me.txEntry.ErrProvider = Nothing
        Me.txEntry.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txEntry.InputMode = AlleDor.TextBoxEx.eInputmode.eim_Text
        Me.txEntry.Location = New System.Drawing.Point(140, 82)
        Me.txEntry.MaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txEntry.MinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txEntry.Name = "txEntry"
        Me.txEntry.Size = New System.Drawing.Size(396, 27)
        Me.txEntry.TabIndex = 9
        '
        'txTranslation
        '
        Me.txTranslation.ErrProvider = Nothing
        Me.txTranslation.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txTranslation.InputMode = AlleDor.TextBoxEx.eInputmode.eim_Text
        Me.txTranslation.Location = New System.Drawing.Point(559, 82)
        Me.txTranslation.MaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txTranslation.MinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txTranslation.Name = "txTranslation"
        Me.txTranslation.Size = New System.Drawing.Size(396, 27)
        Me.txTranslation.TabIndex = 11
        '
        'lbTranslation
        '
        Me.lbTranslation.AutoSize = True
        Me.lbTranslation.Location = New System.Drawing.Point(556, 66)
        Me.lbTranslation.Name = "lbTranslation"
        Me.lbTranslation.Size = New System.Drawing.Size(70, 13)
        Me.lbTranslation.TabIndex = 10
        Me.lbTranslation.Text = "Translation"
        '
        'lbSLID
        '
        Me.lbSLID.AutoSize = True
        Me.lbSLID.Location = New System.Drawing.Point(134, 219)
        Me.lbSLID.Name = "lbSLID"
        Me.lbSLID.Size = New System.Drawing.Size(35, 13)
        Me.lbSLID.TabIndex = 16
        Me.lbSLID.Text = "SLID"
        '
        'lbSLIDS
        '
        Me.lbSLIDS.AutoSize = True
        Me.lbSLIDS.Location = New System.Drawing.Point(184, 219)
        Me.lbSLIDS.Name = "lbSLIDS"
        Me.lbSLIDS.Size = New System.Drawing.Size(43, 13)
        Me.lbSLIDS.TabIndex = 18
        Me.lbSLIDS.Text = "SLIDS"
        '
        'txSLID
        '
        Me.txSLID.ErrProvider = Nothing
        Me.txSLID.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txSLID.InputMode = AlleDor.TextBoxEx.eInputmode.eim_TextUCase
        Me.txSLID.Location = New System.Drawing.Point(137, 235)
        Me.txSLID.MaxLength = 2
        Me.txSLID.MaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txSLID.MinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txSLID.Name = "txSLID"
        Me.txSLID.Size = New System.Drawing.Size(42, 27)
        Me.txSLID.TabIndex = 17
        '
        'txSLIDS
        '
        Me.txSLIDS.ErrProvider = Nothing
        Me.txSLIDS.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txSLIDS.InputMode = AlleDor.TextBoxEx.eInputmode.eim_TextUCase
        Me.txSLIDS.Location = New System.Drawing.Point(185, 235)
        Me.txSLIDS.MaxLength = 2
        Me.txSLIDS.MaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txSLIDS.MinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txSLIDS.Name = "txSLIDS"
        Me.txSLIDS.Size = New System.Drawing.Size(42, 27)
        Me.txSLIDS.TabIndex = 19
        '
        'lbGrammarSL
        '
        Me.lbGrammarSL.AutoSize = True
        Me.lbGrammarSL.Location = New System.Drawing.Point(230, 219)
        Me.lbGrammarSL.Name = "lbGrammarSL"
        Me.lbGrammarSL.Size = New System.Drawing.Size(62, 13)
        Me.lbGrammarSL.TabIndex = 20
        Me.lbGrammarSL.Text = "Grammar"
        '
        'txGrammarSL
        '
        Me.txGrammarSL.ErrProvider = Nothing
        Me.txGrammarSL.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txGrammarSL.InputMode = AlleDor.TextBoxEx.eInputmode.eim_Text
        Me.txGrammarSL.Location = New System.Drawing.Point(233, 235)
        Me.txGrammarSL.MaxLength = 500
        Me.txGrammarSL.MaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txGrammarSL.MinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txGrammarSL.Name = "txGrammarSL"
        Me.txGrammarSL.Size = New System.Drawing.Size(303, 27)
        Me.txGrammarSL.TabIndex = 21
        '
        'txGrammarTL
        '
        Me.txGrammarTL.ErrProvider = Nothing
        Me.txGrammarTL.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txGrammarTL.InputMode = AlleDor.TextBoxEx.eInputmode.eim_Text
        Me.txGrammarTL.Location = New System.Drawing.Point(653, 235)
        Me.txGrammarTL.MaxLength = 500
        Me.txGrammarTL.MaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txGrammarTL.MinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txGrammarTL.Name = "txGrammarTL"
        Me.txGrammarTL.Size = New System.Drawing.Size(299, 27)
        Me.txGrammarTL.TabIndex = 27
        '
        'lbGrammarTL
        '
        Me.lbGrammarTL.AutoSize = True
        Me.lbGrammarTL.Location = New System.Drawing.Point(650, 219)
        Me.lbGrammarTL.Name = "lbGrammarTL"
        Me.lbGrammarTL.Size = New System.Drawing.Size(62, 13)
        Me.lbGrammarTL.TabIndex = 26
        Me.lbGrammarTL.Text = "Grammar"
        '
        'txTLIDS
        '
        Me.txTLIDS.ErrProvider = Nothing
        Me.txTLIDS.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txTLIDS.InputMode = AlleDor.TextBoxEx.eInputmode.eim_TextUCase
        Me.txTLIDS.Location = New System.Drawing.Point(605, 235)
        Me.txTLIDS.MaxLength = 2
        Me.txTLIDS.MaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txTLIDS.MinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txTLIDS.Name = "txTLIDS"
        Me.txTLIDS.Size = New System.Drawing.Size(42, 27)
        Me.txTLIDS.TabIndex = 25
        '
        'txTLID
        '
        Me.txTLID.ErrProvider = Nothing
        Me.txTLID.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txTLID.InputMode = AlleDor.TextBoxEx.eInputmode.eim_TextUCase
        Me.txTLID.Location = New System.Drawing.Point(557, 235)
        Me.txTLID.MaxLength = 2
        Me.txTLID.MaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txTLID.MinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txTLID.Name = "txTLID"
        Me.txTLID.Size = New System.Drawing.Size(42, 27)
        Me.txTLID.TabIndex = 23
        '
        'lbTLIDS
        '
        Me.lbTLIDS.AutoSize = True
        Me.lbTLIDS.Location = New System.Drawing.Point(604, 219)
        Me.lbTLIDS.Name = "lbTLIDS"
        Me.lbTLIDS.Size = New System.Drawing.Size(42, 13)
        Me.lbTLIDS.TabIndex = 24
        Me.lbTLIDS.Text = "TLIDS"
        '
        'lbTLID
        '
        Me.lbTLID.AutoSize = True
        Me.lbTLID.Location = New System.Drawing.Point(554, 219)
        Me.lbTLID.Name = "lbTLID"
        Me.lbTLID.Size = New System.Drawing.Size(34, 13)
        Me.lbTLID.TabIndex = 22
        Me.lbTLID.Text = "TLID"
        '
        'txDomainSL
        '
        Me.txDomainSL.ErrProvider = Nothing
        Me.txDomainSL.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txDomainSL.InputMode = AlleDor.TextBoxEx.eInputmode.eim_Text
        Me.txDomainSL.Location = New System.Drawing.Point(139, 282)
        Me.txDomainSL.MaxLength = 500
        Me.txDomainSL.MaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txDomainSL.MinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txDomainSL.Name = "txDomainSL"
        Me.txDomainSL.Size = New System.Drawing.Size(192, 27)
        Me.txDomainSL.TabIndex = 29
        '
        'lbDomainSL
        '
        Me.lbDomainSL.AutoSize = True
        Me.lbDomainSL.Location = New System.Drawing.Point(136, 266)
        Me.lbDomainSL.Name = "lbDomainSL"
        Me.lbDomainSL.Size = New System.Drawing.Size(51, 13)
        Me.lbDomainSL.TabIndex = 28
        Me.lbDomainSL.Text = "Domain"
        '
        'txSubDomainSL
        '
        Me.txSubDomainSL.ErrProvider = Nothing
        Me.txSubDomainSL.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txSubDomainSL.InputMode = AlleDor.TextBoxEx.eInputmode.eim_Text
        Me.txSubDomainSL.Location = New System.Drawing.Point(343, 282)
        Me.txSubDomainSL.MaxLength = 500
        Me.txSubDomainSL.MaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txSubDomainSL.MinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txSubDomainSL.Name = "txSubDomainSL"
        Me.txSubDomainSL.Size = New System.Drawing.Size(192, 27)
        Me.txSubDomainSL.TabIndex = 31
        '
        'lbSubdomainSL
        '
        Me.lbSubdomainSL.AutoSize = True
        Me.lbSubdomainSL.Location = New System.Drawing.Point(340, 266)
        Me.lbSubdomainSL.Name = "lbSubdomainSL"
        Me.lbSubdomainSL.Size = New System.Drawing.Size(73, 13)
        Me.lbSubdomainSL.TabIndex = 30
        Me.lbSubdomainSL.Text = "SubDomain"
        '
        'lbDefinitionSL
        '
        Me.lbDefinitionSL.AutoSize = True
        Me.lbDefinitionSL.Location = New System.Drawing.Point(137, 314)
        Me.lbDefinitionSL.Name = "lbDefinitionSL"
        Me.lbDefinitionSL.Size = New System.Drawing.Size(79, 13)
        Me.lbDefinitionSL.TabIndex = 36
        Me.lbDefinitionSL.Text = "Definition SL"
        '
        'txDefinitionSL
        '
        Me.txDefinitionSL.AcceptsTab = False
        Me.txDefinitionSL.AutoWordSelection = False
        Me.txDefinitionSL.BulletIndent = 0
        Me.txDefinitionSL.DefaultFontName = "Arial"
        Me.txDefinitionSL.DefaultFontSize = 12.0!
        Me.txDefinitionSL.DetectUrls = True
        Me.txDefinitionSL.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txDefinitionSL.HideSelection = False
        Me.txDefinitionSL.Lines = New String(-1) {}
        Me.txDefinitionSL.Location = New System.Drawing.Point(138, 329)
        Me.txDefinitionSL.Margin = New System.Windows.Forms.Padding(2)
        Me.txDefinitionSL.Name = "txDefinitionSL"
        Me.txDefinitionSL.ReadOnly = False
        Me.txDefinitionSL.RichText = "{\rtf1\ansi\ansicpg1252\deff0\deflang1031{\fonttbl{\f0\fnil\fcharset0 Arial;}}" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "\viewkind4\uc1\pard\fs24\par" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "}" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.txDefinitionSL.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.[Both]
        Me.txDefinitionSL.ShortcutsEnabled = True
        Me.txDefinitionSL.ShowFormattingToolbar = True
        Me.txDefinitionSL.Size = New System.Drawing.Size(398, 83)
        Me.txDefinitionSL.TabIndex = 37
        Me.txDefinitionSL.WordWrap = True
        '
        'txDefinitionTL
        '
        Me.txDefinitionTL.AcceptsTab = False
        Me.txDefinitionTL.AutoWordSelection = False
        Me.txDefinitionTL.BulletIndent = 0
        Me.txDefinitionTL.DefaultFontName = "Arial"
        Me.txDefinitionTL.DefaultFontSize = 12.0!
        Me.txDefinitionTL.DetectUrls = True
        Me.txDefinitionTL.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txDefinitionTL.HideSelection = False
        Me.txDefinitionTL.Lines = New String(-1) {}
        Me.txDefinitionTL.Location = New System.Drawing.Point(557, 329)
        Me.txDefinitionTL.Margin = New System.Windows.Forms.Padding(2)
        Me.txDefinitionTL.Name = "txDefinitionTL"
        Me.txDefinitionTL.ReadOnly = False
        Me.txDefinitionTL.RichText = "{\rtf1\ansi\ansicpg1252\deff0\deflang1031{\fonttbl{\f0\fnil\fcharset0 Arial;}}" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "\viewkind4\uc1\pard\fs24\par" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "}" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.txDefinitionTL.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.[Both]
        Me.txDefinitionTL.ShortcutsEnabled = True
        Me.txDefinitionTL.ShowFormattingToolbar = True
        Me.txDefinitionTL.Size = New System.Drawing.Size(398, 83)
        Me.txDefinitionTL.TabIndex = 39
        Me.txDefinitionTL.WordWrap = True
        '
        'lbDefinitionTL
        '
        Me.lbDefinitionTL.AutoSize = True
        Me.lbDefinitionTL.Location = New System.Drawing.Point(556, 314)
        Me.lbDefinitionTL.Name = "lbDefinitionTL"
        Me.lbDefinitionTL.Size = New System.Drawing.Size(78, 13)
        Me.lbDefinitionTL.TabIndex = 38
        Me.lbDefinitionTL.Text = "Definition TL"
        '
        'txContextSL
        '
        Me.txContextSL.AcceptsTab = False
        Me.txContextSL.AutoWordSelection = False
        Me.txContextSL.BulletIndent = 0
        Me.txContextSL.DefaultFontName = "Arial"
        Me.txContextSL.DefaultFontSize = 12.0!
        Me.txContextSL.DetectUrls = True
        Me.txContextSL.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txContextSL.HideSelection = False
        Me.txContextSL.Lines = New String(-1) {}
        Me.txContextSL.Location = New System.Drawing.Point(137, 530)
        Me.txContextSL.Margin = New System.Windows.Forms.Padding(2)
        Me.txContextSL.Name = "txContextSL"
        Me.txContextSL.ReadOnly = False
        Me.txContextSL.RichText = "{\rtf1\ansi\ansicpg1252\deff0\deflang1031{\fonttbl{\f0\fnil\fcharset0 Arial;}}" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "\viewkind4\uc1\pard\fs24\par" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "}" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.txContextSL.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.[Both]
        Me.txContextSL.ShortcutsEnabled = True
        Me.txContextSL.ShowFormattingToolbar = True
        Me.txContextSL.Size = New System.Drawing.Size(398, 83)
        Me.txContextSL.TabIndex = 45
        Me.txContextSL.WordWrap = True
        '
        'txContextTL
        '
        Me.txContextTL.AcceptsTab = False
        Me.txContextTL.AutoWordSelection = False
        Me.txContextTL.BulletIndent = 0
        Me.txContextTL.DefaultFontName = "Arial"
        Me.txContextTL.DefaultFontSize = 12.0!
        Me.txContextTL.DetectUrls = True
        Me.txContextTL.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txContextTL.HideSelection = False
        Me.txContextTL.Lines = New String(-1) {}
        Me.txContextTL.Location = New System.Drawing.Point(557, 530)
        Me.txContextTL.Margin = New System.Windows.Forms.Padding(2)
        Me.txContextTL.Name = "txContextTL"
        Me.txContextTL.ReadOnly = False
        Me.txContextTL.RichText = "{\rtf1\ansi\ansicpg1252\deff0\deflang1031{\fonttbl{\f0\fnil\fcharset0 Arial;}}" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "\viewkind4\uc1\pard\fs24\par" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "}" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.txContextTL.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.[Both]
        Me.txContextTL.ShortcutsEnabled = True
        Me.txContextTL.ShowFormattingToolbar = True
        Me.txContextTL.Size = New System.Drawing.Size(398, 83)
        Me.txContextTL.TabIndex = 47
        Me.txContextTL.WordWrap = True
        '
        'lbContextSL
        '
        Me.lbContextSL.AutoSize = True
        Me.lbContextSL.Location = New System.Drawing.Point(139, 515)
        Me.lbContextSL.Name = "lbContextSL"
        Me.lbContextSL.Size = New System.Drawing.Size(70, 13)
        Me.lbContextSL.TabIndex = 44
        Me.lbContextSL.Text = "Context SL"
        '
        'lbContextTL
        '
        Me.lbContextTL.AutoSize = True
        Me.lbContextTL.Location = New System.Drawing.Point(555, 515)
        Me.lbContextTL.Name = "lbContextTL"
        Me.lbContextTL.Size = New System.Drawing.Size(69, 13)
        Me.lbContextTL.TabIndex = 46
        Me.lbContextTL.Text = "Context TL"
        '
        'lbReferenceDefTL
        '
        Me.lbReferenceDefTL.AutoSize = True
        Me.lbReferenceDefTL.Location = New System.Drawing.Point(555, 415)
        Me.lbReferenceDefTL.Name = "lbReferenceDefTL"
        Me.lbReferenceDefTL.Size = New System.Drawing.Size(106, 13)
        Me.lbReferenceDefTL.TabIndex = 42
        Me.lbReferenceDefTL.Text = "Reference Def TL"
        '
        'lbReferenceDefSL
        '
        Me.lbReferenceDefSL.AutoSize = True
        Me.lbReferenceDefSL.Location = New System.Drawing.Point(139, 415)
        Me.lbReferenceDefSL.Name = "lbReferenceDefSL"
        Me.lbReferenceDefSL.Size = New System.Drawing.Size(107, 13)
        Me.lbReferenceDefSL.TabIndex = 40
        Me.lbReferenceDefSL.Text = "Reference Def SL"
        '
        'txReferenceDefTL
        '
        Me.txReferenceDefTL.AcceptsTab = False
        Me.txReferenceDefTL.AutoWordSelection = False
        Me.txReferenceDefTL.BulletIndent = 0
        Me.txReferenceDefTL.DefaultFontName = "Arial"
        Me.txReferenceDefTL.DefaultFontSize = 12.0!
        Me.txReferenceDefTL.DetectUrls = True
        Me.txReferenceDefTL.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txReferenceDefTL.HideSelection = False
        Me.txReferenceDefTL.Lines = New String(-1) {}
        Me.txReferenceDefTL.Location = New System.Drawing.Point(557, 430)
        Me.txReferenceDefTL.Margin = New System.Windows.Forms.Padding(2)
        Me.txReferenceDefTL.Name = "txReferenceDefTL"
        Me.txReferenceDefTL.ReadOnly = False
        Me.txReferenceDefTL.RichText = "{\rtf1\ansi\ansicpg1252\deff0\deflang1031{\fonttbl{\f0\fnil\fcharset0 Arial;}}" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "\viewkind4\uc1\pard\fs24\par" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "}" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.txReferenceDefTL.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.[Both]
        Me.txReferenceDefTL.ShortcutsEnabled = True
        Me.txReferenceDefTL.ShowFormattingToolbar = True
        Me.txReferenceDefTL.Size = New System.Drawing.Size(398, 83)
        Me.txReferenceDefTL.TabIndex = 43
        Me.txReferenceDefTL.WordWrap = True
        '
        'txReferenceDefSL
        '
        Me.txReferenceDefSL.AcceptsTab = False
        Me.txReferenceDefSL.AutoWordSelection = False
        Me.txReferenceDefSL.BulletIndent = 0
        Me.txReferenceDefSL.DefaultFontName = "Arial"
        Me.txReferenceDefSL.DefaultFontSize = 12.0!
        Me.txReferenceDefSL.DetectUrls = True
        Me.txReferenceDefSL.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txReferenceDefSL.HideSelection = False
        Me.txReferenceDefSL.Lines = New String(-1) {}
        Me.txReferenceDefSL.Location = New System.Drawing.Point(137, 430)
        Me.txReferenceDefSL.Margin = New System.Windows.Forms.Padding(2)
        Me.txReferenceDefSL.Name = "txReferenceDefSL"
        Me.txReferenceDefSL.ReadOnly = False
        Me.txReferenceDefSL.RichText = "{\rtf1\ansi\ansicpg1252\deff0\deflang1031{\fonttbl{\f0\fnil\fcharset0 Arial;}}" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "\viewkind4\uc1\pard\fs24\par" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "}" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.txReferenceDefSL.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.[Both]
        Me.txReferenceDefSL.ShortcutsEnabled = True
        Me.txReferenceDefSL.ShowFormattingToolbar = True
        Me.txReferenceDefSL.Size = New System.Drawing.Size(398, 83)
        Me.txReferenceDefSL.TabIndex = 41
        Me.txReferenceDefSL.WordWrap = True
        '
        'lbComment
        '
        Me.lbComment.AutoSize = True
        Me.lbComment.Location = New System.Drawing.Point(135, 611)
        Me.lbComment.Name = "lbComment"
        Me.lbComment.Size = New System.Drawing.Size(63, 13)
        Me.lbComment.TabIndex = 48
        Me.lbComment.Text = "Comment"
        '
        'txComment
        '
        Me.txComment.AcceptsTab = False
        Me.txComment.AutoWordSelection = False
        Me.txComment.BulletIndent = 0
        Me.txComment.DefaultFontName = "Arial"
        Me.txComment.DefaultFontSize = 12.0!
        Me.txComment.DetectUrls = True
        Me.txComment.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txComment.HideSelection = False
        Me.txComment.Lines = New String(-1) {}
        Me.txComment.Location = New System.Drawing.Point(133, 626)
        Me.txComment.Margin = New System.Windows.Forms.Padding(2)
        Me.txComment.Name = "txComment"
        Me.txComment.ReadOnly = False
        Me.txComment.RichText = "{\rtf1\ansi\ansicpg1252\deff0\deflang1031{\fonttbl{\f0\fnil\fcharset0 Arial;}}" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "\viewkind4\uc1\pard\fs24\par" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "}" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.txComment.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.[Both]
        Me.txComment.ShortcutsEnabled = True
        Me.txComment.ShowFormattingToolbar = True
        Me.txComment.Size = New System.Drawing.Size(817, 83)
        Me.txComment.TabIndex = 49
        Me.txComment.WordWrap = True
        '
        'txSubDomainTL
        '
        Me.txSubDomainTL.ErrProvider = Nothing
        Me.txSubDomainTL.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txSubDomainTL.InputMode = AlleDor.TextBoxEx.eInputmode.eim_Text
        Me.txSubDomainTL.Location = New System.Drawing.Point(758, 282)
        Me.txSubDomainTL.MaxLength = 500
        Me.txSubDomainTL.MaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txSubDomainTL.MinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txSubDomainTL.Name = "txSubDomainTL"
        Me.txSubDomainTL.Size = New System.Drawing.Size(192, 27)
        Me.txSubDomainTL.TabIndex = 35
        '
        'lbSubDomainTL
        '
        Me.lbSubDomainTL.AutoSize = True
        Me.lbSubDomainTL.Location = New System.Drawing.Point(755, 266)
        Me.lbSubDomainTL.Name = "lbSubDomainTL"
        Me.lbSubDomainTL.Size = New System.Drawing.Size(73, 13)
        Me.lbSubDomainTL.TabIndex = 34
        Me.lbSubDomainTL.Text = "SubDomain"
        '
        'txDomainTL
        '
        Me.txDomainTL.ErrProvider = Nothing
        Me.txDomainTL.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txDomainTL.InputMode = AlleDor.TextBoxEx.eInputmode.eim_Text
        Me.txDomainTL.Location = New System.Drawing.Point(556, 282)
        Me.txDomainTL.MaxLength = 500
        Me.txDomainTL.MaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txDomainTL.MinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txDomainTL.Name = "txDomainTL"
        Me.txDomainTL.Size = New System.Drawing.Size(192, 27)
        Me.txDomainTL.TabIndex = 33
        '
        'lbDomainTL
        '
        Me.lbDomainTL.AutoSize = True
        Me.lbDomainTL.Location = New System.Drawing.Point(553, 266)
        Me.lbDomainTL.Name = "lbDomainTL"
        Me.lbDomainTL.Size = New System.Drawing.Size(51, 13)
        Me.lbDomainTL.TabIndex = 32
        Me.lbDomainTL.Text = "Domain"
        '
        'lbReferenceEntrySL
        '
        Me.lbReferenceEntrySL.AutoSize = True
        Me.lbReferenceEntrySL.Location = New System.Drawing.Point(136, 112)
        Me.lbReferenceEntrySL.Name = "lbReferenceEntrySL"
        Me.lbReferenceEntrySL.Size = New System.Drawing.Size(117, 13)
        Me.lbReferenceEntrySL.TabIndex = 12
        Me.lbReferenceEntrySL.Text = "Reference Entry SL"
        '
        'txReferenceEntrySL
        '
        Me.txReferenceEntrySL.AcceptsTab = False
        Me.txReferenceEntrySL.AllowDrop = True
        Me.txReferenceEntrySL.AutoWordSelection = False
        Me.txReferenceEntrySL.BulletIndent = 0
        Me.txReferenceEntrySL.DefaultFontName = "Arial"
        Me.txReferenceEntrySL.DefaultFontSize = 12.0!
        Me.txReferenceEntrySL.DetectUrls = True
        Me.txReferenceEntrySL.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txReferenceEntrySL.HideSelection = False
        Me.txReferenceEntrySL.Lines = New String(-1) {}
        Me.txReferenceEntrySL.Location = New System.Drawing.Point(138, 127)
        Me.txReferenceEntrySL.Margin = New System.Windows.Forms.Padding(2)
        Me.txReferenceEntrySL.Name = "txReferenceEntrySL"
        Me.txReferenceEntrySL.ReadOnly = False
        Me.txReferenceEntrySL.RichText = "{\rtf1\ansi\ansicpg1252\deff0\deflang1031{\fonttbl{\f0\fnil\fcharset0 Arial;}}" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "\viewkind4\uc1\pard\fs24\par" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "}" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.txReferenceEntrySL.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.[Both]
        Me.txReferenceEntrySL.ShortcutsEnabled = True
        Me.txReferenceEntrySL.ShowFormattingToolbar = True
        Me.txReferenceEntrySL.Size = New System.Drawing.Size(398, 83)
        Me.txReferenceEntrySL.TabIndex = 13
        Me.txReferenceEntrySL.WordWrap = True
        '
        'lbReferenceEntryTL
        '
        Me.lbReferenceEntryTL.AutoSize = True
        Me.lbReferenceEntryTL.Location = New System.Drawing.Point(556, 112)
        Me.lbReferenceEntryTL.Name = "lbReferenceEntryTL"
        Me.lbReferenceEntryTL.Size = New System.Drawing.Size(116, 13)
        Me.lbReferenceEntryTL.TabIndex = 14
        Me.lbReferenceEntryTL.Text = "Reference Entry TL"
        '
        'txReferenceEntryTL
        '
        Me.txReferenceEntryTL.AcceptsTab = False
        Me.txReferenceEntryTL.AutoWordSelection = False
        Me.txReferenceEntryTL.BulletIndent = 0
        Me.txReferenceEntryTL.DefaultFontName = "Arial"
        Me.txReferenceEntryTL.DefaultFontSize = 12.0!
        Me.txReferenceEntryTL.DetectUrls = True
        Me.txReferenceEntryTL.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txReferenceEntryTL.HideSelection = False
        Me.txReferenceEntryTL.Lines = New String(-1) {}
        Me.txReferenceEntryTL.Location = New System.Drawing.Point(557, 127)
        Me.txReferenceEntryTL.Margin = New System.Windows.Forms.Padding(2)
        Me.txReferenceEntryTL.Name = "txReferenceEntryTL"
        Me.txReferenceEntryTL.ReadOnly = False
        Me.txReferenceEntryTL.RichText = "{\rtf1\ansi\ansicpg1252\deff0\deflang1031{\fonttbl{\f0\fnil\fcharset0 Arial;}}" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "\viewkind4\uc1\pard\fs24\par" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "}" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.txReferenceEntryTL.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.[Both]
        Me.txReferenceEntryTL.ShortcutsEnabled = True
        Me.txReferenceEntryTL.ShowFormattingToolbar = True
        Me.txReferenceEntryTL.Size = New System.Drawing.Size(398, 83)
        Me.txReferenceEntryTL.TabIndex = 15
        Me.txReferenceEntryTL.WordWrap = True
        '
        'cmdBuySoftware
        '
        Me.cmdBuySoftware.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdBuySoftware.Location = New System.Drawing.Point(383, 21)
        Me.cmdBuySoftware.Name = "cmdBuySoftware"
        Me.cmdBuySoftware.Size = New System.Drawing.Size(176, 42)
        Me.cmdBuySoftware.TabIndex = 50
        Me.cmdBuySoftware.TabStop = False
        Me.cmdBuySoftware.Text = "Buy Software"
        Me.cmdBuySoftware.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdBuySoftware.UseVisualStyleBackColor = True
        Me.cmdBuySoftware.Visible = False
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "LightGreen.gif")
        Me.ImageList1.Images.SetKeyName(1, "lightAmber.gif")
        Me.ImageList1.Images.SetKeyName(2, "LightRed.gif")
        '
        'cmdState
        '
        Me.cmdState.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdState.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdState.ImageIndex = 1
        Me.cmdState.ImageList = Me.ImageList1
        Me.cmdState.Location = New System.Drawing.Point(806, 24)
        Me.cmdState.Name = "cmdState"
        Me.cmdState.Size = New System.Drawing.Size(172, 38)
        Me.cmdState.TabIndex = 51
        Me.cmdState.Text = "State"
        Me.cmdState.UseVisualStyleBackColor = True
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(990, 744)
        Me.Controls.Add(Me.cmdState)
        Me.Controls.Add(Me.cmdBuySoftware)
        Me.Controls.Add(Me.lbReferenceEntryTL)
        Me.Controls.Add(Me.txReferenceEntryTL)
        Me.Controls.Add(Me.lbReferenceEntrySL)
        Me.Controls.Add(Me.txReferenceEntrySL)
        Me.Controls.Add(Me.txSubDomainTL)
        Me.Controls.Add(Me.lbSubDomainTL)
        Me.Controls.Add(Me.txDomainTL)
        Me.Controls.Add(Me.lbDomainTL)
        Me.Controls.Add(Me.lbComment)
        Me.Controls.Add(Me.txComment)
        Me.Controls.Add(Me.lbReferenceDefTL)
        Me.Controls.Add(Me.lbReferenceDefSL)
        Me.Controls.Add(Me.txReferenceDefTL)
        Me.Controls.Add(Me.txReferenceDefSL)
        Me.Controls.Add(Me.lbContextTL)
        Me.Controls.Add(Me.lbContextSL)
        Me.Controls.Add(Me.txContextTL)
        Me.Controls.Add(Me.txContextSL)
        Me.Controls.Add(Me.txDefinitionTL)
        Me.Controls.Add(Me.lbDefinitionTL)
        Me.Controls.Add(Me.txDefinitionSL)
        Me.Controls.Add(Me.lbDefinitionSL)
        Me.Controls.Add(Me.txSubDomainSL)
        Me.Controls.Add(Me.lbSubdomainSL)
        Me.Controls.Add(Me.txDomainSL)
        Me.Controls.Add(Me.lbDomainSL)
        Me.Controls.Add(Me.txGrammarTL)
        Me.Controls.Add(Me.lbGrammarTL)
        Me.Controls.Add(Me.txTLIDS)
        Me.Controls.Add(Me.txTLID)
        Me.Controls.Add(Me.lbTLIDS)
        Me.Controls.Add(Me.lbTLID)
        Me.Controls.Add(Me.txGrammarSL)
        Me.Controls.Add(Me.lbGrammarSL)
        Me.Controls.Add(Me.txSLIDS)
        Me.Controls.Add(Me.txSLID)
        Me.Controls.Add(Me.lbSLIDS)
        Me.Controls.Add(Me.lbSLID)
        Me.Controls.Add(Me.txTranslation)
        Me.Controls.Add(Me.lbTranslation)
        Me.Controls.Add(Me.txEntry)
        Me.Controls.Add(Me.lbEntry)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.TheMainMenuStrip)
        Me.Controls.Add(Me.StatusStripMenue)
        Me.Controls.Add(Me.lstEntries)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frmMain"
        Me.Text = " "
        Me.StatusStripMenue.ResumeLayout(False)
        Me.StatusStripMenue.PerformLayout()
        Me.TheMainMenuStrip.ResumeLayout(False)
        Me.TheMainMenuStrip.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
