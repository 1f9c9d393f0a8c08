' Handles the main window's startup, closing, menu and toolbar events for a backup settings screen
' with four tabs. Load builds the ini file path from the startup folder, then reads the settings,
' shows them in the controls and fetches mail client info. Toolbar buttons act on whichever tab is
' selected. Adding or deleting entries keeps each list box and its clSaveInfoTab collection
' aligned by index, sets that tab's pbEditTab flag and adds " *" to its caption. Saving clears the
' flag and restores the caption, and closing offers to save flagged tabs. pbLoadFlg stops
' programmatic changes to the subfolder combo box from counting as user edits.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region "     起動・設定保存呼出等     "


    Private Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        '設定保存用初期処理
        gCmMenuTaskTray = Nothing
        ' Creates a fresh tray context menu on every load, so any earlier menu held in the shared
        ' global is dropped before settings are read.
        gCmMenuTaskTray = New ContextMenuStrip

        cmdSetD.Image = gimgOpenD
        cmdSetKo.Image = gimgOpenD
        ' The per-item buttons start disabled because nothing is selected yet. Only the all-items
        ' buttons are usable at load.
        cmdSetKo.Enabled = False

        cmdFBkAll.Image = gimgOpenD
        cmdFBkKo.Image = gimgOpenD
        cmdFBkKo.Enabled = False

        cmdOutlookBkDir.Image = gimgOpenD
        cmdIeBkDir.Image = gimgOpenD

        ' Index 0 of the combo box means "include subfolders" and index 1 means "exclude". The
        ' change handler only records edits once pbLoadFlg is True, and Load sets that at its end,
        ' so this default is not treated as an edit.
        ToolStripComboBox1.SelectedIndex = 0

        '起動パス取得
        gsAppPath = Application.StartupPath

        'ini初期化ファイルのパスを取得
        gsINIFilePath = gsAppPath & "\musasi.ini"

        'iniファイルから、設定情報を抽出
        GetIniFileInfo()

        '画面に設定データを展開する
        SetControlData()

        'Outlookの情報を取得
        GetOutlookInfo()

        'コントロール操作可能
        pbLoadFlg = True

    End Sub


    'フォーム終了処理（閉じるイベントの場合）
    Private Sub Form_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing

        ' The prompt appears only when at least one tab has unsaved changes. Answering No, or
        ' finding no flags set, lets the form close without saving, because this handler never
        ' sets e.Cancel.
        If pbEditTab1 = True OrElse pbEditTab2 = True OrElse pbEditTab3 = True OrElse pbEditTab4 = True OrElse pbEditTab5 = True Then

            If MessageBox.Show("設定が変更されています。" & vbNewLine & _
                               "保存しますか", "Life シリーズ 武蔵", _
                       MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then

                ' Each tab is saved separately, and only if its own flag is set. Answering Yes
                ' with only pbEditTab2 set calls SetTab2Save alone.
                If pbEditTab1 = True Then
                    SetTab1Save()
                End If
                If pbEditTab2 = True Then
                    SetTab2Save()
                End If
                If pbEditTab4 = True Then
                    SetTab4Save()
                End If
                If pbEditTab5 = True Then
                    SetTab5Save()
                End If

            End If
        End If

    End Sub

    Private Sub Form1_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize

    End Sub

    '終了メニュー
    Private Sub mnuEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEnd.Click

        'スレッド処理中の場合、確認をする
        If pFilethreadFlg = True OrElse pDirthreadFlg = True Then
            ' A No answer leaves both backup threads and the window running. Yes falls through,
            ' clears the flags and aborts both threads.
            If MessageBox.Show("バックアップ中ですがキャンセルして終了しますか" & vbNewLine, "Life シリーズ 武蔵", _
           MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then

                Exit Sub
            End If

            ' The flags are cleared before the aborts, so anything polling them sees the backup as
            ' stopped. Each abort has its own Try, so an exception from the first, for example on
            ' a thread object that is Nothing, does not skip the second.
            pDirthreadFlg = False
            pFilethreadFlg = False
            Try
                pDirthread.Abort()
            Catch ex As Exception

            End Try
            Try
                pFilethread.Abort()
            Catch ex As Exception

            End Try
        End If

        ' Close raises Form_Closing, so unsaved tab settings can still be offered for saving after
        ' the threads are stopped.
        Me.Close()

    End Sub

    '常に手前に表示
    Private Sub mnuTopMost_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTopMost.Click
        Try
            ' Sets TopMost and the menu check mark together so they always match. The check state
            ' decides which way the toggle goes.
            If mnuTopMost.Checked = False Then
                Me.TopMost = True
                mnuTopMost.Checked = True
            Else
                Me.TopMost = False
                mnuTopMost.Checked = False
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, _
                            "Life シリーズ 武蔵", _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.Error)
        Finally

        End Try
    End Sub

    '全体の設定を保存する
    Private Sub ToolStripButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton4.Click
        Try
            If MessageBox.Show("すべてのバックアップの設定情報を保存しますか", "Life シリーズ 武蔵", _
                              MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then

                '中止の場合 
                Exit Sub
            End If

            ' Writes every tab's settings after a single confirmation. Unlike the per-tab save
            ' button, this handler does not reset the pbEditTab flags or the tab captions.
            Call AllSetDataSave()

        Catch ex As Exception
            MessageBox.Show(ex.Message, _
                             "Life シリーズ 武蔵", _
                             MessageBoxButtons.OK, _
                             MessageBoxIcon.Error)
        Finally
            GC.Collect()
        End Try
    End Sub

    '追加
    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click

        Dim CFldDiag As New FolderBrowserDialog

        Dim CFileDiag As New OpenFileDialog
        Try

            ' Only tabs 0 (folders) and 1 (files) support adding. The other tab indexes do
            ' nothing.
            Select Case TabControl1.SelectedIndex

                Case 0 'タブ1の処理

                    'フォルダダイアログを表示する
                    CFldDiag.Description = "フォルダを指定してください。"
                    CFldDiag.RootFolder = System.Environment.SpecialFolder.Desktop
                    CFldDiag.SelectedPath = "C:" & gschr5C
                    CFldDiag.ShowNewFolderButton = True

                    ' Nothing changes if the dialog is cancelled, so the edit flag and caption are
                    ' only touched once a path is really chosen.
                    If CFldDiag.ShowDialog(Me) = DialogResult.OK Then

                        pbEditTab1 = True
                        TabControl1.TabPages(0).Text = "フォルダ指定バックアップ *"

                        ' The path is appended to the list box and to clSaveInfoTab1 in the same
                        ' order. This keeps list index n and collection entry n describing the
                        ' same folder, which the delete and subfolder code depend on.
                        lstDir.Items().Add(CFldDiag.SelectedPath)

                        clSaveInfoTab1.Add(CFldDiag.SelectedPath, "", False, True)

                        ' Selects the new last item. For example, with two existing folders the
                        ' new one lands at index 2 and becomes the selection.
                        lstDir.SelectedIndex = lstDir.Items.Count - 1

                    End If

                Case 1  'ファイル指定バックアップの追加 
                    CFileDiag.InitialDirectory = "C:" & gschr5C
                    CFileDiag.Filter = "すべてのファイル(*.*)|*.*"
                    CFileDiag.FilterIndex = 1
                    CFileDiag.Title = "保存対象とするファイルを選択してください"
                    CFileDiag.RestoreDirectory = True
                    CFileDiag.CheckFileExists = True
                    CFileDiag.CheckPathExists = True

                    If CFileDiag.ShowDialog() = DialogResult.OK Then

                        pbEditTab2 = True
                        TabControl1.TabPages(1).Text = "ファイル指定バックアップ *"

                        ' As on the folder tab, appending to lstFile and clSaveInfoTab2 together
                        ' keeps both in step by index.
                        lstFile.Items().Add(CFileDiag.FileName)

                        clSaveInfoTab2.Add(CFileDiag.FileName, "", False, True)

                        lstFile.SelectedIndex = lstFile.Items.Count - 1

                    End If

                Case 2

                Case 3

            End Select

        Catch ex As Exception
            MessageBox.Show(ex.Message, _
                               "Life シリーズ 武蔵", _
                               MessageBoxButtons.OK, _
                               MessageBoxIcon.Error)
        Finally
            GC.Collect()
        End Try
    End Sub

    '削除
    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
        ' Holds the selected row index. The same index is used to remove the row from the list box
        ' and from the collection so the two stay aligned.
        Dim lCount As Integer = 0

        Try

            Select Case TabControl1.SelectedIndex
                Case 0
                    '削除
                    If lstDir.SelectedIndex <> -1 Then

                        ' Nothing changes without a selection (index -1) or if the user declines,
                        ' so the tab is marked edited only when a row is really removed.
                        If MessageBox.Show("バックアップ対象から解除しますか", "Life シリーズ 武蔵", _
                              MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then

                            Exit Sub
                        End If

                        pbEditTab1 = True
                        TabControl1.TabPages(0).Text = "フォルダ指定バックアップ *"

                        lCount = lstDir.SelectedIndex
                        ' The row is removed before its settings entry. For example, deleting row
                        ' 1 of three removes list item 1, then RemoveCk(1) removes the matching
                        ' entry, and the former row 2 becomes row 1 in both.
                        lstDir.Items.RemoveAt(lCount)

                        '対象情報の削除
                        clSaveInfoTab1.RemoveCk(lCount)

                        ' After a delete the selection moves to the first row. When the list is
                        ' now empty, the detail text box is cleared because no entry is left to
                        ' show.
                        If lstDir.Items.Count > 0 Then
                            lstDir.SelectedIndex = 0
                        Else
                            ' テキストボックスに空文字をセット
                            txtDir.Text = ""
                        End If
                    End If
                Case 1
                    '削除
                    If lstFile.SelectedIndex <> -1 Then

                        If MessageBox.Show("バックアップ対象から解除しますか", "Life シリーズ 武蔵", _
                              MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then

                            Exit Sub
                        End If

                        pbEditTab2 = True
                        TabControl1.TabPages(1).Text = "ファイル指定バックアップ *"

                        lCount = lstFile.SelectedIndex
                        ' Same index-aligned removal as the folder tab, applied to lstFile and
                        ' clSaveInfoTab2.
                        lstFile.Items.RemoveAt(lCount)

                        '対象情報の削除
                        clSaveInfoTab2.RemoveCk(lCount)

                        If lstFile.Items.Count > 0 Then
                            lstFile.SelectedIndex = 0

                        Else
                            ' テキストボックスに空文字をセット
                            txtFile.Text = ""
                        End If
                    End If

                Case 2

                Case 3

            End Select

        Catch ex As Exception
            MessageBox.Show(ex.Message, _
                       "Life シリーズ 武蔵", _
                       MessageBoxButtons.OK, _
                       MessageBoxIcon.Error)
        Finally
            GC.Collect()
        End Try
    End Sub

    '選択項目保存
    Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click
        Try

            ' Saves only the current tab after confirming. Tab index 2 maps to SetTab4Save,
            ' pbEditTab4 and pTAB4_TEXT, and index 3 maps to the Tab5 members, so the page index
            ' and the member numbering differ.
            Select Case TabControl1.SelectedIndex

                Case 0  'タブ1の処理

                    If MessageBox.Show("フォルダ指定バックアップの設定情報を保存しますか", "Life シリーズ 武蔵", _
                            MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then

                        '中止の場合 
                        Exit Sub
                    End If

                    Call SetTab1Save()

                    '保存完了
                    pbEditTab1 = False
                    ' Putting back the base caption removes the " *" unsaved marker once the save
                    ' call returns without an exception.
                    TabControl1.TabPages(0).Text = pTAB1_TEXT

                Case 1

                    If MessageBox.Show("ファイル指定バックアップの設定情報を保存しますか", "Life シリーズ 武蔵", _
                            MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then

                        '中止の場合 
                        Exit Sub
                    End If

                    Call SetTab2Save()

                    '保存完了
                    pbEditTab2 = False
                    TabControl1.TabPages(1).Text = pTAB2_TEXT


                Case 2

                    If MessageBox.Show("OutLookのバックアップの設定情報を保存しますか", "Life シリーズ 武蔵", _
                            MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then

                        '中止の場合 
                        Exit Sub
                    End If

                    Call SetTab4Save()

                    '保存完了
                    pbEditTab4 = False
                    TabControl1.TabPages(2).Text = pTAB4_TEXT

                Case 3

                    If MessageBox.Show("IEお気に入りバックアップの設定情報を保存しますか", "Life シリーズ 武蔵", _
                          MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then

                        '中止の場合 
                        Exit Sub
                    End If

                    Call SetTab5Save()

                    '保存完了
                    pbEditTab5 = False
                    TabControl1.TabPages(3).Text = pTAB5_TEXT

            End Select

        Catch ex As Exception
            MessageBox.Show(ex.Message, _
                       "Life シリーズ 武蔵", _
                       MessageBoxButtons.OK, _
                       MessageBoxIcon.Error)
        Finally
            GC.Collect()
        End Try
    End Sub

    'サブフォルダ指定
    Private Sub ToolStripComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripComboBox1.SelectedIndexChanged
        Try

            ' pbLoadFlg is False during load and while TabControl1_SelectedIndexChanged syncs the
            ' combo box. Skipping here then keeps those programmatic changes from flagging the tab
            ' as edited.
            If pbLoadFlg = True Then
                Select Case TabControl1.SelectedIndex

                    Case 0  'タブ1の処理
                        If lstDir.SelectedIndex <> -1 Then
                            pbEditTab1 = True
                            TabControl1.TabPages(0).Text = pTAB1_TEXT & " *"

                            ' The choice is stored on the selected folder's entry. For example,
                            ' with row 2 selected, picking index 1 sets SubFolders(2) to False.
                            ' Tab 1 has no per-entry subfolder setting, so only tab 0 is handled.
                            If ToolStripComboBox1.SelectedIndex = 0 Then
                                clSaveInfoTab1.SubFolders(lstDir.SelectedIndex) = True
                            Else
                                clSaveInfoTab1.SubFolders(lstDir.SelectedIndex) = False
                            End If

                        End If
                End Select
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, _
                        "Life シリーズ 武蔵", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
        Finally
            GC.Collect()
        End Try
    End Sub

    'タブが変わった際に
    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        Try

            ' Clears pbLoadFlg so the combo box updates below do not mark tab 1 as edited. The
            ' Finally block always sets it back to True, even after an error.
            pbLoadFlg = False
            Select Case TabControl1.SelectedIndex
                Case 0, 1
                    ToolStripButton1.Enabled = True
                    ToolStripButton2.Enabled = True

                    ' The subfolder combo box only applies to the folder tab. On the file tab it
                    ' stays disabled but keeps its last value.
                    If TabControl1.SelectedIndex <> 1 Then
                        ToolStripComboBox1.Enabled = True

                        If TabControl1.SelectedIndex = 0 Then
                            If lstDir.SelectedIndex <> -1 Then

                                ' Shows the stored setting of the selected folder. For example, if
                                ' that folder's SubFolders is False, the combo box moves to index
                                ' 1 without counting as an edit.
                                If clSaveInfoTab1.SubFolders(lstDir.SelectedIndex) = True Then
                                    ToolStripComboBox1.SelectedIndex = 0
                                Else
                                    ToolStripComboBox1.SelectedIndex = 1
                                End If
                            End If

                        End If
                    Else
                        ToolStripComboBox1.Enabled = False
                    End If
                ' On the remaining tabs, add, delete and the subfolder choice are all disabled
                ' because those tabs have no entry list here.
                Case Else
                    ToolStripButton1.Enabled = False
                    ToolStripButton2.Enabled = False

                    ToolStripComboBox1.Enabled = False
            End Select

        Catch ex As Exception

        Finally
            GC.Collect()
            pbLoadFlg = True
        End Try
    End Sub

#End Region

#Region "         全選択/全解除         "

    '全選択(フォルダ指定バックアップ）
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        Dim lCount As Integer = 0
        Try
            ' Checks every row of the folder list. An empty list makes the loop run zero times,
            ' and any error while checking is ignored.
            For lCount = 0 To lstDir.Items.Count - 1
                lstDir.SetItemChecked(lCount, True)
            Next
        Catch ex As Exception

        End Try
    End Sub

    '全解除(フォルダ指定バックアップ）
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click

        Dim lCount As Integer = 0
        Try
            ' Unchecks every row of the folder list, the counterpart of Button2.
            For lCount = 0 To lstDir.Items.Count - 1
                lstDir.SetItemChecked(lCount, False)
            Next
        Catch ex As Exception

        End Try
    End Sub

#End Region

#Region "         フォルダ指定バックアップ処理         "

    'フォルダ指定バックアップ
    Private Sub cmdDirBkNow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
                                                                        Handles cmdDirBkNow.Click

        ' A new folder backup starts only when none is marked as running, so clicks during a
        ' backup are ignored.
        If pDirthreadFlg = False Then


            Try
                ' Drops the reference to any finished thread before DirBackUp1 is called to start
                ' the folder backup.
                pDirthread = Nothing

            Catch ex As Exception

            End Try

            Call DirBackUp1()

        End If

    End Sub

#End Region

End Class
