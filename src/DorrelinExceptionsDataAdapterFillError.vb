''' <summary>
''' Exception with public slots for a DataTable and its field values, with HelpLink preset from
''' Helper.SupportWeb.
''' </summary>
Public Class DorrelinExceptionsDataAdapterFillError
    Inherits Exception

    Public DataTable As Data.DataTable
    Public FieldValues() As Object

    Public Sub New(ByVal Msg As String)
        MyBase.New(Msg)
        Me.HelpLink = Helper.SupportWeb
    End Sub

End Class
