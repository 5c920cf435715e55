Imports Microsoft.Win32

Public Class ConfigTests
    Implements IDisposable

    Private Const Autoplay As String = "SOFTWARE\Microsoft\Windows\CurrentVersion\Explorer\AutoplayHandlers"
    Private Const Handler As String = Autoplay & "\Handlers\PhotoWizzOnArrival"
    ''' <summary>
    ''' The shared TransferTests instance supplies a Form1, the card and destination folders, and
    ''' reset settings.
    ''' </summary>
    Private ReadOnly Card As New TransferTests

    ' Opens the Configure dialog from Form1's menu and does what the user does in it.
    Private Sub Configure(ByVal user As Action(Of PhotoWizz.config))
        Dim dialog = PhotoWizz.My.MyProject.Forms.config
        ' The user's actions run once the dialog is shown, after config_Load has filled its
        ' controls.
        AddHandler dialog.Shown, Sub() user(dialog)
        Card.Form.ToolStripMenuItem1.PerformClick()
    End Sub

    Private Function Excluded() As String()
        Dim drives = PhotoWizz.My.MySettings.Default.excludeddrives
        ' An excluded-drives setting of Nothing counts as an empty list.
        Return If(drives Is Nothing, {}, drives.Cast(Of String).ToArray())
    End Function

    <Fact>
    Public Sub WhatTheDialogSavesIsWhatTheTransferUses()
        Dim chosen = Directory.CreateDirectory(Path.Combine(Card.Destination, "chosen")).FullName
        Configure(Sub(dialog)
                      Assert.True(PhotoWizz.configopen)
                      dialog.TextBox1.Text = chosen
                      ' The text matches config_Load's "description (extension)" format for
                      ' "MOV^QuickTime Video^True". Unticking it stores False through ItemCheck.
                      dialog.CheckedListBox1.SetItemChecked(dialog.CheckedListBox1.Items.IndexOf("QuickTime Video (MOV)"), False)
                      dialog.Button7.PerformClick()
                  End Sub)

        ' The checks below need the changes kept, and config_FormClosed keeps them only on an OK
        ' result.
        Assert.False(PhotoWizz.configopen)
        Card.Transfer(False, Card.Card)

        ' The MOV type is disabled, so only the two JPGs are moved into the chosen folder, and the
        ' movie stays on the card.
        Assert.Equal({"img_0001.jpg", "img_0002.jpg"}, Directory.GetFiles(chosen).Select(Function(f) Path.GetFileName(f)).OrderBy(Function(f) f))
        Assert.True(File.Exists(Path.Combine(Card.Card, "DCIM", "101CANON", "MVI_0003.MOV")))
    End Sub

    <Fact>
    Public Sub AddAndRemoveAnExcludedDrive()
        Dim label As String = Nothing
        Configure(Sub(dialog)
                      ' This needs the first listed drive to be ready, or it has no label subitem
                      ' to read.
                      dialog.ListView1.Items(0).Selected = True
                      label = dialog.ListView1.Items(0).SubItems(1).Text
                      dialog.Button4.PerformClick()
                      Assert.Equal({label}, Excluded())
                      dialog.ListBox1.SelectedIndex = 0
                      dialog.Button5.PerformClick()
                      Assert.Empty(dialog.ListBox1.Items)
                      dialog.Button7.PerformClick()
                  End Sub)

        ' The removal was saved on OK, so the stored collection is empty rather than holding the
        ' label.
        Assert.Empty(Excluded())
    End Sub

    <Fact>
    Public Sub CancelDropsTheChanges()
        ' The entries are copied to an array, so the comparison uses their values from before the
        ' dialog.
        Dim before = PhotoWizz.My.MySettings.Default.filetypes.Cast(Of String).ToArray()
        Configure(Sub(dialog)
                      dialog.TextBox1.Text = "elsewhere"
                      dialog.CheckedListBox1.SetItemChecked(0, Not dialog.CheckedListBox1.GetItemChecked(0))
                      dialog.ListView1.Items(0).Selected = True
                      dialog.Button4.PerformClick()
                      ' A close without OK reloads the settings that the TransferTests constructor
                      ' saved, so the destination, the tick and the excluded drive all revert.
                      dialog.Button8.PerformClick()
                  End Sub)

        Assert.Equal(Card.Destination, PhotoWizz.My.MySettings.Default.destination)
        Assert.Equal(before, PhotoWizz.My.MySettings.Default.filetypes.Cast(Of String).ToArray())
        Assert.Empty(Excluded())
    End Sub

    <Fact>
    Public Sub HandlersAreWrittenOnCloseUntilTheyAreRemoved()
        Dim keys = Registry.LocalMachine
        Using first As New PhotoWizz.Form1
            first.Show()
            first.Close()
        End Using
        ' Closing a shown Form1 registers the handlers, as the reinstateHandlers flag implies.
        Assert.Equal("PhotoWizz.AutoPlay", keys.OpenSubKey(Handler).GetValue("InvokeProgID"))
        Assert.Contains("PhotoWizzOnArrival", keys.OpenSubKey(Autoplay & "\EventHandlers\ShowPicturesOnArrival").GetValueNames())

        Card.Form.Show()
        Configure(Sub(dialog)
                      dialog.Button6.PerformClick()
                      dialog.Button8.PerformClick()
                  End Sub)
        ' Button6 has cleared reinstateHandlers, so this close must not register the handlers
        ' again.
        Card.Form.Close()

        Assert.False(PhotoWizz.reinstateHandlers)
        Assert.Null(keys.OpenSubKey(Handler))
        Assert.DoesNotContain("PhotoWizzOnArrival", keys.OpenSubKey(Autoplay & "\EventHandlers\ShowPicturesOnArrival").GetValueNames())
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Card.Dispose()
    End Sub
End Class
