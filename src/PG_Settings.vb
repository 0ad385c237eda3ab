Imports System.Data.SQLite
Imports System.IO

Module PG_Settings
    Public EncryptKey As String = "ENCRYPTION_KEY_PLACEHOLDER"

    Public UserName As String = System.Environment.UserName
    ''' <summary>
    ''' The HSPI folder under the user's roaming application data. CreateDatabase creates it, and
    ''' the database file lives inside it.
    ''' </summary>
    Public PasswordFolder As String = System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\HSPI"
    Private ReadOnly Location As String = PasswordFolder


    Private ReadOnly FileName As String = "HSPI.db"

    Public FullPath As String = Path.Combine(Location, FileName)


    ''' <summary>
    ''' Every connection in Journal uses this string, which opens the file at FullPath with the
    ''' Password setting given here.
    ''' </summary>
    Public ConnectionString As String = $"Data Source = {FullPath};Password=DATABASE_PASSWORD_PLACEHOLDER;"

    ' Creates the data folder and the encrypted database with its Journal table where they are missing.
    Public Sub CreateDatabase()
        ' CreateDirectory does nothing for an existing folder, and IF NOT EXISTS keeps an existing
        ' table, so repeated calls leave stored documents untouched.
        Directory.CreateDirectory(PasswordFolder)
        Using conn As New SQLiteConnection(ConnectionString)
            conn.Open()
            Using cmd As New SQLiteCommand("CREATE TABLE IF NOT EXISTS Journal (ID INTEGER PRIMARY KEY AUTOINCREMENT, DocName TEXT, JournalData TEXT)", conn)
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

End Module
