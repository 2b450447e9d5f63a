' Writes the rows of a DataTable to a file as XML, CSV, escaped text or a simple HTML table, and
' can run RTFHelper over the table first. Callers set DataTable, ExportType and ExportFile and
' then call Export. They can do this directly, through the four-argument Export overload, or with
' ShowDialog choosing the file and type. Export checks its inputs, drives the optional iProgress,
' and then either hands the table to DataTable.WriteXml or streams it line by line. For the line
' formats, HeaderLine and DataLine build each line in the shared mLine buffer using mColCount, and
' Export writes and empties that buffer after every line.
Imports System.IO
Imports System.Text
Imports System.Web

Namespace DataAccess
    ''' <summary>
    ''' Exportieren von DataTables in CSV-, XML- oder HTML-File
    ''' </summary>
    Public Class Exporter
        ''' <summary>
        ''' Separates fields in both CSV and TXT output. The normalize functions quote any value
        ''' that contains it, so changing it to another character also changes which values get
        ''' quoted.
        ''' </summary>
        Public FieldDelimiter As String = ","
        ''' <summary>
        ''' Holds a single double-quote character. The literal has four quote marks because VB
        ''' doubles quotes inside string literals.
        ''' </summary>
        Public Const Quote As String = """"
        ''' <summary>
        ''' When False, text and HTML output start directly with data rows. XML export ignores this
        ''' setting.
        ''' </summary>
        Public WithHeaderLine As Boolean = True

#Region "Props"
        ''' <summary>
        ''' Line buffer shared by HeaderLine, DataLine and Export. The first two only append to it,
        ''' so Export must reset Length to 0 after writing each line, or the next line would start
        ''' with the previous one.
        ''' </summary>
        Private mLine As New StringBuilder(4096)
        Private mExportType As eExportType = eExportType.XML
        ''' <summary>
        ''' Keep matches no case in Export's RTF step, so with the default the table reaches the
        ''' export unchanged.
        ''' </summary>
        Private mRTFFormat As eRTFFormat = eRTFFormat.Keep
        Private mDataTable As DataTable = Nothing
        Private mExportFile As String = ""
        Private mProgress As iProgress = Nothing
        ''' <summary>
        ''' Cached by Export before any line is built. HeaderLine and DataLine index columns up to
        ''' mColCount - 1, so they are only valid after Export has set it.
        ''' </summary>
        Private mColCount As Integer


        ''' <summary>Behandlung von RTF-Inhalten</summary>
        Public Property RTFFormat() As eRTFFormat
            Get
                Return mRTFFormat
            End Get
            Set(ByVal Value As eRTFFormat)
                mRTFFormat = Value
            End Set
        End Property

        Public Property ExportType() As eExportType
            Get
                Return mExportType
            End Get
            Set(ByVal Value As eExportType)
                mExportType = Value
            End Set
        End Property

        Public Property DataTable() As DataTable
            Get
                Return mDataTable
            End Get
            Set(ByVal Value As DataTable)
                mDataTable = Value
            End Set
        End Property

        ''' <summary>
        ''' An empty string fails Export's check. For the line formats an existing file at this path
        ''' is overwritten, not appended to.
        ''' </summary>
        Public Property ExportFile() As String
            Get
                Return mExportFile
            End Get
            Set(ByVal Value As String)
                mExportFile = Value
            End Set
        End Property

        ''' <summary>
        ''' Optional: every use in Export is guarded by a Nothing check, so an export without
        ''' progress reporting works.
        ''' </summary>
        Public Property Progress() As iProgress
            Get
                Return mProgress
            End Get
            Set(ByVal Value As iProgress)
                mProgress = Value
            End Set
        End Property
#End Region 'Props

#Region "Export"
        ''' <summary>Alle Parameter und Felder core-Felder müssen gefüllt sein</summary>
        Public Sub Export()
            Dim sw As Diagnostics.Stopwatch = New Diagnostics.Stopwatch()
            sw.Start()
            Try
                Dim Steps As Integer

                ' The inner Try prefixes the exception Source and rethrows. The outer Finally only
                ' stops the stopwatch, and it also runs on the early Exit Sub returns below.
                Try
                    ' The checks run before any progress or RTF work, so a bad setup leaves the
                    ' table and the target file untouched.
                    If (Me.ExportType = eExportType.None) Then
                        Throw New ArgumentNullException("No Export-Type defined")
                    End If
                    If (Me.DataTable Is Nothing) Then
                        Throw New ArgumentNullException("DataTable missing")
                    End If
                    If (mExportFile.Length = 0) Then
                        Throw New ArgumentNullException("Target-File missing")
                    End If

                    ' A) Progress
                    If (Not Progress Is Nothing) Then
                        With Progress
                            .CancelEnabled = True
                            .SetTitle("Exporting Data")
                            ' The maximum is the row count, which matches the 1-based row counter
                            ' Z passed to SetValue later.
                            .SetMax(DataTable.Rows.Count)
                        End With
                    End If

                    ' B) RTF
                    Select Case Me.RTFFormat
                        ' Clear and HTML both announce a two-step progress run: step 1 is this RTF
                        ' work and step 2 is the export. Both pass the same progress object to
                        ' RTFHelper, which receives the table before either export path reads it.
                        Case eRTFFormat.Clear
                            If (Not Progress Is Nothing) Then
                                Progress.Stepcount = 2
                                Progress.ActStep = 1
                            End If

                            Dim dbRTF As New RTFHelper
                            dbRTF.Progress = mProgress
                            dbRTF.ClearTable(DataTable)
                            dbRTF.Dispose()
                            dbRTF = Nothing

                        Case eRTFFormat.HTML
                            If (Not Progress Is Nothing) Then
                                Progress.Stepcount = 2
                                Progress.ActStep = 1
                            End If

                            Dim dbRTF As New RTFHelper
                            dbRTF.Progress = mProgress
                            dbRTF.WholeTable2HTML(DataTable)
                            dbRTF.Dispose()
                            dbRTF = Nothing

                    End Select

                    ' C) XML Export
                    If (Not Progress Is Nothing) Then
                        ' A cancel during the RTF step ends the export before any file is opened
                        ' or written.
                        If (Progress.WasCanceled) Then
                            Exit Sub
                        End If
                        ' Moves to the second step only when an RTF branch announced two steps.
                        If (Progress.Stepcount = 2) Then
                            Progress.ActStep = 2
                        End If
                    End If

                    If (Me.ExportType = eExportType.XML) Then
                        ' DataTable.WriteXml cannot serialize a table whose TableName is empty, so
                        ' a fixed name is assigned. This renames the caller's own table.
                        If DataTable.TableName.Length = 0 Then DataTable.TableName = "Dorrelin"
                        DataTable.WriteXml(ExportFile, True)
                        ' XML output ends here. WithHeaderLine, FieldDelimiter and the Normalize
                        ' functions play no part in it.
                        Exit Sub
                    End If

                    ' D) Steps calculate
                    If (Not Progress Is Nothing) Then
                        ' Sets how often progress is reported. With 1500 rows Steps is 20, so
                        ' SetValue is called at rows 20, 40, up to 1500. With 250 rows every 5th
                        ' row reports, and 100 rows or fewer report every row.
                        Dim ZL As Integer = Me.DataTable.Rows.Count
                        If (ZL > 1000) Then
                            Steps = 20
                        ElseIf (ZL > 100) Then
                            Steps = 5
                        Else
                            Steps = 1
                        End If
                        ' Reapplies the same title, maximum and cancel setting as step A before
                        ' rows are counted.
                        With Progress
                            .CancelEnabled = True
                            .SetTitle("Exporting Data")
                            .SetMax(DataTable.Rows.Count)
                        End With
                    End If

                    ' E) CSV, TXT, HTML
                    Dim Z As Integer = 0
                    Dim oDataRow As DataRow
                    ' Must be set before HeaderLine or DataLine runs.
                    mColCount = DataTable.Columns.Count

                    ' Passing False truncates an existing file. Encoding.Default writes with the
                    ' system's default encoding.
                    Using swExport As New StreamWriter(ExportFile, False, Encoding.Default)
                        If (Me.ExportType = eExportType.HTML) Then
                            swExport.WriteLine("<html><table>")
                        End If
                        ' Header
                        If (WithHeaderLine) Then
                            ' The caption row is built, written and cleared the same way as each
                            ' data row below.
                            HeaderLine()
                            swExport.WriteLine(mLine.ToString())
                            mLine.Length = 0
                        End If

                        ' Data
                        For Each oDataRow In DataTable.Rows
                            Z += 1
                            If (Not Progress Is Nothing) Then
                                ' Steps is only read when Progress exists, and then it is at least
                                ' 1, so the Mod never divides by zero.
                                If (Z Mod Steps = 0) Then
                                    ' A False return ends the loop. Rows written so far stay in
                                    ' the file, and for HTML the closing tags are still written.
                                    If Not Progress.SetValue(Z) Then Exit For
                                End If
                            End If
                            DataLine(oDataRow)
                            swExport.WriteLine(mLine.ToString())
                            mLine.Length = 0
                        Next
                        If (Me.ExportType = eExportType.HTML) Then
                            swExport.WriteLine("</table></html>")
                        End If
                    End Using ' Automat. Dispose

                Catch ex As Exception
                    ' Prefixes the class and method name, so the Source shows where the exception
                    ' passed through.
                    ex.Source = ".Exporter.Export" & ex.Source
                    Throw ex
                End Try
            Finally
                sw.Stop()
            End Try
        End Sub

        ''' <summary>
        ''' Sets the four properties and runs the parameterless Export. RTFFormat, FieldDelimiter
        ''' and WithHeaderLine keep their current values, and all four properties stay set after the
        ''' call.
        ''' </summary>
        Public Sub Export(ByVal pDataTable As DataTable, ByVal pExportType As eExportType, ByVal pExportFile As String, ByVal pProgress As iProgress)
            Me.DataTable = pDataTable
            Me.ExportType = pExportType
            Me.ExportFile = pExportFile
            Me.Progress = pProgress
            Me.Export()
        End Sub

        ''' <summary>Exportdialog für GlossaryView</summary>
        Public Function ShowDialog(ByVal pTitle As String, ByVal pOverwritePrompt As Boolean) As DialogResult
            Try
                Dim mySFD As New SaveFileDialog
                mySFD.CreatePrompt = False
                mySFD.OverwritePrompt = pOverwritePrompt
                mySFD.Title = pTitle
                ' The filter text comes from localisation entry 1231. FilterIndex is 1-based, and
                ' the mapping below assumes the entries run XML, CSV, TXT, HTML in that order.
                mySFD.Filter = GlobalData.gGlossary.Localisation.Text(1231)

                ' Preselects the current type; None and any other value fall back to XML.
                Select Case Me.ExportType
                    Case eExportType.XML
                        mySFD.FilterIndex = 1
                    Case eExportType.CSV
                        mySFD.FilterIndex = 2
                    Case eExportType.TXT
                        mySFD.FilterIndex = 3
                    Case eExportType.HTML
                        mySFD.FilterIndex = 4
                    Case Else
                        mySFD.FilterIndex = 1 ' XML
                End Select

                mySFD.RestoreDirectory = True
                If (mySFD.ShowDialog = DialogResult.OK) Then
                    ExportFile = mySFD.FileName
                    ' The index the user finally picked overrides ExportType, so the dialog can
                    ' change the format as well as the file. An index outside 1 to 4 leaves
                    ' ExportType as it was.
                    Select Case mySFD.FilterIndex
                        Case 1
                            Me.ExportType = eExportType.XML
                        Case 2
                            Me.ExportType = eExportType.CSV
                        Case 3
                            Me.ExportType = eExportType.TXT
                        Case 4
                            Me.ExportType = eExportType.HTML
                    End Select
                    Return DialogResult.OK
                Else
                    ' Any result other than OK is reported as No, and ExportFile and ExportType
                    ' are then left unchanged.
                    Return DialogResult.No
                End If

            Catch ex As Exception
                ex.Source = ".Exporter.ShowDialog" & ex.Source
                Throw ex
            End Try
        End Function
#End Region 'Export

        ''' <summary>Erste Zeile (Überschriften nach CSV/TXT)</summary>
        Private Sub HeaderLine()
            ' Builds the caption row in mLine and needs at least one column. The last caption is
            ' appended after the loop, so no delimiter trails the line. With 3 columns the loop
            ' covers 0 and 1 and column 2 is added alone, giving A,B,C.
            Select Case ExportType
                Case eExportType.CSV ' CSV
                    Dim X As Integer
                    For X = 0 To mColCount - 2
                        mLine.Append(Me.NormalizeForCSV(Me.DataTable.Columns(X).Caption))
                        mLine.Append(Me.FieldDelimiter)
                    Next
                    mLine.Append(Me.NormalizeForCSV(Me.DataTable.Columns(mColCount - 1).Caption))

                Case eExportType.TXT ' TXT
                    Dim X As Integer
                    For X = 0 To mColCount - 2
                        mLine.Append(Me.NormalizeForTXT(Me.DataTable.Columns(X).Caption))
                        mLine.Append(Me.FieldDelimiter)
                    Next
                    mLine.Append(Me.NormalizeForTXT(Me.DataTable.Columns(mColCount - 1).Caption))

                ' Every caption is HTML-encoded, even when RTFFormat is HTML.
                Case eExportType.HTML ' HTML
                    mLine.Append("<TR>")
                    Dim X As Integer
                    For X = 0 To mColCount - 1
                        mLine.Append("<TD>")
                        mLine.Append(HttpUtility.HtmlEncode(Me.DataTable.Columns(X).Caption))
                        mLine.Append("</TD>")
                    Next
                    mLine.Append("</TR>")
            End Select
        End Sub

        ''' <summary>Eine Daten-Zeile exportieren</summary>
        Private Sub DataLine(ByVal pDataRow As DataRow)
            ' Same layout as HeaderLine but reads cell values. DBNull cells become empty fields
            ' because DBNull.ToString returns an empty string.
            Select Case Me.ExportType
                Case eExportType.CSV ' CSV
                    Dim u As Integer
                    For u = 0 To mColCount - 2
                        mLine.Append(Me.NormalizeForCSV(pDataRow(u).ToString))
                        mLine.Append(Me.FieldDelimiter)
                    Next
                    mLine.Append(Me.NormalizeForCSV(pDataRow(mColCount - 1).ToString))

                Case eExportType.TXT   'TXT
                    Dim u As Integer
                    For u = 0 To mColCount - 2
                        mLine.Append(Me.NormalizeForTXT(pDataRow(u).ToString))
                        mLine.Append(Me.FieldDelimiter)
                    Next
                    mLine.Append(Me.NormalizeForTXT(pDataRow(mColCount - 1).ToString))

                Case eExportType.HTML ' HTML
                    mLine.Append("<TR>")
                    Dim u As Integer
                    For u = 0 To mColCount - 1
                        mLine.Append("<TD>")
                        ' Cells that the HTML step of the RTF handling turned into HTML are
                        ' written as they are; all others are encoded like the headers.
                        If Me.RTFFormat = eRTFFormat.HTML Then
                            mLine.Append(pDataRow(u).ToString)
                        Else
                            mLine.Append(HttpUtility.HtmlEncode(pDataRow(u).ToString))
                        End If
                        mLine.Append("</TD>")
                    Next
                    mLine.Append("</TR>")
            End Select
        End Sub

#Region "Normalize..."
        Private Function NormalizeForCSV(ByVal pInData As String) As String
            Dim DoDelim As Boolean = False

            ' A field is wrapped in quotes if it contains a line break (CR LF or LF alone), the
            ' delimiter or a quote, and inner quotes are doubled. For example, a"b becomes "a""b".
            If pInData.Contains(ControlChars.Lf) OrElse pInData.Contains(FieldDelimiter) Then
                DoDelim = True
            End If
            If pInData.Contains(Quote) Then
                pInData = Replace(pInData, Quote, Quote & Quote)
                DoDelim = True
            End If
            ' Inner quotes are doubled before the wrap, so the wrapping quotes themselves are
            ' never doubled.
            If DoDelim Then pInData = Quote & pInData & Quote

            Return pInData
        End Function

        ''' <summary>
        ''' Keeps each record on one physical line. Line breaks become the escape \r\n instead of
        ''' being quoted as in CSV, while quotes and the delimiter are handled as in CSV.
        ''' </summary>
        Private Function NormalizeForTXT(ByVal pInData As String) As String
            Dim DoDelim As Boolean = False

            ' Backslashes are doubled first, so the \r\n inserted next is not doubled again. For
            ' example, C:\a becomes C:\\a, and a line break, CR LF or LF alone, becomes the four
            ' characters \r\n.
            If pInData.Contains("\") Then
                pInData = Replace(pInData, "\", "\\")
            End If
            If pInData.Contains(ControlChars.Lf) Then
                ' CR LF is first reduced to LF so that each pair yields a single \r\n rather than
                ' a stray CR followed by \r\n.
                pInData = Replace(Replace(pInData, ControlChars.CrLf, ControlChars.Lf), ControlChars.Lf, "\r\n")
            End If
            If pInData.Contains(Quote) Then
                pInData = Replace(pInData, Quote, Quote & Quote)
                DoDelim = True
            End If
            If pInData.Contains(FieldDelimiter) Then
                DoDelim = True
            End If
            If DoDelim Then pInData = Quote & pInData & Quote

            Return pInData
        End Function
#End Region 'Normalize...

        ''' <summary>
        ''' Works independently of the instance's properties. It reads every row of one table from a
        ''' SQLite file into a new DataTable and writes that table as XML to a fixed path.
        ''' </summary>
        Public Sub ExportToXML()
            Dim sqliteConnection As New Data.SQLite.SQLiteConnection
            Dim Adapter As Data.SQLite.SQLiteDataAdapter
            Dim lDataTable As DataTable

            Try
                With sqliteConnection
                    .ConnectionString = "Data Source=TEST.Sqlite"
                    .Open()
                End With

                Adapter = New Data.SQLite.SQLiteDataAdapter("SELECT * FROM [TableName]", sqliteConnection)

                lDataTable = New DataTable
                With lDataTable
                    .TableName = "SQLiteTable"
                    ' The invariant locale keeps the table's string comparisons independent of the
                    ' user's culture.
                    .Locale = System.Globalization.CultureInfo.InvariantCulture
                End With

                Adapter.Fill(lDataTable)

                lDataTable.WriteXml("C:\Test.XML", True)
            Finally
                ' Adapter is still Nothing if opening the connection failed, hence the check. The
                ' connection is disposed in every case.
                If Adapter IsNot Nothing Then Adapter.Dispose()
                sqliteConnection.Dispose()
            End Try
        End Sub

    End Class

End Namespace
