Imports AlleDor.DataAccess

<TestFixture()> _
Public Class DataAccessTests

    ''' <summary>
    ''' Each test starts from a reset environment and a new glossary, so the counts asserted below
    ''' start from an empty table.
    ''' </summary>
    <SetUp()> _
    Public Sub SetUp()
        TestEnv.Reset()
        TestEnv.NewGlossary()
    End Sub

    ''' <summary>
    ''' Adds a row with only Entry set, writes it, and returns the ID that the current record then
    ''' carries, which is the key taken on insert.
    ''' </summary>
    Private Function Insert(ByVal pTable As dbTable, ByVal pEntry As String) As Object
        pTable.NewRecord()("Entry") = pEntry
        pTable.Update()
        Return pTable.Record()("ID")
    End Function

    <Test()> _
    Public Sub InsertTakesTheNewKeyAndUpdateAndDeleteReachTheFile()
        Dim lTable As New dbTable("Terminology")
        Dim lFirst As Object = Insert(lTable, "one")
        Dim lSecond As Object = Insert(lTable, "two")
        ' Keys grow with each insert, and after Update the table no longer stands on a new row.
        Assert.That(lSecond, Iz.GreaterThan(lFirst))
        Assert.That(lTable.IsAddNew(), Iz.False)

        lTable.Record(lFirst)("Entry") = "uno"
        lTable.Update()
        Assert.That(lTable.Record(lFirst)("Entry"), Iz.EqualTo("uno"))

        ' Calling Record with a key makes that row current, and Delete then removes that row.
        lTable.Record(lSecond)
        lTable.Delete()
        Assert.That(lTable.Record(lSecond), Iz.Null)
        Assert.That(lTable.Count(), Iz.EqualTo(1))
    End Sub

    <Test()> _
    Public Sub RecordNotFoundGivesNothing()
        Dim lTable As New dbTable("Terminology")
        Assert.That(lTable.Record(12345), Iz.Null)
        ' An empty key gives Nothing, just as an unknown number does.
        Assert.That(lTable.Record(""), Iz.Null)
        Assert.That(lTable.RecordExists(12345), Iz.False)
    End Sub

    <Test()> _
    Public Sub RollBackDropsTheWritesOfTheTransaction()
        Dim lTable As New dbTable("Terminology")
        DBHelper.TransActionBegin()
        ' A second begin while a transaction is open throws, so transactions do not nest.
        Assert.Throws(Of System.Data.SQLite.SQLiteException)(Sub() DBHelper.TransActionBegin())
        Insert(lTable, "lost")
        DBHelper.TransActionRollBack()
        Assert.That(lTable.Count(), Iz.EqualTo(0))
        ' After the rollback no transaction is open, so a commit throws as well.
        Assert.Throws(Of System.Data.SQLite.SQLiteException)(Sub() DBHelper.TransActionCommit())
    End Sub

End Class
