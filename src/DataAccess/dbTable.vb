' Wraps one database table, reads its schema when constructed, and works on one current row at a
' time. The constructor builds keyed select, delete, exists and reader commands, plus insert and
' update commands built from the column list. The keyed commands share one key parameter, so each
' Record overload only sets that parameter's value and calls _Record to load the row. NewRecord
' starts an unsaved row, Update inserts or saves it and can read it back, and Delete removes it
' through the adapter. The table is cleared before every load or new row, so it holds at most the
' current row.
Option Explicit On
Option Strict On
Imports System.Data.Common
Imports System.Text
Imports System.Data

Namespace DataAccess
    Public Class dbTable
        Implements IDisposable
        ''' <summary>
        ''' Prefixed with the method name to exception Source strings before rethrowing, so nested
        ''' wrappers build a trail such as ".dbTable._Record[String]().dbTable._Record()" followed
        ''' by the original source.
        ''' </summary>
        Private Const mClassName As String = ".dbTable."
        Private mStrTableName As String
        Private mStrKeyField As String
        Private mAdapter As DbDataAdapter
        Private mTable As DataTable
        ''' <summary>
        ''' The current row: Nothing after a failed lookup, after ClearRecord or before any load. A
        ''' row from NewRecord stays detached from mTable until Update adds it.
        ''' </summary>
        Private mDataRow As DataRow = Nothing
        ''' <summary>
        ''' Fetches the key the database assigned to the most recent insert, which Update uses to
        ''' fill an auto key still DBNull after inserting.
        ''' </summary>
        Private mCommandLastID As DbCommand
        Private mCommandExistID As DbCommand
        Private mCommandReader As DbCommand
        ''' <summary>
        ''' True between NewRecord and a successful Update. It makes Update insert instead of save
        ''' and makes Delete only drop the flag, and every _Record call resets it.
        ''' </summary>
        Private mBolAddNew As Boolean = False
        Private mBolAutoKey As Boolean = True
        ''' <summary>
        ''' Set by the constructor when column 0 is a Guid, so that Record(Object) and RecordExists
        ''' convert string keys to Guid first.
        ''' </summary>
        Private mBolKeyIsGUID As Boolean = False
        Private mBolReReadAfterUpdate As Boolean = True                         'Re-read record after an Update
        ''' <summary>
        ''' One parameter object added to the select, delete, exists and reader commands, so
        ''' assigning its Value sets the key for all of them; it is named "@" plus the key column
        ''' name.
        ''' </summary>
        Private mIDParameter As DbParameter
#Region "Property"
#End Region
#Region "Events"
        ''' <summary>
        ''' PreStore and AfterStore bracket Update, PreDelete, OnDelete and AfterDelete run in that
        ''' order in Delete, AfterInit comes from NewRecord and AfterRead from a successful _Record.
        ''' </summary>
        Event PreStore()
        Event PreDelete()
        Event OnDelete()
        Event AfterRead()
        Event AfterStore()
        Event AfterInit()
        Event AfterDelete()
#End Region

        Public Property ReReadAfterUpdate() As Boolean
            Get
                ReReadAfterUpdate = mBolReReadAfterUpdate
            End Get
            Set(ByVal Value As Boolean)
                mBolReReadAfterUpdate = Value
            End Set
        End Property
        Public Property AutoKey() As Boolean
            Get
                AutoKey = mBolAutoKey
            End Get
            Set(ByVal Value As Boolean)
                mBolAutoKey = Value
                ' Column 0 is treated as the key here and throughout, not necessarily the
                ' PrimaryKey column found in the constructor; mTable must already be filled by the
                ' constructor.
                mTable.Columns(0).AllowDBNull = Value
            End Set
        End Property
        Public ReadOnly Property TableName() As String
            Get
                TableName = mStrTableName
            End Get
        End Property
        ''' <summary>
        ''' Deletes every row with one statement, bypassing events and the adapter, then clears the
        ''' local table while mDataRow keeps any row reference it held.
        ''' </summary>
        Public Sub DeleteAll()
            Try
                Using lDBC As DbCommand = DBHelper.NewDBCommand
                    lDBC.CommandText = "DELETE FROM [" & mStrTableName & "]"
                    lDBC.ExecuteNonQuery()
                End Using
                mTable.Clear()
            Catch ex As Exception
                ex.Source = mClassName + "DeleteAll()" + ex.Source
                Throw ex
            End Try
        End Sub

        Sub New(ByVal pStrTableName As String)
            Dim lColumn As DataColumn
            Dim lParameter As DbParameter
            Dim lSelectText As String
            Dim lStrWhereKey As String
            Dim lBolAllColumns As Boolean
            Dim lSBFields As StringBuilder
            Dim lSBParams As StringBuilder
            Dim lSBFieldValues As StringBuilder
            Const cDeclaration As String = mClassName + "New()"
            Try
                mStrTableName = pStrTableName
                mAdapter = DBHelper.NewDBAdapter()
                mTable = New DataTable()
                mCommandLastID = DBHelper.NewDBCommand
                mCommandLastID.CommandText = "SELECT LAST_INSERT_ROWID()"
                ' This unkeyed select only serves FillSchema; it is replaced below by the keyed
                ' select.
                lSelectText = "SELECT * FROM [" & mStrTableName & "]"
                mAdapter.SelectCommand = DBHelper.NewDBCommand()
                mAdapter.SelectCommand.CommandText = lSelectText
                ' AddWithKey makes FillSchema load the primary key; a table without one makes
                ' PrimaryKey(0) throw, and the constructor rethrows.
                mAdapter.MissingSchemaAction = MissingSchemaAction.AddWithKey

                mAdapter.FillSchema(mTable, SchemaType.Mapped)
                ' Only the first primary key column is used, so a composite key is reduced to its
                ' first column.
                mStrKeyField = mTable.PrimaryKey(0).ColumnName
                ' For key Id this gives " WHERE ([Id] = @Id)", reused by the select, delete,
                ' exists and reader commands.
                lStrWhereKey = " WHERE ([" & mStrKeyField & "] = @" & mStrKeyField & ")"
                '
                'SELECT COMMAND
                '
                mAdapter.SelectCommand.CommandText = "SELECT * FROM [" & mStrTableName & "]" + lStrWhereKey
                mIDParameter = DBHelper.NewDBCommandParameter
                With mIDParameter
                    .SourceColumn = mStrKeyField
                    .ParameterName = "@" + CStr(mStrKeyField)
                End With
                mAdapter.SelectCommand.Parameters.Add(mIDParameter)

                mAdapter.DeleteCommand = DBHelper.NewDBCommand
                mAdapter.DeleteCommand.CommandText = "DELETE FROM [" & mStrTableName + "]" & lStrWhereKey
                mAdapter.DeleteCommand.Parameters.Add(mIDParameter)

                mCommandExistID = DBHelper.NewDBCommand()
                With mCommandExistID
                    .CommandText = "SELECT COUNT(1) FROM [" & mStrTableName + "]" & lStrWhereKey
                    .Parameters.Add(mIDParameter)
                End With

                mCommandReader = DBHelper.NewDBCommand()
                With mCommandReader
                    .CommandText = "SELECT * FROM [" & mStrTableName + "]" & lStrWhereKey
                    .Parameters.Add(mIDParameter)
                End With

                mAdapter.InsertCommand = DBHelper.NewDBCommand()
                mAdapter.UpdateCommand = DBHelper.NewDBCommand()
                lSBFields = New StringBuilder(4096)
                lSBParams = New StringBuilder(4096)
                lSBFieldValues = New StringBuilder(4096)
                lBolAllColumns = False
                ' Each column gets its own parameter in both the insert and update commands, bound
                ' to the Current row version. The three builders collect the bracketed column
                ' list, the parameter list and the "[col] = @col" pairs.
                For Each lColumn In mTable.Columns
                    lParameter = DBHelper.NewDBCommandParameter()
                    With lParameter
                        .SourceColumn = lColumn.ColumnName
                        .ParameterName = "@" & lColumn.ColumnName
                        .SourceVersion = DataRowVersion.Current
                    End With
                    mAdapter.InsertCommand.Parameters.Add(lParameter)

                    lParameter = DBHelper.NewDBCommandParameter()
                    With lParameter
                        .SourceColumn = lColumn.ColumnName
                        .ParameterName = "@" & lColumn.ColumnName
                        .SourceVersion = DataRowVersion.Current
                    End With
                    mAdapter.UpdateCommand.Parameters.Add(lParameter)
                    ' lBolAllColumns is set after the first column, so ", " goes before every
                    ' column but the first.
                    If lBolAllColumns Then
                        lSBFields.Append(", ")
                        lSBParams.Append(", ")
                        lSBFieldValues.Append(", ")
                    Else
                        lBolAllColumns = True
                    End If
                    With lSBFields
                        .Append("[")
                        .Append(lColumn.ColumnName)
                        .Append("]")
                    End With
                    With lSBParams
                        .Append("@")
                        .Append(lColumn.ColumnName)
                    End With
                    With lSBFieldValues
                        .Append("[")
                        .Append(lColumn.ColumnName)
                        .Append("] = @")
                        .Append(lColumn.ColumnName)
                    End With
                Next lColumn
                '-- INSERT COMMAND =====================================================
                lSelectText = "INSERT INTO [" & mStrTableName & "] ("
                ' For a table Person with columns Id and Name this yields "INSERT INTO [Person]
                ' ([Id], [Name]) VALUES (@Id, @Name)". The key column is included, so an auto key
                ' row sends its DBNull value.
                lSelectText = lSelectText & lSBFields.ToString
                lSelectText = lSelectText & ") VALUES ("
                lSelectText = lSelectText & lSBParams.ToString
                lSelectText = lSelectText & ")"
                mAdapter.InsertCommand.CommandText = lSelectText
                '-- UPDATE COMMAND =======================================================
                'First Parameter is ID
                lParameter = DBHelper.NewDBCommandParameter()
                ' Column 0 is taken as the key both for the extra update parameter and for the
                ' Guid check.
                lColumn = mTable.Columns(0)
                If lColumn.DataType Is GetType(System.Guid) Then
                    mBolKeyIsGUID = True
                End If
                With lParameter
                    .SourceColumn = lColumn.ColumnName
                    .ParameterName = "@" & lColumn.ColumnName
                    .SourceVersion = DataRowVersion.Current
                End With
                ' This parameter has the same name as the first column's parameter added in the
                ' loop, so the update command holds one more parameter than there are columns.
                mAdapter.UpdateCommand.Parameters.Add(lParameter)
                'Other Parameters
                lSelectText = "UPDATE [" & mStrTableName & "] SET " & lSBFieldValues.ToString & lStrWhereKey
                mAdapter.UpdateCommand.CommandText = lSelectText
                ' Starts column 0 accepting DBNull, matching AutoKey's default of True; setting
                ' AutoKey later changes it again.
                mTable.Columns(0).AllowDBNull = True
            Catch ex As Exception
                ex.Source = cDeclaration + ex.Source
                Throw ex
            End Try
        End Sub
        '*********************************************************************************
        '*********************************************************************************
        Private Function _Record() As DataRow
            ' Loads the row whose key is in mIDParameter into the emptied table and makes it
            ' current. It returns Nothing when the key is Nothing or empty text, when opening the
            ' reader raises FormatException, or when no row matches, and only the first row read
            ' is kept.
            Dim lReader As DbDataReader = Nothing
            Try
                Dim lID As Object
                ' Clearing first keeps the table to the single loaded row, which Update relies on
                ' when it takes Rows(0).
                mTable.Clear()
                lID = mIDParameter.Value
                If lID Is Nothing OrElse lID.ToString.Length = 0 Then
                    mDataRow = Nothing
                    _Record = mDataRow
                    Exit Function
                End If
                Try
                    ' A FormatException while executing is swallowed and leaves lReader Nothing,
                    ' so the lookup yields Nothing instead of an error.
                    lReader = mCommandReader.ExecuteReader
                Catch ex As FormatException
                End Try
                If Not lReader Is Nothing AndAlso lReader.HasRows Then
                    Dim lValues() As Object
                    Dim lColumn As Integer
                    Dim lNewDataRow As DataRow
                    ' One slot per schema column; reader and table columns line up because both
                    ' come from SELECT * on the same table.
                    ReDim lValues(mTable.Columns.Count - 1)
                    lReader.Read()
                    lReader.GetValues(lValues)
                    Try
                        ' Rows.Add can reject the whole array. The fallback copies the values
                        ' column by column and tries the add after each one, ignoring null errors
                        ' until the required columns are filled; once added, the row takes the
                        ' remaining columns in place.
                        mTable.Rows.Add(lValues)
                    Catch ex1 As Exception
                        Try
                            lNewDataRow = mTable.NewRow
                            For lColumn = 0 To mTable.Columns.Count - 1
                                lNewDataRow.Item(lColumn) = lValues(lColumn)
                                Try
                                    ' Once an add succeeds the RowState is no longer Detached, so
                                    ' later columns are set on the attached row and no further add
                                    ' is tried. A NoNullAllowedException only means a required
                                    ' later column is still empty.
                                    If lNewDataRow.RowState = DataRowState.Detached Then mTable.Rows.Add(lNewDataRow)
                                Catch ex2 As NoNullAllowedException
                                End Try
                            Next

                        Catch ex3 As Exception
                            ' lColumn holds the index the copy loop had reached, or 0 if it never
                            ' started, so the exception reports that column's name and value; a
                            ' failure at column 2 reports Columns(2) and lValues(2).
                            Dim lRDBException As New DorrelinExceptionDBReadFailed(ex3.Message)
                            lRDBException.DataTable = mTable.TableName
                            lRDBException.KeyField = lID
                            lRDBException.DataField = mTable.Columns(lColumn).ColumnName
                            If lValues(lColumn) Is Nothing Then
                                lRDBException.ErrData = "{Null}"
                            Else
                                lRDBException.ErrData = lValues(lColumn).ToString
                            End If
                            Throw lRDBException
                        End Try
                    End Try
                    ' Marks the loaded row Unchanged so a later adapter update only sends edits
                    ' made afterwards.
                    mTable.AcceptChanges()
                    mDataRow = mTable.Rows(0)
                    RaiseEvent AfterRead()
                Else
                    mDataRow = Nothing
                End If
                _Record = mDataRow
            Catch ex As Exception
                ex.Source = mClassName + "_Record()" + ex.Source
                Throw ex
            Finally
                If Not lReader Is Nothing Then lReader.Close()
                lReader = Nothing
                ' Any load, found or not, ends an unsaved new record.
                mBolAddNew = False
            End Try
        End Function
        '*********************************************************************************
        '*********************************************************************************
        Public Overloads Function Record(ByVal pStrKeyValue As String) As DataRow
            Try
                ' Each typed overload only sets the shared key parameter and delegates to _Record;
                ' a string is passed unchanged, with no Guid conversion.
                mIDParameter.Value = pStrKeyValue
                Return _Record()
            Catch ex As Exception
                ex.Source = mClassName + "_Record[String]()" + ex.Source
                Throw ex
            End Try
        End Function
        '*********************************************************************************
        '*********************************************************************************
        Public Overloads Function Record(ByVal pGUID As Guid) As DataRow
            Try
                mIDParameter.Value = pGUID
                Return _Record()
            Catch ex As Exception
                ex.Source = mClassName + "_Record[Guid]()" + ex.Source
                Throw ex
            End Try
        End Function
        '*********************************************************************************
        '*********************************************************************************
        Public Overloads Function Record(ByVal pIntID As Integer) As DataRow
            Try
                mIDParameter.Value = pIntID
                Return _Record()
            Catch ex As Exception
                ex.Source = mClassName + "_Record[Integer]()" + ex.Source
                Throw ex
            End Try
        End Function
        '*********************************************************************************
        '*********************************************************************************
        Public Overloads Function Record(ByVal pID As Object) As DataRow
            ' For a Guid key, a Guid is used directly and a string is parsed into one. An
            ' unparsable string or any other type falls back to the raw value.
            Try
                If mBolKeyIsGUID Then
                    Try
                        If TypeOf pID Is Guid Then
                            mIDParameter.Value = CType(pID, Guid)
                        ElseIf TypeOf pID Is String Then
                            mIDParameter.Value = New Guid(pID.ToString)
                        Else
                            mIDParameter.Value = pID
                        End If
                    Catch ex As Exception
                        mIDParameter.Value = pID
                    End Try
                Else 'It is not a GUID
                    mIDParameter.Value = pID
                End If
                Return _Record()
            Catch ex As Exception
                ex.Source = mClassName + "_Record[Object]()" + ex.Source
                Throw ex
            End Try
        End Function
        Public Overloads Function Record() As DataRow
            Try
                ' Returns the current row without querying the database.
                Return mDataRow
            Catch ex As Exception
                ex.Source = mClassName + "Record[]()" + ex.Source
                Throw ex
            End Try
        End Function
        Public Sub ClearRecord()
            ' Only drops the reference; the table contents and the new-record flag stay as they
            ' are.
            mDataRow = Nothing
        End Sub
        Public Function IsAddNew() As Boolean
            IsAddNew = mBolAddNew
        End Function
        Public Overloads Function NewRecord() As DataRow
            Try
                ' The new row is created from mTable's schema but not added to it, so the table
                ' stays empty until Update adds the row.
                mTable.Clear()
                mDataRow = mTable.NewRow
                If AutoKey Then
                    mTable.Columns(0).AllowDBNull = True
                    ' DBNull marks the key as unassigned; Update later fills it from the last
                    ' insert id.
                    mDataRow(0) = System.DBNull.Value
                End If
                ' Raised before mBolAddNew is set, so handlers can fill defaults while IsAddNew
                ' still reports the previous value.
                RaiseEvent AfterInit()
                NewRecord = mDataRow
                mBolAddNew = True
            Catch ex As Exception
                ex.Source = mClassName + "NewRecord()" + ex.Source
                Throw ex
            End Try
        End Function
        Public Overloads Function NewRecord(ByVal KeyId As Object) As DataRow
            Try
                NewRecord()
                ' Sets the key after AfterInit has run, overriding any key a handler set. A
                ' non-null key also stops Update from replacing it with the last insert id.
                mDataRow(0) = KeyId
                Return mDataRow
            Catch ex As Exception
                ex.Source = mClassName + "NewRecord(KeyId)" + ex.Source
                Throw ex
            End Try
        End Function
        ''' <summary>
        ''' Sets the shared key parameter, counts matching rows and converts the count to Boolean,
        ''' so any nonzero count is True. For a Guid key, only Guid values or parseable strings are
        ''' queried and anything else returns False.
        ''' </summary>
        Public Overloads Function RecordExists(ByVal ID As Object) As Boolean
            Try
                Dim lDB As Object
                If mBolKeyIsGUID Then
                    Try
                        If TypeOf ID Is Guid Then
                            mIDParameter.Value = CType(ID, Guid)
                        ElseIf TypeOf ID Is String Then
                            mIDParameter.Value = New Guid(ID.ToString)
                        Else
                            Return False
                        End If
                    Catch ex As Exception
                        Return (False)
                    End Try
                Else
                    mIDParameter.Value = ID
                End If
                lDB = mCommandExistID.ExecuteScalar
                Return (CType(lDB, Boolean))
            Catch ex As Exception
                ex.Source = mClassName + "RecordExist()" + ex.Source
                Throw ex
            End Try
        End Function
        '*********************************************************************************
        '*********************************************************************************
        Public Function Count() As Integer
            Try
                Using lDBC As DbCommand = DBHelper.NewDBCommand
                    ' Counts the whole table, independent of the current row.
                    lDBC.CommandText = "SELECT COUNT(0) FROM [" & mStrTableName & "]"
                    Return CType(lDBC.ExecuteScalar, Integer)
                End Using
            Catch ex As Exception
                ex.Source = mClassName + "Count()" + ex.Source
                Throw ex
            End Try
        End Function
        '*********************************************************************************
        '*********************************************************************************
        Public Sub MoveFirst()
            Try
                Using lDBC As DbCommand = DBHelper.NewDBCommand
                    ' Takes the key of whichever row the database returns first, since no ORDER BY
                    ' is given, and loads it through Record(Object). On an empty table
                    ' ExecuteScalar gives Nothing and the current row becomes Nothing.
                    lDBC.CommandText = "SELECT [" & mTable.Columns(0).ColumnName & "] FROM [" & mStrTableName & "] LIMIT 1"
                    Record(lDBC.ExecuteScalar)
                End Using
            Catch ex As Exception
                ex.Source = mClassName + "MoveFirst()" + ex.Source
                Throw ex
            End Try
        End Sub
        Public Sub Delete()
            Try
                ' An unsaved new row was never added to the table or the database, so dropping the
                ' flag is the whole delete; mDataRow still points at that row.
                If mBolAddNew Then
                    mBolAddNew = False
                    Exit Sub
                End If
                RaiseEvent PreDelete()
                If Not CheckRecordLocking() Then
                    Exit Sub
                End If
                RaiseEvent OnDelete()
                ' Sets the key for the adapter's delete command; a current row must be loaded, or
                ' this throws.
                mIDParameter.Value = mDataRow(0)
                mDataRow.Delete()

                ' The adapter runs the delete command for the row marked Deleted, and
                ' AcceptChanges then removes it from the table.
                mAdapter.Update(mTable)
                mTable.AcceptChanges()
                RaiseEvent AfterDelete()
            Catch ex As Exception
                ex.Source = mClassName + "Delete()" + ex.Source
                Throw ex
            End Try
        End Sub
        Public Sub Update()
            Try
                Dim lReader As DbDataReader
                Dim lValues() As Object
                ' Commits pending edits so the row's Current values are what the adapter writes.
                mDataRow.EndEdit()
                RaiseEvent PreStore()
                If mBolAddNew Then
                    ' Adding the detached row marks it Added, which makes the adapter run the
                    ' insert command.
                    mTable.Rows.Add(mDataRow)
                    mAdapter.Update(mTable)
                    If AutoKey Then
                        If IsDBNull(mDataRow(0)) Then
                            ' An insert that got id 42 sets column 0 and the shared key parameter
                            ' to 42, so the re-read below finds the new row.
                            mDataRow(0) = mCommandLastID.ExecuteScalar
                            mIDParameter.Value = mDataRow(0)
                        End If
                    End If
                    mBolAddNew = False
                ElseIf CheckRecordLocking() Then
                    mAdapter.Update(mTable)
                Else
                    Exit Sub
                End If
                RaiseEvent AfterStore()
                ' Reads the stored row back by key and copies it over the current row, then
                ' accepts the changes so values set by the database show without marking the row
                ' modified.
                If mBolReReadAfterUpdate Then  '==============================================
                    mIDParameter.Value = mDataRow(0)
                    lReader = mCommandReader.ExecuteReader
                    Try
                        ReDim lValues(mTable.Columns.Count - 1)
                        lReader.Read()
                        lReader.GetValues(lValues)
                        ' Rows(0) is the current row because the table was cleared before it was
                        ' loaded or created.
                        mDataRow = mTable.Rows(0)
                        mDataRow.ItemArray = lValues
                        mDataRow.AcceptChanges() 'Reset Original Values if needed
                        mTable.AcceptChanges()
                    Finally
                        If Not lReader Is Nothing Then lReader.Dispose()
                    End Try
                End If         '=========================================================
            Catch ex As Exception
                ex.Source = mClassName + "Update()" + ex.Source
                Throw ex
            End Try

        End Sub
        ''' <summary>
        ''' Returns True, so Update and Delete always continue past their checks.
        ''' </summary>
        Private Function CheckRecordLocking() As Boolean
            Return True
        End Function
        ''' <summary>
        ''' Exposes the internal table itself, so changes made through it affect the current row and
        ''' later adapter updates.
        ''' </summary>
        Public Function DataTable() As DataTable
            Return mTable
        End Function
        Friend Function DataAdapter() As DbDataAdapter
            Return mAdapter
        End Function

#Region " IDisposable Support "
        ' To detect redundant calls
        Protected Disposed As Boolean = False
        ' This code added by Visual Basic to correctly implement the disposable pattern.
        Protected Overridable Sub Dispose(ByVal disposing As Boolean)
            ' Disposes the owned table, adapter and commands only on the first call with disposing
            ' True; later calls only write the debug line and set the flag again.
            Debug.WriteLine("DataAccess.Table.Dispose")
            If Not Disposed Then
                If disposing Then
                    'Free any other managed objects here.
                    Me.mTable.Dispose()
                    Me.mAdapter.Dispose()
                    Me.mCommandLastID.Dispose()
                    Me.mCommandExistID.Dispose()
                    Me.mCommandReader.Dispose()
                End If
                'Free your own state (unmanaged objects).
                'Set large fields to null.

            End If
            Me.Disposed = True
        End Sub

        'This is called when disposing objects inside objects
        Public Sub Dispose() Implements IDisposable.Dispose
            ' Disposes managed members, then tells the garbage collector to skip finalization for
            ' this instance.
            Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub
#End Region
    End Class
End Namespace
