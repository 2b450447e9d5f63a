''' <summary>New Exception System: by exceptions</summary>
Public Class DorrelinException
    Inherits Exception
#Region "new"
    Public Sub New(ByVal Msg As String)
        MyBase.New(Msg)
        ' Both constructors preset HelpLink from Helper.SupportWeb.
        Me.HelpLink = Helper.SupportWeb
    End Sub

    Public Sub New(ByVal Msg As String, ByVal InnerException As Exception)
        MyBase.New(Msg, InnerException)
        Me.HelpLink = Helper.SupportWeb
    End Sub


#End Region

End Class
