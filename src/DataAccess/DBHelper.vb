Imports System.Data.Common
Imports System.Data.SQLite
Imports System.Data
Imports System.Globalization

Namespace DataAccess

Public Class DBHelper
	Private Const mClassName As String = ".DBHelper."
	''' <summary>
	''' The connection and transaction are shared across the whole application. Only one connection
	''' and one transaction exist at a time.
	''' </summary>
	Private Shared mDBConnection As SQLite.SQLiteConnection
	Private Shared mTransaction As SQLiteTransaction
	Private Shared mTempTables As New System.Collections.Generic.List(Of String)
	Public Enum eDBProviderType
		SQLite = 0
		Other = 1
	End Enum
	Public Const DBWildCardMultiChar As String = "%"
	Public Const DBWildCardOneChar As String = "_"
	Public Shared IntegerType As System.Type = GetType(System.Int64)
	Public Shared DBProvider As eDBProviderType = eDBProviderType.SQLite

	Public Shared Sub DropTable(ByVal pTableName As String)
		Try
			' Closing brackets are doubled so that a name containing "]" stays a single bracketed
			' identifier.
			ExecuteSQL("DROP TABLE IF EXISTS [" & Replace(pTableName, "]", "]]") & "]")
		Catch ex As Exception
			ex.Source = mClassName & "DropTable." & ex.Source
			Throw ex
		End Try
	End Sub

	Public Shared Sub ExecuteSQL(ByVal pSQL As String)
		Try
			Dim C As DbCommand = NewDBCommand()
			C.CommandText = pSQL
			C.ExecuteNonQuery()
		Catch ex As System.Data.SQLite.SQLiteException
			' Only SQLite errors get the failing SQL appended. Other exceptions pass through
			' unchanged.
			Throw New System.Data.SQLite.SQLiteException(ex.Message & vbCrLf & pSQL)
		End Try
	End Sub

	Public Shared Sub CreateTable(ByVal pTableName As String, ByVal pColumns As String, ByVal pIndexCols As String, ByVal pDeleteRows As Boolean, ByVal pTempTable As Boolean)
		Try
			If pDeleteRows Then
				' Without pDeleteRows, IF NOT EXISTS keeps any existing table together with its
				' rows.
				DropTable(pTableName)
			End If
			Dim C As DbCommand = NewDBCommand()
			If pTempTable Then
				' The name is recorded even if creation then fails. Repeat entries are harmless
				' because the drop uses IF EXISTS.
				mTempTables.Add(pTableName)
			End If
			Dim TableName As String = Replace(pTableName, "]", "]]")
			' pColumns and pIndexCols are inserted verbatim. Only the table name is quoted.
			C.CommandText = String.Format("CREATE TABLE IF NOT EXISTS  [{0:G}] ({1:G})", TableName, pColumns)
			C.ExecuteNonQuery()
			If pIndexCols.Length > 0 Then
				C.CommandText = String.Format("CREATE INDEX IF NOT EXISTS [ix_{0:G}] ON [{1:G}] ({2:G} )", TableName, TableName, pIndexCols)
				C.ExecuteNonQuery()
			End If
		Catch ex As Exception
			ex.Source = mClassName & "CreateTable." & ex.Source
			Throw ex
		End Try
	End Sub

	Public Shared Function NormalizeSelectCommand(ByVal SelectCommand As String) As String
		' Replace special charachters compatible to SQL standard
		If SelectCommand.Length > 0 Then
			' Every "?" and "*" anywhere in the string is replaced. An empty string is returned
			' unchanged.
			NormalizeSelectCommand = Replace(SelectCommand, "?", DBWildCardOneChar)
			NormalizeSelectCommand = Replace(NormalizeSelectCommand, "*", DBWildCardMultiChar)
		Else
			Return SelectCommand
		End If
	End Function

	Public Shared Function NewDBAdapter() As DbDataAdapter
		Return New SQLiteDataAdapter()
	End Function

	Public Shared Function NewDBCommand() As DbCommand
		Return New System.Data.SQLite.SQLiteCommand(mDBConnection)
	End Function

	Public Shared Function NewDBCommandParameter() As DbParameter
		Return New System.Data.SQLite.SQLiteParameter()
	End Function

	Public Shared Function NewDBCommandParameter(ParameterName As String, SourceColumn As String, Value As Object) As DbParameter
		Dim Param As System.Data.SQLite.SQLiteParameter
		Param = New System.Data.SQLite.SQLiteParameter()
		Param.ParameterName = ParameterName
		Param.SourceColumn = SourceColumn
		Param.Value = Value
		Return Param
	End Function

	Public Shared Function Selection(ByVal pCommand As DbCommand) As DataTable
		Return Selection(pCommand, False)
	End Function

	Public Shared Function Selection(ByVal pCommand As DbCommand, ByVal pMakePrimaryKey As Boolean) As DataTable
		Dim T As DataTable
		Try
			T = New DataTable()
			' A GUID name gives each result table a name unique to this call.
			T.TableName = System.Guid.NewGuid.ToString
			' Invariant locale makes sorting and filtering of the result independent of the user's
			' culture.
			T.Locale = CultureInfo.InvariantCulture
			Dim Adp As DbDataAdapter = NewDBAdapter()
			Adp.SelectCommand = pCommand
			Adp.Fill(T)
			If pMakePrimaryKey Then
				' The first column must be non-null and unique. Duplicate or null keys in the data
				' make this throw.
				With T.Columns(0)
					.AllowDBNull = False
					.Unique = True
				End With
				Dim Cols(0) As DataColumn
				Cols(0) = T.Columns(0)
				T.PrimaryKey = Cols
				' Marks all rows unchanged, so the freshly read data does not appear as pending
				' edits.
				T.AcceptChanges()
			End If
		Catch ex As Exception
			ex.Source = mClassName & "Selection." & ex.Source
			Throw ex
		End Try

		Return T

	End Function

	Public Shared Function Selection(ByVal SelectCommand As String) As DataTable
		Try
			Dim Adp As New SQLiteDataAdapter(SelectCommand, mDBConnection)
			Dim T As New DataTable()
			T.TableName = System.Guid.NewGuid.ToString
			T.Locale = CultureInfo.InvariantCulture
			Adp.Fill(T)
			Return T
		Catch ex As Exception
			ex.Source = mClassName & "Selection." & ex.Source
			Dim s As String = ex.Message
			s = s & vbCrLf & "Selectcommand=:" & SelectCommand
			' The error is rethrown as a plain Exception carrying the SQL text. The original
			' exception type is not kept.
			Dim eNew As Exception = New Exception(s)
			eNew.Source = ex.Source
			Throw eNew
		End Try
	End Function

	Public Shared Function Selection(ByVal SelectCommand As String, ByVal ColumnForPrimaryKey As Integer) As DataTable

		Dim T As DataTable
		Try
			T = Selection(SelectCommand)
			' ColumnForPrimaryKey is zero-based. An index outside the result's columns throws.
			With T.Columns(ColumnForPrimaryKey)
				.AllowDBNull = False
				.Unique = True
			End With
			Dim Cols(0) As DataColumn
			Cols(0) = T.Columns(ColumnForPrimaryKey)
			T.PrimaryKey = Cols
			T.AcceptChanges()
		Catch ex As Exception
			ex.Source = mClassName & "Selection2." & ex.Source
			Throw ex
		End Try
		Return T
	End Function

	Public Shared Sub OpenConnection(pDBFile As String)
		Try
			mDBConnection = New SQLiteConnection
			With mDBConnection
				.ConnectionString = "Data Source=%s;Version=3;New=False;Compress=True;".Replace("%s", pDBFile)
				.Open()
			End With

		Catch ex As Exception
			ex.Source = mClassName & "OpenConnection." & ex.Source
			Throw ex
		End Try
	End Sub

	Public Shared Sub CloseConnection()
		Try
			If mDBConnection IsNot Nothing Then
				' Temporäre Tabellen löschen
				For Each str As String In mTempTables
					DropTable(str)
				Next
				mTempTables.Clear()
				mDBConnection.Close()
				mDBConnection.Dispose()
				mDBConnection = Nothing
			End If
		Catch ex As Exception
			ex.Source = mClassName & "CloseConnection." & ex.Source
			Throw ex
		End Try
	End Sub

	Public Shared Function TransactionActive() As Boolean
		' Arbeitet eine DB-Transaction?
		If mTransaction IsNot Nothing Then
			Return True
		Else
			Return False
		End If
	End Function

	Public Shared Sub TransActionBegin()
		If mTransaction Is Nothing Then
			mTransaction = mDBConnection.BeginTransaction()
		Else
			' Transactions cannot be nested. The active one must be committed or rolled back
			' first.
			Throw New System.Data.SQLite.SQLiteException("Transaction already active and cannot be nested")
		End If


	End Sub

	Public Shared Sub TransActionCommit()
		If mTransaction IsNot Nothing Then
			mTransaction.Commit()
			' Clearing the field is what allows the next TransActionBegin.
			mTransaction = Nothing
		Else
			Throw New System.Data.SQLite.SQLiteException("Attempt to commit DB-Transaction, no Transaction active")
		End If
	End Sub

	Public Shared Sub TransActionRollBack()
		If mTransaction IsNot Nothing Then
			mTransaction.Rollback()
			mTransaction = Nothing
		Else
			Throw New System.Data.SQLite.SQLiteException("Attempt to rollback DB-Transaction, no Transaction active")
		End If
	End Sub

	Public Shared Function PrivateTableName(ByVal pTableName As String) As String
		' verhindert dass sich der User zwei Instancen der selbe DB öffnet
		Dim strRes As String = "$" & My.User.Name & "$" & pTableName
		Return strRes.Replace("\", "$")
	End Function

End Class
End Namespace
