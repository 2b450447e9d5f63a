' Drives the main form's activation and closing: every activation checks the command line, with
' the multiline textboxes set up only on the first, and closing marks the form as unloading before
' releasing its secondary window, data table and settings.
Imports Microsoft.Win32
Imports System.Data
Imports System.Data.SQLite


Imports System.Web
Imports System.Drawing.Printing
Imports System.Web.HttpUtility
Imports System.Windows.Forms

Partial Public Class frmMain
    Inherits AlleDor.frmTemplate
    Implements iLocalisation

#Region "ROUTINES"
    ''' <summary>
    ''' Dirty control flag
    ''' </summary>
    ''' <value>Boolean</value>
    ''' <returns>Boolean</returns>
    Public Property IsDirty As Boolean
        Get
            Return mIsDirty
        End Get
        Set(value As Boolean)
            mIsDirty = value
        End Set
    End Property
#End Region

#Region "FORM"

    Private Sub frmMain_Activated(sender As Object, e As System.EventArgs) Handles Me.Activated
        ' Static keeps this value between calls, so the setup below runs once per form instance.
        Static lOnceFlag As Boolean = False

        Try
            If Not lOnceFlag Then
                lOnceFlag = True
                InitGUIMLTextboxes()
            End If

            ' Runs on every activation, not only the first.
            CheckCommandLine()
        Catch ex As Exception
            Helper.ShowErr(ex)
        End Try
    End Sub



    Private Sub frmMain_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        'save form settings
        Try
            IsUnloading = True
            If mFrmSInternet IsNot Nothing Then
                mFrmSInternet.Close()
                mFrmSInternet = Nothing
            End If
            If DataTable IsNot Nothing Then
                DataTable.Dispose()
                DataTable = Nothing
            End If
            If mFormSettings IsNot Nothing Then
                ' Settings are saved before disposal, and each field is cleared to Nothing after
                ' release.
                mFormSettings.Save()
                mFormSettings.Dispose()
                mFormSettings = Nothing

            End If
        Catch
        End Try
    End Sub

#End Region
End Class
