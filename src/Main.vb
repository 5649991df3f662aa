''' <summary>
''' Keeps site, user name and password entries in a SQLite file named vault.db under sPath, behind a
''' root pass. On load, Main_Load does one of two things: when the vault has no root pass it asks
''' for one and stores it, and otherwise it shows LoginForm1 and closes unless the typed pass
''' matches the stored one. Only after that does FillEntries list the entries. Every database step
''' opens its own connection through OpenVault, which also makes the tables, and disposes it when
''' done. Passwords and the root pass go through Encrypt before storage and Decrypt after reading,
''' and both rebuild the same AES key from the public fields each time, so those fields must stay
''' unchanged for a vault to stay readable.
''' </summary>
Public Class Main

    ' The program's icon, which the dialogs take as theirs.
    Public ReadOnly Property ico() As Icon
        Get
            Return Me.Icon
        End Get
    End Property

    ' The folder of vault.db.
    Public sPath As String = Application.StartupPath

    ' The key of the stored passwords and of the root pass.
    Public passPhrase As String = "PasswordKeeper vault"
    Public saltValue As String = "vault.db entries"
    ''' <summary>
    ''' hashAlgorithm goes into HashAlgorithmName for the key derivation, so it must name a hash
    ''' that Rfc2898DeriveBytes accepts, and passwordIterations is that derivation's iteration
    ''' count.
    ''' </summary>
    Public hashAlgorithm As String = "SHA256"
    Public passwordIterations As Integer = 1000
    ''' <summary>
    ''' Cipher uses the UTF-8 bytes of initVector as the AES IV, and Aes needs exactly 16 bytes
    ''' there or setting IV throws.
    ''' </summary>
    Public initVector As String = "PasswordKeeperIV"
    ''' <summary>
    ''' keySize is in bits: Cipher takes keySize \ 8 bytes, so 256 gives a 32-byte key; changing it
    ''' or any field above makes entries stored earlier fail to decrypt.
    ''' </summary>
    Public keySize As Integer = 256

    Private Sub Main_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' An empty result means the root table has no row, since the check below ends the program
        ' before an empty pass could be stored.
        If GetRootPass() = "" Then
            ' A new vault: the root pass is chosen once; without one the program ends.
            Dim rootPass As String = InputBox("Choose the root pass of the new vault.", "PasswordKeeper")
            ' InputBox returns "" when cancelled as well as when left blank, so both end the
            ' program.
            If rootPass = "" Then
                Me.Close()
                Return
            End If
            ' OpenVault has just made the root table if it was missing, so the insert finds it;
            ' the root pass is stored encrypted in the same way as entry passwords.
            Using con As Data.SQLite.SQLiteConnection = OpenVault(), cmd As Data.SQLite.SQLiteCommand = con.CreateCommand
                cmd.CommandText = "INSERT INTO root (pass) VALUES (@pass)"
                cmd.Parameters.AddWithValue("@pass", Encrypt(rootPass, passPhrase, saltValue, hashAlgorithm, passwordIterations, initVector, keySize))
                cmd.ExecuteNonQuery()
            End Using
        Else
            ' However the login closes, the vault window stays only with the right pass.
            LoginForm1.ShowDialog()
            ' The typed text must equal the decrypted stored pass exactly, case included, and an
            ' empty Pass box never matches because no empty root pass is ever stored.
            If LoginForm1.Pass.Text <> GetRootPass() Then
                Me.Close()
                Return
            End If
        End If
        ' Reached only with a root pass just chosen or just matched.
        FillEntries()
    End Sub

    Private Sub FillEntries()
        Using con As Data.SQLite.SQLiteConnection = OpenVault(), cmd As Data.SQLite.SQLiteCommand = con.CreateCommand
            cmd.CommandText = "SELECT entry, user, pass FROM entries"
            Using reader As Data.SQLite.SQLiteDataReader = cmd.ExecuteReader()
                While reader.Read()
                    ' Each row becomes a list item with site, user and decrypted password as its
                    ' columns, so the list shows passwords in plain text; a value that Decrypt
                    ' cannot read throws and stops the load.
                    Entries.Items.Add(New ListViewItem(New String() {reader("entry"), reader("user"), Decrypt(reader("pass"), passPhrase, saltValue, hashAlgorithm, passwordIterations, initVector, keySize)}))
                End While
            End Using
        End Using
    End Sub

    ' Opens vault.db as EditEntry does, and makes its tables when it is new.
    Private Function OpenVault() As Data.SQLite.SQLiteConnection
        Dim con As New Data.SQLite.SQLiteConnection
        con.ConnectionString = "Data Source=" & sPath & "\vault.db;"
        con.Open()
        Using cmd As Data.SQLite.SQLiteCommand = con.CreateCommand
            ' IF NOT EXISTS makes this harmless on every open, so callers can rely on both tables
            ' with no separate setup step, and System.Data.SQLite creates vault.db on its first
            ' open.
            cmd.CommandText = "CREATE TABLE IF NOT EXISTS entries (entry TEXT, user TEXT, pass TEXT);" & _
                "CREATE TABLE IF NOT EXISTS root (pass TEXT)"
            Try
                cmd.ExecuteNonQuery()
            Catch
                ' The caller's Using never receives the connection on failure, so it is closed
                ' here before rethrowing.
                con.Close()
                Throw
            End Try
        End Using
        ' The caller owns the open connection and must dispose it.
        Return con
    End Function

    ' The root pass kept in the vault, or "" when the vault holds none.
    Public Function GetRootPass() As String
        Dim pass As Object
        Using con As Data.SQLite.SQLiteConnection = OpenVault(), cmd As Data.SQLite.SQLiteCommand = con.CreateCommand
            cmd.CommandText = "SELECT pass FROM root"
            ' ExecuteScalar gives Nothing when root has no row, and otherwise the pass of the
            ' first row.
            pass = cmd.ExecuteScalar()
        End Using
        If pass Is Nothing Then Return ""
        Return Decrypt(pass, passPhrase, saltValue, hashAlgorithm, passwordIterations, initVector, keySize)
    End Function

    Public Function Encrypt(ByVal plainText As String, ByVal passPhrase As String, ByVal saltValue As String, ByVal hashAlgorithm As String, ByVal passwordIterations As Integer, ByVal initVector As String, ByVal keySize As Integer) As String
        Dim bytes As Byte() = System.Text.Encoding.UTF8.GetBytes(plainText)
        ' Cipher builds a fresh AES object on each call, and from the same fields it yields the
        ' same key and IV, so what Encrypt writes is what Decrypt can read.
        bytes = Cipher(passPhrase, saltValue, hashAlgorithm, passwordIterations, initVector, keySize).CreateEncryptor().TransformFinalBlock(bytes, 0, bytes.Length)
        ' Base64 makes the cipher bytes storable in the TEXT column.
        Return Convert.ToBase64String(bytes)
    End Function

    Public Function Decrypt(ByVal cipherText As String, ByVal passPhrase As String, ByVal saltValue As String, ByVal hashAlgorithm As String, ByVal passwordIterations As Integer, ByVal initVector As String, ByVal keySize As Integer) As String
        ' Text that is not Base64 makes FromBase64String throw before any decryption.
        Dim bytes As Byte() = Convert.FromBase64String(cipherText)
        bytes = Cipher(passPhrase, saltValue, hashAlgorithm, passwordIterations, initVector, keySize).CreateDecryptor().TransformFinalBlock(bytes, 0, bytes.Length)
        Return System.Text.Encoding.UTF8.GetString(bytes)
    End Function

    ' AES in CBC mode, its key of keySize bits derived from passPhrase and saltValue.
    Private Function Cipher(ByVal passPhrase As String, ByVal saltValue As String, ByVal hashAlgorithm As String, ByVal passwordIterations As Integer, ByVal initVector As String, ByVal keySize As Integer) As Security.Cryptography.SymmetricAlgorithm
        ' PBKDF2 over passPhrase with the UTF-8 bytes of saltValue is deterministic, so every call
        ' derives the same key from the same fields.
        Dim key As New Security.Cryptography.Rfc2898DeriveBytes(passPhrase, System.Text.Encoding.UTF8.GetBytes(saltValue), passwordIterations, New Security.Cryptography.HashAlgorithmName(hashAlgorithm))
        Dim aes As Security.Cryptography.Aes = Security.Cryptography.Aes.Create()
        aes.Key = key.GetBytes(keySize \ 8)
        aes.IV = System.Text.Encoding.UTF8.GetBytes(initVector)
        Return aes
    End Function

    Private Sub AddButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddButton.Click
        Using con As Data.SQLite.SQLiteConnection = OpenVault(), cmd As Data.SQLite.SQLiteCommand = con.CreateCommand
            ' EditEntry's UPDATE matches on the site, so a site is kept once.
            cmd.CommandText = "SELECT COUNT(*) FROM entries WHERE entry = @entry"
            ' @entry stays bound on cmd, so the INSERT below reuses it alongside @user and @pass.
            cmd.Parameters.AddWithValue("@entry", AppAdd.Text)
            ' COUNT(*) is compared late-bound with 0, and any match, however many, refuses the
            ' add.
            If cmd.ExecuteScalar() > 0 Then
                MessageBox.Show(AppAdd.Text & " is already in the vault.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                cmd.CommandText = "INSERT INTO entries (entry, user, pass) VALUES (@entry, @user, @pass)"
                cmd.Parameters.AddWithValue("@user", UserAdd.Text)
                cmd.Parameters.AddWithValue("@pass", Encrypt(PassAdd.Text, passPhrase, saltValue, hashAlgorithm, passwordIterations, initVector, keySize))
                cmd.ExecuteNonQuery()
                ' The list gets the typed plain password, which is what FillEntries would show
                ' after decrypting it.
                Entries.Items.Add(New ListViewItem(New String() {AppAdd.Text, UserAdd.Text, PassAdd.Text}))
            End If
        End Using
    End Sub

    Private Sub EditButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EditButton.Click
        ' EditEntry's load reads the selected row.
        If Entries.SelectedItems.Count > 0 Then EditEntry.ShowDialog()
    End Sub

    Private Sub AboutButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutButton.Click
        AboutBox1.ShowDialog()
    End Sub
End Class
