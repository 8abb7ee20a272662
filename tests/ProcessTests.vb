Imports System.IO

Public Class ProcessTests
    Inherits Sandbox

    <Fact>
    Sub Start_ASecondCopyClosesAtOnce()
        ' A second copy started after the first one's window shows must exit within 30 seconds,
        ' while the first keeps running.
        Dim first As Process = Run()
        ProgramWindow()
        Dim second As Process = Run()
        Assert.True(second.WaitForExit(30000))
        Assert.False(first.HasExited)
    End Sub

    <Fact>
    Sub ConnectDisk_MapsTheDiskWithNoWindowAndEnds()
        ' With no password saved, connectDisk maps V: to the X folder and exits on its own.
        Assert.True(Run("connectDisk").WaitForExit(60000))
        Assert.Equal(Path.Combine(Storage, "X"), MappedTo("V"))
    End Sub

    <Fact>
    Sub ConnectDisk_WithAPassword_StartsAsUsual()
        Directory.CreateDirectory(Storage)
        ' With a password saved, connectDisk maps nothing and the program waits at its window.
        writeINI("Main", "P", "secret1", Storage & "\ini")
        Dim program As Process = Run("connectDisk")
        ProgramWindow()
        Assert.False(program.HasExited)
        Assert.Null(MappedTo("V"))
    End Sub

    <Fact>
    Sub Save_ANewStorage_ClosesTheDisksAndStartsAgain()
        Dim own As String = Directory.CreateDirectory(Path.Combine(Root, "own")).FullName
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", Path.Combine(Root, "layout"))
        Dim layout As Main = Started()
        ' Button centres are measured on a form started in this process with a separate config
        ' folder, then replayed as clicks on the program's window.
        Dim clicks As String() = (From c As Control In {layout.Button1, layout.RadioButton1, layout.Button2}
                                  Select (c.Left + c.Width \ 2) & " " & (c.Top + c.Height \ 2)).ToArray
        layout.Close()
        Application.DoEvents()
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", Path.Combine(Root, "config"))
        initialization_APP()
        prefsSave("Main", "Storage", own)
        Process.Start("/subst.exe", "W: """ & own & """").WaitForExit()

        Dim first As Process = Run()
        Dim window As String = ProgramWindow()
        For Each point As String In clicks
            Xdotool("mousemove --window " & window & " " & point & " click 1")
            Threading.Thread.Sleep(500)
        Next
        ' Saving the default storage makes the program unmap W:, clear the saved Storage and exit,
        ' after which a new window of the program appears.
        Assert.True(first.WaitForExit(60000))
        Assert.Null(MappedTo("W"))
        Assert.Equal("", prefsGet_String("Main", "Storage", Nothing))
        Dim again As String = ProgramWindow()
        Assert.NotEqual("", again)
        Xdotool("windowkill " & again)
    End Sub
End Class
