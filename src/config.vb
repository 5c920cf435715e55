''' <summary>
''' Lets the user edit the transfer settings and the AutoPlay registration while the rest of
''' PhotoWizz holds still, since configopen is set on Load and cleared on close. The destination and
''' the program fields in the text boxes reach My.Settings only on OK. Ticking a file type, and
''' adding or removing an excluded drive, change My.Settings at once, and any other close undoes
''' those changes through Reload. ADDPhotoWizzHandlers writes the AutoPlay handler keys under
''' HKEY_LOCAL_MACHINE, and Button6 deletes them and clears reinstateHandlers.
''' </summary>
Public Class config

    Private Const AutoplayKey As String = "SOFTWARE\Microsoft\Windows\CurrentVersion\Explorer\AutoplayHandlers"
    Private ReadOnly ArrivalEvents() As String = {"ShowPicturesOnArrival", "PlayVideoFilesOnArrival"}

    Private Sub config_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        configopen = True

        TextBox1.Text = My.Settings.destination
        TextBox2.Text = My.Settings.thumbprogram
        TextBox3.Text = My.Settings.thumbprogramArgs

        ' Adding a ticked item raises ItemCheck, which writes to the collection, so it is read by index.
        For i As Integer = 0 To My.Settings.filetypes.Count - 1
            ' Each entry has three fields, extension^description^enabled. For example, "JPG^JPEG
            ' Image^True" is shown as "JPEG Image (JPG)", ticked.
            Dim currentitem = My.Settings.filetypes(i).Split("^")
            ' Items are added in the collection's order, so list index i stays entry i, which
            ' CheckedListBox1_ItemCheck relies on.
            CheckedListBox1.Items.Add(currentitem(1) & " (" & currentitem(0) & ")", CBool(currentitem(2)))
        Next

        If My.Settings.excludeddrives IsNot Nothing Then
            For Each volumelabel As String In My.Settings.excludeddrives
                ListBox1.Items.Add(volumelabel)
            Next
        End If

        listdrives()
    End Sub

    Private Sub config_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' OK keeps the changes; Cancel or closing the window drops them, including the file types
        ' and excluded drives that were changed in My.Settings while the dialog was open.
        If Me.DialogResult = DialogResult.OK Then
            My.Settings.destination = TextBox1.Text
            My.Settings.thumbprogram = TextBox2.Text
            My.Settings.thumbprogramArgs = TextBox3.Text
            My.Settings.Save()
        Else
            My.Settings.Reload()
        End If
        configopen = False
    End Sub

    Private Sub listdrives()
        ListView1.Items.Clear()
        ' A drive that is not ready gets only its name, with no label subitem, so Button4 refuses
        ' it.
        For Each d As IO.DriveInfo In IO.DriveInfo.GetDrives()
            Dim item As ListViewItem = ListView1.Items.Add(d.Name)
            If d.IsReady Then
                item.SubItems.Add(d.VolumeLabel)
            End If
        Next
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' The browser opens at the current destination, and Cancel keeps the old text.
        FolderBrowserDialog1.SelectedPath = TextBox1.Text
        If FolderBrowserDialog1.ShowDialog() = DialogResult.OK Then
            TextBox1.Text = FolderBrowserDialog1.SelectedPath
        End If
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        If OpenFileDialog1.ShowDialog() = DialogResult.OK Then
            TextBox2.Text = OpenFileDialog1.FileName
        End If
    End Sub

    Private Sub CheckedListBox1_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles CheckedListBox1.ItemCheck
        ' ItemCheck fires before the box changes, so e.NewValue is the state being set. For
        ' example, unticking "MOV^QuickTime Video^True" stores "MOV^QuickTime Video^False".
        Dim currentitem = My.Settings.filetypes(e.Index).Split("^")
        currentitem(2) = (e.NewValue = CheckState.Checked).ToString
        My.Settings.filetypes(e.Index) = String.Join("^", currentitem)
        ' Assigning the collection again marks it changed, so that Save writes it under Mono too.
        My.Settings.filetypes = My.Settings.filetypes
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        listdrives()
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        ' Only a ready drive shows a volume label, and the label is what Timer1_Tick compares.
        If ListView1.SelectedItems.Count = 0 OrElse ListView1.SelectedItems(0).SubItems.Count < 2 Then
            Exit Sub
        End If
        If My.Settings.excludeddrives Is Nothing Then
            My.Settings.excludeddrives = New Specialized.StringCollection
        End If
        ' Labels go into the setting and ListBox1 together, so their indexes stay aligned for
        ' Button5.
        My.Settings.excludeddrives.Add(ListView1.SelectedItems(0).SubItems(1).Text)
        ListBox1.Items.Add(ListView1.SelectedItems(0).SubItems(1).Text)
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        If ListBox1.SelectedIndex >= 0 Then
            ' The setting is removed first, while SelectedIndex still names the item. An item can
            ' only be in ListBox1 if excludeddrives is not Nothing.
            My.Settings.excludeddrives.RemoveAt(ListBox1.SelectedIndex)
            ListBox1.Items.RemoveAt(ListBox1.SelectedIndex)
        End If
    End Sub

    ''' <summary>
    ''' Registers PhotoWizz with Windows AutoPlay as a handler for pictures and videos on removable
    ''' media; the handler's verb starts this program.
    ''' </summary>
    Public Sub ADDPhotoWizzHandlers()
        With Microsoft.Win32.Registry.LocalMachine
            ' Quotes around the executable path keep a path with spaces as one program.
            .CreateSubKey("SOFTWARE\Classes\PhotoWizz.AutoPlay\shell\open\command").SetValue("", Chr(34) & Application.ExecutablePath & Chr(34))
            Dim handler = .CreateSubKey(AutoplayKey & "\Handlers\PhotoWizzOnArrival")
            handler.SetValue("Action", "Move or copy pictures and videos")
            handler.SetValue("Provider", "PhotoWizz")
            handler.SetValue("DefaultIcon", Application.ExecutablePath & ",0")
            handler.SetValue("InvokeProgID", "PhotoWizz.AutoPlay")
            handler.SetValue("InvokeVerb", "open")
            handler.Close()
            For Each arrival As String In ArrivalEvents
                ' Each arrival event gets a value named after the handler with empty data, which
                ' adds PhotoWizz beside any other handlers already listed there.
                .CreateSubKey(AutoplayKey & "\EventHandlers\" & arrival).SetValue("PhotoWizzOnArrival", "")
            Next
            .Flush()
        End With
    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        With Microsoft.Win32.Registry.LocalMachine
            ' With throwOnMissingSubKey set to False, removing handlers that were never registered
            ' is not an error.
            .DeleteSubKeyTree("SOFTWARE\Classes\PhotoWizz.AutoPlay", False)
            .DeleteSubKeyTree(AutoplayKey & "\Handlers\PhotoWizzOnArrival", False)
            For Each arrival As String In ArrivalEvents
                Dim events = .OpenSubKey(AutoplayKey & "\EventHandlers\" & arrival, True)
                If events IsNot Nothing Then
                    ' Only PhotoWizz's value is deleted, so the event keys and the other handlers
                    ' stay.
                    events.DeleteValue("PhotoWizzOnArrival", False)
                    events.Close()
                End If
            Next
            .Flush()
        End With
        ' Closing PhotoWizz would otherwise register the handlers again.
        reinstateHandlers = False
    End Sub
End Class
