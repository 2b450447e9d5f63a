Imports System.IO

''' <summary>
''' The program's log file, &lt;appname&gt;.Log.txt in the default folder. Each Write appends one
''' entry with the time and the kind given at New.
''' </summary>
Public Class LogFile

    Private Const mClassName As String = ".LogFile."

    Private mKind As String

    Public Sub New(ByVal pKind As String)
        mKind = pKind
    End Sub

    Public Sub Write(ByVal pText As String)
        Try
            File.AppendAllText(gGlossary.DefaultFolder() & "\" & Helper.GetExeName(False) & ".Log.txt", Now.ToString("yyyy-MM-dd HH:mm:ss") & " " & mKind & vbCrLf & pText & vbCrLf & vbCrLf)
        Catch ex As Exception
            ex.Source = mClassName & "Write." & ex.Source
            Throw ex
        End Try
    End Sub

End Class
