Imports Microsoft.Win32

''' <summary>
''' The most recently used glossary files, newest first, each once, five at the most. They are kept
''' in the program's registry key, as Settings keeps its values.
''' </summary>
Public Class MRU

    Private Const mClassName As String = ".MRU."
    Private Const mMaxFiles As Integer = 5

    Private mFiles As New List(Of String)

    Public Sub New()
        Try
            Dim lKey As RegistryKey = Registry.CurrentUser.CreateSubKey(gGlossary.RegKeyBase)
            For lI As Integer = 0 To mMaxFiles - 1
                Dim lPath As String = lKey.GetValue("MRU" & lI.ToString, "").ToString
                If lPath.Length > 0 Then mFiles.Add(lPath)
            Next
        Catch ex As Exception
            ex.Source = mClassName & "New." & ex.Source
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Puts the path on top; the same path further down and the oldest beyond five go.
    ''' </summary>
    Public Sub Add(ByVal pPath As String)
        Try
            mFiles.RemoveAll(Function(lPath) String.Equals(lPath, pPath, StringComparison.OrdinalIgnoreCase))
            mFiles.Insert(0, pPath)
            If mFiles.Count > mMaxFiles Then mFiles.RemoveRange(mMaxFiles, mFiles.Count - mMaxFiles)

            Dim lKey As RegistryKey = Registry.CurrentUser.CreateSubKey(gGlossary.RegKeyBase)
            For lI As Integer = 0 To mMaxFiles - 1
                lKey.SetValue("MRU" & lI.ToString, GetOne(lI))
            Next
        Catch ex As Exception
            ex.Source = mClassName & "Add." & ex.Source
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' The path in slot pIndex, counted from 0; an empty slot gives an empty string.
    ''' </summary>
    Public Function GetOne(ByVal pIndex As Integer) As String
        If pIndex < mFiles.Count Then Return mFiles(pIndex)
        Return ""
    End Function

End Class
