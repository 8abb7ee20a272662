''' <summary>
''' Start-up helpers, panel switching and a small INI reader and writer for the program's form. The
''' start-up check holds a lock on a file in the per-user settings folder to learn whether another
''' copy is running. readINI and writeINI both load the file through readINIlines and find the key
''' with findINIkey. writeINI then rewrites the whole file, so a key is changed in place, added
''' after its section's last entry, or appended with a new section at the end. prefsGet_String and
''' prefsSave apply this to prefs.ini in the settings folder.
''' </summary>
Module UF

    Private runningLock As IO.FileStream

    Function initialization_UFRAMEWORK(ByVal form As Form) As Boolean
        ' True when another copy of this program is already running: that copy holds the lock on
        ' this file until it ends. (Under Mono other copies carry mono's process name, not ours.)
        initialization_APP()
        Try
            ' The stream lives in a module field, so it stays open and keeps the lock for the life
            ' of the process; ReadWrite sharing lets a second copy open the file and then fail at
            ' Lock.
            runningLock = New IO.FileStream(prefsFolder() & "\running", IO.FileMode.OpenOrCreate, IO.FileAccess.ReadWrite, IO.FileShare.ReadWrite)
            runningLock.Lock(0, 1)
        Catch ex As IO.IOException
            Return True
        End Try
        Return False
    End Function

    Sub initialization_APP()
        If CheckFolder(prefsFolder()) = False Then MkDir(prefsFolder())
    End Sub

    Sub UF_apply_default_interface(ByVal form As Form, ByVal panel As Panel)
        ' The form shows one panel at a time, and all panels share one size.
        form.ClientSize = panel.Size
    End Sub

    Sub panelZShow(ByVal panel As Panel, ByVal form As Form, ByVal leftOffset As Integer, ByVal bottomOffset As Integer)
        panel.Location = New Point(leftOffset, 0)
        ' Example: a 400x300 panel with offsets 10 and 20 gives a 410x320 client area.
        form.ClientSize = New Size(panel.Width + leftOffset, panel.Height + bottomOffset)
        panel.Visible = True
        panel.BringToFront()
    End Sub

    Sub panelZHide(ByVal panel As Panel, ByVal form As Form)
        panel.Visible = False
    End Sub

    ' Finds key in section of the INI lines. Returns the key's line, or -1; sectionEnd is the line
    ' after the section's last entry, or -1 when there is no such section.
    Private Function findINIkey(ByVal lines As List(Of String), ByVal section As String, ByVal key As String,
                                ByRef sectionEnd As Integer) As Integer
        Dim inSection As Boolean = False
        sectionEnd = -1
        For i As Integer = 0 To lines.Count - 1
            Dim line As String = lines(i).Trim
            If line.StartsWith("[") And line.EndsWith("]") Then
                ' Only the first section with a matching name is searched, because the next header
                ' after it ends the loop.
                If inSection = True Then Exit For
                inSection = String.Equals(line.Substring(1, line.Length - 2).Trim, section, StringComparison.OrdinalIgnoreCase)
                If inSection = True Then sectionEnd = i + 1
            ElseIf inSection = True And Len(line) > 0 Then
                sectionEnd = i + 1
                Dim eq As Integer = line.IndexOf("=")
                If eq > 0 AndAlso String.Equals(line.Substring(0, eq).Trim, key, StringComparison.OrdinalIgnoreCase) Then Return i
            End If
        Next
        Return -1
    End Function

    Private Function readINIlines(ByVal file As String) As List(Of String)
        If CheckFile(file) = False Then Return New List(Of String)
        Return New List(Of String)(IO.File.ReadAllLines(file))
    End Function

    Function readINI(ByVal section As String, ByVal key As String, ByVal file As String, ByVal defaultValue As String) As String
        Dim lines As List(Of String) = readINIlines(file)
        Dim i As Integer = findINIkey(lines, section, key, 0)
        If i < 0 Then Return defaultValue
        ' The value is everything after the first =, trimmed, so "P = a=b" gives "a=b".
        Return lines(i).Substring(lines(i).IndexOf("=") + 1).Trim
    End Function

    Sub writeINI(ByVal section As String, ByVal key As String, ByVal value As String, ByVal file As String)
        Dim lines As List(Of String) = readINIlines(file)
        Dim sectionEnd As Integer
        Dim i As Integer = findINIkey(lines, section, key, sectionEnd)
        If i >= 0 Then
            ' The whole line is replaced and the key takes the caller's spelling, so writing "p"
            ' over "P=old" leaves "p=new".
            lines(i) = key & "=" & value
        ElseIf sectionEnd >= 0 Then
            lines.Insert(sectionEnd, key & "=" & value)
        Else
            lines.Add("[" & section & "]")
            lines.Add(key & "=" & value)
        End If
        ' OpenOrCreate, unlike Create, also opens a file that carries the Hidden attribute.
        Using fs As New IO.FileStream(file, IO.FileMode.OpenOrCreate, IO.FileAccess.Write)
            ' OpenOrCreate keeps the old content, so without truncation a shorter text would leave
            ' old bytes at the end.
            fs.SetLength(0)
            Using sw As New IO.StreamWriter(fs)
                For Each line As String In lines
                    sw.WriteLine(line)
                Next
            End Using
        End Using
    End Sub

    Private Function prefsFolder() As String
        Return Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\" & SoftwareTitle
    End Function

    Function prefsGet_String(ByVal section As String, ByVal key As String, ByVal defaultValue As String) As String
        Return readINI(section, key, prefsFolder() & "\prefs.ini", defaultValue)
    End Function

    Sub prefsSave(ByVal section As String, ByVal key As String, ByVal value As String)
        writeINI(section, key, value, prefsFolder() & "\prefs.ini")
    End Sub

    Function CheckFolder(ByVal path As String) As Boolean
        Return IO.Directory.Exists(path)
    End Function

    Function CheckFile(ByVal path As String) As Boolean
        Return IO.File.Exists(path)
    End Function

    Function GetProgramFileVersion(ByVal path As String, ByVal full As Boolean) As String
        Dim info As FileVersionInfo = FileVersionInfo.GetVersionInfo(path)
        If full = True Then
            Return info.FileMajorPart & "." & info.FileMinorPart & "." & info.FileBuildPart & "." & info.FilePrivatePart
        End If
        Return info.FileMajorPart & "." & info.FileMinorPart
    End Function

    Function getURL_forJump2WebViaBrowser(ByVal page As String) As String
        ' The site's host is the one that the form's website link shows.
        If page = "site" Then Return "https://torlaro.com/"
        Return "https://torlaro.com/" & page
    End Function

End Module
