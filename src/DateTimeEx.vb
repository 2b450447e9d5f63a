''' <summary>
''' Nullable date: a Date paired with a flag that records whether a value was set, so a default or
''' cleared instance reads as empty. Setting Value raises the flag. Reading Value while empty
''' throws, whereas DBValue, ToString and the formatting functions map empty to DBNull or an empty
''' string.
''' </summary>
Public Structure DateTimeEx
    Private mInitDone As Boolean
    Private mValue As Date

#Region "new"
    Public Sub New(ByVal NewDate As DateTimeEx)
        ' An empty source leaves the new instance empty instead of copying its stored date.
        If (NewDate.HasValue) Then Value = NewDate.Value
    End Sub


    Public Sub New(ByVal NewDate As Date)
        Me.Value = NewDate
    End Sub


    Public Sub New(ByVal NewDate As Object)
        ' Non-date input, including Nothing and DBNull, leaves the instance empty.
        If IsDate(NewDate) Then
            Me.Value = CDate(NewDate)
        End If
    End Sub

#End Region

#Region "Props"
    Public Sub Clear()
        ' Only the flag is reset; the old date stays in mValue but can no longer be read.
        mInitDone = False
    End Sub
    Public Function HasValue() As Boolean
        Return (mInitDone)
    End Function

    Public Property Value() As System.DateTime
        Get
            If (mInitDone) Then
                Return mValue
            Else
                Throw (New Exception("DateTime: Not defined"))
            End If
        End Get
        Set(ByVal Value As System.DateTime)
            mInitDone = True
            mValue = Value
        End Set
    End Property

    Public ReadOnly Property DBValue() As Object
        Get
            If (mInitDone) Then
                Return mValue
            Else
                ' An empty value becomes DBNull.Value, which suits database parameters.
                Return DBNull.Value
            End If
        End Get
    End Property

#End Region

#Region "Methods: ToString / FromDB"
    Public Sub FromDB(ByVal o As Object)
        If IsDate(o) Then
            Me.Value = CDate(o)
        Else
            Me.Clear()
        End If
    End Sub


    Public Overrides Function ToString() As String
        If (mInitDone) Then
            Return mValue.ToShortDateString
        Else
            Return ""
        End If
    End Function

    ''' <summary>Standard</summary>
    Public Function ToStringWithTime() As String
        If (mInitDone) Then
            Return mValue.ToShortDateString & " " & mValue.ToShortTimeString
        Else
            Return ""
        End If
    End Function

    ''' <summary>Export-Template: MM\.yy (in .dot)</summary>
    Public Function ToStringMY() As String
        If (mInitDone) Then
            ' The backslash makes the dot literal, giving a two-digit month, a dot and a two-digit
            ' year.
            Return Format(mValue, "MM\.yy")
        Else
            Return ""
        End If
    End Function

#End Region 'Methods: ToString / FromDB

End Structure
