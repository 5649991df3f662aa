Imports System.Data.SQLite
Imports Xunit

' The forms are the program's default instances, as its own code reaches them; each test has a vault of its own.
Public Class PasswordKeeperTests
    Implements IDisposable

    ''' <summary>
    ''' Holds the project's My.Forms so a test can reset a default instance by assigning Nothing,
    ''' after which the next read creates a fresh form.
    ''' </summary>
    Private ReadOnly Forms As PasswordKeeper.My.MyProject.MyForms = PasswordKeeper.My.MyProject.Forms
    ''' <summary>
    ''' A new folder name for each test instance, which gives each test its own vault.db.
    ''' </summary>
    Private ReadOnly dir As String = IO.Path.Combine(IO.Path.GetTempPath(), "pk-" & Guid.NewGuid().ToString())

    Public Sub New()
        ' Assigning Nothing disposes any earlier Main, so the next line sets sPath on a fresh one
        ' before its Load can run.
        Forms.Main = Nothing
        Forms.Main.sPath = dir
        ' A new vault holds no root pass; this one gets the one chosen at the first start.
        Assert.Equal("", Forms.Main.GetRootPass())
        ' It is encrypted with Main's own settings so that GetRootPass in Main_Load decrypts it to
        ' s3cret and every Start meets the login instead of the first-start prompt.
        Vault("INSERT INTO root (pass) VALUES (@value)", Forms.Main.Encrypt("s3cret", Forms.Main.passPhrase, Forms.Main.saltValue, Forms.Main.hashAlgorithm, Forms.Main.passwordIterations, Forms.Main.initVector, Forms.Main.keySize))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Forms.Main = Nothing
        ' File.Delete does not throw when the file is absent.
        IO.File.Delete(dir & "\vault.db")
    End Sub

    ' Runs sql on the vault as EditEntry opens it, with @value bound.
    Private Function Vault(ByVal sql As String, Optional ByVal value As String = "") As Object
        Dim con As New SQLiteConnection("Data Source=" & dir & "\vault.db;")
        con.Open()
        Dim cmd As SQLiteCommand = con.CreateCommand()
        cmd.CommandText = sql
        cmd.Parameters.AddWithValue("@value", value)
        ' ExecuteScalar serves both the inserts and the single-value SELECTs the tests run, giving
        ' the first column of the first row for a SELECT.
        Dim result As Object = cmd.ExecuteScalar()
        con.Close()
        Return result
    End Function

    Private Function Decrypt(ByVal cipherText As String) As String
        ' It uses the same settings as AddButton_Click, so a stored pass decrypts back to its
        ' plain text.
        Return Forms.Main.Decrypt(cipherText, Forms.Main.passPhrase, Forms.Main.saltValue, Forms.Main.hashAlgorithm, Forms.Main.passwordIterations, Forms.Main.initVector, Forms.Main.keySize)
    End Function

    ' Starts the vault window anew; its modal login is answered with pass, or closed when pass is Nothing
    ' as by its title-bar button. A login that the answer leaves open is closed too, and fails the test.
    Private Function Start(ByVal pass As String) As PasswordKeeper.Main
        ' Clearing both default instances makes Main's Load run again and gives it a new
        ' LoginForm1 whose Pass box is empty.
        Forms.Main = Nothing
        Forms.LoginForm1 = Nothing
        Dim m As PasswordKeeper.Main = Forms.Main
        m.sPath = dir
        ' It is read before Show so the handler holds the same default instance that Main_Load
        ' shows as a dialog.
        Dim login As PasswordKeeper.LoginForm1 = Forms.LoginForm1
        Dim visits As Integer = 0
        Dim answer As EventHandler = Sub()
                                         ' Idle also fires while no login is on screen, and such
                                         ' calls are not counted.
                                         If Not login.Visible Then Return
                                         visits += 1
                                         ' A second visit means the first answer left the login
                                         ' open, so it is closed to let the test end and visits of
                                         ' 2 fails the assert below.
                                         If pass Is Nothing OrElse visits > 1 Then
                                             login.Close()
                                         Else
                                             login.Pass.Text = pass
                                             login.OK.PerformClick()
                                         End If
                                     End Sub
        AddHandler Application.Idle, answer
        ' Show runs Main_Load at once, and its modal ShowDialog pumps messages, which raises Idle
        ' and lets the handler answer.
        m.Show()
        RemoveHandler Application.Idle, answer
        ' Handles messages left over from Load, such as a close requested there, before the test
        ' checks Visible.
        Application.DoEvents()
        ' Exactly one answered login is required: Start(Nothing), for example, closes it on visit
        ' 1, and Main_Load then finds "" unequal to s3cret.
        Assert.Equal(1, visits)
        Return m
    End Function

    Private Sub AddEntry(ByVal site As String, ByVal user As String, ByVal pass As String)
        Forms.Main.AppAdd.Text = site
        Forms.Main.UserAdd.Text = user
        Forms.Main.PassAdd.Text = pass
        Forms.Main.AddButton.PerformClick()
    End Sub

    Private Function Rows(ByVal m As PasswordKeeper.Main) As String()
        ' One string per list item, with site, user and password joined by single spaces, so "pa
        ' ss1" gives "example.org alice pa ss1".
        Return (From item As ListViewItem In m.Entries.Items Select item.Text & " " & item.SubItems(1).Text & " " & item.SubItems(2).Text).ToArray()
    End Function

    <Fact>
    Public Sub RightRootPassOpensTheVaultWithItsEntriesDecrypted()
        Start("s3cret")
        AddEntry("example.org", "alice", "pa ss1")
        AddEntry("mail.test", "bob", "hunter2")
        ' The second Start makes a fresh Main, so these rows come from FillEntries reading and
        ' decrypting the vault, not from the earlier list.
        Dim m As PasswordKeeper.Main = Start("s3cret")
        Assert.True(m.Visible)
        Assert.Equal({"example.org alice pa ss1", "mail.test bob hunter2"}, Rows(m))
    End Sub

    <Fact>
    Public Sub ClosingTheLoginWithoutTheRootPassClosesTheVault()
        Start("s3cret")
        AddEntry("example.org", "alice", "pa ss1")
        Dim m As PasswordKeeper.Main = Start(Nothing)
        Assert.False(m.Visible)
        ' The list stays empty because Main_Load returns before FillEntries.
        Assert.Empty(Rows(m))
    End Sub

    <Fact>
    Public Sub AddStoresThePasswordEncrypted()
        Dim m As PasswordKeeper.Main = Start("s3cret")
        AddEntry("example.org", "alice", "pa ss1")
        Dim stored As String = Vault("SELECT pass FROM entries WHERE entry = 'example.org'")
        ' The column holds the Base64 cipher text rather than the typed pass, yet it decrypts back
        ' to it.
        Assert.NotEqual("pa ss1", stored)
        Assert.Equal("pa ss1", Decrypt(stored))
        Assert.Equal("alice", Vault("SELECT user FROM entries WHERE entry = 'example.org'"))
        Assert.Equal({"example.org alice pa ss1"}, Rows(m))
    End Sub

    <Fact>
    Public Sub AddRefusesASiteAlreadyInTheVault()
        Dim m As PasswordKeeper.Main = Start("s3cret")
        AddEntry("example.org", "alice", "pa ss1")
        Dim refusals As Integer = 0
        Dim dismiss As EventHandler = Sub()
                                          ' ToArray copies the matches first, because closing
                                          ' forms changes Application.OpenForms while it is
                                          ' enumerated.
                                          For Each message As Form In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Text = "Error").ToArray()
                                              refusals += 1
                                              message.Close()
                                          Next
                                      End Sub
        AddHandler Application.Idle, dismiss
        ' The duplicate site must be refused exactly once, leaving both the list and the stored
        ' user as they were.
        AddEntry("example.org", "eve", "x")
        RemoveHandler Application.Idle, dismiss
        Assert.Equal(1, refusals)
        Assert.Equal({"example.org alice pa ss1"}, Rows(m))
        Assert.Equal("alice", Vault("SELECT user FROM entries WHERE entry = 'example.org'"))
    End Sub

    <Fact>
    Public Sub SaveChangesTheVaultAndTheSelectedRow()
        Dim m As PasswordKeeper.Main = Start("s3cret")
        AddEntry("example.org", "alice", "pa ss1")
        AddEntry("mail.test", "bob", "hunter2")
        ' The row is selected before Show because the edit form takes its fields from the
        ' selection, as the check of UserEdit against bob shows; Show instead of ShowDialog keeps
        ' the test running.
        m.Entries.Items(1).Selected = True
        Dim edit As PasswordKeeper.EditEntry = Forms.EditEntry
        edit.Show()
        Assert.Equal("bob", edit.UserEdit.Text)
        edit.UserEdit.Text = "robert"
        edit.PassEdit.Text = "new pass"
        edit.Save.PerformClick()
        ' Only the selected row and its vault record change, and the other stays as added.
        Assert.Equal({"example.org alice pa ss1", "mail.test robert new pass"}, Rows(m))
        Assert.Equal("robert", Vault("SELECT user FROM entries WHERE entry = 'mail.test'"))
        Assert.Equal("new pass", Decrypt(Vault("SELECT pass FROM entries WHERE entry = 'mail.test'")))
        Assert.Equal("alice", Vault("SELECT user FROM entries WHERE entry = 'example.org'"))
    End Sub

    <Fact>
    Public Sub AboutBoxShowsTitleAndVersion()
        Dim about As PasswordKeeper.AboutBox1 = Forms.AboutBox1
        about.Show()
        Assert.Equal("About PasswordKeeper", about.Text)
        ' The label must carry the assembly version of the program that contains Main.
        Assert.Equal("Version " & GetType(PasswordKeeper.Main).Assembly.GetName().Version.ToString(), about.LabelVersion.Text)
        about.Close()
    End Sub
End Class
