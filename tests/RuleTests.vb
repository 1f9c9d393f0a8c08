Imports musasi

''' <summary>The rules, branches and error paths that the jobs rest on, through Form1 and its holders.</summary>
Public Class RuleTests
    Inherits FormTest

    ''' <summary>
    ''' RemoveCk(1) removes b from all four parallel lists, and index 7, which is out of range, is
    ''' ignored without an error.
    ''' </summary>
    <Fact>
    Public Sub SaveInfo_RemoveCkKeepsTheParallelListsAligned()
        Dim info As New SaveInfo()
        info.Add("a", "da", True, False)
        info.Add("b", "db", False, True)
        info.Add("c", "dc", True, True)

        info.RemoveCk(1)
        info.RemoveCk(7)

        Assert.Equal(2, info.Count)
        Assert.Equal({"a", "c"}, {info(0), info(1)})
        Assert.Equal({"da", "dc"}, {info.ItemSavaPath(0), info.ItemSavaPath(1)})
        Assert.Equal({True, False, True, True}, {info.ItemChk(0), info.SubFolders(0), info.ItemChk(1), info.SubFolders(1)})
    End Sub

    <Fact>
    Public Sub Settings_CountsModesAndMissingKeys()
        ' Only BK_0002 exists, so one entry loads: "yes" reads as unchecked, a missing BS key
        ' gives "", and BK_MODE=7 selects per-item mode; BK_CNT=many loads no files even though
        ' BK_0001 is present, and BK2 stays in common mode.
        WriteIni("[BK1]", "BK_CNT=2.5", "BK_DIR=/x/dest", "BK_MODE=7",
                 "BK_0002=/x/b", "CK_0002=yes", "SB_0002=1",
                 "[BK2]", "BK_CNT=many", "BK_0001=/x/f")
        Start()

        Assert.Equal(1, clSaveInfoTab1.Count)
        Assert.Equal({"/x/b", ""}, {clSaveInfoTab1(0), clSaveInfoTab1.ItemSavaPath(0)})
        Assert.Equal({False, True}, {clSaveInfoTab1.ItemChk(0), clSaveInfoTab1.SubFolders(0)})
        ' BK_DIR gets a backslash appended even when the path uses forward slashes.
        Assert.Equal("/x/dest\", clSaveInfoTab1.SavaPathAll)
        Assert.True(Form.rdoKobetu.Checked)
        Assert.Equal(0, clSaveInfoTab2.Count)
        Assert.True(Form.rdoFSavAll.Checked)
    End Sub

    <Fact>
    Public Sub Settings_SaveThisTabAndTheClosePromptWriteOnlyTheChangedTabs()
        Dim a = MakeDir("a"), x = MakeFiles("x.txt")(0)
        Start()
        Drop("lstDir_DragDrop", Form.lstDir, a)
        Answer(DialogResult.Yes)
        ' ToolStripButton3 saves only the current tab and clears its mark; the file tab is changed
        ' afterwards, and the close prompt saves it as well, while the untouched tabs 4 and 5 get
        ' no section in the file.
        Form.ToolStripButton3.PerformClick()
        Assert.Equal("フォルダ指定バックアップ", Form.TabControl1.TabPages(0).Text)
        Form.TabControl1.SelectedIndex = 1
        Drop("lstFile_DragDrop", Form.lstFile, x)

        Answer(DialogResult.Yes)
        Form.Close()

        Assert.Equal("設定が変更されています。" & vbNewLine & "保存しますか", LastMessage())
        Dim ini = File.ReadAllText(IniPath)
        Assert.Contains("BK_0001=" & a, ini)
        Assert.Contains("BK_0001=" & x, ini)
        Assert.DoesNotContain("[BK4]", ini)
        Assert.DoesNotContain("[BK5]", ini)
    End Sub

    <Fact>
    Public Sub OutlookExpress_SavedNamesMissingOrRepeatedAreDropped_CheckAllAndClearAll()
        MakeStore("Inbox.dbx", "Sent.dbx")
        ' Gone.dbx is not in the store and the second Sent.dbx is a repeat, so two names remain,
        ' in their saved order.
        WriteIni("[BK4]", "BK_CNT=4", "BK_0001=Gone.dbx", "BK_0002=Sent.dbx", "BK_0003=Sent.dbx", "BK_0004=Inbox.dbx")
        Start()
        Form.TabControl1.SelectedIndex = 2

        Assert.Equal(2, clSaveInfoTab4.Count)
        Assert.Equal({"Sent.dbx", "Inbox.dbx"}, {clSaveInfoTab4(0), clSaveInfoTab4(1)})
        ' Button9 clears every check and empties the holder; Button8 checks every item and refills
        ' the holder with both store files.
        Form.Button9.PerformClick()
        Assert.Equal(0, Form.chkLst.CheckedItems.Count)
        Assert.Equal(0, clSaveInfoTab4.Count)
        Form.Button8.PerformClick()
        Assert.Equal(2, Form.chkLst.CheckedItems.Count)
        Assert.Equal(2, clSaveInfoTab4.Count)
    End Sub

    <Fact>
    Public Sub OutlookExpress_AllModeCopiesTheStoreFolderWithoutSubfolders()
        ' Without BK_MODE the whole store folder is copied, files only: notes.txt comes along,
        ' old/x.dbx does not.
        MakeStore("Inbox.dbx", "notes.txt", "old/x.dbx")
        Dim dest = MakeDir("dest")
        WriteIni("[BK4]", "BK_DIR=" & dest)
        Start()
        Form.TabControl1.SelectedIndex = 2

        Form.cmdOEbKNow.PerformClick()

        Assert.EndsWith("   完了しました。", Form.lblMailStatus.Text)
        Assert.Equal({"Inbox.dbx", "notes.txt"}, Tree(Stamped(dest, "Mail_")))
    End Sub

    <Fact>
    Public Sub FolderAndFileRuns_RefusedWithNothingCheckedNoDestOrAMissingDest()
        Dim a = MakeDir("a"), x = MakeFiles("x.txt")(0)
        WriteIni("[BK1]", "BK_CNT=1", "BK_0001=" & a, "[BK2]", "BK_CNT=1", "BK_0001=" & x)
        Start()
        ' Each tab is refused three times: nothing checked, then no destination, then a
        ' destination that does not exist; the folder tab's middle message lacks the word the
        ' Replace removes, and no copy thread is ever created.
        Form.cmdDirBkNow.PerformClick()
        Form.lstDir.SetItemChecked(0, True)
        Form.cmdDirBkNow.PerformClick()
        clSaveInfoTab1.SavaPathAll = Work & "\missing"
        Form.cmdDirBkNow.PerformClick()
        Form.TabControl1.SelectedIndex = 1
        Form.cmdFileBkNow.PerformClick()
        Form.lstFile.SetItemChecked(0, True)
        Form.cmdFileBkNow.PerformClick()
        clSaveInfoTab2.SavaPathAll = Work & "\missing"
        Form.cmdFileBkNow.PerformClick()

        Dim refusals = {"対象ファイルが選択されていません。", "保存先ディレクトリが指定されていません。", "保存先が存在しません。"}
        Assert.Equal(refusals.Select(Function(m) m.Replace("ディレクトリ", "")).Concat(refusals), Messages)
        Assert.Null(Field("pDirthread"))
        Assert.Null(Field("pFilethread"))
    End Sub

    <Fact>
    Public Sub OutlookAndFavourites_RefusedWithNoDestAMissingDestOrNoStore()
        Start()
        Form.TabControl1.SelectedIndex = 2
        ' Mail is refused for no destination, then a missing one, then an existing folder with no
        ' store set up; the favourites tab stops at the no-destination check.
        Form.cmdOEbKNow.PerformClick()
        clSaveInfoTab4.SavaPathAll = Work & "\missing"
        Form.cmdOEbKNow.PerformClick()
        clSaveInfoTab4.SavaPathAll = Work
        Form.cmdOEbKNow.PerformClick()
        Form.TabControl1.SelectedIndex = 3
        Form.cmdIEBkNow.PerformClick()

        Assert.Equal({"保存先が指定されていません。", "保存先が存在しません。", "Outlook Expressのファイルが見つかりませんでした。",
                      "保存先が指定されていません。"}, Messages)
        Assert.Equal("", Form.lblMailStatus.Text)
    End Sub

    <Fact>
    Public Sub FolderRun_PerFolderDestsSkipFoldersWithoutOneAndListFailures()
        Dim a = Path.GetDirectoryName(MakeFiles("a/1.txt")(0)), b = Path.GetDirectoryName(MakeFiles("b/2.txt")(0))
        Dim destA = MakeDir("destA"), destC = MakeDir("destC")
        ' Per-item mode: a has its own destination, b has none and is skipped without a message,
        ' and the missing third folder is reported while its destination destC stays empty.
        WriteIni("[BK1]", "BK_CNT=3", "BK_MODE=2",
                 "BK_0001=" & a, "BS_0001=" & destA, "CK_0001=1",
                 "BK_0002=" & b, "CK_0002=1",
                 "BK_0003=" & Work & "/gone", "BS_0003=" & destC, "CK_0003=1")
        Start()

        Answer(DialogResult.Yes)
        Form.cmdDirBkNow.PerformClick()
        WaitFor(Function() LastMessage().StartsWith("[フォルダ指定バックアップ]"))

        ' The missing-folder line takes the place of the completion text in the final message.
        Assert.Equal("[フォルダ指定バックアップ]" & vbCrLf & Work & "/gone は存在しません" & vbCrLf, LastMessage())
        Assert.Equal({"a/1.txt"}, Tree(Stamped(destA, "DIR_")))
        Assert.Empty(Directory.GetFileSystemEntries(destC))
    End Sub

    <Fact>
    Public Sub FileRun_PerFileDestsSkipFilesWithoutOne()
        Dim files = MakeFiles("x.txt", "y.txt")
        Dim destX = MakeDir("destX")
        WriteIni("[BK2]", "BK_CNT=2", "BK_MODE=2",
                 "BK_0001=" & files(0), "BS_0001=" & destX, "CK_0001=1", "BK_0002=" & files(1), "CK_0002=1")
        Start()
        Form.TabControl1.SelectedIndex = 1

        Answer(DialogResult.Yes)
        Form.cmdFileBkNow.PerformClick()
        WaitFor(Function() LastMessage().StartsWith("[ファイル指定バックアップ]"))

        Assert.Equal("[ファイル指定バックアップ]" & vbCrLf & "バックアップが完了しました。", LastMessage())
        ' Per-file destinations are stamped File_ plus 14 digits with no space, unlike the
        ' common-destination stamp, which puts a space between date and time.
        Assert.Equal({"x.txt"}, Tree(Stamped(destX, "File_", "\d{14}")))
    End Sub

    <Fact>
    Public Sub RunningBackups_StopOnCancel()
        Dim big = MakeLargeFolder("big"), dest = MakeDir("dest")
        Dim files = Directory.GetFiles(big)
        ' The file tab gets the same 100 files, each one checked, with keys numbered from index i
        ' as four digits, so i=0 gives BK_0001 and i=99 gives BK_0100.
        WriteIni({"[BK1]", "BK_CNT=1", "BK_DIR=" & dest, "BK_0001=" & big, "CK_0001=1", "[BK2]", "BK_CNT=100", "BK_DIR=" & dest}.
                 Concat(files.SelectMany(Function(f, i) {"BK_" & (i + 1).ToString("0000") & "=" & f, "CK_" & (i + 1).ToString("0000") & "=1"})).ToArray())
        Start()

        Answer(DialogResult.Yes)
        Form.cmdDirBkNow.PerformClick()
        WaitFor(Function() Directory.GetDirectories(dest, "DIR_*").Length > 0)
        ' Button10 cancels the folder run and Button11 the file run, each ending in the cancelled
        ' message with fewer than 100 files copied.
        Form.Button10.PerformClick()
        WaitFor(Function() LastMessage().StartsWith("[フォルダ指定バックアップ]"))
        Assert.Equal("[フォルダ指定バックアップ]" & vbCrLf & "ユーザによって中止されました。", LastMessage())
        Assert.InRange(Tree(Stamped(dest, "DIR_")).Length, 0, 99)

        Form.TabControl1.SelectedIndex = 1
        Answer(DialogResult.Yes)
        Form.cmdFileBkNow.PerformClick()
        WaitFor(Function() Directory.GetDirectories(dest, "File_*").Length > 0)
        Form.Button11.PerformClick()
        WaitFor(Function() LastMessage().StartsWith("[ファイル指定バックアップ]"))
        Assert.Equal("[ファイル指定バックアップ]" & vbCrLf & "ユーザによって中止されました。", LastMessage())
        Assert.InRange(Tree(Stamped(dest, "File_")).Length, 0, 99)
    End Sub
End Class
