Imports Modena
Imports System.Data.Common

Imports System.IO
Imports System.Reflection

Imports System.Security.AccessControl
Imports System.Security

Imports System.Runtime.Serialization.Formatters.Binary

Imports AlleDor.DataAccess
Imports AlleDor.International
Imports Microsoft.Win32


Partial Public Class frmMain
    Inherits AlleDor.frmTemplate
    Implements AlleDor.iLocalisation

    '   preliminary solution
    '
    ' 0 = kGrün = Erfassung ist erledigt 
    ' 1 = kGelb = Erfassung ist in Arbeit
    ' 2 = kRot  = Erfassung noch nicht begonnen

    Private Enum eLights
        ''' <summary>
        ''' Undefined = -1 lies outside the 0 to 2 light values described above, so it cannot be
        ''' taken for a real colour.
        ''' </summary>
        Undefined = -1
        Green = 0
        Amber = 1
        Red = 2
    End Enum

    Private Enum eState
        ''' <summary>
        ''' Undefined is 0, the default of an unset enum field, so a state never assigned reads as
        ''' Undefined.
        ''' </summary>
        Undefined = 0
        Stopped = 1
        InWork = 2
        Done = 3
    End Enum

    ''' <summary>
    ''' Clipboard errors are shown to the user instead of escaping the event handler.
    ''' </summary>
    Private Sub tsCopyItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsCopyItem.Click
        Try
            Record2ClipBoard()
        Catch ex As Exception
            Helper.ShowErr(ex)
        End Try
    End Sub

    Private Sub tsPasteItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsPasteItem.Click
        Try
            ClipBoardToRecord()
        Catch ex As Exception
            Helper.ShowErr(ex)

        End Try
    End Sub

    Private Sub tsFileImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsFileImport.Click
        Import()
    End Sub


    ''' <summary>
    ''' Handles only switches; a non-switch first argument is read as the database path by
    ''' Glossary.InitRTM. "/v" writes the program version as ASCII into a Version file in the
    ''' default folder, overwriting it. "/exit" takes effect only after all arguments are processed,
    ''' so "/v /exit" writes the file and then closes the form with mForceUnload set.
    ''' </summary>
    Private Sub CheckCommandLine()
        Dim bolExit As Boolean = False
        Dim arg As String

        For Each arg In My.Application.CommandLineArgs()
            Select Case arg.ToLower
                Case "/exit"
                    bolExit = True
                Case "/v"
                    

                    Dim tw As StreamWriter
                    tw = My.Computer.FileSystem.OpenTextFileWriter(GlobalData.gGlossary.DefaultFolder & "\Version", False, System.Text.Encoding.ASCII)

                    tw.WriteLine(My.Application.Info.Version.ToString)

                    tw.Close()

            End Select
        Next

        If bolExit Then
            mForceUnload = True
            Close()
        End If
    End Sub


    Private Sub txComment_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles txComment.DoubleClick
        ' Cleared first, so no earlier clipboard formats remain beside the text from ToHTML.
        Clipboard.Clear()
        Clipboard.SetText(txComment.ToHTML)
    End Sub

End Class


<System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1020")> _
Friend Module GlobalData

    '   make them global to avoid unloading
    Public gGlossary As Glossary
    ''' <summary>
    ''' Read by Glossary.ChangeLanguage to choose the dialog owner; it stays Nothing until the main
    ''' form is assigned.
    ''' </summary>
    Public gMainForm As frmMain

    ''' <summary>
    ''' Shadows Interaction.MsgBox inside this project and supplies Helper.AppTitle when no title is
    ''' passed, so calls such as the startup error in Glossary carry the application title.
    ''' </summary>
    Public Function MsgBox(ByVal Prompt As Object, _
                           Optional ByVal Buttons As MsgBoxStyle = MsgBoxStyle.OkOnly, _
                           Optional ByVal Title As Object = Nothing) _
            As MsgBoxResult

        If Title Is Nothing Then
            Title = Helper.AppTitle
        End If

        Return (Interaction.MsgBox(Prompt, Buttons, Title))

    End Function

End Module
