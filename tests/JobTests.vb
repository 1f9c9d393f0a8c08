Imports musasi

''' <summary>One test a job of ../shared/JOBS.md, through Form1 as Sub Main joins it.</summary>
Public Class JobTests
    Inherits FormTest

    ''' <summary>
    ''' Runs the real entry point instead of Start: a timer polls until Form1 reports it has loaded
    ''' (pbLoadFlg), records the title, tab texts, six images and the first loaded value of each
    ''' tab, then closes the form so Main returns.
    ''' </summary>
    <Fact>
    Public Sub Job1_Start_SubMainOpensTheWindowFilledFromMusasiIni()
        Dim folder = MakeDir("folder"), dest = MakeDir("dest")
        Dim aFile = MakeFiles("a.txt")(0)
        ' The BK4 and BK5 directories are written without a trailing backslash, and the final
        ' assertion expects one to be added on load.
        WriteIni("[BK1]", "BK_CNT=1", "BK_0001=" & folder, "[BK2]", "BK_CNT=1", "BK_0001=" & aFile,
                 "[BK4]", "BK_DIR=" & dest, "[BK5]", "BK_DIR=" & dest)
        Dim seen As New List(Of Object)
        Dim probe As New Timer With {.Interval = 50}
        AddHandler probe.Tick, Sub()
                                   If oForm Is Nothing OrElse Not Field("pbLoadFlg", oForm) Then Return
                                   probe.Stop()
                                   seen.Add(oForm.Text)
                                   seen.AddRange(oForm.TabControl1.TabPages.Cast(Of TabPage).Select(Function(p) p.Text))
                                   seen.AddRange({oForm.ToolStripButton1.Image, oForm.ToolStripButton4.Image, oForm.mnuEnd.Image, oForm.Icon, oForm.cmdSetD.Image, oForm.cmdIeBkDir.Image})
                                   seen.AddRange({oForm.lstDir.Items(0), oForm.lstFile.Items(0), oForm.txtOutlookBkDir.Text, oForm.txtIeBkDir.Text})
                                   oForm.Close()
                               End Sub
        ' oForm is cleared so that the probe waits for the form Main creates, not one left over
        ' from an earlier test.
        oForm = Nothing
        probe.Start()

        CommModule.Main()
        ' The lock file in the program folder is removed so that it does not remain there for the
        ' tests that follow.
        File.Delete(Path.Combine(Application.StartupPath, "musasi.lock"))

        Assert.Equal(New Object() {"Life シリーズ 武蔵", "フォルダ指定バックアップ", "ファイル指定バックアップ",
                                   "Outlook Expressバックアップ", "IEお気に入りバックアップ"}, seen.Take(5))
        ' For the six images only their presence is checked, not their content.
        Assert.All(seen.Skip(5).Take(6), Sub(image) Assert.NotNull(image))
        Assert.Equal(New Object() {folder, aFile, dest & "\", dest & "\"}, seen.Skip(11))
    End Sub

    ''' <summary>
    ''' Two real processes are started under mono: the first gets three seconds to come up, then the
    ''' second must exit within twenty seconds while the first is still running.
    ''' </summary>
    <Fact>
    Public Sub Job1_Start_ASecondCopyExitsAtOnce()
        Dim exe = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "musasi.exe")
        Using first = Process.Start("mono", """" & exe & """")
            Try
                Threading.Thread.Sleep(3000)
                Using second = Process.Start("mono", """" & exe & """")
                    Dim exited = second.WaitForExit(20000)
                    If Not exited Then second.Kill()
                    Assert.True(exited, "the second copy kept running")
                End Using
                Assert.False(first.HasExited)
            Finally
                ' The first copy does not exit by itself, so it is killed whether or not the
                ' asserts pass.
                first.Kill()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub Job2_FolderList_AddSelectSubfoldersCheckAndRemove()
        Start()
        Dim a = MakeDir("a"), b = MakeDir("b")
        ' The dropped file is left out because only folders are listed, and the tab text gains "
        ' *" to mark unsaved changes, which a save removes again.
        Drop("lstDir_DragDrop", Form.lstDir, a, b, MakeFiles("not-a-folder.txt")(0))
        Assert.Equal(New Object() {a, b}, Form.lstDir.Items.Cast(Of Object))
        Assert.Equal("フォルダ指定バックアップ *", Form.TabControl1.TabPages(0).Text)

        Form.lstDir.SelectedIndex = 0
        Assert.Equal(a, Form.txtDir.Text)
        ' Combo index 1 turns subfolders off for the selected folder only; b keeps True, the value
        ' a dropped folder starts with.
        Form.ToolStripComboBox1.SelectedIndex = 1
        Assert.Equal({False, True}, {clSaveInfoTab1.SubFolders(0), clSaveInfoTab1.SubFolders(1)})

        ' Button2 checks every item and Button3 unchecks every item, and each check state is
        ' mirrored in clSaveInfoTab1.ItemChk.
        Form.Button2.PerformClick()
        Assert.Equal({True, True}, {clSaveInfoTab1.ItemChk(0), clSaveInfoTab1.ItemChk(1)})
        Form.Button3.PerformClick()
        Assert.Equal(0, Form.lstDir.CheckedItems.Count)

        ' The queued Yes answers the removal prompt; the selected entry a is removed, and b moves
        ' to index 0 in the holder with its True subfolder flag.
        Answer(DialogResult.Yes)
        Form.ToolStripButton2.PerformClick()
        Assert.Equal("バックアップ対象から解除しますか", LastMessage())
        Assert.Equal(New Object() {b}, Form.lstDir.Items.Cast(Of Object))
        Assert.Equal(b, clSaveInfoTab1(0))
        Assert.True(clSaveInfoTab1.SubFolders(0))
    End Sub

    <Fact>
    Public Sub Job3_FolderRun_CopiesCheckedFoldersIntoOneStampedFolder()
        Dim a = Path.GetDirectoryName(MakeFiles("a/1.txt", "a/sub/2.txt")(0))
        Dim b = Path.GetDirectoryName(MakeFiles("b/3.txt", "b/sub/4.txt")(0))
        Dim c = Path.GetDirectoryName(MakeFiles("c/5.txt")(0))
        Dim dest = MakeDir("dest")
        ' a is checked with subfolders, b is checked without them and c is unchecked, so the
        ' expected tree keeps a/sub/2.txt, drops b/sub/4.txt and all of c, and nests each folder
        ' under its own name in one DIR_ folder stamped with date and time.
        WriteIni("[BK1]", "BK_CNT=3", "BK_DIR=" & dest,
                 "BK_0001=" & a, "CK_0001=1", "SB_0001=1",
                 "BK_0002=" & b, "CK_0002=1", "SB_0002=0",
                 "BK_0003=" & c, "CK_0003=0", "SB_0003=1")
        Start()

        ' Yes answers the confirmation; the copy does not end with the click, so the test waits
        ' for the final message headed by the tab's bracketed title.
        Answer(DialogResult.Yes)
        Form.cmdDirBkNow.PerformClick()
        WaitFor(Function() LastMessage().StartsWith("[フォルダ指定バックアップ]"))

        Assert.Equal("[フォルダ指定バックアップ]" & vbCrLf & "バックアップが完了しました。", LastMessage())
        Assert.Equal({"a/1.txt", "a/sub/2.txt", "b/3.txt"}, Tree(Stamped(dest, "DIR_")))
    End Sub

    <Fact>
    Public Sub Job4_FileList_AddCheckDestModeAndRemove()
        Start()
        Form.TabControl1.SelectedIndex = 1
        Dim files = MakeFiles("x.txt", "y.txt")
        ' The dropped folder is left out because this list takes only files.
        Drop("lstFile_DragDrop", Form.lstFile, files(0), files(1), MakeDir("not-a-file"))
        Assert.Equal(files, Form.lstFile.Items.Cast(Of String))
        Assert.Equal("ファイル指定バックアップ *", Form.TabControl1.TabPages(1).Text)

        ' Button7 checks all files and Button4 unchecks all of them, as the holder flags show.
        Form.Button7.PerformClick()
        Assert.Equal({True, True}, {clSaveInfoTab2.ItemChk(0), clSaveInfoTab2.ItemChk(1)})
        Form.Button4.PerformClick()
        Assert.False(clSaveInfoTab2.ItemChk(1))

        ' Per-item mode enables the per-item destination button and disables the common one.
        Form.rdoFSavko.Checked = True
        Assert.Equal(SaveInfo.MODE_ITEM, clSaveInfoTab2.Mode)
        Assert.True(Form.cmdFBkKo.Enabled)
        Assert.False(Form.cmdFBkAll.Enabled)

        Form.lstFile.SelectedIndex = 0
        Answer(DialogResult.Yes)
        Form.ToolStripButton2.PerformClick()
        Assert.Equal({files(1)}, Form.lstFile.Items.Cast(Of String))
        Assert.Equal(files(1), clSaveInfoTab2(0))
    End Sub

    <Fact>
    Public Sub Job5_FileRun_CopiesCheckedFilesIntoOneStampedFolder()
        ' two/two.txt lands without its folder, so files are copied flat by name; three.txt is
        ' unchecked and skipped.
        Dim files = MakeFiles("one.txt", "two/two.txt", "three.txt")
        Dim dest = MakeDir("dest")
        WriteIni("[BK2]", "BK_CNT=3", "BK_DIR=" & dest,
                 "BK_0001=" & files(0), "CK_0001=1", "BK_0002=" & files(1), "CK_0002=1", "BK_0003=" & files(2), "CK_0003=0")
        Start()
        Form.TabControl1.SelectedIndex = 1

        Answer(DialogResult.Yes)
        Form.cmdFileBkNow.PerformClick()
        WaitFor(Function() LastMessage().StartsWith("[ファイル指定バックアップ]"))

        Assert.Equal("[ファイル指定バックアップ]" & vbCrLf & "バックアップが完了しました。", LastMessage())
        Assert.Equal({"one.txt", "two.txt"}, Tree(Stamped(dest, "File_")))
    End Sub

    <Fact>
    Public Sub Job6_OutlookExpress_ListsTheStoreAndCopiesTheCheckedMail()
        ' MakeStore points Store Root at the work folder through an environment variable;
        ' notes.txt is not listed, while Folders.DBX is, so the .dbx match ignores case.
        Dim store = MakeStore("Inbox.dbx", "Sent Items.dbx", "Folders.DBX", "notes.txt")
        Dim dest = MakeDir("dest")
        ' BK_MODE=2 selects the chosen-mail radio button, and only Sent Items.dbx is saved as
        ' checked.
        WriteIni("[BK4]", "BK_MODE=2", "BK_DIR=" & dest, "BK_CNT=1", "BK_0001=Sent Items.dbx")
        Start()
        Form.TabControl1.SelectedIndex = 2

        Assert.Equal(store, Form.txtReadPath.Text)
        Assert.Equal({"Folders.DBX", "Inbox.dbx", "Sent Items.dbx"}, Form.chkLst.Items.Cast(Of String).OrderBy(Function(n) n))
        Assert.Equal({"Sent Items.dbx"}, Form.chkLst.CheckedItems.Cast(Of String))
        Assert.True(Form.rdoOutlookSel.Checked)

        ' No WaitFor follows, because the mail copy has finished by the time the click returns and
        ' the status label already ends with the completion text.
        Form.cmdOEbKNow.PerformClick()

        Assert.EndsWith("   完了しました。", Form.lblMailStatus.Text)
        Assert.Equal({"Sent Items.dbx"}, Tree(Stamped(dest, "Mail_")))
    End Sub

    <Fact>
    Public Sub Job7_IeFavourites_EndsInTheNotFoundMessageOnLinux()
        Dim dest = MakeDir("dest")
        WriteIni("[BK5]", "BK_DIR=" & dest)
        Start()
        Form.TabControl1.SelectedIndex = 3

        ' Where no IE favourites exist, the run ends in the not-found message and the status label
        ' stays empty.
        Form.cmdIEBkNow.PerformClick()

        Assert.Equal("IEのお気に入りが見つかりませんでした。", LastMessage())
        Assert.Equal("", Form.lblFavStatus.Text)
    End Sub

    <Fact>
    Public Sub Job8_Settings_SaveAllAndTheNextStartShowsTheSame()
        ' The Japanese folder name checks that non-ASCII paths survive being written to musasi.ini
        ' and read back.
        Dim a = MakeDir("写真フォルダ"), b = MakeDir("b"), dest = MakeDir("dest")
        Dim files = MakeFiles("x.txt", "y.txt")
        Start()
        Drop("lstDir_DragDrop", Form.lstDir, a, b)
        Form.lstDir.SetItemChecked(1, True)
        Form.ToolStripComboBox1.SelectedIndex = 1
        Form.rdoKobetu.Checked = True
        ' Only the second folder gets its own destination, so after the reload the first one reads
        ' back as "".
        clSaveInfoTab1.ItemSavaPath(1) = dest
        Drop("lstFile_DragDrop", Form.lstFile, files)
        Form.lstFile.SetItemChecked(0, True)
        clSaveInfoTab2.SavaPathAll = dest
        Form.rdoOutlookSel.Checked = True
        clSaveInfoTab5.SavaPathAll = dest
        ' MODE_NOSAVE comes back after the reload as the IE backup check box cleared.
        clSaveInfoTab5.Mode = IESaveInfo.MODE_NOSAVE

        Answer(DialogResult.Yes)
        ' Yes to save all clears the " *" marks; Start then disposes the form and rebuilds
        ' everything from musasi.ini with fresh holders.
        Form.ToolStripButton4.PerformClick()
        Assert.Equal("フォルダ指定バックアップ", Form.TabControl1.TabPages(0).Text)
        Start()

        Assert.Equal(New Object() {a, b}, Form.lstDir.Items.Cast(Of Object))
        Assert.Equal(New Object() {b}, Form.lstDir.CheckedItems.Cast(Of Object))
        Assert.Equal({True, False}, {clSaveInfoTab1.SubFolders(0), clSaveInfoTab1.SubFolders(1)})
        Assert.Equal({"", dest}, {clSaveInfoTab1.ItemSavaPath(0), clSaveInfoTab1.ItemSavaPath(1)})
        Assert.True(Form.rdoKobetu.Checked)
        Assert.Equal(files, Form.lstFile.Items.Cast(Of String))
        Assert.Equal({files(0)}, Form.lstFile.CheckedItems.Cast(Of String))
        ' Common destinations come back with a trailing backslash added.
        Assert.Equal(dest & "\", Form.txtFAllSavaPath.Text)
        Assert.True(Form.rdoOutlookSel.Checked)
        Assert.Equal(dest & "\", Form.txtIeBkDir.Text)
        Assert.False(Form.chkIeBk.Checked)
    End Sub

    <Fact>
    Public Sub Job9_Menus_TopMostAndVersion()
        Start()
        ' Each click toggles both TopMost and the menu's check mark.
        Form.mnuTopMost.PerformClick()
        Assert.True(Form.TopMost And Form.mnuTopMost.Checked)
        Form.mnuTopMost.PerformClick()
        Assert.False(Form.TopMost Or Form.mnuTopMost.Checked)

        Dim shown As frmVer = Nothing
        ' The version window blocks the click until it closes, so a timer running inside its
        ' message loop finds it and presses Button1; the click returning with the window hidden
        ' shows it closed.
        Dim closer As New Timer With {.Interval = 50}
        AddHandler closer.Tick, Sub()
                                    shown = Application.OpenForms.OfType(Of frmVer).FirstOrDefault()
                                    If shown IsNot Nothing AndAlso shown.Visible Then
                                        closer.Stop()
                                        shown.Button1.PerformClick()
                                    End If
                                End Sub
        closer.Start()
        Form.バージョンVToolStripMenuItem1.PerformClick()
        Assert.NotNull(shown)
        Assert.False(shown.Visible)
    End Sub

    <Fact>
    Public Sub Job9_Menus_ExitDuringABackupAsksThenStopsIt()
        ' 100 files of 4,000,000 bytes each, 400,000,000 bytes in all, keep the backup busy long
        ' enough to exit in the middle of it.
        Dim big = MakeLargeFolder("big"), dest = MakeDir("dest")
        WriteIni("[BK1]", "BK_CNT=1", "BK_DIR=" & dest, "BK_0001=" & big, "CK_0001=1")
        Start()
        Answer(DialogResult.Yes)
        Form.cmdDirBkNow.PerformClick()
        ' The stamped folder appearing in dest shows that the copy has started.
        WaitFor(Function() Directory.GetDirectories(dest).Length > 0)

        Answer(DialogResult.Yes)
        Form.mnuEnd.PerformClick()

        Assert.Equal("バックアップ中ですがキャンセルして終了しますか" & vbNewLine, LastMessage())
        Assert.False(Form.Visible)
        ' Two counts taken 500 ms apart must match, so nothing is still being written after the
        ' exit; a count of at most 99 shows the copy stopped before it finished.
        Threading.Thread.Sleep(300)
        Dim copied = Tree(Stamped(dest, "DIR_")).Length
        Threading.Thread.Sleep(500)
        Assert.Equal(copied, Tree(Stamped(dest, "DIR_")).Length)
        Assert.InRange(copied, 0, 99)
    End Sub
End Class
