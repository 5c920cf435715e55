Imports System.Threading

Public Class Form1
    Public Declare Function GetAsyncKeyState Lib "user32" (ByVal vKey As Keys) As Integer

    Public copyNOTmove As Boolean
    Public ExemptDrives As String

    Public countwords, mysize, filelabel, filename, lastslash
    Public masterfilecount As Integer

    Private Delegate Function CopyProgressRoutine(ByVal totalFileSize As Long, ByVal totalBytesTransferred As Long, ByVal streamSize As Long, ByVal streamBytesTransferred As Long, ByVal dwStreamNumber As Integer, ByVal dwCallbackReason As Integer, ByVal hSourceFile As Integer, ByVal hDestinationFile As Integer, ByVal lpData As Integer) As Integer

    Private Declare Auto Function CopyFileEx Lib "kernel32.dll" Alias "CopyFileEx" (ByVal lpExistingFileName As String, ByVal lpNewFileName As String, ByVal lpProgressRoutine As CopyProgressRoutine, ByVal lpData As Integer, ByVal pbCancel As Integer, ByVal dwCopyFlags As Integer) As Integer
    Private Declare Function MoveFileWithProgress Lib "kernel32.dll" Alias "MoveFileWithProgressA" (ByVal lpExistingFileName As String, ByVal lpNewFileName As String, ByVal lpProgressRoutine As CopyProgressRoutine, ByVal lpData As Integer, ByVal dwFlags As Integer) As Integer

    Private Sub Form1_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        If reinstateHandlers Then
            config.ADDPhotoWizzHandlers()
        End If
    End Sub

    Private Sub Form1_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown

        Dim d As IO.DriveInfo
        Dim alldrives() As IO.DriveInfo

        reinstateHandlers = True
        configopen = False

        'not sure why i need to do that but seems to work.
        AppPath = Chr(34) + My.Settings.thumbprogram + Chr(34) + " " + Chr(34) + My.Settings.thumbprogramArgs + Chr(34)

        ' destination not set
        If My.Settings.destination = "" Or My.Settings.destination Is Nothing Then
            MsgBox("The destination folder has not been set, press OK to open configuration to fix.", MsgBoxStyle.Information, "Destination folder not set...")
            config.ShowDialog()
            config.Dispose()
            Exit Sub
        End If

        'hack -  I cannot really find another event to recognise if the user is holding the ctrl key when the form first opens to check if Windows is starting PhotoWizz because media has been inserted
        If GetAsyncKeyState(Keys.ControlKey) Then
            copyNOTmove = True
            Me.Text = "PhotoWizz - Mode Copy"
        Else
            copyNOTmove = False
            Me.Text = "PhotoWizz - Mode Move (press Ctrl key when inserting card for Copy Mode)"
        End If

        'this routine checks for new volume names and if I find them I don't start copying but open the configuration dialog to allow the new volume to be added to the excluded list of drives.

        Dim newvolname As String
        Dim labeladded As Boolean

        labeladded = False

        alldrives = IO.DriveInfo.GetDrives()
        For Each d In alldrives
            If d.DriveType = IO.DriveType.Removable Then
                If d.IsReady Then
                    If d.VolumeLabel = "" Or d.VolumeLabel Is Nothing Then
                        ' Empty input, including Cancel, leaves the drive without a label; otherwise
                        ' the prompt repeats until the drive accepts the label.
                        Do
                            newvolname = InputBox("PhotoWizz uses removable device volume labels to identify if they should be excluded. The removable device currently associated with drive letter " + d.Name + " has no volume label." + vbCrLf + "Enter unique volume label: (ie USB_WORK) ", d.Name + " No Volume Label...")
                            If newvolname = "" Then
                                Exit Do
                            Else
                                Try
                                    ' Setting the label throws on an invalid label, which is
                                    ' caught below and prompts again.
                                    d.VolumeLabel = Trim(newvolname)
                                    labeladded = True
                                    Exit Do
                                Catch
                                    MsgBox("Invalid or Duplicate Volume Label, try another.", MsgBoxStyle.Information, "Error...")
                                End Try
                            End If
                        Loop
                    End If

                End If
            End If
        Next d
        ' After any label is added, the exclusion dialog opens instead of the transfer. Timer1 is
        ' not started, so no files move on this run.
        If labeladded Then
            MsgBox("As you have added new volume label/s the 'Exclude Drive' Dialog will open when you press OK to enable you to add the removable drive/s to the 'Excluded drives' list, if required." + vbCrLf + vbCrLf + "This is precautionary to prevent all the images on the new volume being moved (the default action) from your removable disk to the destinaion.", MsgBoxStyle.Information, "New Volume Label Added...")
            config.ShowDialog()
            config.Dispose()
        Else
            Me.BringToFront()
            ' Starting the transfer from the timer lets the form finish appearing first.
            Timer1.Enabled = True
        End If

    End Sub
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Settings are pulled forward once and the flag is cleared so this does not repeat.
        If My.Settings.UpgradeSettings = True Then
            My.Settings.Upgrade()
            My.Settings.Reload()
            My.Settings.UpgradeSettings = False
        End If

        Dim allprocesses() As Process
        ' Each card insertion starts a new process, so a second PhotoWizz instance quits and
        ' leaves the running one to do the work. End quits at once: after Application.Exit here,
        ' Mono still raises Shown, whose dialogs kept the second instance open.
        allprocesses = Process.GetProcessesByName("PhotoWizz")
        If allprocesses.Length > 1 Then
            End
        End If

    End Sub
    ''' <summary>
    ''' Runs on the UI thread during each CopyFileEx or MoveFileWithProgress call, so DoEvents here
    ''' is what keeps the window painting. The implicit return of 0 is PROGRESS_CONTINUE; any other
    ''' value would cancel or stop the transfer.
    ''' </summary>
    Private Function CopyProgress(ByVal totalFileSize As Long, ByVal totalBytesTransferred As Long, ByVal streamSize As Long, ByVal streamBytesTransferred As Long, ByVal dwStreamNumber As Integer, ByVal dwCallbackReason As Integer, ByVal hSourceFile As Integer, ByVal hDestinationFile As Integer, ByVal lpData As Integer) As Integer
        ' The percentage is bytes done over file size, e.g. 3,000,000 of 12,000,000 bytes shows
        ' 25%; an empty file shows 0%.
        RichTextBox2.Text = CInt(totalBytesTransferred / Math.Max(totalFileSize, 1) * 100) & "%" & "   Moving " & countwords & vbTab & mysize & vbTab & vbTab & filename & vbTab & filelabel
        Application.DoEvents()
    End Function
    Private Sub docopy(ByVal CamPath As String)
        Dim filecount = 0
        Dim allowedextensions(My.Settings.filetypes.Count - 1) As String
        Dim labels(My.Settings.filetypes.Count - 1) As String
        Dim arrcnt As Integer = 0
        Dim fileext, ext As String

        Me.BringToFront()

        For Each mysetting As String In My.Settings.filetypes
            ' Each setting is "ext^label^flag", e.g. "jpg^JPEG^True" gives the pattern "*.jpg" and
            ' the label "JPEG". Only entries whose third field is True are used.
            Dim currentitem = mysetting.Split("^")
            If currentitem(2) = True Then
                allowedextensions(arrcnt) = "*." & currentitem(0)
                labels(arrcnt) = currentitem(1)
                arrcnt += 1
            End If
        Next

        ' The arrays were sized for every file type and are trimmed here to the enabled ones. With
        ' none enabled, ReDim to -1 leaves them empty, and no file is counted, as an empty
        ' pattern list would match every file.
        ReDim Preserve allowedextensions(arrcnt - 1)
        ReDim Preserve labels(arrcnt - 1)

        If arrcnt > 0 Then
            For Each scanpath As String In My.Computer.FileSystem.GetFiles(CamPath, FileIO.SearchOption.SearchAllSubDirectories, allowedextensions)
                filecount += 1
            Next scanpath
        End If
        If filecount = 0 Then
            RichTextBox3.Text = "No files found on " & CamPath
            Application.DoEvents()
        Else
            RichTextBox3.Text = "There are " & filecount & " files on card " & CamPath
            Application.DoEvents()

            If copyNOTmove = False Then 'i.e. moving
                Try
                    ' In move mode, this probe file tests whether the card is writable; if writing
                    ' it fails, the card is treated as write protected.
                    My.Computer.FileSystem.WriteAllText(CamPath + "\wiz.wiz", "", False)
                Catch ex As Exception
                    Dim response As MsgBoxResult
                    response = MessageBox.Show("The media " + CamPath + " is write protected, if you continue files will be copied to your computer but left on the media, Continue?", "Media Write Protected...", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation)
                    If response = vbNo Then
                        Me.BringToFront()
                        Me.Focus()
                        Exit Sub
                    End If
                End Try
                Me.BringToFront()
                Me.Focus()

                If System.IO.File.Exists(CamPath + "\wiz.wiz") Then
                    Try
                        ' Errors are swallowed because the probe file only served as the write
                        ' test.
                        My.Computer.FileSystem.DeleteFile(CamPath + "\wiz.wiz", FileIO.UIOption.OnlyErrorDialogs, FileIO.RecycleOption.DeletePermanently)
                    Catch ex As Exception
                    End Try
                End If
            End If

            Dim filecountwords = 0

            For Each currentfile As String In My.Computer.FileSystem.GetFiles(CamPath, FileIO.SearchOption.SearchAllSubDirectories, allowedextensions)

                lastslash = InStrRev(currentfile, IO.Path.DirectorySeparatorChar, , CompareMethod.Text)
                filename = LCase(Mid(currentfile, lastslash + 1))
                ' This total runs across all cards and decides whether the viewer is launched at
                ' the end.
                masterfilecount += 1

                filecountwords += 1
                countwords = "[" & filecountwords & " of " & filecount & "]"
                Dim myfileinfo As System.IO.FileInfo
                myfileinfo = My.Computer.FileSystem.GetFileInfo(currentfile)
                ' Size is shown in MB to one decimal place, e.g. 5,767,168 bytes gives 5.5 MB.
                mysize = Math.Round(myfileinfo.Length / 1024 / 1024, 1) & " MB" 'this may be moved to after the transfer is complete

                fileext = System.IO.Path.GetExtension(currentfile).ToUpper

                arrcnt = 0
                For Each ext In allowedextensions
                    ' Both extensions are compared in upper case, so "jpg" and "JPG" find the same
                    ' label; an extension with none shows "[Unknown]".
                    If ext.Replace("*", "").ToUpper = fileext Then
                        ' arrcnt indexes labels in step with allowedextensions, so both arrays
                        ' must keep the same order.
                        filelabel = "[" + labels(arrcnt) + "]"
                        GoTo validext
                    End If
                    arrcnt += 1
                Next
                filelabel = "[Unknown]"
validext:

                ' The delegate must stay referenced until the native call returns, because the
                ' callback fires during that call.
                Dim prog As CopyProgressRoutine = AddressOf CopyProgress
                Dim transferred As Integer
                Me.BringToFront()
                If copyNOTmove Then
                    ' Subfolders are flattened and names lowercased, so two files with the same
                    ' name in different card folders land on the same destination path, and the
                    ' second is not transferred.
                    Dim newfile As String = My.Settings.destination + "\" & filename
                    ' Flags 3 are COPY_FILE_FAIL_IF_EXISTS plus COPY_FILE_RESTARTABLE, so in copy
                    ' mode a file already at the destination is not overwritten.
                    transferred = CopyFileEx(currentfile, newfile, prog, 0, 0, 3)
                Else
                    Dim newfile As String = My.Settings.destination + "\" & filename
                    ' Flag 2 is MOVEFILE_COPY_ALLOWED, so the move can cross from the card to
                    ' another volume; without MOVEFILE_REPLACE_EXISTING a file already at the
                    ' destination is not replaced and its namesake stays on the card.
                    transferred = MoveFileWithProgress(currentfile, newfile, prog, 0, 2)
                End If

                ' The newest entry is placed at the top of the log; a file that the call did not
                ' transfer is logged as failed.
                RichTextBox1.Text = If(transferred = 0, "Failed file ", "Completed file ") & countwords & vbTab & mysize & vbTab & vbTab & filename & vbTab & filelabel & vbCrLf & RichTextBox1.Text 'collects data in richtext1 as transfer progresses

                Application.DoEvents()
            Next currentfile
            RichTextBox2.Text = CamPath & " transfer Complete."
            Application.DoEvents()
        End If

    End Sub
    Private Sub ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem1.Click
        config.ShowDialog()
        config.Dispose()
        Me.BringToFront()
    End Sub

    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick

        ' The timer only starts the single transfer pass, so it is switched off before anything
        ' else runs.
        Timer1.Enabled = False 'timer is only used to start the transfer. Once the media is inserted there is no reason to run the process again until the program is next executed by a future insertion of removable media

        If configopen Then
            Exit Sub
        End If

        Me.BringToFront()

        Dim alldrives() As IO.DriveInfo
        Dim d As IO.DriveInfo
        Dim excludedrives() As String
        Dim excludenow As Boolean

        ' When there is no exclusion list, excludedrives stays Nothing and every ready removable
        ' drive is processed.
        If My.Settings.excludeddrives Is Nothing Then
        Else
            With My.Settings.excludeddrives
                ReDim excludedrives(.Count - 1)
                .CopyTo(excludedrives, 0)
                Array.Sort(excludedrives)
            End With
        End If

        masterfilecount = 0 'keeps track if all files on all media can be counted, if at finish masterfilecount is 0 then no files were found on any file media including those nicluded which have no files found on them and therefore don't contribute to the count

        excludenow = False

        alldrives = IO.DriveInfo.GetDrives()
        For Each d In alldrives
            ' configopen is checked again between drives because DoEvents lets menu clicks run
            ' while the transfer is in progress.
            If configopen Then
                Exit Sub
            End If

            If d.DriveType = IO.DriveType.Removable Then
                If d.IsReady Then

                    excludenow = False
                    If Not IsNothing(excludedrives) Then
                        Dim i As Integer
                        For i = 0 To excludedrives.Length - 1
                            ' Labels are compared without regard to case.
                            If LCase(excludedrives(i)) = LCase(d.VolumeLabel) Then
                                excludenow = True
                                Exit For
                            End If
                        Next
                    End If

                    If configopen Then
                        Exit Sub
                    End If

                    If excludenow = False Then
                        docopy(d.Name)
                    End If
                End If
            End If
        Next d

        Me.BringToFront()
        If masterfilecount = 0 Then
            RichTextBox3.Text = "No files found... "
        Else

            If configopen Then
                Exit Sub
            End If

            If My.Settings.thumbprogram = Nothing Or My.Settings.thumbprogram = "" Then
                ' With no viewer configured, the 2 second pause keeps the final status visible
                ' before the program exits.
                Thread.Sleep(2000)
            Else
                Dim allprocesses() As Process = Nothing
                If AppPath.Length > 0 Then
                    Dim slashpos As Integer = InStrRev(My.Settings.thumbprogram, IO.Path.DirectorySeparatorChar, , CompareMethod.Text)
                    ' The process name is the file name without its folder or ".exe", e.g.
                    ' "C:\Tools\Viewer.exe" gives "Viewer".
                    Dim configtomatch As String = Mid(My.Settings.thumbprogram, slashpos + 1) 'just the executable name without the path
                    configtomatch = configtomatch.Replace(".exe", "")
                    allprocesses = Process.GetProcessesByName(configtomatch)
                End If
                ' If the viewer is already running, it is restored or activated rather than
                ' started a second time.
                If allprocesses.Length = 0 Then
                    If AppPath.Length > 0 Then
                        Try
                            Me.Text = "PhotoWizz - Loading application, wait..."
                            Application.DoEvents()
                            Dim WSHInfo
                            WSHInfo = CreateObject("WScript.Shell", "")
                            ' Window style 1 shows the viewer normally, and False returns without
                            ' waiting for it to close.
                            WSHInfo.Run(AppPath, 1, False)
                        Catch
                            Me.Text = "PhotoWizz - Cannot start external application."
                            Application.DoEvents()
                            My.Computer.Audio.Play(My.Resources.Speech_Off, AudioPlayMode.WaitToComplete)
                            Thread.Sleep(3000)
                            GoTo skipnotification
                        End Try
                    End If
                Else
                    Dim foundWindowHandle As Integer

                    foundWindowHandle = allprocesses(0).MainWindowHandle
                    If IsIconic(foundWindowHandle) Then
                        ShowWindow(foundWindowHandle, SW_RESTORE)
                    Else
                        AppActivate(allprocesses(0).Id) 'note that the child form openfiledialog does not gain focus by this
                    End If

                End If
                My.Computer.Audio.Play(My.Resources.Speech_Off, AudioPlayMode.WaitToComplete)
            End If
skipnotification:
            If configopen = True Then
                Exit Sub
            End If
            ' The program exits only after files were found. With none found, the window stays
            ' open showing the message.
            Application.Exit()
        End If

    End Sub

    Private Sub ToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem2.Click
        Dim msg As String = ""
        msg = "PhotoWizz is a fast image and video transfer utility to move or copy images from removable media like memory cards." + vbCrLf + vbCrLf
        msg += "When you first run PhotoWizz it will automatically add PhotoWizz to the set of Windows removable media handlers. When you next insert some removable media you can then select 'PhotoWizz' from that list so that it will then use the PhotoWizz program to transfer your media." + vbCrLf + vbCrLf
        msg += "If you tick the option in the Windows Removable Media screen to 'always take this action in future' then Photowizz will run without intervention." + vbCrLf + vbCrLf
        msg += "Select 'Configure' to set program options like where you want the media to be copied or moved too. " + vbCrLf + vbCrLf
        msg += "You can also set options to run an external third party program to view the media once the transfer has completed. Other options allow you to select certain media you wish PhotoWizz to ignore. Just insert the media card that you wish PhotoWizz to ignore and then highlight it and press 'Add' to add it to the list of excluded drives. Note you may have to press 'Refresh' to view the 'drive volume name' in the list of all drives after you insert it." + vbCrLf + vbCrLf
        msg += "Pressing the keyboard Ctrl key while inserting the media card will cause the images to be copied instead of the default action which is to move the images from the card to your computer."
        MsgBox(msg, MsgBoxStyle.Information, "Help")
    End Sub

End Class
