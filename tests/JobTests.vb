Imports System.IO

''' <summary>
''' Each test drives the program's form in this process, in its own folders; Storage is the
''' program's data folder, and V: maps to its X folder.
''' </summary>
Public Class JobTests
    Inherits Sandbox

    <Fact>
    Sub Start_MakesTheStorageAndShowsTheDiskPanel()
        Dim f As Main = Started()
        Assert.True(File.Exists(Path.Combine(Storage, "Desktop.ini")))
        Assert.True(Directory.Exists(Path.Combine(Storage, "X")))
        ' The title must be the name followed by a four-part version number.
        Assert.Matches("^vihidi \d+\.\d+\.\d+\.\d+$", f.Text)
        ' A new Form carries the default icon, so a different icon shows that the program set its
        ' own.
        Assert.NotSame(New Form().Icon, f.Icon)
        Assert.True(f.ZPanel2.Visible)
        Assert.False(f.ZPanel1.Visible Or f.ZPanel3.Visible Or f.ZPanel4.Visible)
        Assert.Equal(f.ZPanel2.Size, f.ClientSize)
        Assert.Equal("Closed, invisible", f.status.Text)
    End Sub

    <Fact>
    Sub OpenAndCloseTheDisk()
        Dim f As Main = Started()
        ' Button3 opens the disk: V: must then map to the X folder, and the status and both disk
        ' controls follow.
        Assert.Equal("The virtual disk has been created.", MessageOf(AddressOf f.Button3.PerformClick))
        Assert.Equal(Path.Combine(Storage, "X"), MappedTo("V"))
        Assert.Equal("Open, visible", f.status.Text)
        Assert.True(f.LinkLabel1.Visible And f.Label6.Visible)

        ' Button4 closes it, after which V: no longer shows in the drive listing.
        Assert.Equal("The disk has been closed successfully.", MessageOf(AddressOf f.Button4.PerformClick))
        Assert.Null(MappedTo("V"))
        Assert.Equal("Closed, invisible", f.status.Text)
    End Sub

    <Fact>
    Sub LogIn()
        Dim f As Main = Started()
        f.Button1.PerformClick()
        f.pass1.Text = "secret1"
        f.pass2.Text = "secret1"
        f.Button2.PerformClick()
        ' The saved settings must not hold the password as plain text.
        Assert.DoesNotContain("secret1", File.ReadAllText(Storage & "\ini"))
        f = Started()
        Assert.True(f.ZPanel1.Visible)
        f.enterPass.Text = "abc"
        ' "abc" shows no message, while "secret", one letter short of the saved password, gets the
        ' wrong-password message and keeps the login panel shown.
        Assert.Null(MessageOf(AddressOf f.Button6.PerformClick))
        f.enterPass.Text = "secret"
        Assert.Equal("Wrong password. Indeed.", MessageOf(AddressOf f.Button6.PerformClick))
        Assert.True(f.ZPanel1.Visible)
        f.enterPass.Text = "secret1"
        ' The right password shows no message and moves on to the disk panel.
        Assert.Null(MessageOf(AddressOf f.Button6.PerformClick))
        Assert.True(f.ZPanel2.Visible)
        Assert.False(f.ZPanel1.Visible)

        ' Saved again unchanged, the password still opens the program.
        f.Button1.PerformClick()
        f.Button2.PerformClick()
        f = Started()
        f.enterPass.Text = "secret1"
        Assert.Null(MessageOf(AddressOf f.Button6.PerformClick))
    End Sub

    <Fact>
    Sub Settings_RefusedWhileTheDiskIsOpen()
        Dim f As Main = Started()
        MessageOf(AddressOf f.Button3.PerformClick)
        ' While the disk is open, Button1 refuses the settings and the disk panel stays; once
        ' Button4 closes the disk, the settings panel replaces it.
        Assert.Equal("Virtual disk V:\ exists, please, close virtual disk first.", MessageOf(AddressOf f.Button1.PerformClick))
        Assert.True(f.ZPanel2.Visible)
        MessageOf(AddressOf f.Button4.PerformClick)
        f.Button1.PerformClick()
        Assert.True(f.ZPanel3.Visible)
        Assert.False(f.ZPanel2.Visible)
    End Sub

    <Fact>
    Sub Save_ThePassword()
        Dim f As Main = Started()
        f.Button1.PerformClick()
        f.pass1.Text = "abcd"
        f.pass2.Text = "abcd"
        ' Length is checked first, so four letters are refused even when both fields match; the
        ' match comes next, and a valid pair saves with no message so that the next start asks for
        ' it.
        Assert.Equal("Too short password.", MessageOf(AddressOf f.Button2.PerformClick))
        f.pass1.Text = "secret1"
        Assert.Equal("First password does not match the second one.", MessageOf(AddressOf f.Button2.PerformClick))
        f.pass2.Text = "secret1"
        Assert.Null(MessageOf(AddressOf f.Button2.PerformClick))
        Assert.True(f.ZPanel2.Visible)
        Assert.True(Started().ZPanel1.Visible)

        f.Button1.PerformClick()
        ' An empty password is saved as an empty P entry, and the next start goes straight to the
        ' disk panel.
        f.pass1.Text = ""
        f.Button2.PerformClick()
        Assert.Equal("", readINI("Main", "P", Storage & "\ini", Nothing))
        Assert.True(Started().ZPanel2.Visible)
    End Sub

    <Fact>
    Sub Save_TheAutostart()
        Dim f As Main = Started()
        f.Button1.PerformClick()
        f.CheckBox1.Checked = True
        f.Button2.PerformClick()
        Dim run As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Run")
        ' Autostart is a value under the user's Run key whose command ends with the connectDisk
        ' argument; the next start shows the box checked, and unchecking it is kept too.
        Assert.Contains(run.GetValueNames, Function(name) CStr(run.GetValue(name)).EndsWith(""" connectDisk"))
        Assert.True(Started().CheckBox1.Checked)

        f.Button1.PerformClick()
        f.CheckBox1.Checked = False
        f.Button2.PerformClick()
        Assert.False(Started().CheckBox1.Checked)
    End Sub

    <Fact>
    Sub Save_AnOwnFolderThatCantBeUsed()
        Dim f As Main = Started()
        f.Button1.PerformClick()
        f.RadioButton2.Checked = True
        Assert.Null(MessageOf(AddressOf f.Button2.PerformClick))
        ' With the own-folder option chosen, an unwritable folder is refused, the settings panel
        ' stays shown and no Storage is saved.
        f.TextBox1.Text = "/proc"
        Assert.Equal("Folder not writable.", MessageOf(AddressOf f.Button2.PerformClick))
        Assert.True(f.ZPanel3.Visible)
        Assert.Equal("", prefsGet_String("Main", "Storage", ""))
    End Sub

    <Fact>
    Sub BrowseForAnOwnFolder()
        Dim f As Main = Started()
        f.Button1.PerformClick()
        f.FolderBrowserDialog1.SelectedPath = Root
        ' The answer clicks OK in the folder dialog once it appears, so the chosen path lands in
        ' TextBox1 and selects the own-folder option.
        Answering(AddressOf f.Button5.PerformClick, Sub(dialog) dialog.Controls.OfType(Of Button).First(Function(b) b.Text = "OK").PerformClick())
        Assert.Equal(Root, f.TextBox1.Text)
        Assert.True(f.RadioButton2.Checked)
    End Sub

    <Fact>
    Sub WebsiteLink_GoesToTheSiteItShows()
        Assert.Equal("https://" & Started().LinkLabel2.Text & "/", getURL_forJump2WebViaBrowser("site"))
    End Sub
End Class
