Imports System.IO
Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' Each test works in its own folders: the drive table of the subst stand-in (the current
' directory) and the user's data and settings (XDG_DATA_HOME, XDG_CONFIG_HOME).
Public MustInherit Class Sandbox
    Implements IDisposable

    Protected ReadOnly Root As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    Protected ReadOnly Storage As String = Path.Combine(Root, "data", "SysFX.{d20ea4e1-3957-11d2-a40b-0c5020524153}")
    Private ReadOnly oldDirectory As String = Environment.CurrentDirectory
    Private ReadOnly forms As New List(Of Form)

    Protected Sub New()
        Directory.CreateDirectory(Path.Combine(Root, "drives"))
        Environment.SetEnvironmentVariable("XDG_DATA_HOME", Path.Combine(Root, "data"))
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", Path.Combine(Root, "config"))
        Environment.CurrentDirectory = Path.Combine(Root, "drives")
    End Sub

    ' The program's form, started as the program starts it (Load runs on Show).
    Protected Function Started() As Main
        Dim f As New Main
        forms.Add(f)
        f.Show()
        Return f
    End Function

    ' Runs the action and hands the modal window that it shows, if any, to answer.
    Protected Shared Sub Answering(action As Action, answer As Action(Of Form))
        Using timer As New Timer With {.Interval = 50}
            AddHandler timer.Tick,
                Sub()
                    Dim dialog As Form = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.Modal)
                    If dialog IsNot Nothing Then timer.Stop() : answer(dialog)
                End Sub
            timer.Start()
            action()
        End Using
    End Sub

    ' Runs the action, answers the message box that it shows, and gives that box's text
    ' (Nothing when it shows none).
    Protected Shared Function MessageOf(action As Action, Optional result As DialogResult = DialogResult.OK) As String
        Dim text As String = Nothing
        Answering(action, Sub(box)
                              text = box.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box)
                              box.DialogResult = result
                          End Sub)
        Return text
    End Function

    ' The folder that the stand-in's listing gives for the drive, or Nothing when it is not mapped.
    Protected Shared Function MappedTo(drive As String) As String
        Dim listing As New ProcessStartInfo("/subst.exe") With {.UseShellExecute = False, .RedirectStandardOutput = True}
        For Each line As String In Process.Start(listing).StandardOutput.ReadToEnd.Split(vbLf)
            If line.StartsWith(drive & ":\: => ") Then Return line.Substring(8).TrimEnd(vbCr)
        Next
        Return Nothing
    End Function

    Private Shared ReadOnly program As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "vihidi.exe")
    Private ReadOnly copies As New List(Of Process)

    ' The built program, started as its own process here, with these arguments.
    Protected Function Run(Optional args As String = "") As Process
        Dim copy As Process = Process.Start(New ProcessStartInfo("mono", """" & program & """ " & args) With {.UseShellExecute = False})
        copies.Add(copy)
        Return copy
    End Function

    ' What xdotool prints for these arguments.
    Protected Shared Function Xdotool(args As String) As String
        Dim tool As Process = Process.Start(New ProcessStartInfo("timeout", "30 xdotool " & args) With {.UseShellExecute = False, .RedirectStandardOutput = True})
        Return tool.StandardOutput.ReadToEnd.Trim
    End Function

    ' The shown window of the program's own process (the forms of the tests carry another version), when one comes.
    Protected Shared Function ProgramWindow() As String
        Dim title As String = "^vihidi " & FileVersionInfo.GetVersionInfo(program).FileVersion.Replace(".", "\.") & "$"
        Return Xdotool("search --sync --onlyvisible --name """ & title & """")
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each copy As Process In copies.Where(Function(c) Not c.HasExited)
            copy.Kill()
            copy.WaitForExit()
        Next
        For Each f As Form In forms
            f.Dispose()
        Next
        Application.DoEvents()
        Environment.CurrentDirectory = oldDirectory
        For Each link As String In Directory.GetFileSystemEntries(Path.Combine(Root, "drives"))
            File.Delete(link)
        Next
        Directory.Delete(Root, True)
    End Sub
End Class
