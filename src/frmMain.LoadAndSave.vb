' Loads, shows, edits and saves the terminology entries of a glossary database, and also sets the
' localised captions and the close and key handling. ShowData reads the Terminology table into a
' DataTable, gives its ID column negative auto-increment keys and binds it to the entry list.
' Edits reach rows through ReadDataFromScreen, and the DataTable events then set IsDirty.
' WriteDataToScreen copies the current row into the edit controls. SaveData writes the changed
' rows in one transaction, and LoadData, NewFile and FormClosing first offer to save when IsDirty
' is set, stopping on Cancel or on a failed save.
Imports System.Data.SQLite
Imports AlleDor.DataAccess
Imports Modena
Imports AlleDor.International
Imports AlleDor.Settings
Imports System.Web.HttpUtility

Partial Public Class frmMain
    Inherits frmTemplate
    Implements iLocalisation


#Region " Declaration "

    Private mIsDirty As Boolean = False
    ''' <summary>
    ''' Raised while NewRecord, DeleteRecord and Control_Validated move data between screen and
    ''' table; each of them clears it again in its Finally block.
    ''' </summary>
    Private IsUpdating As Boolean = False
    ''' <summary>
    ''' Raised by WriteDataToScreen while it fills the controls, and reset in its Finally block even
    ''' when filling fails.
    ''' </summary>
    Private IsScreenUpdating As Boolean = False
    Private IsUnloading As Boolean = False
    ''' <summary>
    ''' These remembered values are taken by ShowData from the row that is current after loading,
    ''' and NewRecord copies them into every new row as defaults.
    ''' </summary>
    Private mLastSLID As String = ""
    Private mLastSLIDS As String = ""
    Private mLastTLID As String = ""
    Private mLastTLIDS As String = ""
    Private mLastDomainSL As String = ""
    Private mLastSubDomainSL As String = ""
    Private mLastDomainTL As String = ""
#End Region

    ''' <summary>
    ''' When True, FormClosing returns at once, so neither the quit question nor the save question
    ''' is asked.
    ''' </summary>
    Private mForceUnload As Boolean = False

#Region "Event section"

    ''' <summary>
    '''     Is the file dirty?
    ''' </summary>
    Private Sub frmMain_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' The quit confirmation is only asked when the user or the owning form closes the window
        ' and ConfirmQuit is set; other close reasons go straight to the unsaved-data check.
        Try
            If mForceUnload Then
                Return
            End If

            Select Case e.CloseReason

                Case CloseReason.UserClosing, CloseReason.FormOwnerClosing

                    If gGlossary.Settings.ConfirmQuit Then
                        Dim lRes As MsgBoxResult = MsgBox(gGlossary.Localisation.Text(250), MsgBoxStyle.YesNo Or MsgBoxStyle.Question, Nothing)
                        If lRes = MsgBoxResult.No Then
                            e.Cancel = True
                            Exit Sub
                        End If

                    End If

            End Select


            ' With unsaved edits, Yes lets the window close only if SaveData returns True, and a
            ' failed save keeps it open. No closes without saving, and Cancel or any other answer
            ' keeps the window open.
            If IsDirty Then
                Dim lReturn As MsgBoxResult = Me.AskSaveData()
                Select Case lReturn
                    Case MsgBoxResult.Yes
                        If Me.SaveData() Then
                            Exit Sub
                        End If
                        e.Cancel = True

                    Case MsgBoxResult.No


                    Case Else
                        e.Cancel = True
                End Select
            End If

        Catch ex As Exception
            ' After an exception the error is shown and e.Cancel keeps whatever value it already
            ' had.
            ShowErr(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Moves the list selection one entry at a time with PageDown and PageUp; with Alt or Shift
    ''' held the keys are left to the focused control.
    ''' </summary>
    Private Sub frmMain_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.Alt OrElse e.Shift Then
                Return
            End If

            Select Case e.KeyCode

                Case Keys.PageDown

                    ' Pending screen edits are copied into the current row before the selection
                    ' changes, so they are not lost when another row is shown.
                    If IsDirty Then Me.ReadDataFromScreen(False)
                    Dim Index As Integer = lstEntries.SelectedIndex + 1
                    Select Case Index
                        ' The range check stops at both ends. With 5 entries and index 4 selected,
                        ' Index is 5 and nothing moves, while PageUp at index 0 gives -1 and also
                        ' stays. With no selection (-1), PageDown gives 0 and selects the first
                        ' entry.
                        Case 0 To lstEntries.Items.Count - 1
                            lstEntries.SelectedIndex = Index
                            Exit Select
                        Case Else
                    End Select
                    ' The key counts as handled even at an end of the list, so the focused control
                    ' never acts on it as well.
                    e.Handled = True
                    Exit Select

                Case Keys.PageUp

                    If IsDirty Then Me.ReadDataFromScreen(False)
                    Dim Index As Integer = lstEntries.SelectedIndex - 1
                    Select Case Index
                        Case 0 To lstEntries.Items.Count - 1
                            lstEntries.SelectedIndex = Index
                            Exit Select
                        Case Else
                    End Select
                    e.Handled = True
                    Exit Select

            End Select

        Catch ex As Exception
            ShowErr(ex)
        End Try
    End Sub

    ''' <summary>
    '''     Load form
    ''' </summary>
    Private Sub frmMain_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        ' gMainForm is set first so other code can reach this form, and the form's stored settings
        ' are restored before the captions are applied.
        Try
            gMainForm = Me
            mFormSettings = New FormSettings
            mFormSettings.HandledForm = Me
            mFormSettings.RestoreAll()

            InitGUI()

            mMRUFiles = New MRU

            Me.CheckAllControls(Me)
            ' Control_Validated is taken off the entry list, so moving through the list never
            ' reads the screen back into a row.
            RemoveHandler lstEntries.Validated, AddressOf Control_Validated

            ' Without a valid Export item, export and word processing are disabled and the buy
            ' button is shown; a demo licence with a valid Export item only shows the buy button.
            If gGlossary.Modena.IsValid(ItemCodes.Export) = False Then
                cmdBuySoftware.Visible = True
                tsFileExport.Enabled = False
                tsProcessWord.Enabled = False
            ElseIf gGlossary.Modena.Demo Then
                cmdBuySoftware.Visible = True
            End If
            ShowData()
        Catch ex As Exception
            ' Any failure while loading ends the whole program after the error is shown.
            ShowErr(ex)
            End
        End Try
    End Sub

    ''' <summary>
    ''' Applies the localised captions at the start.
    ''' </summary>
    Private Sub InitGUI()
        ' Start-up captions use the same routine the iLocalisation interface calls when the
        ' language is switched.
        ChangeLanguage()
    End Sub

    ''' <summary>
    ''' Every caption and tooltip is read from numbered localisation texts, and some numbers serve
    ''' several controls, such as 502 for both the SLID and TLID labels.
    ''' </summary>
    Private Sub ChangeLanguage() Implements iLocalisation.ChangeLanguage
        LabelProgVersion.Text = My.Application.Info.Version.ToString
        ' The database path is shortened to 200 units in the label's font here, while ShowData
        ' later shortens it to 400.
        LabelDataBase.Text = PathShorten(gGlossary.DataBaseName, 200, LabelDataBase.Font)
        LabelLicence.Text = gGlossary.Modena.User
        With gGlossary.Localisation
            Me.Text = .Text(2)

            'main form menus
            Me.FileToolStripMenuItem.Text = .Text(210)
            Me.tsFileNew.Text = .Text(213)
            Me.tsFileNew.ToolTipText = .Text(214)
            Me.tsFileLoad.Text = .Text(215)
            Me.tsFileLoad.ToolTipText = .Text(216)
            Me.tsFileSave.Text = .Text(217)
            Me.tsFileSave.ToolTipText = .Text(218)
            Me.tsFileSaveAs.Text = .Text(219)
            Me.tsFileSaveAs.ToolTipText = .Text(222)
            Me.tsFileExport.Text = .Text(223)
            Me.tsFileImport.Text = .Text(242)
            Me.tsFileImport.ToolTipText = .Text(243)
            Me.tsFileExport.ToolTipText = .Text(224)
            Me.tsProcessWord.Text = .Text(523)
            Me.tsProcessWord.ToolTipText = .Text(524)
            Me.tsFileQuit.Text = .Text(211)
            Me.tsFileQuit.ToolTipText = .Text(212)
            Me.ViewToolstripMenuItem.Text = .Text(521)
            Me.EditWindowToolStripMenuItem.Text = .Text(522)
            Me.OptionsToolStripMenuItem.Text = .Text(220)
            Me.tsSettings.Text = .Text(537)
            Me.tsSettings.ToolTipText = .Text(538)
            Me.tsLanguage.Text = .Text(240)
            Me.tsLanguage.ToolTipText = .Text(241)
            Me.cmdBuySoftware.Text = .Text(529)
            Me.HelpToolStripMenuItem.Text = .Text(230)
            Me.tsShowHelp.Text = .Text(231)
            Me.tsShowHelp.ToolTipText = .Text(234)
            Me.tsHomePage.Text = .Text(232)
            Me.tsHomePage.ToolTipText = .Text(235)
            Me.tsEmail.Text = .Text(233)
            Me.tsEmail.ToolTipText = .Text(236)
            ' Text 221 is a format string, and the program version is filled into its placeholder.
            Me.tsAbout.Text = String.Format(.Text(221), My.Application.Info.Version.ToString)
            Me.tsAbout.ToolTipText = .Text(237)
            Me.tsSearchInet.Text = .Text(532)
            Me.tsSearchInet.ToolTipText = .Text(533)
            Me.tsSearchWeb.ToolTipText = .Text(533)
            Me.LabelDateTime.ToolTipText = .Text(1000)
            Me.LabelProgVersion.ToolTipText = .Text(1003)
            ' The tooltip gives the full database path on a second line, because the label only
            ' shows a shortened one.
            Me.LabelDataBase.ToolTipText = .Text(1004) & vbCrLf & gGlossary.DataBaseName
            Me.LabelCount.ToolTipText = .Text(519)


            ' tooltips
            tbExit.ToolTipText = .Text(212)
            tbSave.ToolTipText = .Text(218)

            'main form controls
            lbEntry.Text = .Text(500)
            lbTranslation.Text = .Text(501)
            lbTLID.Text = .Text(502)
            lbTLIDS.Text = .Text(503)
            lbSLID.Text = .Text(502)
            lbSLIDS.Text = .Text(503)
            lbGrammarSL.Text = .Text(504)
            lbGrammarTL.Text = .Text(504)
            lbDomainSL.Text = .Text(505)
            lbSubdomainSL.Text = .Text(506)
            lbDomainTL.Text = .Text(505)
            lbSubDomainTL.Text = .Text(506)
            lbDefinitionSL.Text = .Text(507)
            lbDefinitionTL.Text = .Text(508)
            lbContextSL.Text = .Text(509)
            lbContextTL.Text = .Text(510)
            lbReferenceDefSL.Text = .Text(511)
            lbReferenceDefTL.Text = .Text(512)
            lbComment.Text = .Text(513)
            lbReferenceEntrySL.Text = .Text(520)
            lbReferenceEntryTL.Text = .Text(520)

            Me.tsEdit.Text = .Text(536)
            Me.tsItemAdd.Text = .Text(516)
            Me.tsItemAdd.ToolTipText = .Text(517)
            Me.tsItemDelete.Text = .Text(514)
            Me.tsItemDelete.ToolTipText = .Text(515)
            Me.btDeleteEntry.Text = .Text(514)
            Me.btDeleteEntry.ToolTipText = .Text(515)
            Me.btNewEntry.Text = .Text(516)
            Me.btNewEntry.ToolTipText = .Text(517)
            Me.cmdState.ToolTipText = .Text(643)
            Me.tsItemState.Text = .Text(645)
            Me.InWorkToolStripMenuItem.Text = .Text(641)
            Me.DoneToolStripMenuItem.Text = .Text(642)
            Me.StopToolStripMenuItem.Text = .Text(644)

            Me.tsCopyItem.Text = .Text(539)
            Me.tsCopyItem.ToolTipText = .Text(541)
            Me.tsPasteItem.Text = .Text(540)
            Me.tsPasteItem.ToolTipText = .Text(542)

        End With
    End Sub

    ''' <summary>
    ''' On each tick the clock and the entry count are refreshed. The count comes from the bound
    ''' list, so it follows rows added or deleted since the last save.
    ''' </summary>
    Private Sub Timer1_Tick(sender As System.Object, e As System.EventArgs) Handles Timer1.Tick
        Me.LabelDateTime.Text = Now.ToShortDateString & " " & Now.ToShortTimeString
        LabelCount.Text = Me.lstEntries.Items.Count.ToString
    End Sub

    Private Sub tsFileQuit_Click(sender As System.Object, e As System.EventArgs) Handles tsFileQuit.Click
        ' Closing through Close runs FormClosing, so the quit and save questions still apply.
        Me.Close()
    End Sub

    Private Sub tbExit_Click(sender As System.Object, e As System.EventArgs) Handles tbExit.Click
        Me.Close()
    End Sub

    Private Sub tsLanguage_Click(sender As System.Object, e As System.EventArgs) Handles tsLanguage.Click
        Try
            gGlossary.ChangeLanguage()
        Catch ex As Exception
            ShowErr(ex)
        End Try
    End Sub

    Private Sub tsEmail_Click(sender As System.Object, e As System.EventArgs) Handles tsEmail.Click
        Try
            ' Opens a mail to the support address, passing the product name and version together
            ' with two empty arguments.
            SendMail(SupportEMail, Application.ProductName & " " & Application.ProductVersion, "", "")
        Catch ex As Exception
            ShowErr(ex)
        End Try
    End Sub

    Private Sub tsHomePage_Click(sender As System.Object, e As System.EventArgs) Handles tsHomePage.Click
        Try
            ShellOpen(SupportWeb)
        Catch ex As Exception
            ShowErr(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True after a successful write or when there was nothing to write. A write error is
    ''' rolled back, rethrown to the outer Catch, shown, and the function then returns False. With
    ''' pSaveAll every row is inserted as a new record, and otherwise only rows changed since the
    ''' last AcceptChanges are written.
    ''' </summary>
    Public Function SaveData(Optional pSaveAll As Boolean = False) As Boolean
        Try
            ' Edits still on screen are first copied into the current row, so they are part of the
            ' changes.
            Me.ReadDataFromScreen(False)
            Dim lChangeTable As DataTable

            If pSaveAll Then
                ' select all
                lChangeTable = Me.DataTable
            Else
                ' only the changes
                lChangeTable = Me.DataTable.GetChanges
                ' GetChanges gives Nothing when no row was added, modified or deleted, so the
                ' dirty flag is simply cleared.
                If lChangeTable Is Nothing Then
                    Me.IsDirty = False
                    Return True
                End If
            End If

            Dim lTable As New dbTable("Terminology")
            Dim lDRow As DataRow

            ' All record writes share one transaction, so on an error none of them remain in the
            ' database.
            DBHelper.TransActionBegin()
            Dim lBackwards As Boolean = False
            Try
                For Each lRow As DataRow In lChangeTable.Rows
                    If lRow.RowState = DataRowState.Deleted Then
                        ' A deleted row has nothing to remove from a file that Save as writes
                        ' afresh.
                        If pSaveAll Then Continue For
                        ' A deleted row's values can only be read through its Original version, so
                        ' its ID is taken from there. If the database has no record with that ID,
                        ' there is nothing to delete.
                        lDRow = lTable.Record(lRow(0, DataRowVersion.Original))
                        If lDRow Is Nothing Then
                            Continue For
                        End If

                        lTable.Delete()
                    Else
                        ' In save-all mode no lookup is made, so every row becomes a new record.
                        If Not pSaveAll Then
                            lDRow = lTable.Record(lRow(0))
                        Else
                            lDRow = Nothing
                        End If

                        ' A row added in memory carries a negative local ID from ShowData, such as
                        ' -1. The ID column is set to DBNull so that local key is not written, and
                        ' lBackwards records that the table's keys no longer match the database.
                        If lDRow Is Nothing Then
                            lDRow = lTable.NewRecord
                            lDRow.ItemArray = lRow.ItemArray
                            lDRow(0) = DBNull.Value
                            lTable.Update()
                            lBackwards = True
                        Else
                            lDRow.ItemArray = lRow.ItemArray
                            lTable.Update()

                        End If
                    End If

                Next
                AlleDor.DataAccess.DBHelper.TransActionCommit()


            Catch ex As Exception
                AlleDor.DataAccess.DBHelper.TransActionRollBack()
                lTable.Dispose()
                Throw ex
            End Try

            ' After inserts, the whole table is reloaded so rows carry their database IDs. The
            ' entry shown before is then reselected by its text, and a failure to reselect is
            ' ignored.
            If lBackwards Then
                Dim lOldLocation As String = Me.txEntry.Text
                Me.ShowData()
                Try
                    Me.lstEntries.Text = lOldLocation
                Catch

                End Try
            Else
                ' AcceptChanges marks all rows as unchanged, so the next GetChanges only holds
                ' later edits.
                Me.DataTable.AcceptChanges()
                ' Mono's ListBox loses its selection when AcceptChanges refills it (Windows keeps
                ' it), so the entry on screen is selected again.
                Me.lstEntries.SelectedValue = Me.CurrentRow("ID")
            End If
            Me.IsDirty = False
            lTable.Dispose()
            Return True
        Catch ex As Exception
            ShowErr(ex)
        End Try
    End Function

    ''' <summary>
    ''' Callers treat Yes as "save first", Cancel as "stop" and No as "go on without saving".
    ''' </summary>
    Function AskSaveData() As MsgBoxResult
        Try
            Dim lText As String = gGlossary.Localisation.Text(22)
            AskSaveData = MsgBox(lText, MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Question, Nothing)

        Catch ex As Exception
            ShowErr(ex)
        End Try
    End Function

    ''' <summary>
    ''' Lets the user choose another database. Yes saves first and stops if that fails, Cancel
    ''' stops, and No discards the edits.
    ''' </summary>
    Public Sub LoadData()
        Try
            Dim lReturn As MsgBoxResult

            If IsDirty Then
                lReturn = AskSaveData()
                Select Case lReturn
                    Case MsgBoxResult.Yes
                        If Not Me.SaveData() Then
                            Exit Sub
                        End If
                    Case MsgBoxResult.Cancel
                        Exit Sub
                End Select

            End If
            ' The form is detached while the database changes and attached again afterwards. The
            ' data is only reloaded when ChooseDataBaseEx reports that a database was chosen.
            Me.DetachAll()
            If gGlossary.ChooseDataBaseEx Then
                ShowData()
            End If
            Me.AttachAll()

        Catch ex As Exception
            ShowErr(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the given database path, as the recent-file menu items do, after the same save
    ''' question as LoadData.
    ''' </summary>
    Public Sub LoadData(ByVal pFile As String)
        Dim lReturn As MsgBoxResult
        Try
            If IsDirty Then
                lReturn = AskSaveData()
                Select Case lReturn
                    Case MsgBoxResult.Yes
                        If Not Me.SaveData() Then
                            Exit Sub
                        End If
                    Case MsgBoxResult.Cancel
                        Exit Sub
                End Select

            End If
            Me.DetachAll()
            gGlossary.SetDatabase(pFile)
            Me.AttachAll()
            ShowData()

        Catch ex As Exception
            ShowErr(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Creates and opens a new database after the save question. If GetNewDataBase returns an empty
    ''' name, the open database is kept.
    ''' </summary>
    Public Sub NewFile()
        Dim lReturn As MsgBoxResult
        Try
            If IsDirty Then
                lReturn = AskSaveData()
                Select Case lReturn
                    Case MsgBoxResult.Yes
                        If Not Me.SaveData() Then
                            Exit Sub
                        End If
                    Case MsgBoxResult.Cancel
                        Exit Sub
                End Select
            End If
            Dim lNewFile As String = GetNewDataBase()
            If lNewFile.Length > 0 Then
                Me.DetachAll()
                gGlossary.SetDataBaseNew(lNewFile)
                Me.AttachAll()
                ShowData()
            End If
        Catch ex As Exception
            ShowErr(ex)
        End Try
    End Sub

    Private Sub tsFileSave_Click(sender As System.Object, e As System.EventArgs) Handles tsFileSave.Click
        Me.SaveData()
    End Sub

    Private Sub tsFileLoad_Click(sender As System.Object, e As System.EventArgs) Handles tsFileLoad.Click
        LoadData()
    End Sub

    Private Sub tsAbout_Click(sender As System.Object, e As System.EventArgs) Handles tsAbout.Click
        Try
            ' The About box is shown modally and disposed once it closes.
            Dim lAbout As New frmAbout
            lAbout.ShowDialog(Me)
            lAbout.Dispose()
            lAbout = Nothing
        Catch ex As Exception
            ShowErr(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Every load adds the open database to the recent-file list and rebuilds that menu before the
    ''' rows are read.
    ''' </summary>
    Private Sub ShowData()
        Try
            mMRUFiles.Add(gGlossary.DataBaseName)
            AdaptMRU()

            ' Entries are sorted by Entry without regard to case, using SQLite's NOCASE collation.
            DataTable = AlleDor.DataAccess.DBHelper.Selection("SELECT * FROM [Terminology] ORDER BY [Entry] COLLATE NOCASE")
            Dim lColumAr(0) As DataColumn
            lColumAr(0) = DataTable.Columns("ID")
            With lColumAr(0)

                ' Rows added in memory get IDs that count down from -1 (-1, -2, -3), so they stay
                ' apart from the loaded IDs until SaveData blanks them on insert. As the primary
                ' key, the ID also lets Rows.Find locate a row by the list's SelectedValue.
                .AutoIncrement = True
                .AutoIncrementSeed = -1
                .AutoIncrementStep = -1
                .AllowDBNull = True
                .Unique = True
            End With
            DataTable.PrimaryKey = lColumAr
            Me.lstEntries.DisplayMember = "Entry"
            Me.lstEntries.ValueMember = "ID"
            ' The list shows each Entry and returns the row's ID as SelectedValue.
            Me.lstEntries.DataSource = Me.DataTable
            ' An empty table gets one new blank row, so there is a current row to take the
            ' defaults from.
            If Me.DataTable.Rows.Count = 0 Then
                Me.NewRecord()
            End If

            Me.mLastSLID = CurrentRow("SLID").ToString
            Me.mLastSLIDS = CurrentRow("SLIDS").ToString
            Me.mLastTLID = CurrentRow("TLID").ToString
            Me.mLastTLIDS = CurrentRow("TLIDS").ToString
            Me.mLastDomainSL = CurrentRow("DomainSL").ToString
            Me.mLastSubDomainSL = CurrentRow("SubDomainSL").ToString
            Me.mLastDomainTL = CurrentRow("DomainTL").ToString
            Me.mLastSubDomainTL = CurrentRow("SubDomainTL").ToString

            Me.LabelDataBase.Text = PathShorten(gGlossary.DataBaseName, 400, LabelDataBase.Font)
            LabelDataBase.ToolTipText = gGlossary.Localisation.Text(1004) & vbCrLf & gGlossary.DataBaseName
            ' The flag is cleared last because NewRecord raises TableNewRow and RowChanged, which
            ' set it; an untouched blank first row therefore does not ask to be saved.
            Me.IsDirty = False

        Catch ex As Exception
            ShowErr(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the five fixed recent-file items from the MRU slots 0 to 4 and hides any slot whose
    ''' path is empty.
    ''' </summary>
    Private Sub AdaptMRU()
        Dim lPath As String

        Dim lMRUMenu() As ToolStripMenuItem = _
            {TSMRU1, TSMRU2, TSMRU3, TSMRU4, TSMRU5}

        For i As Integer = 0 To 4
            lPath = mMRUFiles.GetOne(i)
            If lPath.Length = 0 Then
                lMRUMenu(i).Visible = False
                Continue For
            End If
            lMRUMenu(i).Visible = True
            ' The leading "&n" makes the slot number an access key. The path is shortened to 90%
            ' of the item width, so an item 200 wide gives 180.
            lMRUMenu(i).Text = "&" & (i + 1).ToString & " " & _
                               PathShorten(lPath, CInt(lMRUMenu(i).Size.Width * 0.9), lMRUMenu(i).Font)
        Next

    End Sub

    Private Sub TSMRU1_Click(sender As System.Object, e As System.EventArgs) Handles TSMRU1.Click
        ' Each recent-file item opens the path stored in its own slot, from 0 for the first item
        ' to 4 for the fifth.
        LoadData(mMRUFiles.GetOne(0))
    End Sub

    Private Sub TSMRU2_Click(sender As System.Object, e As System.EventArgs) Handles TSMRU2.Click
        LoadData(mMRUFiles.GetOne(1))
    End Sub

    Private Sub TSMRU3_Click(sender As System.Object, e As System.EventArgs) Handles TSMRU3.Click
        LoadData(mMRUFiles.GetOne(2))
    End Sub

    Private Sub TSMRU4_Click(sender As System.Object, e As System.EventArgs) Handles TSMRU4.Click
        LoadData(mMRUFiles.GetOne(3))
    End Sub

    Private Sub TSMRU5_Click(sender As System.Object, e As System.EventArgs) Handles TSMRU5.Click
        LoadData(mMRUFiles.GetOne(4))
    End Sub

    Public Sub New()
        Try
            ' gGlossary must exist before the designer code runs, and any failure here shows the
            ' message and ends the program.
            gGlossary = New Glossary
            ' This call is required by the Windows Form Designer.
            Me.InitializeComponent()
            ' Add any initialization after the InitializeComponent() call.
        Catch

            MsgBox(Err.Description, MsgBoxStyle.Exclamation, Nothing)
            End

        End Try

    End Sub

    ''' <summary>
    ''' Adds a blank entry and shows it. The current row's screen edits are saved into it first, and
    ''' the new row gets the remembered language and domain values. NewRow assigns the next negative
    ''' ID.
    ''' </summary>
    Private Sub NewRecord()
        Try
            Me.IsUpdating = True
            If Not Me.CurrentRow Is Nothing Then
                Me.ReadDataFromScreen(False)
            End If
            Me.CurrentRow = DataTable.NewRow

            With Me.CurrentRow
                .Item("SLID") = Me.mLastSLID
                .Item("SLIDS") = Me.mLastSLIDS
                .Item("TLID") = Me.mLastTLID
                .Item("TLIDS") = Me.mLastTLIDS
                .Item("DomainSL") = Me.mLastDomainSL
                .Item("SubDomainSL") = Me.mLastSubDomainSL
                .Item("DomainTL") = Me.mLastDomainTL
                .Item("SubDomainTL") = Me.mLastSubDomainTL

            End With
            Me.IsUpdating = False
            ' The row joins the table only after its defaults are set, and adding it raises
            ' RowChanged, which marks the data dirty.
            Me.DataTable.Rows.Add(Me.CurrentRow)
            Me.WriteDataToScreen()

            Me.txEntry.Focus()
        Catch ex As Exception
            ShowErr(ex)
        Finally
            Me.IsUpdating = False
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the selected entry after the optional confirmation, and nothing is deleted when no
    ''' entry is selected.
    ''' </summary>
    Private Sub DeleteRecord()
        Try
            If gGlossary.Settings.ConfirmDelete Then
                If MsgBox(gGlossary.Localisation.Text(251), MsgBoxStyle.YesNo Or _
                            MsgBoxStyle.Critical Or _
                            MsgBoxStyle.Question, Nothing) = MsgBoxResult.No Then
                    Exit Sub
                End If
            End If

            Dim lIndex As Integer = lstEntries.SelectedIndex
            Me.IsUpdating = True
            If lIndex < 0 Then
                Exit Sub
            End If
            ' The row is found by its primary key from the list's SelectedValue. Once deleted, it
            ' drops out of the bound list.
            Me.DataTable.Rows.Find(lstEntries.SelectedValue).Delete()
            If lstEntries.Items.Count = 0 Then
                ' When the last entry is gone, a blank new entry takes its place so a current row
                ' exists.
                Me.NewRecord()
                Exit Sub
            End If

            ' The same position stays selected, moved back when it passed the end. With 3 entries
            ' and index 2 deleted, 2 remain and index 1 is selected.
            If lIndex >= lstEntries.Items.Count Then
                lIndex = lstEntries.Items.Count - 1
            End If
            lstEntries.SelectedIndex = lIndex
            Me.CurrentRow = Me.DataTable.Rows.Find(lstEntries.SelectedValue)
            Me.WriteDataToScreen()

        Catch ex As Exception
            ShowErr(ex)
        Finally
            Me.IsUpdating = False
        End Try
    End Sub

    ''' <summary>
    ''' Runs when an edit control finishes validation. Only IDorrelinControlEdit controls whose
    ''' UserAction is set cause the screen to be read back into the current row.
    ''' </summary>
    Protected Overridable Sub Control_Validated(sender As Object, e As EventArgs)

        Try
            Dim lStateChanged As Boolean = False
            Try
                If TypeOf sender Is IDorrelinControlEdit Then
                    If Not (CType(sender, IDorrelinControlEdit).UserAction) Then
                        Return
                    End If
                Else
                    Exit Sub
                End If

                Me.IsUpdating = True
                If Not Me.CurrentRow Is Nothing Then
                    Me.ReadDataFromScreen(lStateChanged)
                    ' When ReadDataFromScreen leaves lStateChanged False, EndEdit commits the
                    ' row's proposed values, which raises RowChanged.
                    If Not lStateChanged Then
                        Me.CurrentRow.EndEdit()
                    End If
                End If

            Catch ex As Exception
                ' The method name is put in front of the exception source before the outer Catch
                ' shows the error.
                ex.Source = "Control_Validated()" & ex.Source
                Throw ex
            Finally
                Me.IsUpdating = False
            End Try
        Catch ex As Exception
            ShowErr(ex)
        End Try
    End Sub

    Protected Overridable Sub DataTable_TableNewRow(sender As Object, e As DataTableNewRowEventArgs) Handles DataTable.TableNewRow
        ' Each of these three table events marks the data as unsaved, so closing, loading or
        ' creating a database asks to save first.
        Me.IsDirty = True
    End Sub

    Protected Overridable Sub DataTable_RowChanged(sender As Object, e As DataRowChangeEventArgs) Handles DataTable.RowChanged
        Me.IsDirty = True
        ' Mono's ListBox does not repaint a row of its data source that was added or edited
        ' (Windows does), so a changed row repaints the bound list.
        lstEntries.Invalidate()
    End Sub

    Protected Overridable Sub DataTable_RowDeleted(sender As Object, e As DataRowChangeEventArgs) Handles DataTable.RowDeleted
        Me.IsDirty = True
    End Sub


    Private Sub WriteDataToScreen()
        Try
            Me.IsScreenUpdating = True
            ' With no current row, every field is emptied and the state button shows the red light
            ' with text 640.
            If Me.CurrentRow Is Nothing Then
                txEntry.Clear()
                txTranslation.Clear()
                txSLID.Clear()
                txSLIDS.Clear()
                txGrammarSL.Clear()
                txTLID.Clear()
                txTLIDS.Clear()
                txDomainSL.Clear()
                txSubDomainSL.Clear()
                txDomainTL.Clear()
                txSubDomainTL.Clear()
                txGrammarTL.Clear()
                txDefinitionSL.Text = ""
                txDefinitionTL.Text = ""
                txContextSL.Text = ""
                txContextTL.Text = ""
                txReferenceDefSL.Text = ""
                txReferenceDefTL.Text = ""
                txReferenceEntrySL.Text = ""
                txReferenceEntryTL.Text = ""
                txComment.Text = ""
                Me.cmdState.ImageIndex = eLights.Red
                Me.cmdState.Text = gGlossary.Localisation.Text(640)
                Exit Sub
            End If
            Dim lDRow As DataRow
            lDRow = Me.CurrentRow
            txEntry.SetText(lDRow.Item("Entry").ToString)
            txTranslation.SetText(lDRow.Item("Translation").ToString)
            txSLID.SetText(lDRow.Item("SLID").ToString)
            txSLIDS.SetText(lDRow.Item("SLIDS").ToString)
            txGrammarSL.SetText(lDRow.Item("GrammarSL").ToString)
            txTLID.SetText(lDRow.Item("TLID").ToString)
            txTLIDS.SetText(lDRow.Item("TLIDS").ToString)
            txDomainSL.SetText(lDRow.Item("DomainSL").ToString)
            txSubDomainSL.SetText(lDRow.Item("SubDomainSL").ToString)
            txDomainTL.SetText(lDRow.Item("DomainTL").ToString)
            txSubDomainTL.SetText(lDRow.Item("SubDomainTL").ToString)
            txGrammarTL.SetText(lDRow.Item("GrammarTL").ToString)
            txDefinitionSL.RichText = lDRow.Item("DefinitionSL").ToString
            txDefinitionTL.RichText = lDRow.Item("DefinitionTL").ToString
            txContextSL.RichText = lDRow.Item("ContextSL").ToString
            txContextTL.RichText = lDRow.Item("ContextTL").ToString
            txReferenceDefSL.RichText = lDRow.Item("ReferenceDefSL").ToString
            txReferenceDefTL.RichText = lDRow.Item("ReferenceDefTL").ToString
            txComment.RichText = lDRow.Item("Comments").ToString
            txReferenceEntrySL.RichText = lDRow.Item("ReferenceEntrySL").ToString
            txReferenceEntryTL.RichText = lDRow.Item("ReferenceEntryTL").ToString

            ' The state button is set from the row before the web window is refreshed.
            Me.ShowCurrentRowState()
            ' The web window follows the languages of the entry now shown.
            If (Not mFrmSInternet Is Nothing) Then mFrmSInternet.DoUpdate()

        Catch ex As Exception
            ShowErr(ex)
        Finally
            Me.IsScreenUpdating = False
        End Try
    End Sub

#End Region

End Class
