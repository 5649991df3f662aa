''' <summary>
''' Lets the user change the user name and password of the first selected row in Main.Entries. Load
''' copies that row's three columns into the text boxes. It locks the entry name, because Save uses
''' it as the key of the UPDATE. Save writes the user and the encrypted password to vault.db in
''' Main.sPath, then copies the new values into the list row. The form needs at least one selected
''' row when it opens.
''' </summary>
Public Class EditEntry

    Private Sub EditEntry_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Icon = Main.ico
        AppEdit.Enabled = False
        AppEdit.Text = Main.Entries.SelectedItems.Item(0).Text
        UserEdit.Text = Main.Entries.SelectedItems.Item(0).SubItems(1).Text
        PassEdit.Text = Main.Entries.SelectedItems.Item(0).SubItems(2).Text
    End Sub

    Private Sub Save_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Save.Click
        Using con As New Data.SQLite.SQLiteConnection
            con.ConnectionString = "Data Source=" & Main.sPath & "\vault.db;"
            con.Open()
            Using cmd As Data.SQLite.SQLiteCommand = con.CreateCommand

                cmd.CommandText = "UPDATE entries SET user = @user, pass = @pass WHERE entry = @entry"
                cmd.Parameters.AddWithValue("@user", UserEdit.Text)
                cmd.Parameters.AddWithValue("@pass", Main.Encrypt(PassEdit.Text, Main.passPhrase, Main.saltValue, Main.hashAlgorithm, Main.passwordIterations, Main.initVector, Main.keySize))
                cmd.Parameters.AddWithValue("@entry", AppEdit.Text)
                cmd.ExecuteNonQuery()
            End Using
        End Using

        ' If the database update throws, these lines never run, so the list keeps its old values.
        Main.Entries.SelectedItems.Item(0).SubItems(1).Text = UserEdit.Text
        Main.Entries.SelectedItems.Item(0).SubItems(2).Text = PassEdit.Text

        Me.Close()
    End Sub

    Private Sub Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel.Click
        Me.Close()
    End Sub
End Class
