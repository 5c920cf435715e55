' The forms share My.Settings and one display, so the tests run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class TransferTests
    Implements IDisposable

    ''' <summary>
    ''' Random temporary folders give each test its own card and destination, because xUnit builds a
    ''' new instance for each test.
    ''' </summary>
    Friend ReadOnly Card As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName
    Friend ReadOnly Destination As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName
    Friend ReadOnly Form As New PhotoWizz.Form1

    Public Sub New()
        With PhotoWizz.My.MySettings.Default
            .destination = Destination
            ' TXT is disabled, so NOTES.TXT must stay on the card in every transfer.
            .filetypes = New Specialized.StringCollection From {"JPG^JPEG Image^True", "MOV^QuickTime Video^True", "TXT^Text^False"}
            .excludeddrives = Nothing
            ' The settings are saved so that a Reload in the config tests returns to exactly this
            ' state.
            .Save()
        End With
        Directory.CreateDirectory(Path.Combine(Card, "DCIM", "100CANON"))
        ' Pictures sit in two camera folders to show that the transfer flattens them into one
        ' destination.
        Directory.CreateDirectory(Path.Combine(Card, "DCIM", "101CANON"))
        File.WriteAllText(Path.Combine(Card, "DCIM", "100CANON", "IMG_0001.JPG"), "one")
        File.WriteAllText(Path.Combine(Card, "DCIM", "101CANON", "IMG_0002.JPG"), "two")
        File.WriteAllText(Path.Combine(Card, "DCIM", "101CANON", "MVI_0003.MOV"), "three")
        File.WriteAllText(Path.Combine(Card, "DCIM", "NOTES.TXT"), "not a picture")
    End Sub

    ' Runs Form1's own transfer of one card, as Timer1_Tick does for each removable drive.
    Friend Sub Transfer(ByVal copy As Boolean, ByVal camPath As String)
        Form.copyNOTmove = copy
        ' docopy is private, so it is found and invoked through reflection.
        GetType(PhotoWizz.Form1).GetMethod("docopy", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Form, {camPath})
    End Sub

    <Fact>
    Public Sub MoveModeMovesEachEnabledTypeFlatAndLogsIt()
        Transfer(False, Card)

        ' Destination names come out in lower case, side by side, whichever camera folder they
        ' came from.
        Assert.Equal({"img_0001.jpg", "img_0002.jpg", "mvi_0003.mov"}, Directory.GetFiles(Destination).Select(Function(f) Path.GetFileName(f)).OrderBy(Function(f) f))
        Assert.Equal("two", File.ReadAllText(Path.Combine(Destination, "img_0002.jpg")))
        Assert.Equal({Path.Combine(Card, "DCIM", "NOTES.TXT")}, Directory.GetFiles(Card, "*", SearchOption.AllDirectories))
        Dim log = Form.RichTextBox1.Lines
        Assert.StartsWith("Completed file [3 of 3]", log(0))
        Assert.StartsWith("Completed file [1 of 3]", log(2))
        Assert.Contains(log, Function(line) line.EndsWith(vbTab & "img_0002.jpg" & vbTab & "[JPEG Image]"))
        Assert.Equal(Card & " transfer Complete.", Form.RichTextBox2.Text)
    End Sub

    <Fact>
    Public Sub MoveModeKeepsBothOfTwoSameNamedFiles()
        ' A second IMG_0001.JPG in the other folder collides on the flat destination name. Which
        ' copy arrives first is not fixed, so the contents are compared as a sorted pair.
        File.WriteAllText(Path.Combine(Card, "DCIM", "101CANON", "IMG_0001.JPG"), "again")

        Transfer(False, Card)

        Dim left = Directory.GetFiles(Card, "IMG_0001.JPG", SearchOption.AllDirectories).Single()
        Assert.Equal({"again", "one"}, {File.ReadAllText(Path.Combine(Destination, "img_0001.jpg")), File.ReadAllText(left)}.OrderBy(Function(t) t))
        Assert.Single(Form.RichTextBox1.Lines, Function(line) line.StartsWith("Failed file"))
    End Sub

    <Fact>
    Public Sub CopyModeLeavesTheCardAndKeepsAnExistingFile()
        File.WriteAllText(Path.Combine(Destination, "img_0001.jpg"), "kept")
        ' A zero-length JPG must still be copied.
        File.Create(Path.Combine(Card, "DCIM", "EMPTY.JPG")).Dispose()

        Transfer(True, Card)

        Assert.Equal("kept", File.ReadAllText(Path.Combine(Destination, "img_0001.jpg")))
        Assert.Contains(Form.RichTextBox1.Lines, Function(line) line.StartsWith("Failed file") AndAlso line.Contains("img_0001.jpg"))
        Assert.Equal("two", File.ReadAllText(Path.Combine(Destination, "img_0002.jpg")))
        Assert.True(File.Exists(Path.Combine(Destination, "empty.jpg")))
        ' Copy mode deletes nothing: the four original files plus EMPTY.JPG remain.
        Assert.Equal(5, Directory.GetFiles(Card, "*", SearchOption.AllDirectories).Length)
    End Sub

    <Fact>
    Public Sub ACardWithNoEnabledTypeSaysSo()
        Dim empty = Path.Combine(Card, "DCIM", "100CANON")
        ' After this deletion, the 100CANON folder holds no files at all.
        File.Delete(Path.Combine(empty, "IMG_0001.JPG"))

        Transfer(False, empty)

        Assert.Equal("No files found on " & empty, Form.RichTextBox3.Text)

        ' With the only listed type disabled, the full card also yields nothing and moves nothing.
        PhotoWizz.My.MySettings.Default.filetypes = New Specialized.StringCollection From {"JPG^JPEG Image^False"}
        Transfer(False, Card)

        Assert.Equal("No files found on " & Card, Form.RichTextBox3.Text)
        Assert.Empty(Directory.GetFiles(Destination))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Form.Dispose()
        ' Recursive deletes remove each test's folders together with any files left in them.
        Directory.Delete(Card, True)
        Directory.Delete(Destination, True)
    End Sub
End Class
