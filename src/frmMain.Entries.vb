
' Moves one glossary entry between the edit controls and CurrentRow, the current DataRow of the
' form's DataTable, and handles the file, import, export, entry-state and clipboard commands
' around it. ReadDataFromScreen copies the controls into CurrentRow and remembers recent
' identifier and domain values. Choosing an item in lstEntries loads that row back through
' WriteDataToScreen. Entry state moves among Undefined, InWork, Done and Stopped, and
' ShowCurrentRowState draws it on the state button. While IsUpdating is set, selection events are
' ignored, and ControlChanged marks the form dirty only while IsScreenUpdating is false.
Imports AlleDor.Helper
Imports AlleDor.DataAccess

Partial Public Class frmMain
    Inherits frmTemplate
    Implements iLocalisation

#Region "Screen Reading And Screen Writing Code"
    ''' <summary>
    ''' Read data in Screen and update the local dataTable
    ''' </summary>
    Private Sub ReadDataFromScreen(ByRef Cancel As Boolean)
        ' Saves the caller's IsUpdating value so the Finally block clears the flag only if this
        ' call was the one that set it. A nested call from a caller that is already updating
        ' leaves the flag set.
        Dim lUpdating As Boolean = IsUpdating

        Try
            IsUpdating = True

            ' With no current row, ShowErr reports the error and Cancel comes back True. A deleted
            ' row is skipped without a message, since a deleted row's values cannot be edited.
            If (CurrentRow Is Nothing) Then Throw New NullReferenceException("CurrentRow is nothing")
            If (CurrentRow.RowState = DataRowState.Deleted) Then Exit Sub

            With CurrentRow
                ' Plain text boxes fill the short columns. The rich text boxes below store
                ' RichText rather than Text, so their formatting is kept in the row.
                .Item("Entry") = txEntry.Text
                .Item("Translation") = txTranslation.Text
                .Item("SLID") = txSLID.Text
                .Item("SLIDS") = txSLIDS.Text
                .Item("GrammarSL") = txGrammarSL.Text
                .Item("TLID") = txTLID.Text
                .Item("TLIDS") = txTLIDS.Text
                .Item("GrammarTL") = txGrammarTL.Text
                .Item("DomainSL") = txDomainSL.Text
                .Item("SubDomainSL") = txSubDomainSL.Text
                .Item("DomainTL") = txDomainTL.Text
                .Item("SubDomainTL") = txSubDomainTL.Text

                .Item("DefinitionSL") = txDefinitionSL.RichText
                .Item("DefinitionTL") = txDefinitionTL.RichText
                .Item("ContextSL") = txContextSL.RichText
                .Item("ContextTL") = txContextTL.RichText
                .Item("ReferenceDefSL") = txReferenceDefSL.RichText
                .Item("ReferenceDefTL") = txReferenceDefTL.RichText
                .Item("ReferenceEntrySL") = txReferenceEntrySL.RichText
                .Item("ReferenceEntryTL") = txReferenceEntryTL.RichText
                .Item("Comments") = txComment.RichText

                ' A new row stays Undefined until both Entry and Translation hold text, and then
                ' it becomes InWork with the amber light. For example, Entry "house", Translation
                ' "Haus" and State Undefined give InWork. Rows that are already Done or Stopped
                ' keep their state.
                Dim lState As eState = CIntEx(.Item("State"))

                If lState = eState.Undefined AndAlso .Item("Entry").ToString.Length > 0 AndAlso .Item("Translation").ToString.Length > 0 Then
                    cmdState.ImageIndex = eLights.Amber
                    cmdState.Text = gGlossary.Localisation.Text(641)
                    CurrentRow.Item("State") = eState.InWork
                End If
            End With

            ' Keep the older data
            If txSLID.Text.Length > 0 Then mLastSLID = txSLID.Text
            ' The SLIDS and TLIDS memories follow the screen exactly: text is remembered and an
            ' empty box clears the memory. SLID, TLID and the four domain fields are only
            ' overwritten by non-empty text, so a blank box keeps the earlier value.
            If txSLIDS.Text.Length > 0 Then
                mLastSLIDS = txSLIDS.Text
            ElseIf mLastSLIDS.Length > 0 Then
                mLastSLIDS = ""
            End If

            If txTLID.Text.Length > 0 Then mLastTLID = txTLID.Text
            If txTLIDS.Text.Length > 0 Then
                mLastTLIDS = txTLIDS.Text
            ElseIf mLastTLIDS.Length > 0 Then
                mLastTLIDS = ""
            End If

            If txDomainSL.Text.Length > 0 Then mLastDomainSL = txDomainSL.Text
            If txSubDomainSL.Text.Length > 0 Then mLastSubDomainSL = txSubDomainSL.Text
            If txDomainTL.Text.Length > 0 Then mLastDomainTL = txDomainTL.Text
            If txSubDomainTL.Text.Length > 0 Then mLastSubDomainTL = txSubDomainTL.Text

            ' When the search window is open, it is asked to update after every successful read of
            ' the screen.
            If (Not mFrmSInternet Is Nothing) Then mFrmSInternet.DoUpdate()
        Catch ex As Exception
            ShowErr(ex)
            ' Cancel is set only here. Callers that pass a False literal, such as ShowEditForm and
            ' ClipBoardToRecord, discard it.
            Cancel = True
        Finally
            If (Not lUpdating) Then IsUpdating = False
        End Try
    End Sub
#End Region

#Region "Init Screen Code"
    ''' <summary>
    ''' Walks the control tree recursively from p. It adds change tracking to every TextBox and
    ''' RichTextBoxEx at any depth, and Validated handling to controls that implement
    ''' IDorrelinControlExtender. Calling it twice on the same tree attaches each handler twice,
    ''' because AddHandler does not check for duplicates.
    ''' </summary>
    Private Sub CheckAllControls(ByRef p As Control)
        If (TypeOf p Is IDorrelinControlExtender) Then
            AddHandler p.Validated, AddressOf Control_Validated
        End If

        If (TypeOf p Is TextBox) Then
            AddHandler CType(p, System.Windows.Forms.TextBox).TextChanged, AddressOf Me.ControlChanged
        ElseIf (TypeOf p Is RichTextBoxEx) Then
            Dim rt As RichTextBoxEx = CType(p, RichTextBoxEx)

            ' Every rich text box starts empty with its toolbar hidden, and the toolbar is then
            ' driven by focus through txInfo_Enter and txInfo_Leave.
            rt.ShowFormattingToolbar = False
            rt.Text = ""
            AddHandler rt.Enter, AddressOf txInfo_Enter
            AddHandler rt.Leave, AddressOf txInfo_Leave
            AddHandler rt.DoubleClick, AddressOf RTMouseDoubleClick
            AddHandler rt.LinkClicked, AddressOf RTLinkClicked
            AddHandler rt.TextChanged, AddressOf ControlChanged

            rt.Font = gGlossary.Settings.MLTBDefaultFont
            rt.AllowDrop = True
        End If

        If (p.HasChildren) Then
            For Each lC As Control In p.Controls
                CheckAllControls(lC)
            Next
        End If
    End Sub

    Private Sub txInfo_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Focus shows the toolbar for Yes and Ever. With No, focus never shows it.
        Select Case gGlossary.Settings.MLTBShowFormatingToolbar
            Case Settings.eMLTBShowFormatingToolbar.Yes, Settings.eMLTBShowFormatingToolbar.Ever
                CType(sender, RichTextBoxEx).ShowFormattingToolbar = True
        End Select
    End Sub

    Private Sub txInfo_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Ever is left out here, so with that setting the toolbar stays visible after the box
        ' loses focus.
        Select Case gGlossary.Settings.MLTBShowFormatingToolbar
            Case Settings.eMLTBShowFormatingToolbar.Yes, Settings.eMLTBShowFormatingToolbar.No
                CType(sender, RichTextBoxEx).ShowFormattingToolbar = False
        End Select
    End Sub

#End Region

#Region "Entry Edit Code"
    Private Sub lstEntries_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstEntries.SelectedIndexChanged
        Try
            ' While IsUpdating is set, selection changes come from this form's own work, so they
            ' are ignored rather than reloading a row.
            If IsUpdating Then Exit Sub

            ' Rows.Find searches by the table's primary key. If no row matches SelectedValue,
            ' CurrentRow becomes Nothing before WriteDataToScreen runs.
            CurrentRow = DataTable.Rows.Find(lstEntries.SelectedValue)
            WriteDataToScreen()
        Catch ex As Exception
            ShowErr(ex)
        End Try
    End Sub
#End Region

#Region "New DB Code"
    ''' <summary>
    ''' DetachAll and AttachAll surround a database switch. The FormSettings object is saved and
    ''' released before the new database is set, and a new one is bound to this form afterwards.
    ''' </summary>
    Private Sub DetachAll()
        If (Not mFormSettings Is Nothing) Then
            mFormSettings.Save()
            mFormSettings.Dispose()
            mFormSettings = Nothing
        End If
    End Sub

    Private Sub AttachAll()
        mFormSettings = New FormSettings
        mFormSettings.HandledForm = Me
    End Sub

    Private Sub tsFileNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsFileNew.Click
        Try
            NewFile()
        Catch ex As Exception
            ShowErr(ex)
        End Try
    End Sub

    Private Sub tsFileSaveAs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsFileSaveAs.Click
        Try
            Dim lDBPath As String = GetNewDataBase()

            ' An empty path means the dialog was cancelled, failed or pointed at an existing file,
            ' and then nothing changes.
            If lDBPath.Length > 0 Then
                DetachAll()
                gGlossary.SetDataBaseNew(lDBPath)
                AttachAll()

                ' Unchanged rows are marked Modified so the save that follows treats every loaded
                ' row as a change for the new database. Added rows already count as changes.
                For Each lDR As DataRow In DataTable.Rows
                    If lDR.RowState = DataRowState.Unchanged Then lDR.SetModified()
                Next

                SaveData(True)
                ShowData()
            End If
        Catch ex As Exception
            ShowErr(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the chosen file name, or an empty string on cancel, on error or when the file
    ''' already exists. OverwritePrompt is off because an existing file is refused afterwards with
    ''' message 518.
    ''' </summary>
    Private Function GetNewDataBase() As String
        Dim lPath As String = ""

        Try
            Dim lDG As New SaveFileDialog
            lDG.Title = String.Format(gGlossary.Localisation.Text(106), AppTitle)

            ' The dialog opens in the folder of the current database, or in the default folder
            ' when no database is named.
            If gGlossary.DataBaseName.Length > 0 Then
                lDG.InitialDirectory = My.Computer.FileSystem.GetParentPath(gGlossary.DataBaseName)
            Else
                lDG.InitialDirectory = gGlossary.DefaultFolder
            End If

            lDG.Filter = gGlossary.Localisation.Text(107)
            lDG.OverwritePrompt = False
            lDG.CheckPathExists = True

            If (lDG.ShowDialog = DialogResult.OK) Then
                lPath = lDG.FileName
            End If

            lDG = Nothing

            ' A cancelled dialog leaves lPath empty, and FileExists returns False for it, so the
            ' empty string is returned unchanged.
            If (My.Computer.FileSystem.FileExists(lPath)) Then
                MsgBox(gGlossary.Localisation.Text(518), MsgBoxStyle.Exclamation)
                lPath = ""
            End If
        Catch ex As Exception
            ShowErr(ex)
            lPath = ""
        End Try

        Return lPath
    End Function
#End Region

#Region "Save Code"
    Private Sub tbSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbSave.Click
        Try
            SaveData(False)
        Catch ex As Exception
            ShowErr(ex)
        End Try
    End Sub
#End Region

#Region "Import Code"
    ''' <summary>
    ''' Reads an XML file into a DataSet and appends each row of its first table to DataTable.
    ''' Columns are matched by name, so each column in the file must exist in DataTable. Columns
    ''' missing from the file keep the values NewRow gave them.
    ''' </summary>
    Private Sub Import()
        Dim lDS As DataSet = Nothing
        Dim lDT As DataTable = Nothing

        Try
            Dim lPath As String = ""
            Dim lDG As New OpenFileDialog
            lDG.Title = gGlossary.Localisation.Text(1241)
            lDG.Filter = gGlossary.Localisation.Text(1242)
            lDG.RestoreDirectory = True

            If (lDG.ShowDialog = DialogResult.OK) Then
                lPath = lDG.FileName
            End If

            lDG = Nothing

            ' A cancelled dialog ends the import before any file is read.
            If (lPath.Length = 0) Then Exit Sub

            lDT = New DataTable
            lDS = New DataSet
            ' ReadXml infers the schema when the file carries none. If no table was read,
            ' Tables(0) throws and ShowErr reports it.
            lDS.ReadXml(lPath)
            lDT = lDS.Tables(0)

            Dim lDR As DataRow
            Dim lDRTarget As DataRow
            Dim lColumnName As String

            For Each lDR In lDT.Rows
                lDRTarget = DataTable.NewRow

                For lI As Integer = 0 To lDT.Columns.Count - 1
                    lColumnName = lDT.Columns(lI).ColumnName

                    ' The id column is compared without regard to case and skipped, so each new
                    ' row keeps the key that NewRow gave it. If one row throws, the rows added
                    ' before it stay in DataTable.
                    If Not lColumnName.ToLower.Equals("id") Then
                        lDRTarget(lColumnName) = lDR(lColumnName)
                    End If
                Next

                DataTable.Rows.Add(lDRTarget)
            Next
        Catch ex As Exception
            ShowErr(ex)
        Finally
            If Not lDT Is Nothing Then
                lDT.Dispose()
                lDT = Nothing
            End If

            If Not lDS Is Nothing Then
                lDS.Dispose()
                lDS = Nothing
            End If
        End Try
    End Sub
#End Region

#Region "Export Code"
    ''' <summary>
    ''' First builds the table of exportable rows, then lets frmExport edit the file, type and RTF
    ''' format taken from settings. Only on OK are those choices written back to settings and the
    ''' export run with a progress window.
    ''' </summary>
    Private Sub Export()
        Dim lProgress As New Progress

        Try
            Dim lDT As DataTable = CheckTableForExport()
            If lDT Is Nothing Then Exit Sub

            Dim lExporter As New Exporter
            lExporter.ExportFile = gGlossary.Settings.ExportFile
            lExporter.ExportType = gGlossary.Settings.ExportType
            lExporter.RTFFormat = gGlossary.Settings.ExportRTFFormat

            Dim lFormExport As New frmExport
            lFormExport.Init(lExporter, String.Format(gGlossary.Localisation.Text(1230), Me.Text))
            ' Cancelling the dialog ends the export with the settings unchanged.
            If (lFormExport.ShowDialog(Me) <> DialogResult.OK) Then Exit Sub
            lFormExport.Dispose()
            lFormExport = Nothing
            Me.Refresh()

            gGlossary.Settings.ExportFile = lExporter.ExportFile
            gGlossary.Settings.ExportType = lExporter.ExportType
            gGlossary.Settings.ExportRTFFormat = lExporter.RTFFormat

            lProgress.Show(Me)
            lProgress.SetTitle(String.Format(gGlossary.Localisation.Text(1230), Me.Text))
            lExporter.DataTable = lDT
            lExporter.Progress = lProgress
            ' The wait cursor is also reset in Finally, so it clears even when Export throws.
            Me.UseWaitCursor = True
            lExporter.Export()
            Me.UseWaitCursor = False

            MsgBox(gGlossary.Localisation.Text(531), MsgBoxStyle.Information)
        Catch ex As Exception
            ShowErr(ex)
        Finally
            ' Cleanup errors are swallowed so that closing the progress window cannot replace the
            ' error already reported.
            Try
                lProgress.Dispose()
                lProgress.Close()
                Me.UseWaitCursor = False
            Catch
            End Try
        End Try
    End Sub
#End Region

#Region "Entry Edit Code"
    Private Sub tsFileExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsFileExport.Click
        Export()
    End Sub

    ''' <summary>
    ''' Double-clicking any rich text box opens its content in the larger edit window.
    ''' </summary>
    Private Sub RTMouseDoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            ShowEditForm(sender)
        Catch ex As Exception
            ShowErr(ex)
        End Try
    End Sub

    Private Sub RTLinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkClickedEventArgs)
        Try
            ' Links inside the rich text are handed to the shell, which opens them with the
            ' default handler.
            ShellOpen(e.LinkText)
        Catch ex As Exception
            ShowErr(ex)
        End Try
    End Sub

    Private Sub ShowEditForm(ByVal rt As RichTextBoxEx)
        Try
            Dim lLabelText As String = ""
            ' The caption comes from a label whose name is "lb" plus the box name without its
            ' first two characters, so txDefinitionSL gives lbDefinitionSL. Controls(name)
            ' searches only this form's direct children, so a label inside a container gives an
            ' empty caption.
            Dim lc As Control = Controls("lb" + rt.Name.Substring(2))
            If (Not lc Is Nothing) Then lLabelText = lc.Text

            Dim lFrm As New frmEditRT
            lFrm.Text = lLabelText
            lFrm.AllText = rt.RichText
            lFrm.ShowDialog()

            ' Only changed text is written back. The box is flagged as a user action, and
            ' ReadDataFromScreen stores the change in CurrentRow at once.
            If (lFrm.DialogResult = Windows.Forms.DialogResult.OK) Then
                If (rt.RichText <> lFrm.AllText) Then
                    rt.RichText = lFrm.AllText
                    rt.UserAction = True
                    ReadDataFromScreen(False)
                End If
            End If

            lFrm.Dispose()
            lFrm = Nothing
        Catch ex As Exception
            ShowErr(ex)
        End Try
    End Sub

    Private Sub ViewToolstripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ViewToolstripMenuItem.Click
        Try
            ' The edit-window item is enabled only when a rich text box has focus as the View menu
            ' opens.
            EditWindowToolStripMenuItem.Enabled = TypeOf Me.ActiveControl Is RichTextBoxEx
        Catch ex As Exception
            ShowErr(ex)
        End Try
    End Sub

    Private Sub EditWindowToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EditWindowToolStripMenuItem.Click
        Try
            If (TypeOf Me.ActiveControl Is RichTextBoxEx) Then
                ShowEditForm(CType(Me.ActiveControl, RichTextBoxEx))
            End If
        Catch ex As Exception
            ShowErr(ex)
        End Try
    End Sub

    Private Sub tsProcessWord_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsProcessWord.Click
        Dim lProgress As New Progress
        Try
            ' Stops if SaveData reports failure, then reloads the list and passes the exportable
            ' rows to Export2Word with the progress window. If the user declines the in-work
            ' question in CheckTableForExport, it returns Nothing and the transfer ends here.
            If Not SaveData(False) Then Exit Sub

            ShowData()
            Me.UseWaitCursor = True
            lProgress.Show(Me)
            lProgress.SetTitle(gGlossary.Localisation.Text(528))
            Dim lDT As DataTable = CheckTableForExport()
            If lDT Is Nothing Then Exit Sub

            Dim lExport As New Export2Word
            lExport.Transfer(lDT, lProgress)
            lExport = Nothing
        Catch ex As Exception
            ShowErr(ex)
        Finally
            Try
                lProgress.Dispose()
                lProgress.Close()
                Me.UseWaitCursor = False
            Catch
            End Try
        End Try
    End Sub
#End Region

#Region "Buy Software Code"
    Private Sub cmdBuySoftware_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuySoftware.Click
        Try
            ' Opens the purchase page in the default browser.
            ShellOpen("http://www.shareit.com/product.html?productid=PRODUCT_ID")
        Catch ex As Exception
            ShowErr(ex)
        End Try
    End Sub
#End Region

#Region "Search Web"
    Private Sub ToggleFormSInternet()
        Try
            ' At most one search window exists. Its FormClosed handler clears the field and
            ' unchecks the menu item, so the Else branch only closes the window and relies on that
            ' handler to reset the state.
            If (mFrmSInternet Is Nothing) Then
                mFrmSInternet = New frmSInternet
                mFrmSInternet.Visible = False
                mFrmSInternet.Show(Me)
                tsSearchInet.Checked = True
            Else
                mFrmSInternet.Close()
            End If
        Catch ex As Exception
            ShowErr(ex)
        End Try
    End Sub

    Private Sub tsSearchInet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsSearchInet.Click
        ToggleFormSInternet()
    End Sub

    Private Sub mFrmSInternet_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles mFrmSInternet.FormClosed
        mFrmSInternet = Nothing
        tsSearchInet.Checked = False
    End Sub
#End Region

#Region "Entry menu events"
    Private Sub tsItemDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsItemDelete.Click
        DeleteRecord()
    End Sub

    Private Sub tsItemAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsItemAdd.Click
        NewRecord()
    End Sub
#End Region

#Region "Help Code"
    Private Sub tsSearchWeb_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsSearchWeb.Click
        ' The Help menu entry toggles the same search window as tsSearchInet.
        ToggleFormSInternet()
    End Sub

    Private Sub tsShowHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsShowHelp.Click
        Try
            ' The help file name carries the current language ID, so LanguageID "EN" opens
            ' Glossary_EN.CHM from the program folder.
            ShellOpen(IO.Path.Combine(Application.StartupPath, "Glossary_" + gGlossary.Localisation.LanguageID + ".CHM"))
        Catch ex As Exception
            ShowErr(ex)
        End Try
    End Sub
#End Region

#Region "Change Properties Code"
    Private Sub tsSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsSettings.Click
        Try
            Dim lFrm As New frmOptions
            lFrm.ShowDialog()
            lFrm.Dispose()
            lFrm = Nothing
            ' After the options dialog closes, the rich text boxes are reconfigured so font,
            ' shortcut and toolbar settings take effect at once.
            InitGUIMLTextboxes()
        Catch ex As Exception
            ShowErr(ex)
        End Try
    End Sub

    Private Sub InitGUIMLTextboxes()
        Dim lShowFormatingToolbar As Boolean
        ' No and Yes hide the toolbar here, because Yes shows it only on focus. Any other value,
        ' Ever included, shows it permanently.
        Select Case gGlossary.Settings.MLTBShowFormatingToolbar
            Case Settings.eMLTBShowFormatingToolbar.No, Settings.eMLTBShowFormatingToolbar.Yes
                lShowFormatingToolbar = False
            Case Else
                lShowFormatingToolbar = True
        End Select

        Dim lSupportKeyShortCuts As Boolean = gGlossary.Settings.MLTBSupportKeyShortCuts
        Dim lFont As Font = gGlossary.Settings.MLTBDefaultFont

        ' Only direct children of the form are visited, unlike CheckAllControls, so boxes nested
        ' in containers keep their old settings.
        For Each lC As Control In Controls
            If TypeOf lC Is RichTextBoxEx Then
                With CType(lC, RichTextBoxEx)
                    .ShowFormattingToolbar = lShowFormatingToolbar
                    .SupportKeyShortCuts = lSupportKeyShortCuts

                    ' The font is applied only to empty boxes so existing formatted text keeps its
                    ' look. The default font name and size are always updated.
                    If .Text.Length = 0 Then
                        .Font = lFont
                    End If

                    .DefaultFontName = lFont.Name
                    .DefaultFontSize = lFont.Size
                End With
            End If
        Next
    End Sub
#End Region

#Region "Entry Button Code"
    Private Sub btDeleteEntry_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btDeleteEntry.Click
        DeleteRecord()
    End Sub

    Private Sub btNewEntry_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btNewEntry.Click
        NewRecord()
    End Sub
#End Region

#Region "Entry State Code"
    Private Sub cmdState_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdState.Click
        Try
            Dim lState As eState = CIntEx(CurrentRow.Item("State"))

            ' A click moves InWork to Done, Done to Stopped and Stopped to InWork. An Undefined
            ' row is not changed here, and ShowCurrentRowState may then promote it.
            Select Case lState
                Case eState.Done
                    CurrentRow.Item("State") = eState.Stopped
                Case eState.InWork
                    CurrentRow.Item("State") = eState.Done
                Case eState.Stopped
                    CurrentRow.Item("State") = eState.InWork
            End Select

            ShowCurrentRowState()
        Catch ex As Exception
            ShowErr(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Maps the state to the button's light and caption: Stopped is red, InWork is amber, and Done
    ''' or any other value is green. Undefined shows the undefined light unless both Entry and
    ''' Translation have text, in which case it is promoted to InWork.
    ''' </summary>
    Private Sub ShowCurrentRowState()
        If (CurrentRow Is Nothing) Then Exit Sub

        Dim lState As eState = CIntEx(CurrentRow.Item("State"))

        Select Case lState
            Case eState.Undefined
                If Not CurrentRow.Item("Entry").ToString.Length = 0 AndAlso Not CurrentRow.Item("Translation").ToString.Length = 0 Then
                    cmdState.ImageIndex = eLights.Amber
                    cmdState.Text = gGlossary.Localisation.Text(641)
                    CurrentRow.Item("State") = eState.InWork
                Else
                    cmdState.ImageIndex = eLights.Undefined
                    cmdState.Text = gGlossary.Localisation.Text(640)
                End If
            Case eState.Stopped
                cmdState.ImageIndex = eLights.Red
                cmdState.Text = gGlossary.Localisation.Text(644)
            Case eState.InWork
                cmdState.ImageIndex = eLights.Amber
                cmdState.Text = gGlossary.Localisation.Text(641)
            Case Else
                cmdState.ImageIndex = eLights.Green
                cmdState.Text = gGlossary.Localisation.Text(642)
        End Select
    End Sub

    Private Sub tsItemState_DropDownOpening(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsItemState.DropDownOpening
        Try
            ' Checks the one menu item that matches the state, and none for Undefined. With no
            ' current row the lookup throws and ShowErr reports it.
            Dim lState As eState = CIntEx(CurrentRow.Item("State"))

            Select Case lState
                Case eState.Undefined
                    InWorkToolStripMenuItem.Checked = False
                    DoneToolStripMenuItem.Checked = False
                    StopToolStripMenuItem.Checked = False
                Case eState.InWork
                    InWorkToolStripMenuItem.Checked = True
                    DoneToolStripMenuItem.Checked = False
                    StopToolStripMenuItem.Checked = False
                Case eState.Done
                    InWorkToolStripMenuItem.Checked = False
                    DoneToolStripMenuItem.Checked = True
                    StopToolStripMenuItem.Checked = False
                Case eState.Stopped
                    InWorkToolStripMenuItem.Checked = False
                    DoneToolStripMenuItem.Checked = False
                    StopToolStripMenuItem.Checked = True
            End Select
        Catch ex As Exception
            ShowErr(ex)
        End Try
    End Sub

    Private Sub InWorkToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InWorkToolStripMenuItem.Click
        Try
            If (CurrentRow Is Nothing) Then Exit Sub
            ' The state menu items set the state directly and mark the form dirty, because writing
            ' the State column raises no TextChanged that ControlChanged could see.
            CurrentRow.Item("State") = eState.InWork
            ShowCurrentRowState()
            IsDirty = True
        Catch ex As Exception
            ShowErr(ex)
        End Try
    End Sub

    Private Sub DoneToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DoneToolStripMenuItem.Click
        Try
            If (CurrentRow Is Nothing) Then Exit Sub
            CurrentRow.Item("State") = eState.Done
            ShowCurrentRowState()
            IsDirty = True
        Catch ex As Exception
            ShowErr(ex)
        End Try
    End Sub

    Private Sub StopToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StopToolStripMenuItem.Click
        Try
            If (CurrentRow Is Nothing) Then Exit Sub
            CurrentRow.Item("State") = eState.Stopped
            ShowCurrentRowState()
            IsDirty = True
        Catch ex As Exception
            ShowErr(ex)
        End Try
    End Sub

    Private Function CheckTableForExport() As DataTable
        ' Copies every row that is not Stopped into a clone with the same schema, so the export
        ' never works on the live rows. For example, rows that are Done, Stopped and InWork give
        ' two copied rows and trigger the question.
        Dim lExportTable As DataTable = DataTable.Clone
        Dim lAskNoForDone As Boolean

        For Each lDR As DataRow In DataTable.Rows
            If (CIntEx(lDR.Item("State")) <> eState.Stopped) Then lExportTable.Rows.Add(lDR.ItemArray)
            If (CIntEx(lDR.Item("State")) = eState.InWork) Then lAskNoForDone = True
        Next

        ' If any row is still InWork, message 646 asks whether to continue. Answering No returns
        ' Nothing, which both callers treat as cancel.
        If lAskNoForDone AndAlso MsgBox(gGlossary.Localisation.Text(646), MsgBoxStyle.YesNo Or MsgBoxStyle.Question) = MsgBoxResult.No Then Return Nothing

        Return lExportTable
    End Function
#End Region

#Region "Change Data Code"
    Private Sub ControlChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Counts as a user edit only when code is not filling the screen.
        If Not IsScreenUpdating Then IsDirty = True
    End Sub
#End Region

#Region "Record Clipboard functions"
    Private Sub Record2ClipBoard()
        Dim lDO As New DataObject

        ' The current row is sent as a one-row clone of DataTable under the private
        ' "AlleDor.Record" format. autoConvert is False so no other formats are offered, and copy
        ' True keeps the data after the program exits.
        Dim lDT As DataTable = DataTable.Clone
        lDT.Rows.Add(CurrentRow.ItemArray)

        lDO.SetData("AlleDor.Record", False, lDT)
        Clipboard.SetDataObject(lDO, True)
    End Sub

    Private Function HasClipBoardData() As Boolean
        Dim lDO As IDataObject = Clipboard.GetDataObject()

        ' An empty clipboard gives no data object under Mono.
        If (lDO IsNot Nothing AndAlso lDO.GetDataPresent("AlleDor.Record")) Then Return True
        Return False
    End Function

    Private Sub ClipBoardToRecord()
        ' The screen is read first so edits to the current row are kept before the selection moves
        ' to the pasted row.
        ReadDataFromScreen(False)
        Dim lDO As IDataObject = Clipboard.GetDataObject()

        If (lDO.GetDataPresent("AlleDor.Record")) Then
            Dim lDT As DataTable = lDO.GetData("AlleDor.Record")
            Dim lDRSource As DataRow = lDT.Rows(0)
            Dim lDRTarget As DataRow = DataTable.NewRow

            ' The pasted copy takes the key of a fresh NewRow and the InWork state. Column lookup
            ' ignores case, so ID and id name the same column.
            lDRSource.Item("ID") = lDRTarget.Item("id")
            lDRSource.Item("State") = eState.InWork
            DataTable.Rows.Add(lDRSource.ItemArray)
            ' Selecting the last item raises lstEntries_SelectedIndexChanged, which loads the new
            ' row into the controls. The clipboard is then cleared, so the same record cannot be
            ' pasted twice.
            lstEntries.SelectedIndex = lstEntries.Items.Count - 1
            Clipboard.Clear()
            lDT.Dispose()
        End If
    End Sub
#End Region

    Private Sub tsEdit_DropDownOpening(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsEdit.DropDownOpening
        Try
            ' Paste is enabled only while a record in the private format is on the clipboard.
            tsPasteItem.Enabled = HasClipBoardData()
        Catch ex As Exception
            ShowErr(ex)
        End Try
    End Sub
End Class
