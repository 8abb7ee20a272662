''' <summary>
''' Windows Forms window that manages a virtual disk mounted at a fixed drive letter, backed either
''' by a default folder under SD_Folder or by a writable folder the user picks. On load it reads the
''' preferences, the stored password hash and the autostart registry value into the controls. When
''' started with the connectDisk argument it may mount the disk and end at once; otherwise it shows
''' the password panel or the status panel. Panels are swapped with panelZHide and panelZShow:
''' ZPanel1 takes the password, ZPanel2 shows status, ZPanel3 holds settings, and ZPanel4 is shown
''' while a disk is opened or closed. Saving a different storage location closes the open disks and
''' restarts the program.
''' </summary>
Public Class Main
    ''' <summary>
    ''' Drive letter used for every mount, close and existence check in this form.
    ''' </summary>
    Dim diskLetterIs As String = "V"

    Dim secretDiskFolderPath As String 'заполняется при старте и по кнопке Save в Preferences
    Dim oldSettings As String 'заполняется по кнопке Settings в ZPanel2
    ''' <summary>
    ''' Both offsets are passed to every panelZShow call and stay 0 here.
    ''' </summary>
    Dim leftOffset As Integer = 0
    Dim bottomOffset As Integer = 0

    Private Sub Main_Load(sender As Object, e As EventArgs) Handles Me.Load
        'NOTE: the panel contents coordinate system begins from the top left corner of the panel.
        ' The panel location depends on the position of the parent form.

        'exit app if another instance running
        If UF.initialization_UFRAMEWORK(Me) = True Then Me.Close() : Exit Sub
        'EXIT APP IF ANOTHER INSTANCE RUNNING
        '::::::::::::::::::::::::::::::::::::
        UF.initialization_APP()

        UF.UF_apply_default_interface(Me, ZPanel1)

        secretDisk_initialization()

        'load settings
        load_settings()

        Dim commandline As String() = System.Environment.GetCommandLineArgs()
        ' The autostart registry entry written by Button2 passes connectDisk as the first
        ' argument.
        If commandline.Count > 1 Then
            'automount
            If commandline(1) = "connectDisk" Then
                Dim itIsOK As Boolean = False
                ' Automount needs no typed password, so it runs only with the default location and
                ' no stored hash, or with a user-chosen location, which is never password-checked
                ' here.
                If RadioButton1.Checked = True And Len(pass1.Text) = 0 Then itIsOK = True
                If RadioButton2.Checked = True Then itIsOK = True
                If itIsOK = True Then
                    ' The program ends right after mounting, so no panel is shown on automount.
                    secretDisk_openDisk(diskLetterIs, secretDiskFolderPath)
                    End
                Else
                End If
            End If
        End If

        Me.Text = SoftwareTitle & " " & GetProgramFileVersion(Application.ExecutablePath, True)
        Me.Icon = My.Resources.vihidi

        panelZHide(ZPanel1, Me)
        panelZHide(ZPanel2, Me)
        panelZHide(ZPanel3, Me)
        panelZHide(ZPanel4, Me)
        ' The password panel is shown only when the default location is used and a hash is stored;
        ' otherwise the status panel opens directly.
        If RadioButton1.Checked = True And Len(readINI("Main", "P", SD_Folder & "\ini", "")) > 0 Then
            panelZShow(ZPanel1, Me, leftOffset, bottomOffset)
        Else
            loadZPANEL2()
        End If
    End Sub


    ''' <summary>
    ''' Fills secretDiskFolderPath, the location radio buttons, TextBox1, both password boxes and
    ''' CheckBox1 from the stored settings, so it must run before the command-line and panel checks
    ''' in Main_Load.
    ''' </summary>
    Private Sub load_settings()
        'SECRET DISK LOCATION
        secretDiskFolderPath = prefsGet_String("Main", "Storage", "")
        ' An empty Storage preference means the default folder SD_Folder\X.
        If Len(secretDiskFolderPath) = 0 Then
            secretDiskFolderPath = SD_Folder & "\X"
            RadioButton1.Checked = True
        Else
            If checkIfFolderWritable(secretDiskFolderPath) = True Then
                TextBox1.Text = secretDiskFolderPath
                RadioButton2.Checked = True
            Else
                Dim i As MsgBoxResult = MsgBox("User specified folder not writable." & vbCrLf & secretDiskFolderPath & vbCrLf & vbCrLf & "Use system default?", MsgBoxStyle.YesNo + MsgBoxStyle.Information, perAppOnly.SoftwareTitle)
                ' Answering No ends the program; Yes clears the preference and falls back to the
                ' default folder.
                If i = MsgBoxResult.No Then
                    End
                Else
                    prefsSave("Main", "Storage", "")
                    secretDiskFolderPath = SD_Folder & "\X"
                    TextBox1.Text = ""
                    RadioButton1.Checked = True
                End If
            End If
        End If
        ' Both boxes receive the stored salt:hash string, not a password; Button2 compares against
        ' this value to tell whether the user typed a new password.
        pass1.Text = readINI("Main", "P", SD_Folder & "\ini", "")
        pass2.Text = pass1.Text

        'SECRET DISK LOCATION
        'SECRET DISK LOCATION
        'SECRET DISK LOCATION

        'set or clear autostart in registry HKEY_CURRENT_USER
        Try
            ' The value name contains the program version, so an entry written by another version
            ' is not found here and the box stays unchecked.
            Dim autostartCommand As String = Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\Microsoft\Windows\CurrentVersion\Run", SoftwareTitle & " " & GetProgramFileVersion(Application.ExecutablePath, False) & " Connect Disk", "")
            If Len(autostartCommand) > 0 Then
                CheckBox1.Checked = True
            Else
                CheckBox1.Checked = False
            End If
        Catch ex As Exception
            CheckBox1.Checked = False
        End Try
    End Sub

    ''' <summary>
    ''' Starts from the letters C to Z and removes each one whose root folder exists; with only C:
    ''' and D: present it returns "EFGHIJKLMNOPQRSTUVWXYZ".
    ''' </summary>
    Private Function getFREEletters() As String
        Dim e As String = "CDEFGHIJKLMNOPQRSTUVWXYZ"
        Dim back As String = e

        For i As Integer = 1 To Len(e)
            Dim sn As String = Mid(e, i, 1)
            If CheckFolder(sn & ":\") = True Then
                back = back.Replace(sn, "")
            End If
        Next

        Return back
    End Function

    ''' <summary>
    ''' Settings cannot be opened while the disk is mounted, and the current Storage preference is
    ''' kept in oldSettings so Button2 can detect a change.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        If CheckFolder(diskLetterIs & ":\") = True Then
            MsgBox("Virtual disk " & diskLetterIs & ":\ exists, please, close virtual disk first.", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, perAppOnly.SoftwareTitle)
            Exit Sub
        End If
        oldSettings = prefsGet_String("Main", "Storage", "")
        'TEXTBOX1
        'TEXTBOX1
        'TEXTBOX1
        'TEXTBOX1
        panelZHide(ZPanel2, Me)
        panelZShow(ZPanel3, Me, leftOffset, bottomOffset)
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        'save
        'save
        'save
        'save
        'save
        'set or clear autostart in registry HKEY_CURRENT_USER
        Dim myKey As String = "HKEY_CURRENT_USER\Software\Microsoft\Windows\CurrentVersion\Run"
        If CheckBox1.Checked = True Then
            ' The Run entry launches the executable with the connectDisk argument, which Main_Load
            ' handles as automount.
            Microsoft.Win32.Registry.SetValue(myKey, SoftwareTitle & " " & GetProgramFileVersion(Application.ExecutablePath, False) & " Connect Disk", ControlChars.Quote & Application.ExecutablePath & ControlChars.Quote & " connectDisk")
        Else
            ' Autostart is turned off by writing an empty string rather than deleting the value;
            ' load_settings treats an empty value as off.
            Microsoft.Win32.Registry.SetValue(myKey, SoftwareTitle & " " & GetProgramFileVersion(Application.ExecutablePath, False) & " Connect Disk", "")
        End If

        'save password
        'save password
        'save password
        'save password
        If RadioButton1.Checked = True Then
            ' An empty password box stores an empty entry, which disables the password panel at
            ' startup.
            If Len(pass1.Text) > 0 Then
                ' Minimum of 5 characters, the same limit Button6 checks before verifying.
                If Len(pass1.Text) < 5 Then
                    MsgBox("Too short password.", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, perAppOnly.SoftwareTitle)
                    Exit Sub
                End If
                If pass1.Text <> pass2.Text Then
                    MsgBox("First password does not match the second one.", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, perAppOnly.SoftwareTitle)
                    Exit Sub
                End If
                ' Hashing with a fresh salt only when the text differs from the stored salt:hash
                ' keeps an unchanged entry from being hashed a second time.
                If pass1.Text <> readINI("Main", "P", SD_Folder & "\ini", "") Then writeINI("Main", "P", hashPassword(pass1.Text, Guid.NewGuid.ToString("N")), SD_Folder & "\ini")
            Else
                writeINI("Main", "P", "", SD_Folder & "\ini")
            End If
            ' The ini file holding the hash is marked hidden after every write.
            SetAttr(SD_Folder & "\ini", vbHidden)
        End If
        'save password
        'save password
        'save password
        'save password

        'save location
        'save location
        'save location
        'save location
        'save location
        If RadioButton2.Checked = True Then
            ' An empty path with a custom location selected just beeps and saves nothing further.
            If Len(TextBox1.Text) = 0 Then
                Beep()
                Exit Sub
            End If
            If checkIfFolderWritable(TextBox1.Text) = False Then
                MsgBox("Folder not writable.", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, perAppOnly.SoftwareTitle)
                Exit Sub
            End If
        End If
        If RadioButton1.Checked = True Then prefsSave("Main", "Storage", "") Else prefsSave("Main", "Storage", TextBox1.Text)
        'save location
        'save location
        'save location
        'save location
        'save location

        'dismount and reload path set in setting file
        'dismount and reload path set in setting file
        'dismount and reload path set in setting file
        'dismount and reload path set in setting file
        Dim newSettings As String = prefsGet_String("Main", "Storage", "")
        ' A changed location needs a restart because secretDiskFolderPath is only loaded at
        ' startup or from this save.
        If oldSettings <> newSettings Then
            panelZHide(ZPanel3, Me)
            panelZShow(ZPanel4, Me, leftOffset, bottomOffset)
            Dim openDisks As String = secretDisk_getOpenDisks()
            If Len(openDisks) > 0 Then ' У нас есть открытые диски, закрываем их.
                ' Button2 stays disabled while each letter returned by secretDisk_getOpenDisks is
                ' closed one by one.
                Button2.Enabled = False
                For i As Integer = 1 To Len(openDisks)
                    secretDisk_closeDisk(Mid(openDisks, i, 1))
                Next
                Button2.Enabled = True
            End If
            ' A new instance is started before this one ends, so it reads the new Storage
            ' preference in load_settings.
            System.Diagnostics.Process.Start(Application.ExecutablePath)
            End
        Else
            panelZHide(ZPanel3, Me)
            loadZPANEL2()
        End If
        'dismount and reload path set in setting file

    End Sub

    ''' <summary>
    ''' Choosing a folder also switches the location option to the custom folder.
    ''' </summary>
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        If FolderBrowserDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            TextBox1.Text = FolderBrowserDialog1.SelectedPath
            RadioButton2.Checked = True
        Else
        End If
    End Sub

    ''' <summary>
    ''' Probes by writing a small ini file named "a" into the folder and deleting it again; a
    ''' missing folder or any exception during the probe yields False.
    ''' </summary>
    Private Function checkIfFolderWritable(ByVal folder2check As String) As Boolean
        If CheckFolder(folder2check) = False Then Return False
        Try
            writeINI("T", "T", "T", folder2check & "\a")
            Kill(folder2check & "\a")
        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function

    'The password is kept as its salt and PBKDF2 hash, never in plain text.
    Private Function hashPassword(ByVal password As String, ByVal salt As String) As String
        ' PBKDF2 with SHA-256 and 100000 iterations, salted with the UTF-8 bytes of the salt text;
        ' 32 derived bytes give 44 Base64 characters, so a 32-character GUID salt yields a
        ' 77-character "salt:hash" string.
        Using kdf As New Security.Cryptography.Rfc2898DeriveBytes(password, System.Text.Encoding.UTF8.GetBytes(salt), 100000, Security.Cryptography.HashAlgorithmName.SHA256)
            Return salt & ":" & Convert.ToBase64String(kdf.GetBytes(32))
        End Using
    End Function

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        'CREATE A DISK
        'CREATE A DISK
        'CREATE A DISK
        'CREATE A DISK
        panelZHide(ZPanel2, Me)
        ' ZPanel4 stays visible while the mount runs, and the status panel is rebuilt afterwards
        ' whether or not it succeeded.
        panelZShow(ZPanel4, Me, leftOffset, bottomOffset)

        If secretDisk_openDisk(diskLetterIs, secretDiskFolderPath) = True Then
            MsgBox("The virtual disk has been created.", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, perAppOnly.SoftwareTitle)
        End If

        panelZHide(ZPanel4, Me)
        loadZPANEL2()
    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        'CLOSE A DISK
        'CLOSE A DISK
        'CLOSE A DISK
        'CLOSE A DISK
        panelZHide(ZPanel2, Me)
        panelZShow(ZPanel4, Me, leftOffset, bottomOffset)
        ' Closing uses the same fixed letter, and the status panel is refreshed afterwards either
        ' way.
        If secretDisk_closeDisk(diskLetterIs) = True Then
            MsgBox("The disk has been closed successfully.", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, perAppOnly.SoftwareTitle)
        End If
        panelZHide(ZPanel4, Me)
        loadZPANEL2()
    End Sub

    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        If Len(enterPass.Text) < 5 Then Beep() : Exit Sub

        Dim pass As String = readINI("Main", "P", SD_Folder & "\ini", "")
        ' The part before the colon is the stored salt, and hashPassword prefixes that same salt,
        ' so the result equals the whole stored string only when the password matches.
        If hashPassword(enterPass.Text, Split(pass, ":")(0)) <> pass Then
            MsgBox("Wrong password. Indeed.", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, perAppOnly.SoftwareTitle)
            Exit Sub
        End If

        panelZHide(ZPanel1, Me)
        loadZPANEL2()
    End Sub

    ''' <summary>
    ''' Status is derived only from whether the drive root exists, which also decides which of the
    ''' create and close buttons is enabled.
    ''' </summary>
    Private Sub loadZPANEL2()
        Label6.Visible = False
        LinkLabel1.Visible = False

        Dim secretDiskFolderPath_i As String = prefsGet_String("Main", "Storage", "")
        If CheckFolder(diskLetterIs & ":\") = True Then
            Button3.Enabled = False
            Button4.Enabled = True
            status.Text = "Open, visible"
            LinkLabel1.Visible = True
            ' Label6 appears only when the disk is open from the default location.
            If Len(secretDiskFolderPath_i) = 0 Then Label6.Visible = True
        Else
            Button3.Enabled = True
            Button4.Enabled = False
            status.Text = "Closed, invisible"
        End If

        panelZShow(ZPanel2, Me, leftOffset, bottomOffset)

    End Sub

    Private Sub LinkLabel1_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        ' Opens the mounted drive root with the shell's default handler.
        System.Diagnostics.Process.Start(diskLetterIs & ":\")
    End Sub

    Private Sub LinkLabel2_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
        Dim fullAddress As String = getURL_forJump2WebViaBrowser("site")
        System.Diagnostics.Process.Start(fullAddress)
    End Sub

End Class
