Imports System.Data.SQLite
Imports System.IO
Imports System.Text
Imports PasswordInventory
Imports Xunit

Public Class DatabaseTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance for each test, so each fact gets its own random temp folder and
    ''' database file.
    ''' </summary>
    Private ReadOnly folder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())

    Public Sub New()
        PG_Settings.PasswordFolder = folder
        PG_Settings.FullPath = Path.Combine(folder, "HSPI.db")
        ' In System.Data.SQLite a Password in the connection string makes the connection use an
        ' encrypted database file, which the header check below relies on.
        PG_Settings.ConnectionString = $"Data Source = {PG_Settings.FullPath};Password=test;"
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Pooled connections keep the database file open; clearing the pools releases it so that
        ' Directory.Delete can remove the folder.
        SQLiteConnection.ClearAllPools()
        Directory.Delete(folder, True)
    End Sub

    Private Function Execute(sql As String, ParamArray values() As Object) As DataTable
        Using conn As New SQLiteConnection(PG_Settings.ConnectionString), cmd As New SQLiteCommand(sql, conn), da As New SQLiteDataAdapter(cmd)
            ' The values come as name and value pairs, so ("@ID", 5) binds @ID to 5; an odd count
            ' runs past the end of the array.
            For i As Integer = 0 To values.Length - 1 Step 2
                cmd.Parameters.Add(New SQLiteParameter(CStr(values(i)), values(i + 1)))
            Next
            Dim dt As New DataTable
            ' Fill also runs statements that return no rows, such as INSERT, UPDATE and DELETE,
            ' and then leaves the table empty.
            da.Fill(dt)
            Return dt
        End Using
    End Function

    <Fact>
    Public Sub StartCreatesEncryptedJournalThatKeepsItsRows()
        PG_Settings.CreateDatabase()
        ' A plain SQLite file begins with the 15 bytes "SQLite format 3". An encrypted file does
        ' not, so a different header shows that CreateDatabase made an encrypted file.
        Dim header As String = Encoding.ASCII.GetString(File.ReadAllBytes(PG_Settings.FullPath), 0, 15)
        Assert.NotEqual("SQLite format 3", header)

        Execute("INSERT INTO Journal (DocName, JournalData)VALUES (@DocName,@JournalData)", "@DocName", "b", "@JournalData", "x")
        Execute("INSERT INTO Journal (DocName, JournalData)VALUES (@DocName,@JournalData)", "@DocName", "a", "@JournalData", "y")
        ' A second CreateDatabase call on the existing file must keep both inserted rows.
        PG_Settings.CreateDatabase()

        Dim list As DataTable = Execute("Select ID,DocName from Journal order by DocName")
        Assert.Equal({"a", "b"}, list.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("DocName"))))
        ' Row 0 is "a" because of the order by DocName.
        Dim id As String = list.Rows(0)("ID").ToString

        Execute("UPDATE Journal SET DocName=@DocName, JournalData=@JournalData
                           where ID = @ID", "@DocName", "c", "@JournalData", "z", "@ID", CInt(id))
        Dim row As DataRow = Execute("Select * from Journal WHERE ID = @ID", "@ID", id).Rows(0)
        Assert.Equal("c", row("DocName"))
        Assert.Equal("z", row("JournalData"))

        Execute("Delete From Journal where ID = @ID", "@ID", CInt(id))
        ' Only "b" is left, because row "a" was renamed to "c" and then deleted.
        Assert.Equal(1, Execute("Select ID,DocName from Journal order by DocName").Rows.Count)
    End Sub
End Class
