Imports System.IO

Public Class RuleTests
    Inherits Sandbox

    <Fact>
    Sub IniAndPreferences_DefaultWhenMissing_ReplaceInPlace()
        Dim ini As String = Path.Combine(Root, "t.ini")
        ' A missing file, section or key gives the default.
        Assert.Equal("none", readINI("Main", "P", ini, "none"))
        File.WriteAllLines(ini, {"; note", "[Main]", "P=old", "Other=1", "", "[Next]", "P=2"})
        Assert.Equal("none", readINI("Nope", "P", ini, "none"))
        Assert.Equal("none", readINI("Main", "Q", ini, "none"))
        ' Sections and keys match in any case: P is replaced in place, Q goes after the last entry
        ' of Next, and the unknown section Last is appended with its key at the end.
        writeINI("main", "p", "new", ini)
        writeINI("Next", "Q", "3", ini)
        writeINI("Last", "R", "4", ini)
        Assert.Equal({"; note", "[Main]", "p=new", "Other=1", "", "[Next]", "P=2", "Q=3", "[Last]", "R=4"}, File.ReadAllLines(ini))
        Assert.Equal("2", readINI("NEXT", "p", ini, "none"))

        ' The prefs helpers use prefs.ini in the settings folder, which initialization_APP must
        ' create before prefsSave writes.
        Assert.Equal("none", prefsGet_String("Main", "Storage", "none"))
        initialization_APP()
        prefsSave("Main", "Storage", Root)
        Assert.Equal(Root, prefsGet_String("Main", "Storage", "none"))
    End Sub

    <Fact>
    Sub Start_WithAnOwnFolderNotWritable_OffersTheDefault()
        initialization_APP()
        prefsSave("Main", "Storage", "/proc")
        Dim f As Main = Nothing
        ' An unwritable saved folder makes the start ask whether to use the default; Yes selects
        ' the default option and clears the saved Storage.
        Assert.EndsWith("Use system default?", MessageOf(Sub() f = Started(), DialogResult.Yes))
        Assert.True(f.RadioButton1.Checked)
        Assert.Equal("", prefsGet_String("Main", "Storage", Nothing))
    End Sub

    <Fact>
    Sub DiskOperations_RefuseWhatCantBeDone()
        Dim folder As String = Directory.CreateDirectory(Path.Combine(Root, "own")).FullName
        ' Opening a missing folder reports that folder, a letter already in use is refused, and
        ' the open disks are listed as one string of letters.
        Assert.Equal("Folder not available." & vbCrLf & vbCrLf & folder & "2", MessageOf(Sub() secretDisk_openDisk("V", folder & "2")))
        Assert.True(secretDisk_openDisk("V", folder))
        Assert.StartsWith("Disk letter already exists in the system", MessageOf(Sub() secretDisk_openDisk("V", folder)))
        Assert.True(secretDisk_openDisk("W", folder))
        Assert.Equal("VW", secretDisk_getOpenDisks())
        Assert.True(secretDisk_closeDisk("V"))
        Assert.Equal("W", secretDisk_getOpenDisks())
        Assert.Equal("It does not look that this disk exists. Probably, its already closed.", MessageOf(Sub() secretDisk_closeDisk("V")))
    End Sub
End Class
