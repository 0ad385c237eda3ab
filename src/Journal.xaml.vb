Imports System.ComponentModel
Imports System.Data.SQLite
Imports System.Windows
Imports System.Windows.Controls

Imports DevExpress.XtraRichEdit
Imports DevExpress.XtraRichEdit.API.Native

Public Class Journal
    ''' <summary>
    ''' SelectedDocID holds the ID of the row shown in the editor, and 9999999 means no row is
    ''' selected. With that value, SaveUpdate inserts a new row and the delete button refuses to
    ''' act, so every reset path sets it back to 9999999.
    ''' </summary>
    Dim SelectedDocID As Integer = 9999999
    Private Sub Window_Loaded(sender As Object, e As RoutedEventArgs)

        ' Hiding the editor's own Save and New commands leaves the window's buttons, through
        ' SaveUpdate, as the way to store a document in the database.
        rte1.Options.Behavior.Save = DocumentCapability.Hidden
        rte1.Options.Behavior.CreateNew = DocumentCapability.Hidden

        ' The spell-check culture is read from settings here, and Window_Closing writes the
        ' current culture name back.
        rte1.SpellChecker.Culture = New System.Globalization.CultureInfo(My.Settings.SCCulture)

        rte1.SpellChecker.SpellCheckMode = DevExpress.XtraSpellChecker.SpellCheckMode.AsYouType

        LoadDocs()

    End Sub
    ''' <summary>
    ''' The culture is saved before the unsaved-changes check. The close is never cancelled, so
    ''' answering No discards the edits. For an existing document, SaveUpdate asks a second
    ''' confirmation question.
    ''' </summary>
    Private Sub Window_Closing(sender As Object, e As CancelEventArgs)
        My.Settings.SCCulture = rte1.SpellChecker.Culture.Name

        My.Settings.Save()

        If rte1.Modified Then
            Dim result As MessageBoxResult = MessageBox.Show("Would you like to save your changes?", "Save Changes", MessageBoxButton.YesNo, MessageBoxImage.Question)
            If result = MessageBoxResult.Yes Then
                SaveUpdate()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Binds the list box to ID and DocName, sorted by name, so the list shows names while
    ''' SelectedValue yields the ID that LbDocList_SelectionChanged looks up. The adapter opens and
    ''' closes the connection itself, and any error is shown in a message box.
    ''' </summary>
    Private Sub LoadDocs()
        Try
            Using conn As New SQLiteConnection(ConnectionString)
                Using cmd As New SQLiteCommand("Select ID,DocName from Journal order by DocName")
                    Using da As New SQLiteDataAdapter
                        cmd.Connection = conn
                        da.SelectCommand = cmd
                        Using dt As New DataTable
                            da.Fill(dt)
                            lbDocList.ItemsSource = dt.DefaultView
                            lbDocList.DisplayMemberPath = "DocName"
                            lbDocList.SelectedValuePath = "ID"
                        End Using
                    End Using
                End Using
            End Using
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub
    ''' <summary>
    ''' False returns the whole document as RTF and True returns plain text. The flag is only read,
    ''' and only False is passed here.
    ''' </summary>
    Private Function GetDocumentData(ByRef RTF_Or_Text As Boolean) As String

        If RTF_Or_Text = False Then
            Return rte1.Document.GetRtfText(rte1.Document.Range)
        Else
            Return rte1.Document.GetText(rte1.Document.Range)
        End If

    End Function
    Private Sub SimpleButton_Click(sender As Object, e As RoutedEventArgs)
        SaveUpdate()

    End Sub
    Private Sub SaveUpdate()
        Try

            Using conn As New SQLiteConnection(ConnectionString)
                conn.Open()

                ' The sentinel ID means the editor holds a new document, so it is inserted without
                ' asking. Otherwise the user confirms, and the row with SelectedDocID is updated.
                If SelectedDocID = 9999999 Then
                    Dim SQLString As String = "INSERT INTO Journal (DocName, JournalData)VALUES (@DocName,@JournalData)"

                    Using cmd As New SQLiteCommand(SQLString, conn)
                        cmd.Parameters.Add(New SQLiteParameter("@DocName", tbDocName.Text))
                        ' The RTF is zipped and then encrypted. LbDocList_SelectionChanged
                        ' decrypts and then unzips, so the two orders must stay mirrored.
                        cmd.Parameters.Add(New SQLiteParameter("@JournalData", TDES_Encryption.Encrypt(TDES_Encryption.Zip(GetDocumentData(False)), "")))
                        cmd.ExecuteNonQuery()
                    End Using
                Else

                    Dim result As MessageBoxResult = MessageBox.Show("Are you sure you want to save the changes to " & tbDocName.Text & "?", "Save Changes", MessageBoxButton.YesNo, MessageBoxImage.Question)

                    If result = MessageBoxResult.Yes Then
                        Dim SQLString As String = "UPDATE Journal SET DocName=@DocName, JournalData=@JournalData
                           where ID = @ID"

                        Using cmd As New SQLiteCommand(SQLString, conn)

                            cmd.Parameters.Add(New SQLiteParameter("@DocName", tbDocName.Text))
                            cmd.Parameters.Add(New SQLiteParameter("@JournalData", TDES_Encryption.Encrypt(TDES_Encryption.Zip(GetDocumentData(False)), "")))
                            cmd.Parameters.Add(New SQLiteParameter("@ID", SelectedDocID))

                            cmd.ExecuteNonQuery()

                        End Using
                    Else
                        ' Answering No leaves the name, text and selection as they are, because
                        ' leaving here skips the reset below.
                        Exit Sub
                    End If
                End If
            End Using
            'Get tree back to ground zero
            LoadDocs()
            ' After a save, the editor returns to the new-document state. Setting SelectedIndex to
            ' -1 raises SelectionChanged, which returns at once for -1, so nothing is reloaded.
            tbDocName.Text = ""
            rte1.DocumentSource = Nothing
            SelectedDocID = 9999999
            lbDocList.SelectedIndex = -1
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Clears the editor and selection and focuses the name box, so the next save inserts a new
    ''' row.
    ''' </summary>
    Private Sub SimpleButton_Click_1(sender As Object, e As RoutedEventArgs)
        tbDocName.Text = ""
        rte1.DocumentSource = Nothing
        SelectedDocID = 9999999
        tbDocName.Focus()
        lbDocList.SelectedIndex = -1
    End Sub

    Private Sub SimpleButton_Click_2(sender As Object, e As RoutedEventArgs)
        Try
            If SelectedDocID = 9999999 Then
                MsgBox("Please select the document you want to delete.", MsgBoxStyle.Information)
                ' Exit Try leaves the whole block, so no confirmation or delete follows.
                Exit Try
            End If

            Dim result As MessageBoxResult = MessageBox.Show("Are you sure you want to delete this document?", "Delete Document", MessageBoxButton.YesNo, MessageBoxImage.Question)

            If result = MessageBoxResult.Yes Then

                Using conn As New SQLiteConnection(ConnectionString)
                    conn.Open()

                    Dim SQLString As String = "Delete From Journal where ID = @ID"

                    Using cmd As New SQLiteCommand(SQLString, conn)
                        cmd.Parameters.Add(New SQLiteParameter("@ID", SelectedDocID))
                        cmd.ExecuteNonQuery()
                    End Using
                End Using


                'Get tree back to ground zero
                LoadDocs()
                tbDocName.Text = ""
                rte1.DocumentSource = Nothing
                SelectedDocID = 9999999
                lbDocList.SelectedIndex = -1
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the chosen row by its ID. Since ID is the primary key, the loop runs at most once, and
    ''' it sets SelectedDocID so that a later save updates this row instead of inserting one.
    ''' </summary>
    Private Sub LbDocList_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles lbDocList.SelectionChanged
        Try
            ' Resets set SelectedIndex to -1, and skipping here avoids reading a SelectedValue
            ' that is Nothing.
            If lbDocList.SelectedIndex = -1 Then Exit Try

            Using conn As New SQLiteConnection(ConnectionString)
                Using cmd As New SQLiteCommand("Select * from Journal WHERE ID = @ID")
                    cmd.Parameters.Add(New SQLiteParameter("@ID", lbDocList.SelectedValue.ToString))
                    Using da As New SQLiteDataAdapter
                        cmd.Connection = conn
                        da.SelectCommand = cmd
                        Using dt As New DataTable
                            da.Fill(dt)

                            For Each r As DataRow In dt.Rows
                                SelectedDocID = CInt(r("ID"))
                                tbDocName.Text = CStr(r("DocName"))
                                ' Reverses the save path: decrypt the stored text, unzip it, then
                                ' hand the result to the editor.
                                rte1.DocumentSource = TDES_Encryption.UnZip(TDES_Encryption.Decrypt(CStr(r("JournalData")), ""))

                            Next
                        End Using
                    End Using
                End Using
            End Using
        Catch ex As Exception
            ' Unlike the other handlers, this one shows the full exception text, not just the
            ' message.
            MsgBox(ex.ToString, MsgBoxStyle.Critical)
        End Try
    End Sub
End Class
