''' <summary>
''' Same HelpLink rule as DorrelinException.
''' </summary>
Public Class DorrelinExceptionWarning
    Inherits Exception
#Region "new"
    Public Sub New(ByVal Msg As String)
        MyBase.New(Msg)
        Me.HelpLink = Helper.SupportWeb
    End Sub
    Public Sub New(ByVal Msg As String, ByVal InnerException As Exception)
        MyBase.New(Msg, InnerException)
        Me.HelpLink = Helper.SupportWeb
    End Sub


#End Region
End Class 'DorrelinExceptionWarning

Public Class DorrelinExceptionDBReadFailed
    Inherits Exception

    ''' <summary>
    ''' Public detail fields for the thrower to fill after construction, because the only
    ''' constructor takes just a message. Here DataTable holds a table name as a string.
    ''' </summary>
    Public DataTable As String
    Public KeyField As Object
    Public DataField As String = ""
    Public ErrData As String = ""

#Region "new"
    Public Sub New(ByVal Msg As String)
        MyBase.New(Msg)
        Me.HelpLink = Helper.SupportWeb
    End Sub


#End Region 'new
End Class 'DorrelinExceptionDBReadFailed
