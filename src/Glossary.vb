Imports System.Runtime.Serialization.Formatters.Binary
Imports System.IO
Imports Microsoft.Win32
Imports System.Data.SQLite
Imports System.Data.Common
Imports Modena
Imports System.Reflection

Imports AlleDor.DataAccess
Imports AlleDor.International


''' <summary>
''' Central runtime object, built once at startup. It settles the interface language, the glossary
''' database file and the record read from an optional .LIC file, then opens the database through
''' DBHelper. The language and the file name are kept per user under mRegKeyBase as "UILang" and
''' "DataBase", so each start resumes with the previous choices.
''' </summary>
Public Class Glossary

    Private mDataBaseName As String = ""

    Private mLocalisation As International.Localisation = Nothing

    ''' <summary>
    ''' Prefix put in front of ex.Source in each catch, so a rethrown error shows the class and
    ''' method chain, e.g. ".glossary.InitRTM." followed by the original source.
    ''' </summary>
    Private Const mClassName As String = ".glossary."
    ''' <summary>
    ''' Relative to HKEY_CURRENT_USER; CreateSubKey opens the key or creates it, so it need not
    ''' exist on a first start.
    ''' </summary>
    Private Const mRegKeyBase = "software\dorrelin\glossary"

    Private mBolShuttingDown As Boolean

    Private mTableGroups As DataTable

    Private mModena As msRecord

    Private mWWWSearcher As WWWSearcher

    Private mSettings As Settings

    Private mCommonAppData As String

    ''' <summary>
    ''' Marker written into the Version table of each new database and compared in OpenDataBase; a
    ''' file whose Database value differs is refused.
    ''' </summary>
    Private Const VersionID As String = "AlleDor"


    Sub New()
        ' The language dialog of a first start reaches the glossary through gGlossary.
        gGlossary = Me
        ' InitRTM ends by opening the database, so a constructed instance holds a validated open
        ' connection, or the constructor throws.
        InitRTM()
    End Sub


    ''' <summary>
    ''' The order of steps matters. The language file loads before any localised message is needed.
    ''' The database name is then fixed from the registry, then the command line, then a prompt in
    ''' CheckDataBase. OpenDataBase runs last, once a usable name is known.
    ''' </summary>
    Private Sub InitRTM()
        Try
            mCommonAppData = Helper.ProperPath(Application.StartupPath) & "Data\"

            mSettings = New Settings(mRegKeyBase)

            Try
                mLocalisation = New International.Localisation(mCommonAppData & "Glossary.LNG")
            Catch ex As Exception
                ' Any failure to load Glossary.LNG becomes this plain English message, since no
                ' localised text exists yet.
                Throw New Exception("Program files missing. Please (re)install software!")
            End Try

            Dim regKey As RegistryKey = Registry.CurrentUser
            Dim regKeySettings As RegistryKey = regKey.CreateSubKey(mRegKeyBase)

            Dim lng As String = regKeySettings.GetValue("UILang", "").ToString

            ' An empty UILang marks a first start: a language is picked and a default database is
            ' seeded in the default folder.
            If lng.Length > 0 Then
                mLocalisation.LanguageID = lng
            Else
                ' E.g. an English system culture gives "EN" with no dialog, German gives "DE", and
                ' any other language shows the language chooser.
                Select Case My.Application.Culture.TwoLetterISOLanguageName
                    Case "en"
                        ChangeLanguage("EN")

                    Case "de"
                        ChangeLanguage("DE")

                    Case Else
                        ChangeLanguage()

                End Select

                ' Stored at once so the registry read further down finds it; an existing
                ' Standard.GL3 there is reused, not recreated.
                mDataBaseName = DefaultFolder() & "\Standard.GL3"
                StoreDataBaseName()

                If Not File.Exists(mDataBaseName) Then
                    CreateDataBase()
                End If

            End If


            Dim path As String = Application.StartupPath
            ' Fallback record, kept when no .LIC file exists in any of the three places checked
            ' below.
            mModena = New msRecord(path)
            mModena.Version = 11S

            Try
                ' Search order is the Data folder beside the program, then the program folder,
                ' then the default documents folder; the first existing file wins.
                path = Application.StartupPath & "\Data\Dorrelin.LIC"

                If Not File.Exists(path) Then
                    path = Application.StartupPath & "\Dorrelin.LIC"
                End If

                If Not File.Exists(path) Then
                    '   try the default folder
                    path = DefaultFolder() & "\Dorrelin.LIC"
                End If

                If File.Exists(path) Then

                    ' The stored object is deserialised and replaces the fallback record.
                    Dim fileStream As Stream = File.Open(path, FileMode.Open)
                    Dim formatter As New BinaryFormatter()

                    mModena = CType(formatter.Deserialize(fileStream), msRecord)
                    fileStream.Close()

                End If


            Catch ex As Exception
                ' Any error while reading the file shows a message, and End stops the whole
                ' process at once, so startup never goes on with a partial record.
                MsgBox("Licence Error", MsgBoxStyle.Critical)
                End
            End Try

            mLocalisation.Text(1) ' load language file

            '   only use from registry when no filename has been passed from commandline

            mDataBaseName = regKeySettings.GetValue("DataBase", "").ToString

            ' Only the first argument counts. One starting with "/" is a switch for
            ' CheckCommandLine in frmMain; anything else is a database path, resolved against the
            ' current directory and saved as the new default.
            If My.Application.CommandLineArgs.Count > 0 Then
                Dim dName As String = My.Application.CommandLineArgs.Item(0)

                If Not dName.StartsWith("/") Then
                    mDataBaseName = IO.Path.GetFullPath(dName)

                    StoreDataBaseName()
                End If

            End If


            ' May prompt the user; throws when no usable file is chosen, which aborts startup.
            CheckDataBase()

            ' Copies the Table.dot template shipped beside the program into the default folder
            ' only when that folder lacks one, so an edited copy there is never overwritten.
            If Not File.Exists(DefaultFolder() & "\Table.dot") Then
                If File.Exists(Application.StartupPath & "\Table.dot") Then
                    File.Copy(Application.StartupPath & "\Table.dot", DefaultFolder() & "\Table.dot")
                End If
            End If

        Catch ex As Exception
            ex.Source = mClassName & "InitRTM." & ex.Source
            Throw ex
        End Try

        ' Outside the Try above, so failures here carry only the source prefix set inside
        ' OpenDataBase.
        OpenDataBase()

    End Sub


    ''' <summary>
    ''' Ensures mDataBaseName names an existing file or throws. An empty name opens the chooser at
    ''' the default folder. A missing file is first reported by name, then the chooser opens at its
    ''' old location.
    ''' </summary>
    Private Sub CheckDataBase()
        Try
            '   check validity of data base name

            If mDataBaseName.Length = 0 Then

                '   ask
                If Not ChooseDataBase("") Then
                    ' Text(104) is raised when the user cancels the file dialog.
                    Dim fEx As New Exception(mLocalisation.Text(104))
                    Throw fEx
                End If

            ElseIf Not File.Exists(mDataBaseName) Then

                MessageBox.Show(String.Format(mLocalisation.Text(102), mDataBaseName), Helper.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)

                If Not ChooseDataBase() Then
                    Dim fEx As New Exception(mLocalisation.Text(104))
                    Throw fEx
                End If

            End If

        Catch ex As Exception

            ex.Source = mClassName & "CheckDataBase." & ex.Source

            Throw ex
        End Try

    End Sub


    ''' <summary>
    ''' Lets the user switch database at run time. On success the new file is opened; on cancel
    ''' nothing changes and True is still returned. If choosing or opening fails, the error is
    ''' shown, the previous name is restored in memory and registry and reopened, and the function
    ''' falls through to return False. A failure of that reopen is rethrown.
    ''' </summary>
    Public Function ChooseDataBaseEx() As Boolean

        Dim cDataName As String = mDataBaseName

        Try
            If ChooseDataBase() Then
                OpenDataBase()
            End If

            Return True

        Catch ex As Exception

            Helper.ShowErrWarning(ex, False)

            Try

                mDataBaseName = cDataName
                StoreDataBaseName()
                OpenDataBase()

            Catch ex2 As Exception
                Throw ex2
            End Try

        End Try

    End Function


    Public Function ChooseDataBase() As Boolean
        Return ChooseDataBase(mDataBaseName)
    End Function

    ''' <summary>
    ''' Shows an open dialog starting at OldFileName or, when it is empty, at Standard.GL3 in the
    ''' default folder. CheckFileExists is off, so the user may type a new name, and such a file is
    ''' created with the full schema. Returns False on cancel and leaves mDataBaseName untouched.
    ''' </summary>
    Public Function ChooseDataBase(ByVal OldFileName As String) As Boolean
        Dim newDataBase As String = ""

        Try

            Dim fd As New OpenFileDialog
            fd.Title = String.Format(mLocalisation.Text(106), Helper.AppTitle)


            If OldFileName.Length > 0 Then
                fd.FileName = OldFileName
                fd.InitialDirectory = My.Computer.FileSystem.GetParentPath(OldFileName)

            Else
                fd.FileName = "Standard.GL3"
                fd.InitialDirectory = Me.DefaultFolder()
            End If

            fd.Filter = mLocalisation.Text(107)

            fd.CheckFileExists = False

            fd.Multiselect = False
            If fd.ShowDialog() = DialogResult.OK Then
                newDataBase = fd.FileName
            End If

            fd = Nothing

            If newDataBase.Length > 0 Then

                mDataBaseName = newDataBase

                ' Saved before creation; if creation fails, the catch below clears both the field
                ' and the registry value so the next start prompts again.
                StoreDataBaseName()

                If Not File.Exists(mDataBaseName) Then
                    CreateDataBase()
                End If

                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            mDataBaseName = ""
            StoreDataBaseName()

            ex.Source = mClassName & ".ChooseDataBase" & "." & ex.Source

            Throw ex

        End Try

    End Function

    ''' <summary>
    ''' Builds the empty schema in the file named by mDataBaseName inside one transaction:
    ''' Terminology with its index, Version, GridSetting and FormSettings, then version row 1
    ''' carrying VersionID and VersionNr "2". The connection is closed afterwards, so callers must
    ''' run OpenDataBase to use the file.
    ''' </summary>
    Public Sub CreateDataBase()

        Dim cmd As DbCommand

        Try

            DBHelper.OpenConnection(mDataBaseName)

            DBHelper.TransActionBegin()

            '   first create Terminology table
            Dim strSQL As String

            strSQL = "CREATE TABLE [Terminology] " & _
                 "([ID] INTEGER NOT NULL PRIMARY KEY AUTOINCREMENT,[Entry] TEXT, " & _
                 "[Translation] TEXT, [ReferenceEntrySL] TEXT, [ReferenceEntryTL] TEXT, " & _
                 "[SLID] TEXT, [TLID] TEXT, [SLIDS] TEXT, [TLIDS] TEXT, " & _
                 "[GrammarTL] TEXT, [GrammarSL] TEXT, [DomainSL] TEXT, [SubDomainSL] TEXT, " & _
                 "[DomainTL] TEXT, [SubDomainTL] TEXT, [DefinitionSL] TEXT, [DefinitionTL] TEXT, " & _
                 "[ReferenceDefSL] TEXT, [ReferenceDefTL] TEXT, [ContextSL] TEXT, [ContextTL] TEXT, " & _
                 "[Comments] TEXT, [State] INT)"

            cmd = DBHelper.NewDBCommand()
            cmd.CommandText = strSQL
            cmd.ExecuteNonQuery()


            ' The composite index starts with Entry, so SQLite can use it for lookups on Entry
            ' alone or on Entry with Translation.
            strSQL = "CREATE INDEX [ix_Terms] " & _
             "ON [Terminology] " & _
             "([Entry],[Translation],[DomainSL])"

            cmd.CommandText = strSQL
            cmd.ExecuteNonQuery()

            strSQL = "CREATE TABLE [Version] ([ID] INTEGER  NOT NULL PRIMARY KEY,[Database] VARCHAR(50)  NULL,[VersionNr] VARCHAR(20)  NULL,[VersionText] VARCHAR(50)  NULL,[UserUpdate] TIMESTAMP  NULL)"
            cmd.CommandText = strSQL
            cmd.ExecuteNonQuery()

            strSQL = "CREATE TABLE [GridSetting] " & _
                    "([ID] INTEGER  PRIMARY KEY NOT NULL,[GridName] VARCHAR (50)," & _
                    "[LayOutName] VARCHAR (50),[Version] INT NOT NULL,[Data] TEXT  NULL)"

            cmd.CommandText = strSQL
            cmd.ExecuteNonQuery()

            strSQL = "CREATE TABLE [FormSettings] " & _
                     "([ID] INTEGER  PRIMARY KEY NULL,[Left] INTEGER  NULL,[Top] INTEGER  NULL," & _
                     "[Width] INTEGER  NULL,[Height] INTEGER  NULL,[WindowState] INTEGER  NULL," & _
                     "[WindowName] VARCHAR (50)  NULL)"

            cmd.CommandText = strSQL
            cmd.ExecuteNonQuery()
            cmd.Dispose()

            ' write some information to database
            Dim tbVersion As New dbTable("Version")

            Dim ver As DataRow = tbVersion.NewRecord

            ver("ID") = 1
            ver("DataBase") = VersionID
            ' "2" is the schema level that already has the State column; OpenDataBase upgrades
            ' only level 1 files.
            ver("VersionNr") = "2"
            tbVersion.Update()

            tbVersion.Dispose()
            ver = Nothing
            tbVersion = Nothing


            DBHelper.TransActionCommit()
            DBHelper.CloseConnection()

        Catch ex As Exception
            ' A failed statement leaves no command, transaction or connection open behind it.
            If cmd IsNot Nothing Then cmd.Dispose()
            If DBHelper.TransactionActive Then DBHelper.TransActionRollBack()
            DBHelper.CloseConnection()
            ex.Source = mClassName & ".CreateDataBase" & "." & ex.Source
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' Returns a fixed subfolder of the user's Documents folder and creates it on any call where it
    ''' is missing, so callers can write into it without checking.
    ''' </summary>
    Public Function DefaultFolder() As String
        Try
            Dim path As String = System.Environment.GetFolderPath(Environment.SpecialFolder.Personal)

            path = Helper.ProperPath(path) & "Dorrelin\Glossary"

            If Not My.Computer.FileSystem.DirectoryExists(path) Then
                My.Computer.FileSystem.CreateDirectory(path)
            End If

            Return path

        Catch ex As Exception

            ex.Source = mClassName & "DefaultFolder" & ex.Source

            Throw ex

        End Try
    End Function


    ''' <summary>
    ''' Persists the choice as UILang before applying it, so the next InitRTM skips the first-start
    ''' path.
    ''' </summary>
    Public Sub ChangeLanguage(ByVal NewLanguageID As String)
        Dim regKey As RegistryKey = Registry.CurrentUser
        Dim regKeySettings As RegistryKey = regKey.CreateSubKey(mRegKeyBase)
        regKeySettings.SetValue("UILang", NewLanguageID)

        mLocalisation.LanguageID = NewLanguageID

    End Sub

    ''' <summary>
    ''' Shows the language chooser, owned by the main form once gMainForm is set, and afterwards
    ''' relabels every control of that form. During startup gMainForm is still Nothing, so only the
    ''' dialog appears. Errors are shown, not rethrown.
    ''' </summary>
    Public Sub ChangeLanguage()

        Try

            Dim frm As frmChooseLanguage

            If Not gMainForm Is Nothing Then

                frm = New frmChooseLanguage()
                frm.ShowDialog(gMainForm)
                frm.Dispose()
                frm = Nothing

                '   be sure that all lables are written after changing language
                ChangeLanguageAllControls(gMainForm)

            Else
                frm = New frmChooseLanguage()
                frm.ShowDialog()
                frm.Dispose()
                frm = Nothing

            End If


        Catch ex As Exception
            Helper.ShowErr(ex)
        End Try

    End Sub


    ''' <summary>
    ''' Walks the control tree depth first and relabels a parent before its children; controls
    ''' without iLocalisation are skipped, but their children are still visited.
    ''' </summary>
    Private Sub ChangeLanguageAllControls(ByVal p As Control)
        If TypeOf p Is iLocalisation Then
            CType(p, iLocalisation).ChangeLanguage()
        End If

        If p.HasChildren Then
            For Each c As Control In p.Controls
                ChangeLanguageAllControls(c)
            Next
        End If
    End Sub

    Public ReadOnly Property Localisation() As AlleDor.International.Localisation
        Get
            Return mLocalisation
        End Get
    End Property

    Public ReadOnly Property DataBaseName() As String
        Get
            Return mDataBaseName
        End Get

    End Property

    Public ReadOnly Property Modena() As msRecord
        Get
            Return mModena
        End Get
    End Property

    Public ReadOnly Property RegKeyBase() As String
        Get
            Return mRegKeyBase
        End Get
    End Property


    ''' <summary>
    ''' Switches to an existing file: closes the current connection, stores the name, then opens and
    ''' validates it; a failed open also removes the stored name.
    ''' </summary>
    Public Sub SetDatabase(ByVal pDataBaseName As String)

        DBHelper.CloseConnection()

        mDataBaseName = pDataBaseName
        StoreDataBaseName()
        OpenDataBase()

    End Sub


    ''' <summary>
    ''' Like SetDatabase, but builds the schema in the named file first; CREATE TABLE fails on a
    ''' file whose tables already exist.
    ''' </summary>
    Public Sub SetDataBaseNew(ByVal pDataBaseName As String)

        DBHelper.CloseConnection()

        mDataBaseName = pDataBaseName

        StoreDataBaseName()

        CreateDataBase()

        OpenDataBase()

    End Sub

    Private Sub StoreDataBaseName()
        Dim regKey As RegistryKey = Registry.CurrentUser
        Dim regKeySettings As RegistryKey = regKey.CreateSubKey(mRegKeyBase)
        regKeySettings.SetValue("DataBase", mDataBaseName)
    End Sub


    ''' <summary>
    ''' Opens the connection, then validates the file: the Version table must be readable (Text
    ''' 101), row 1 present (Text 102) and its Database value equal to VersionID (Text 103). If
    ''' opening or any check fails, the stored "DataBase" value is deleted, so the next start asks
    ''' for a file instead of retrying a bad one.
    ''' </summary>
    Private Sub OpenDataBase()
        Dim regKey As RegistryKey

        Try

            DBHelper.OpenConnection(mDataBaseName)


        Catch ex As Exception
            regKey = Registry.CurrentUser.CreateSubKey(mRegKeyBase)
            regKey.DeleteValue("DataBase", False)

            ex.Source = mClassName & "OpenDataBase" & "." & ex.Source

            Throw ex

        End Try

        Try

            Dim tbVersion As dbTable
            Dim dbRow As DataRow

            Dim nVersion As Integer

            Dim nEx As Exception, fEx As Exception

            Try
                tbVersion = New dbTable("Version")
            Catch nEx
                fEx = New Exception(String.Format(mLocalisation.Text(101), mDataBaseName))
                Throw fEx
            End Try

            dbRow = tbVersion.Record(1)

            If dbRow Is Nothing Then
                fEx = New Exception(String.Format(mLocalisation.Text(102), mDataBaseName))
                Throw fEx
            End If

            If String.Equals(dbRow("DataBase").ToString, VersionID) = False Then
                Dim m As String = String.Format(mLocalisation.Text(103), dbRow("DataBase").ToString)
                fEx = New Exception(m)
                Throw fEx
            End If

            nVersion = Helper.CIntEx(dbRow("VersionNr"))

            ' Example: a file with VersionNr "1" lacks the State column, so the column is added
            ' and the row set to "2", and later opens pass straight through; files already at "2"
            ' are untouched.
            If nVersion = 1 Then

                Dim c As DbCommand = DBHelper.NewDBCommand()
                c.CommandText = "ALTER TABLE [Terminology] ADD COLUMN [State] INT"
                c.ExecuteNonQuery()
                c.Dispose()
                c = Nothing

                dbRow("VersionNr") = "2"
                tbVersion.Update()
            End If

        Catch ex As Exception

            regKey = Registry.CurrentUser.CreateSubKey(mRegKeyBase)
            regKey.DeleteValue("DataBase", False)

            ex.Source = mClassName & "InitRTM." & ex.Source

            Throw ex

        End Try

    End Sub

    Public ReadOnly Property WWWSearcher() As WWWSearcher
        Get
            ' Created on first access and reused afterwards.
            If mWWWSearcher Is Nothing Then
                mWWWSearcher = New WWWSearcher()
            End If
            Return mWWWSearcher
        End Get
    End Property

    Public ReadOnly Property Settings() As Settings
        Get
            Return mSettings
        End Get

    End Property

    ''' <summary>
    ''' The program's Data folder set in InitRTM, where Glossary.LNG is read.
    ''' </summary>
    Public ReadOnly Property CommonAppData() As String
        Get
            Return mCommonAppData
        End Get
    End Property


End Class
