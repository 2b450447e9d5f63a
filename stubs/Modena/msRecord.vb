' STAND-IN for the licence library Modena, which can't be had here. It always refuses: no item is
' licensed and the state is always demo, whatever it was built or deserialised from. It holds no key
' and reads no licence data.

Public Enum ItemCodes
    Export
End Enum

<Serializable()> _
Public Class msRecord

    Private mPath As String
    Private mVersion As Short

    Public Sub New(ByVal pPath As String)
        mPath = pPath
    End Sub

    Public Property Version() As Short
        Get
            Return mVersion
        End Get
        Set(ByVal value As Short)
            mVersion = value
        End Set
    End Property

    Public Function IsValid(ByVal pItem As ItemCodes) As Boolean
        Return False
    End Function

    Public ReadOnly Property Demo() As Boolean
        Get
            Return True
        End Get
    End Property

    Public ReadOnly Property User() As String
        Get
            Return "Demo"
        End Get
    End Property

    Public ReadOnly Property Watermark() As String
        Get
            Return "Not licensed"
        End Get
    End Property

End Class
