' Keeps a hidden storage folder under the local application-data folder and maps drive letters to
' folders by running the system subst.exe. secretDisk_initialization must run first, because it
' sets the shared SD_Folder path and creates the folder, its Desktop.ini and an X subfolder,
' ending the program on any failure. secretDisk_openDisk and secretDisk_closeDisk start subst to
' add or delete a mapping and do not wait for it. Instead they poll the drive root for up to about
' 31 seconds until it appears or disappears. secretDisk_getOpenDisks runs subst with no arguments
' and reduces its listing to a string of drive letters, which closeDisk checks before deleting.
Imports System.Text.RegularExpressions

Module diskOperations
    ''' <summary>
    ''' Set only by secretDisk_initialization, so any code reading it depends on that method having
    ''' run first.
    ''' </summary>
    Public SD_Folder As String

    Sub secretDisk_initialization()
        Dim checkSub As Boolean = CheckFile(Environment.GetFolderPath(Environment.SpecialFolder.System) & "\subst.exe")
        If checkSub = False Then
            MsgBox("ERROR #921. Incorrect installation, missing SUBST system file.", MsgBoxStyle.Critical, SoftwareTitle)
            End
        End If

        Dim iconGUID As String
        ' A major version of 6 or higher picks the second CLSID. Either way the same CLSID is used
        ' as the folder-name suffix and as iconGUID, which goes into Desktop.ini.
        Dim is_vista_or_higher As Boolean = (System.Environment.OSVersion.Version.Major >= 6)

        If is_vista_or_higher = False Then
            SD_Folder = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) &
                        "\SysFX.{645FF040-5081-101B-9F08-00AA002F954E}"
            iconGUID = "{645FF040-5081-101B-9F08-00AA002F954E}"
        Else
            SD_Folder = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) &
                        "\SysFX.{d20ea4e1-3957-11d2-a40b-0c5020524153}"
            iconGUID = "{d20ea4e1-3957-11d2-a40b-0c5020524153}"

        End If

        ' Desktop.ini and the attributes are written only when the folder is newly created. An
        ' existing folder is used as it is.
        If CheckFolder(SD_Folder) = False Then
            Try
                MkDir(SD_Folder)

                Dim desktopIni As New IO.StreamWriter(SD_Folder & "\Desktop.ini",
                                              False, System.Text.Encoding.ASCII)
                desktopIni.WriteLine("[.ShellClassInfo]")
                desktopIni.WriteLine("CLSID=" & iconGUID)
                desktopIni.Close()

                ' Hidden + System adds the two flag values. The attributes are set after Close, so
                ' the writer has released the file first.
                SetAttr(SD_Folder & "\Desktop.ini", FileAttribute.Hidden + FileAttribute.System)
                SetAttr(SD_Folder, FileAttribute.Hidden + FileAttribute.System)
            Catch ex As Exception
                MsgBox("ERROR #853. Failed to create secret storage. Try again with administrative privileges.", MsgBoxStyle.Exclamation, SoftwareTitle)
                End
            End Try
        End If

        ' Checked on its own, so an existing main folder still gets its X subfolder.
        If CheckFolder(SD_Folder & "\X") = False Then
            Try
                MkDir(SD_Folder & "\X")
            Catch ex As Exception
                MsgBox("ERROR #854. Failed to create secret storage. Try again with administrative privileges.", MsgBoxStyle.Exclamation, SoftwareTitle)
                End
            End Try
        End If

    End Sub

    Function secretDisk_getOpenDisks() As String
        Dim result As String = Nothing

        Try
            ' An empty argument string makes subst list the current mappings. Standard output is
            ' redirected so it can be read back, which requires UseShellExecute to be False.
            Dim ssi As New ProcessStartInfo(Environment.GetFolderPath(Environment.SpecialFolder.System) & "\subst.exe", "")
            ssi.WindowStyle = ProcessWindowStyle.Hidden
            ssi.CreateNoWindow = True
            ssi.UseShellExecute = False
            ssi.RedirectStandardOutput = True
            Using su As Process = Process.Start(ssi)
                result = su.StandardOutput.ReadToEnd
            End Using

        Catch ex As Exception
            MsgBox("ERROR #224. Failed to open external library. " & ex.Message, MsgBoxStyle.Exclamation, SoftwareTitle)
            End
        End Try

        If Len(result) = 0 Then
            Return ""
        End If

        Dim returnString As String = ""

        Dim lines_arr() As String = result.Split(vbCrLf)

        Dim st As String
        For Each line As String In lines_arr
            ' Takes the first run of letters, digits, hyphens, spaces or dots and keeps its first
            ' character. For a line like "K:\: => C:\Data" the run is "K", so K is appended. Blank
            ' lines match nothing and are skipped.
            st = Regex.Match(line, "([A-Za-z0-9\-\ \.]+)", RegexOptions.IgnoreCase).ToString
            If Len(st) > 0 Then returnString = returnString & Mid(st, 1, 1)
        Next

        Return returnString
    End Function

    Function secretDisk_openDisk(ByVal diskLetter As String,
                                 ByVal path2partition As String) As Boolean
        ' An existing root means the letter is already in use, so the method refuses instead of
        ' calling subst.
        If CheckFolder(diskLetter & ":\") = True Then
            MsgBox("Disk letter already exists in the system, try another one except " & diskLetter,
                        MsgBoxStyle.Exclamation, SoftwareTitle)
            Return False
        End If

        If CheckFolder(path2partition) = False Then
            MsgBox("Folder not available." & vbCrLf & vbCrLf & path2partition,
                        MsgBoxStyle.Exclamation, SoftwareTitle)
            Return False
        End If

        Try
            Dim ssi As New ProcessStartInfo(Environment.GetFolderPath(Environment.SpecialFolder.System) & "\subst.exe")
            ' The path is quoted so spaces survive. For example, letter K and path C:\My Data give
            ' the arguments K: "C:\My Data".
            ssi.Arguments = diskLetter & ": """ & path2partition & """"
            ssi.WindowStyle = ProcessWindowStyle.Hidden
            ' Not waited on. Success is judged only by the polling below.
            Process.Start(ssi)

        Catch ex As Exception
            MsgBox("ERROR #177. Failed to run external library. " & ex.Message, MsgBoxStyle.Exclamation, SoftwareTitle)
            End
        End Try

        ' 31 rounds of 101 sleeps of 10 ms each, about 31 s at most. DoEvents keeps the window
        ' responsive while it waits.
        For i As Integer = 0 To 30
            For s As Integer = 0 To 100
                Threading.Thread.Sleep(10)
                System.Windows.Forms.Application.DoEvents()
            Next
            If CheckFolder(diskLetter & ":\") = True Then Exit For
        Next

        ' Checked again because leaving the loop by timeout looks the same as leaving it on
        ' success.
        If CheckFolder(diskLetter & ":\") = False Then
            MsgBox("Unable to create virtual disk " & diskLetter & " try again with another one.", MsgBoxStyle.Exclamation, SoftwareTitle)
            Return False
        End If

        Return True
    End Function

    Function secretDisk_closeDisk(ByVal diskLetter As String) As Boolean
        Dim openDevices As String = secretDisk_getOpenDisks()

        ' Text comparison ignores case, so "k" matches a listed "K". An empty listing always fails
        ' this check.
        If InStr(openDevices, diskLetter, CompareMethod.Text) = 0 Then
            MsgBox("It does not look that this disk exists. Probably, its already closed.",
                       MsgBoxStyle.Exclamation, SoftwareTitle)
            Return False
        End If

        Try
            Dim ssi As New ProcessStartInfo(Environment.GetFolderPath(Environment.SpecialFolder.System) & "\subst.exe")
            ' /d asks subst to delete the mapping for this letter.
            ssi.Arguments = diskLetter & ": /d"
            ssi.WindowStyle = ProcessWindowStyle.Hidden
            Process.Start(ssi)

        Catch ex As Exception
            MsgBox("ERROR #450. Failed to open external library. " & ex.Message, MsgBoxStyle.Exclamation, SoftwareTitle)
            End
        End Try

        For i As Integer = 0 To 30
            For s As Integer = 0 To 100
                Threading.Thread.Sleep(10)
                System.Windows.Forms.Application.DoEvents()
            Next
            ' Unlike in openDisk, the wait ends when the root disappears.
            If CheckFolder(diskLetter & ":\") = False Then Exit For
        Next


        ' The root is still present after the wait, either because subst failed or because the
        ' letter is not a subst mapping.
        If CheckFolder(diskLetter & ":\") = True Then
            MsgBox("Cant close the disk. May be this disk is not virtual. Please restart the computer.", MsgBoxStyle.Exclamation, SoftwareTitle)
            Return False
        End If


        Return True
    End Function

End Module
