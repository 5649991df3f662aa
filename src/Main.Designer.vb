<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Main
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Main))
        Me.Entries = New System.Windows.Forms.ListView
        Me.SiteColumn = New System.Windows.Forms.ColumnHeader
        Me.UserColumn = New System.Windows.Forms.ColumnHeader
        Me.PassColumn = New System.Windows.Forms.ColumnHeader
        Me.Label1 = New System.Windows.Forms.Label
        Me.AppAdd = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.UserAdd = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.PassAdd = New System.Windows.Forms.TextBox
        Me.AddButton = New System.Windows.Forms.Button
        Me.EditButton = New System.Windows.Forms.Button
        Me.AboutButton = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'Entries
        '
        Me.Entries.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.SiteColumn, Me.UserColumn, Me.PassColumn})
        Me.Entries.FullRowSelect = True
        Me.Entries.HideSelection = False
        Me.Entries.Location = New System.Drawing.Point(12, 12)
        Me.Entries.MultiSelect = False
        Me.Entries.Name = "Entries"
        Me.Entries.Size = New System.Drawing.Size(460, 200)
        Me.Entries.TabIndex = 0
        Me.Entries.UseCompatibleStateImageBehavior = False
        Me.Entries.View = System.Windows.Forms.View.Details
        '
        'SiteColumn
        '
        Me.SiteColumn.Text = "Application/Site"
        Me.SiteColumn.Width = 160
        '
        'UserColumn
        '
        Me.UserColumn.Text = "Username"
        Me.UserColumn.Width = 140
        '
        'PassColumn
        '
        Me.PassColumn.Text = "Password"
        Me.PassColumn.Width = 140
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(9, 222)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(82, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Application/Site"
        '
        'AppAdd
        '
        Me.AppAdd.Location = New System.Drawing.Point(12, 238)
        Me.AppAdd.Name = "AppAdd"
        Me.AppAdd.Size = New System.Drawing.Size(148, 20)
        Me.AppAdd.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(165, 222)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(55, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Username"
        '
        'UserAdd
        '
        Me.UserAdd.Location = New System.Drawing.Point(168, 238)
        Me.UserAdd.Name = "UserAdd"
        Me.UserAdd.Size = New System.Drawing.Size(148, 20)
        Me.UserAdd.TabIndex = 4
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(321, 222)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(53, 13)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Password"
        '
        'PassAdd
        '
        Me.PassAdd.Location = New System.Drawing.Point(324, 238)
        Me.PassAdd.Name = "PassAdd"
        Me.PassAdd.Size = New System.Drawing.Size(148, 20)
        Me.PassAdd.TabIndex = 6
        '
        'AddButton
        '
        Me.AddButton.Location = New System.Drawing.Point(12, 270)
        Me.AddButton.Name = "AddButton"
        Me.AddButton.Size = New System.Drawing.Size(75, 23)
        Me.AddButton.TabIndex = 7
        Me.AddButton.Text = "&Add"
        Me.AddButton.UseVisualStyleBackColor = True
        '
        'EditButton
        '
        Me.EditButton.Location = New System.Drawing.Point(93, 270)
        Me.EditButton.Name = "EditButton"
        Me.EditButton.Size = New System.Drawing.Size(75, 23)
        Me.EditButton.TabIndex = 8
        Me.EditButton.Text = "&Edit"
        Me.EditButton.UseVisualStyleBackColor = True
        '
        'AboutButton
        '
        Me.AboutButton.Location = New System.Drawing.Point(397, 270)
        Me.AboutButton.Name = "AboutButton"
        Me.AboutButton.Size = New System.Drawing.Size(75, 23)
        Me.AboutButton.TabIndex = 9
        Me.AboutButton.Text = "A&bout"
        Me.AboutButton.UseVisualStyleBackColor = True
        '
        'Main
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(484, 305)
        Me.Controls.Add(Me.AboutButton)
        Me.Controls.Add(Me.EditButton)
        Me.Controls.Add(Me.AddButton)
        Me.Controls.Add(Me.PassAdd)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.UserAdd)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.AppAdd)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Entries)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "Main"
        Me.Text = "PasswordKeeper"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Entries As System.Windows.Forms.ListView
    Friend WithEvents SiteColumn As System.Windows.Forms.ColumnHeader
    Friend WithEvents UserColumn As System.Windows.Forms.ColumnHeader
    Friend WithEvents PassColumn As System.Windows.Forms.ColumnHeader
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents AppAdd As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents UserAdd As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents PassAdd As System.Windows.Forms.TextBox
    Friend WithEvents AddButton As System.Windows.Forms.Button
    Friend WithEvents EditButton As System.Windows.Forms.Button
    Friend WithEvents AboutButton As System.Windows.Forms.Button
End Class
