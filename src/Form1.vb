' Converts the image archives queued in the list view. A background thread takes each archive in
' turn and extracts it into a work folder with an external archiver. It then runs every image
' through an external converter, using the size, quality, grayscale, rotation and flip options
' from a Settings object, and packs the results into a new zip next to the source archive. The
' worker reaches the controls only through getItem, setPg, done and Invoke calls, which marshal
' onto the UI thread. A locked canceled flag is shared by the Stop button, form closing and the
' worker loop, and getItem also sets it once the queue is empty. Each external tool is waited for,
' so extraction, conversion and packing happen strictly in order.
Imports System.Text.RegularExpressions

Public Class Form1

    ''' <summary>
    ''' The same instance is shown in PropertyGrid1 and read by convert each time it builds a
    ''' command line.
    ''' </summary>
    Private setting As New Settings()
    ''' <summary>
    ''' True tells the worker loop to stop at its next check; convert resets it to False before
    ''' returning, so the next run starts uncanceled.
    ''' </summary>
    Private _canceled As Boolean = False
    Private ReadOnly canceledSyncObject As New Object()

    <STAThread()> _
    Public Shared Sub Main()
        Application.Run(My.Forms.Form1)
    End Sub

    Private Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Relative defaults such as "./convert.exe", "./7z.exe" and the "." work folder resolve
        ' against the current directory, so this ties them to the program folder.
        Environment.CurrentDirectory = Application.StartupPath
        PropertyGrid1.SelectedObject = setting

        Dim file As String
        ' The first argument is the program's own path, which the extension test filters out; only
        ' existing files ending in zip, lzh or rar, in any case, are queued.
        For Each file In Environment.GetCommandLineArgs()
            If IO.File.Exists(file) And Regex.Match(file, "\.(zip|lzh|rar)$", RegexOptions.IgnoreCase).Success Then lv.Items.Add(file)
        Next
    End Sub

    Private Sub lv_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Me.DragEnter, lv.DragEnter, tab.DragEnter, TabPage1.DragEnter
        ' Only file drops are accepted, and they are shown as a copy.
        e.Effect = IIf(e.Data.GetDataPresent(DataFormats.FileDrop), DragDropEffects.Copy, DragDropEffects.None)
    End Sub

    Private Sub lv_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Me.DragDrop, lv.DragDrop, tab.DragDrop, TabPage1.DragDrop
        ' Dropped folders are skipped. Each rejected file overwrites the status text, so only the
        ' last rejected name stays visible.
        Dim files As String() = CType(e.Data.GetData(DataFormats.FileDrop, False), String())
        Dim file As String
        For Each file In files
            If IO.Directory.Exists(file) Then
                ' do nothing
            Else
                If Not Regex.Match(file, "\.(zip|rar|lzh)$", RegexOptions.IgnoreCase).Success Then
                    status.Text = "非対応ファイルです。" & file
                Else
                    lv.Items.Add(New ListViewItem(file))
                End If
            End If
        Next
    End Sub

    Public Delegate Function getItemDelegate() As String
    ''' <summary>
    ''' Runs on the UI thread: when called from the worker it re-invokes itself there and returns
    ''' that result. It locks the controls except Stop and hands out the first queued path, removing
    ''' it so items are taken in list order. On an empty list it sets canceled and returns "", which
    ''' fails File.Exists in convert and sends the loop to finish and then out.
    ''' </summary>
    Public Function getItem() As String
        If InvokeRequired Then Return CStr(Me.Invoke(New getItemDelegate(AddressOf getItem)))
        bAdd.Enabled = False
        bDel.Enabled = False
        bConv.Enabled = False
        bStop.Enabled = True
        bConf.Enabled = False
        bHelp.Enabled = False
        bExit.Enabled = False
        pg.Enabled = False
        Dim ret As String = ""
        If lv.Items.Count > 0 Then
            ret = lv.Items(0).SubItems(0).Text
            lv.Items.RemoveAt(0)
            Return ret
        End If
        canceled = True
        Return ""
    End Function

    Public Delegate Sub doneDelegate()
    ''' <summary>
    ''' Called after every archive, not only at the end, so buttons come back on between archives
    ''' until the next getItem locks them again.
    ''' </summary>
    Public Sub done()
        If InvokeRequired Then
            Me.Invoke(New doneDelegate(AddressOf done))
            Return
        End If
        bAdd.Enabled = True
        bDel.Enabled = lv.SelectedItems.Count > 0
        bConv.Enabled = lv.Items.Count > 0
        bStop.Enabled = False
        bConf.Enabled = True
        bHelp.Enabled = True
        bExit.Enabled = True
        pg.Enabled = True
        status.Text = ""
        ' An empty queue marks the run as finished, which makes convert leave its loop after this
        ' call.
        If lv.Items.Count = 0 Then _canceled = True
        pg.Value = 0
        ' The form was hidden by FormClosing during a run; bExit is enabled again by now, so this
        ' Close goes through.
        If Not Visible Then Close()
    End Sub

    Public Delegate Function setPgDelegate(ByVal n As Integer, ByVal m As Integer) As Object
    ''' <summary>
    ''' Invoke is synchronous, so the bar is updated before the worker moves on; the Boolean result
    ''' carries no information.
    ''' </summary>
    Public Function setPg(ByVal n As Integer, ByVal m As Integer) As Boolean
        If InvokeRequired Then
            Me.Invoke(New setPgDelegate(AddressOf setPg), New Object() {n, m})
            Return True
        End If
        pg.Minimum = 0
        ' Maximum is set before Value because Value must stay within Minimum to Maximum; with 5
        ' images the calls go Maximum 5 and Value 0, then 1 to 4.
        pg.Maximum = m
        pg.Value = n
        Return True
    End Function

    ''' <summary>
    ''' Read by the worker and written from UI handlers, so both accessors take the same lock.
    ''' </summary>
    Private Property canceled() As Boolean
        Get
            SyncLock canceledSyncObject
                Return _canceled
            End SyncLock
        End Get
        Set(ByVal value As Boolean)
            SyncLock canceledSyncObject
                _canceled = value
            End SyncLock
        End Set
    End Property


    ''' <summary>
    ''' Worker-thread loop that handles one archive per pass until canceled is set by Stop, by
    ''' closing, or by getItem or done when the queue runs out.
    ''' </summary>
    Private Sub convert()
        ' With the default work folder "." this is "./org", the same folder the archiver's -oorg
        ' option writes into.
        Dim orgdir As String = setting._tmpdir & "/org"
        Dim src As String
        Do While True
            If Not canceled Then
                src = getItem()
                ' A path that no longer exists, or the empty string from getItem, skips extraction
                ' and cleanup and goes straight to done.
                If Not IO.File.Exists(src) Then GoTo finish

                If IO.Directory.Exists(orgdir) Then
                    IO.Directory.Delete(orgdir, True)
                End If
                IO.Directory.CreateDirectory(orgdir)

                Dim archiver As String = setting._archive_path
                Dim converter As String = setting._convert_path

                Dim dst As String

                Me.Invoke(New MethodInvoker(Sub() status.Text = "展開中... " & IO.Path.GetFileName(src)))
                ' "-oorg" extracts into "org" relative to the current directory, which is orgdir
                ' while _tmpdir is ".". "e" drops the folder structure inside the archive, and "-y"
                ' lets a later file of the same name overwrite the earlier one without asking.
                exec(archiver, "-oorg -y e """ & src & """")

                Dim cnt As Integer = 0
                ' The pattern is matched against the full path and is case-insensitive. Because
                ' "e" flattens the archive, the images sit directly in orgdir.
                Dim files As String() = getfiles(orgdir, "\.(jpg|png|bmp|gif)$", True).ToArray()
                Dim file As String
                For Each file In files
                    ' Leaving through cleanup deletes the work folder, so a canceled archive
                    ' produces no zip.
                    If canceled Then GoTo cleanup
                    setPg(cnt, files.Length)
                    Me.Invoke(New MethodInvoker(Sub() status.Text = "変換中... " & IO.Path.GetFileName(file) & " of " & files.Length & " - " & IO.Path.GetFileName(src)))
                    ' Turns the absolute path into one relative to the current directory, for
                    ' example "org\a.jpg"; exec later turns the backslashes into slashes.
                    file = fullpath2path(Environment.CurrentDirectory, file)
                    ' For "org\a.jpg" this gives "org/a", and the converter writes
                    ' "org/a_new.jpg", so every output is a jpg whatever the input type.
                    Dim newfile As String = IO.Path.GetDirectoryName(file) & "/" & IO.Path.GetFileNameWithoutExtension(file)
                    Dim param As String = ""
                    ' For a 600x800 size, quality 80, grayscale and clockwise rotation, the
                    ' options become " -geometry 600x800 -quality 80 -type GrayScale -rotate 90".
                    param &= " -geometry " & setting._size.Width.ToString() & "x" & setting._size.Height.ToString()
                    param += " -quality " & setting._q.ToString()
                    If setting._grayscale Then
                        param += " -type GrayScale"
                    End If
                    Select Case setting._rotate
                        Case Settings.Crotate.時計回りに
                            param += " -rotate 90"
                        Case Settings.Crotate.反時計回りに
                            param += " -rotate -90"
                        Case Settings.Crotate.さかさまに
                            param += " -rotate 180"
                    End Select
                    Select Case setting._refrect
                        Case Settings.Crefrect.左右反転
                            param += " -flop"
                        Case Settings.Crefrect.上下反転
                            param += " -flip"
                    End Select
                    exec(converter, param & " """ & file & """ """ & newfile & "_new.jpg""")
                    ' Deleting the source image leaves only the converted files for the second
                    ' scan below.
                    IO.File.Delete(Environment.CurrentDirectory & "\" & file)
                    cnt += 1
                Next

                ' The output sits beside the source, for example "C:\books\x.rar" gives
                ' "C:\books/x_new.zip".
                dst = IO.Path.GetDirectoryName(src) & "/" & IO.Path.GetFileNameWithoutExtension(src) & "_new.zip"
                Me.Invoke(New MethodInvoker(Sub() status.Text = "圧縮中... " & IO.Path.GetFileName(dst)))
                ' An existing zip is removed first, because "a" would otherwise add to it instead
                ' of creating a fresh archive.
                If IO.File.Exists(dst) Then
                    IO.File.Delete(dst)
                End If
                ' Rescans the folder so the list now holds the "_new.jpg" outputs.
                files = getfiles(orgdir, "\.(jpg|png|bmp|gif)$", True).ToArray()
                Dim i As Integer
                For i = 0 To files.Length - 1
                    ' Quoting keeps names that contain spaces as single arguments.
                    files(i) = """" & files(i) & """"
                Next
                ' With no file names 7-Zip "a" would pack the whole current directory.
                If files.Length > 0 Then exec(archiver, "a """ & dst & """ " & Join(files, " "))
            End If

' Reached after each archive, either by falling through or from a cancel inside the image loop.
cleanup:
            If IO.Directory.Exists(orgdir) Then
                IO.Directory.Delete(orgdir, True)
            End If
finish:
            done()

            ' Only a set flag ends the loop; it is cleared first so a later Convert click starts a
            ' new run.
            If canceled Then
                canceled = False
                Return
            End If
        Loop
    End Sub

    ''' <summary>
    ''' Starts a tool with no window and no redirected streams, and blocks the calling thread until
    ''' it exits. Backslashes in both the command and its arguments become forward slashes.
    ''' </summary>
    Private Sub exec(ByVal command As String, ByVal args As String)
        Dim psi As New System.Diagnostics.ProcessStartInfo
        psi.FileName = Replace(command, "\", "/")
        psi.RedirectStandardInput = False
        psi.RedirectStandardOutput = False
        psi.UseShellExecute = False
        psi.CreateNoWindow = True
        psi.Arguments = Replace(args, "\", "/")
        Using p As System.Diagnostics.Process = System.Diagnostics.Process.Start(psi)
            p.WaitForExit()
        End Using
    End Sub

    Private Sub bConf_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bConf.Click
        ' Switches from the first tab to the second; on any other tab it does nothing.
        If tab.SelectedIndex = 0 Then tab.SelectedIndex = 1
    End Sub

    Private Sub Form1_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' While a conversion runs, closing hides the window and stops the run. done() closes it
        ' once the worker is through with the form.
        If Not bExit.Enabled Then
            ' Closing during a run is turned into hide-and-cancel, because the worker still
            ' invokes on this form.
            e.Cancel = True
            Hide()
            canceled = True
        End If
    End Sub

    Private Sub bExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bExit.Click
        Me.Close()
    End Sub

    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        MsgBox("hage")
    End Sub

    Private Sub bHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bHelp.Click
        System.Diagnostics.Process.Start("http://tools.example/index.cgi?Dist/Hangousuihan")
    End Sub

    Private Sub lv_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles lv.Resize
        ' Keeps the single column as wide as the list.
        lv.Columns(0).Width = lv.Width
    End Sub

    Private Sub bStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bStop.Click
        ' Sets the backing field directly; the worker sees it at its next check, which is between
        ' images or after the current archive.
        _canceled = True
        bStop.Enabled = False
    End Sub

    Private Sub bConv_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bConv.Click
        ' Each click starts a new thread; the worker's first getItem call disables this button.
        If lv.Items.Count > 0 Then
            Dim t As New System.Threading.Thread(AddressOf convert)
            t.Start()
        End If
    End Sub

    Private Sub lv_Invalidated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lv.Invalidated
        ' While a run is active (Stop enabled) Convert stays off; otherwise it is available only
        ' when items are queued.
        If bStop.Enabled Then
            bConv.Enabled = False
        Else
            bConv.Enabled = lv.Items.Count > 0
            If Not bConv.Enabled Then bDel.Enabled = False
        End If
    End Sub

    Private Sub lv_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lv.SelectedIndexChanged
        bDel.Enabled = lv.SelectedItems.Count > 0
    End Sub

    Private Sub bDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bDel.Click
        If lv.SelectedItems.Count > 0 Then
            ' Indices are removed from the highest down so earlier removals don't shift the ones
            ' still to go; with 1 and 3 selected, 3 goes first, then 1.
            Dim col As ListView.SelectedIndexCollection = lv.SelectedIndices
            Dim i As Integer = col.Count - 1
            While i >= 0
                lv.Items.RemoveAt(col.Item(i))
                i -= 1
            End While
        End If
        bDel.Enabled = False
    End Sub


    ''' <summary>
    ''' Returns full paths: files of this folder first, then each subfolder, followed by that
    ''' subfolder's contents when nest is True. A non-empty filter is a case-insensitive regex
    ''' tested against the full path of each file and folder here.
    ''' </summary>
    Private Function getfiles(ByVal path As String, Optional ByVal filter As String = "", Optional ByVal nest As Boolean = True) As System.Collections.Generic.List(Of String)
        Dim pathList As New System.Collections.Generic.List(Of String)
        Dim di As New System.IO.DirectoryInfo(path)
        Dim fi As System.IO.FileInfo
        For Each fi In di.GetFiles()
            If filter.Length > 0 Then
                If Not Regex.Match(fi.FullName, filter, RegexOptions.IgnoreCase).Success Then Continue For
            End If
            pathList.Add(fi.FullName)
        Next
        Dim d As System.IO.DirectoryInfo
        For Each d In di.GetDirectories()
            If filter.Length > 0 Then
                If Not Regex.Match(d.FullName, filter, RegexOptions.IgnoreCase).Success Then Continue For
            End If
            pathList.Add(d.FullName)
            If nest Then pathList.AddRange(getfiles(d.FullName))
        Next
        Return pathList
    End Function

    ''' <summary>
    ''' Example: base "C:\app" and target "C:\app\org\a b.jpg" give "org\a b.jpg". UnescapeDataString
    ''' turns the "%20" from the Uri back into a space and leaves a "+" as it is.
    ''' </summary>
    Private Function fullpath2path(ByVal base As String, ByVal target As String) As String
        ' The trailing separator makes Uri treat base as a folder. Without it, "C:\app" would
        ' resolve relative to "C:\" and the result would start with "app\".
        If IO.Directory.Exists(base) Then
            base &= "\"
        End If
        Dim ret As String
        Dim baseUri As New Uri(base)
        Dim targetUri As New Uri(baseUri, target)
        ret = baseUri.MakeRelativeUri(targetUri).ToString()
        ret = Uri.UnescapeDataString(ret).Replace("/"c, "\"c)
        Return ret
    End Function

    Private Sub bAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bAdd.Click
        With New OpenFileDialog
            .InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.Desktop)
            .Multiselect = True
            .Filter = "アーカイブ ファイル(*.zip;*.rar;*.lzh)|*.zip;*.rar;*.lzh"
            .Title = "ファイルを選択してください"
            .RestoreDirectory = True
            If .ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                Dim file As String
                For Each file In .FileNames
                    lv.Items.Add(file)
                Next
            End If
        End With
    End Sub

    Private Sub lv_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lv.KeyDown
        If e.KeyCode = Keys.Delete Or e.KeyCode = Keys.Back Then
            If lv.SelectedItems.Count > 0 Then bDel_Click(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' Holds the conversion options behind properties whose attributes set the PropertyGrid
    ''' category, label, description and read-only state. The path getters replace missing locations
    ''' with defaults and keep the replacement.
    ''' </summary>
    Public Class Settings
        Private size As New System.Drawing.Size()
        Private samedir As Boolean
        Private outdir As String
        Private q As Integer
        Private grayscale As Boolean

        Private rotate As Crotate
        Private refrect As Crefrect
        Private clevel As Integer
        Private tmpdir As String
        Private convert_path As String
        Private archive_path As String

        Enum Crotate
            なし
            時計回りに
            反時計回りに
            さかさまに
        End Enum

        Enum Crefrect
            なし
            左右反転
            上下反転
        End Enum

        <System.ComponentModel.Category("1.メイン設定")> _
        <System.ComponentModel.DisplayName("変換サイズ")> _
        <System.ComponentModel.Description("変換後の画像の縦横サイズを入力します。表示する端末の画面解像度に合わせてください。")> _
        Public Property _size() As System.Drawing.Size
            Get
                Return Me.size
            End Get
            Set(value As System.Drawing.Size)
                Me.size = value
            End Set
        End Property

        <System.ComponentModel.Category("1.メイン設定")> _
        <System.ComponentModel.DisplayName("同じ場所へ出力")> _
        <System.ComponentModel.Description("変換後の書庫を入力ファイルと同じフォルダに出力します。")> _
        <System.ComponentModel.ReadOnly(True)> _
        Public Property _samedir() As Boolean
            Get
                Return Me.samedir
            End Get
            Set(value As Boolean)
                Me.samedir = value
            End Set
        End Property

        <System.ComponentModel.Category("1.メイン設定")> _
        <System.ComponentModel.DisplayName("出力フォルダ")> _
        <System.ComponentModel.Description("変換後のファイルを出力するフォルダを設定します。")> _
        <System.ComponentModel.ReadOnly(True)> _
        Public Property _outdir() As String
            Get
                ' A missing folder is replaced by the current directory, and that value is stored.
                If Not IO.Directory.Exists(outdir) Then
                    outdir = System.Environment.CurrentDirectory
                End If
                Return outdir
            End Get
            Set(value As String)
                If IO.Directory.Exists(value) Then outdir = value
            End Set
        End Property

        <System.ComponentModel.Category("2.拡張設定")> _
        <System.ComponentModel.DisplayName("画質")> _
        <System.ComponentModel.Description("画質を設定します。小さな値にすると画質が落ちますが、ファイルサイズが小さくなります。")> _
        Public Property _q() As Integer
            Get
                Return q
            End Get
            Set(value As Integer)
                ' Clamps to 0 to 100; 150 becomes 100 and -5 becomes 0.
                If value > 100 Then value = 100
                If value < 0 Then value = 0
                q = value
            End Set
        End Property

        <System.ComponentModel.Category("2.拡張設定")> _
        <System.ComponentModel.DisplayName("モノクロ化")> _
        <System.ComponentModel.Description("カラー画像をモノクロに変換します。モノクロにすると、ファイルサイズが小さくなります。")> _
        Public Property _grayscale() As Boolean
            Get
                Return grayscale
            End Get
            Set(value As Boolean)
                grayscale = value
            End Set
        End Property

        <System.ComponentModel.Category("2.拡張設定")> _
        <System.ComponentModel.DisplayName("イメージ回転")> _
        <System.ComponentModel.Description("画像を回転します。")> _
        Public Property _rotate() As Crotate
            Get
                Return rotate
            End Get
            Set(ByVal Value As Crotate)
                rotate = Value
            End Set
        End Property

        <System.ComponentModel.Category("2.拡張設定")> _
        <System.ComponentModel.DisplayName("イメージ反転")> _
        <System.ComponentModel.Description("画像を反転します。")> _
        Public Property _refrect() As Crefrect
            Get
                Return refrect
            End Get
            Set(ByVal Value As Crefrect)
                refrect = Value
            End Set
        End Property

        <System.ComponentModel.Category("2.拡張設定")> _
        <System.ComponentModel.DisplayName("圧縮レベル")> _
        <System.ComponentModel.Description("アーカイブの圧縮レベルを設定します。小さな値にするとファイルサイズが大きくなりますが、性能が低い端末で開く時間が短かくなります。")> _
        <System.ComponentModel.ReadOnly(True)> _
        Public Property _clevel() As Integer
            Get
                Return clevel
            End Get
            Set(value As Integer)
                ' Clamps to 0 to 9, the same way as the quality setting.
                If value > 9 Then value = 9
                If value < 0 Then value = 0
                clevel = value
            End Set
        End Property

        <System.ComponentModel.Category("3.その他の設定")> _
        <System.ComponentModel.DisplayName("作業フォルダ")> _
        <System.ComponentModel.Description("一時的なデータを格納する作業フォルダを設定します。")> _
        <System.ComponentModel.ReadOnly(True)> _
        Public Property _tmpdir() As String
            Get
                ' Falls back to "." when the folder is missing; convert appends "/org" to the
                ' value returned here.
                If Not IO.Directory.Exists(tmpdir) Then
                    tmpdir = "."
                End If
                Return tmpdir
            End Get
            Set(ByVal Value As String)
                If Not IO.Directory.Exists(Value) Then
                    tmpdir = "."
                End If
                ' Stored with forward slashes, matching the form exec passes to tools.
                Me.tmpdir = Replace(Value, "\", "/")
            End Set
        End Property

        <System.ComponentModel.Category("3.その他の設定")> _
        <System.ComponentModel.DisplayName("convert のパス")> _
        <System.ComponentModel.Description("ImageMagick の convert コマンドのパスを設定します。")> _
        <System.ComponentModel.ReadOnly(True)> _
        Public Property _convert_path() As String
            Get
                ' Falls back to "./convert.exe", relative to the program folder set in Form1_Load,
                ' and stores that fallback.
                If Not IO.File.Exists(convert_path) Then
                    convert_path = "./convert.exe"
                End If
                Return convert_path
            End Get
            Set(ByVal Value As String)
                ' Paths that don't exist are ignored, so the previous value stays.
                If IO.File.Exists(Value) Then
                    convert_path = Replace(Value, "\", "/")
                End If
            End Set
        End Property

        <System.ComponentModel.Category("3.その他の設定")> _
        <System.ComponentModel.DisplayName("アーカイバのパス")> _
        <System.ComponentModel.Description("アーカイバのパスを設定します。")> _
        <System.ComponentModel.ReadOnly(True)> _
        Public Property _archive_path() As String
            Get
                ' Same fallback rule as the converter path, with "./7z.exe".
                If Not IO.File.Exists(archive_path) Then
                    archive_path = "./7z.exe"
                End If
                Return archive_path
            End Get
            Set(ByVal Value As String)
                ' Ignores paths that don't exist and stores the rest with forward slashes.
                If IO.File.Exists(Value) Then
                    archive_path = Replace(Value, "\", "/")
                End If
            End Set
        End Property

    End Class

End Class
