Imports System.Drawing
Imports System.IO.Compression

''' <summary>
''' Drives the real Form1 with Debian's 7-Zip and ImageMagick. The settings' tool paths point at
''' them, and the current directory is a fresh work folder.
''' </summary>
Public Class Form1Tests
    Implements IDisposable

    Private ReadOnly work As String = Path.Combine(Path.GetTempPath(), "hangou-" & Path.GetRandomFileName())
    Private ReadOnly form As New Form1()
    Private ReadOnly setting As Form1.Settings

    Public Sub New()
        Directory.CreateDirectory(work)
        form.Show()
        Environment.CurrentDirectory = work
        setting = form.PropertyGrid1.SelectedObject
        setting._archive_path = "/usr/bin/7z"
        setting._convert_path = "/usr/bin/convert"
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        form.Dispose()
        Environment.CurrentDirectory = Path.GetTempPath()
        Directory.Delete(work, True)
    End Sub

    ''' <summary>
    ''' Builds name.zip beside a name.in folder that holds one blank bitmap per size plus
    ''' readme.txt. The images are named p0, p1, p2 and so on, cycling png, jpg, gif, so sizes A, B,
    ''' C give p0.png, p1.jpg, p2.gif. With no sizes the zip holds only the text file.
    ''' </summary>
    Private Function MakeZip(name As String, ParamArray images As Size()) As String
        Dim dir As String = Path.Combine(work, name & ".in")
        Directory.CreateDirectory(dir)
        Dim formats As Imaging.ImageFormat() = {Imaging.ImageFormat.Png, Imaging.ImageFormat.Jpeg, Imaging.ImageFormat.Gif}
        For i As Integer = 0 To images.Length - 1
            Using b As New Bitmap(images(i).Width, images(i).Height)
                ' The extension and the ImageFormat are picked by the same i Mod 3, so each file's
                ' bytes match its extension.
                b.Save(Path.Combine(dir, "p" & i & "." & {"png", "jpg", "gif"}(i Mod 3)), formats(i Mod 3))
            End Using
        Next
        File.WriteAllText(Path.Combine(dir, "readme.txt"), "no image")
        Dim zip As String = Path.Combine(work, name & ".zip")
        ZipFile.CreateFromDirectory(dir, zip)
        Return zip
    End Function

    ''' <summary>Keeps the message loop going until the condition holds or the time is up.</summary>
    Private Shared Function Pump(condition As Func(Of Boolean), seconds As Integer) As Boolean
        ' The condition is tested once more after the loop, so a result that lands exactly at the
        ' deadline still counts as success.
        Dim limit As Date = Date.Now.AddSeconds(seconds)
        While Not condition() AndAlso Date.Now < limit
            ' DoEvents runs queued window messages, so work that the form marshals back to its UI
            ' thread still runs while this thread waits.
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        End While
        Return condition()
    End Function

    Private Shared Sub Raise(control As Control, method As String, e As EventArgs)
        ' Invokes the control's protected On... method by name. The call dispatches to any
        ' override and fires the same event handlers that real input would, with no actual key
        ' press or drag.
        GetType(Control).GetMethod(method, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(control, {e})
    End Sub

    <Fact>
    Public Sub ConvertPacksFittedJpegsBesideTheSource()
        ' Gives a landscape 300x200 p0.png, a portrait 100x400 p1.jpg and a square 50x50 p2.gif.
        Dim zip As String = MakeZip("my book", New Size(300, 200), New Size(100, 400), New Size(50, 50))
        Using archive As ZipArchive = ZipFile.Open(zip, ZipArchiveMode.Update)
            ' A name found again in a folder, flattened onto the first, then a new one after it.
            archive.CreateEntryFromFile(Path.Combine(work, "my book.in", "p0.png"), "vol2/p0.png")
            archive.CreateEntryFromFile(Path.Combine(work, "my book.in", "p1.jpg"), "vol2/p3.jpg")
        End Using
        form.lv.Items.Add(zip)
        ' This archive holds only readme.txt.
        form.lv.Items.Add(MakeZip("notes"))
        Dim offThread As Boolean = False
        ' Records whether any status change ran off the UI thread. OrElse keeps the flag true once
        ' it has been set.
        AddHandler form.status.TextChanged, Sub() offThread = offThread OrElse form.InvokeRequired
        setting._size = New Size(64, 64)
        setting._q = 50
        ' The p0 orientation check at the end depends on this rotation.
        setting._rotate = Form1.Settings.Crotate.時計回りに
        form.bConv.PerformClick()
        ' The run counts as finished once the list is empty and bExit is enabled again.
        Assert.True(Pump(Function() form.lv.Items.Count = 0 AndAlso form.bExit.Enabled, 60))

        Assert.False(form.bStop.Enabled)
        Assert.True(form.bAdd.Enabled)
        Assert.False(offThread)
        ' An archive without images gives no zip.
        Assert.False(File.Exists(Path.Combine(work, "notes_new.zip")))
        Using result As ZipArchive = ZipFile.OpenRead(Path.Combine(work, "my book_new.zip"))
            ' The two vol2 entries flatten into the same folder, so the repeated p0 gives no fifth
            ' file. readme.txt gives no output either, which leaves exactly p0 to p3.
            Assert.Equal({"p0_new.jpg", "p1_new.jpg", "p2_new.jpg", "p3_new.jpg"}, result.Entries.Select(Function(entry) entry.Name).OrderBy(Function(name) name))
            For Each entry As ZipArchiveEntry In result.Entries
                ' The entry is read fully into memory, entry.Length bytes, before it is decoded.
                Using image As Image = Image.FromStream(New MemoryStream(New BinaryReader(entry.Open()).ReadBytes(CInt(entry.Length))))
                    Assert.Equal(Imaging.ImageFormat.Jpeg, image.RawFormat)
                    ' Every output fits inside the 64x64 box set above.
                    Assert.InRange(image.Width, 1, 64)
                    Assert.InRange(image.Height, 1, 64)
                    ' Turned a quarter: the landscape PNG comes back upright.
                    If entry.Name = "p0_new.jpg" Then Assert.True(image.Height > image.Width)
                End Using
            Next
        End Using
    End Sub

    <Fact>
    Public Sub StopLeavesTheNextArchiveQueued()
        ' Twelve 400x400 images per archive give the run enough work that bStop can be seen
        ' enabled before it ends.
        Dim sizes As Size() = Enumerable.Repeat(New Size(400, 400), 12).ToArray()
        form.lv.Items.Add(MakeZip("first", sizes))
        form.lv.Items.Add(MakeZip("second", sizes))
        setting._size = New Size(64, 64)
        form.bConv.PerformClick()
        ' This waits for the run to start, since bStop is enabled only while a run is going.
        Assert.True(Pump(Function() form.bStop.Enabled, 60))
        form.bStop.PerformClick()
        Assert.True(Pump(Function() form.bExit.Enabled, 60))
        ' A run that went on would take the second archive off the list at once.
        Assert.False(Pump(Function() form.lv.Items.Count = 0, 2))

        ' The stopped archive has left the list, and the untouched second one is now at the top.
        Assert.Equal(Path.Combine(work, "second.zip"), form.lv.Items(0).Text)
        Assert.True(form.bConv.Enabled)
        Assert.False(File.Exists(Path.Combine(work, "second_new.zip")))

        ' Closing the window during a run hides it at once and closes it when the run has stopped.
        form.bConv.PerformClick()
        Assert.True(Pump(Function() form.bStop.Enabled, 60))
        ' Closing while a run is going hides the form at once. Disposal follows only after the run
        ' stops.
        form.Close()
        Assert.False(form.Visible)
        Assert.True(Pump(Function() form.IsDisposed, 60))
        ' After shutdown, the work folder has no org folder left in it.
        Assert.False(Directory.Exists(Path.Combine(work, "org")))
    End Sub

    <Fact>
    Public Sub DeleteRemovesTheSelectedEntries()
        form.lv.Items.AddRange({New ListViewItem("a.zip"), New ListViewItem("b.zip"), New ListViewItem("c.zip"), New ListViewItem("d.zip")})
        ' Selecting b and d should leave a and c.
        form.lv.Items(1).Selected = True
        form.lv.Items(3).Selected = True
        form.bDel.PerformClick()
        Assert.Equal({"a.zip", "c.zip"}, form.lv.Items.Cast(Of ListViewItem).Select(Function(item) item.Text))

        form.lv.Items(0).Selected = True
        ' The Delete key, sent through OnKeyDown, removes the selected items just as bDel does.
        Raise(form.lv, "OnKeyDown", New KeyEventArgs(Keys.Delete))
        Assert.Equal({"c.zip"}, form.lv.Items.Cast(Of ListViewItem).Select(Function(item) item.Text))
    End Sub

    <Fact>
    Public Sub DropQueuesArchivesOnly()
        Dim folder As String = Path.Combine(work, "album.zip")
        Directory.CreateDirectory(folder)
        ' The list holds three archive extensions, one of them upper-case RAR, a folder named like
        ' a zip, and a text file.
        Dim files As String() = {"a.zip", "b.RAR", "c.lzh", folder, "notes.txt"}
        Dim data As New DataObject(DataFormats.FileDrop, files)
        Raise(form.lv, "OnDragDrop", New DragEventArgs(data, 0, 0, 0, DragDropEffects.Copy, DragDropEffects.Copy))

        ' Only real files are queued, so the folder is dropped despite its name. Extension case is
        ' ignored.
        Assert.Equal({"a.zip", "b.RAR", "c.lzh"}, form.lv.Items.Cast(Of ListViewItem).Select(Function(item) item.Text))
        ' The rejected text file is named at the end of the status line.
        Assert.EndsWith("notes.txt", form.status.Text)
    End Sub

    <Fact>
    Public Sub OptionsShowsItsTabAndExitCloses()
        form.bConf.PerformClick()
        ' Options live on the second tab, at index 1.
        Assert.Equal(1, form.tab.SelectedIndex)
        form.bExit.PerformClick()
        Assert.True(form.IsDisposed)
    End Sub

    <Fact>
    Public Sub QualityAndCompressionLevelAreClamped()
        ' The setters clamp _q to 0..100 and _clevel to 0..9. For example, 150 becomes 100 and 12
        ' becomes 9.
        setting._q = 150
        setting._clevel = 12
        Assert.Equal(100, setting._q)
        Assert.Equal(9, setting._clevel)
        setting._q = -1
        setting._clevel = -1
        Assert.Equal(0, setting._q)
        Assert.Equal(0, setting._clevel)
    End Sub

    <Fact>
    Public Sub MissingToolPathKeepsTheOldOne()
        ' A path that does not exist is refused, and the setter keeps the previous value.
        setting._convert_path = Path.Combine(work, "missing")
        setting._archive_path = Path.Combine(work, "missing")
        Assert.Equal("/usr/bin/convert", setting._convert_path)
        Assert.Equal("/usr/bin/7z", setting._archive_path)
    End Sub

    <Fact>
    Public Sub MissingWorkFolderFallsBackToCurrent()
        ' A work folder that does not exist falls back to ".", the current directory.
        setting._tmpdir = Path.Combine(work, "missing")
        Assert.Equal(".", setting._tmpdir)
    End Sub
End Class
