Imports Microsoft.Win32
Imports System.Reflection

''' <summary>
''' A fresh start for each test: no registry key, no default folder, an English culture (so that
''' the first start asks no language question), no open glossary.
''' </summary>
Public Module TestEnv

    Public ReadOnly Property DefaultFolder() As String
        Get
            Return Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Personal), "Dorrelin", "Glossary")
        End Get
    End Property

    Public Sub Reset()
        For Each lForm As Form In Application.OpenForms.Cast(Of Form).Reverse().ToList()
            lForm.Dispose()
        Next
        AlleDor.GlobalData.gMainForm = Nothing
        AlleDor.DataAccess.DBHelper.CloseConnection()
        Registry.CurrentUser.DeleteSubKeyTree("software\dorrelin", False)
        Dim lFolder As String = Path.GetDirectoryName(DefaultFolder)
        If Directory.Exists(lFolder) Then Directory.Delete(lFolder, True)
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-US")
    End Sub

    ''' <summary>
    ''' Starts the main window as the program does: New frmMain creates the glossary, Show loads it.
    ''' </summary>
    Public Function StartMain() As frmMain
        Dim lForm As New frmMain
        lForm.Show()
        Application.DoEvents()
        Return lForm
    End Function

    ''' <summary>
    ''' Lets the window system work until the condition holds, five seconds (or pSeconds) at the most.
    ''' </summary>
    Public Sub WaitFor(ByVal pCondition As Func(Of Boolean), Optional ByVal pSeconds As Integer = 5)
        Dim lUntil As Date = Now.AddSeconds(pSeconds)
        While Not pCondition() AndAlso Now < lUntil
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        End While
    End Sub

    ''' <summary>
    ''' Types into a box as a user does, then leaves it for the entry list.
    ''' </summary>
    Public Sub TypeInto(ByVal pMain As frmMain, ByVal pBox As Control, ByVal pText As String)
        pBox.Focus()
        Dim lBox As TextBoxBase = If(TypeOf pBox Is RichTextBoxEx, CType(pBox, RichTextBoxEx).editRichTextBox, CType(pBox, TextBoxBase))
        lBox.SelectAll()
        lBox.SelectedText = ""
        For Each lChar As Char In pText
            Dim lKey As New KeyPressEventArgs(lChar)
            Invoke(pBox, "OnKeyPress", lKey)
            lBox.SelectedText = lKey.KeyChar
        Next
        pMain.lstEntries.Focus()
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Types each text into the entry box of a new entry (the first into the entry on screen).
    ''' </summary>
    Public Sub AddEntries(ByVal pMain As frmMain, ByVal ParamArray pEntries() As String)
        For lI As Integer = 0 To pEntries.Length - 1
            If lI > 0 Then pMain.btNewEntry.PerformClick()
            TypeInto(pMain, pMain.txEntry, pEntries(lI))
        Next
    End Sub

    ''' <summary>
    ''' The entry texts the list shows.
    ''' </summary>
    Public Function Entries(ByVal pMain As frmMain) As List(Of String)
        Return pMain.lstEntries.Items.Cast(Of Object).Select(Function(i) pMain.lstEntries.GetItemText(i)).ToList()
    End Function

    ''' <summary>
    ''' Reads a private field of the program's objects.
    ''' </summary>
    Public Function Field(ByVal pObject As Object, ByVal pName As String) As Object
        Return pObject.GetType().GetField(pName, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(pObject)
    End Function

    Public Function NewGlossary() As Glossary
        Return New Glossary()
    End Function

    ''' <summary>
    ''' Calls a protected or private method of the program's objects, as the window system or a
    ''' handler would.
    ''' </summary>
    Public Function Invoke(ByVal pObject As Object, ByVal pName As String, ByVal ParamArray pArgs() As Object) As Object
        Dim lType As Type = pObject.GetType()
        While lType.GetMethod(pName, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.DeclaredOnly) Is Nothing
            lType = lType.BaseType
        End While
        Return lType.GetMethod(pName, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.DeclaredOnly).Invoke(pObject, pArgs)
    End Function

    ''' <summary>
    ''' Runs the action with a logging xdg-open first on PATH, standing for the system's handler,
    ''' and returns what it was handed, a line an argument; the action shows no dialog.
    ''' </summary>
    Public Function HandedToSystem(ByVal pAction As Action) As String
        Dim lFolder As String = Directory.CreateDirectory(Path.Combine(Environment.GetEnvironmentVariable("HOME"), "bin")).FullName
        Dim lLog As String = Path.Combine(lFolder, "xdg-open.log")
        File.Delete(lLog)
        File.WriteAllText(Path.Combine(lFolder, "xdg-open"), "#!/bin/sh" & vbLf & "printf '%s\n' ""$@"" >> '" & lLog & "'" & vbLf)
        Process.Start("chmod", "+x " & Path.Combine(lFolder, "xdg-open")).WaitForExit()
        Dim lPath As String = Environment.GetEnvironmentVariable("PATH")
        Environment.SetEnvironmentVariable("PATH", lFolder & ":" & lPath)
        Try
            Using lDialogs As New Dialogs("OK")
                pAction()
                WaitFor(Function() File.Exists(lLog))
                Assert.That(lDialogs.Seen, Iz.Empty)
            End Using
            Return File.ReadAllText(lLog)
        Finally
            Environment.SetEnvironmentVariable("PATH", lPath)
        End Try
    End Function

    Public Function Query(ByVal pSQL As String) As DataTable
        Return AlleDor.DataAccess.DBHelper.Selection(pSQL)
    End Function

End Module
