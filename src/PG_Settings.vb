Imports System.IO

Module PG_Settings
    Public EncryptKey As String = "ENCRYPTION_KEY_PLACEHOLDER"

    Public UserName As String = System.Environment.UserName
    Public PasswordFolder As String = System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\HSPI"
    Private ReadOnly Location As String = PasswordFolder


    Private ReadOnly FileName As String = "HSPI.db"

    Public FullPath As String = Path.Combine(Location, FileName)


    Public ConnectionString As String = $"Data Source = {FullPath};Password=DATABASE_PASSWORD_PLACEHOLDER;"


End Module
