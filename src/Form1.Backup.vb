' Runs the backup actions of the main form. File and folder backups are checked and confirmed on
' the UI thread, then copied on a background thread; the mail backup copies synchronously. The
' workers match each checked list row against the saved settings and copy into a new timestamped
' folder. They collect error texts and report through DspMsg and the status-label setters via
' Me.Invoke. The thread fields and their flags are shared with the stop buttons: each start
' routine sets its flag after Start, the worker clears it in Finally, and an abort is reported
' only while the flag is still set.
Imports System.IO
Imports System.Threading

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region "宣言部"

#End Region

    '------------------------------------
    'ファイル指定バックアップ開始
    '------------------------------------
    Private Sub FileBackUp1()
        ' Starts the file backup after checks. The list must have items, a selected row and at
        ' least one checked row; otherwise a warning is shown and nothing starts.
        Dim sMsg As String = ""

        Try
            If lstFile.Items.Count = 0 OrElse lstFile.SelectedIndex = -1 OrElse lstFile.CheckedIndices.Count = 0 Then
                MessageBox.Show("対象ファイルが選択されていません。", "Life シリーズ 武蔵", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Try
            End If

            ' In shared-destination mode the single path must be non-empty and must exist, so the
            ' last-character check in FileBackUp2 has a character to read. In per-item mode no
            ' path is checked here, and the worker skips entries without a path.
            If rdoFSavAll.Checked = True Then
                If clSaveInfoTab2.SavaPathAll = "" Then
                    MessageBox.Show("保存先ディレクトリが指定されていません。", "Life シリーズ 武蔵", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Try
                End If
                If Directory.Exists(clSaveInfoTab2.SavaPathAll) = False Then
                    MessageBox.Show("保存先が存在しません。", "Life シリーズ 武蔵", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Try
                End If
                sMsg = "一覧上チェックが付いているものを [" & clSaveInfoTab2.SavaPathAll & "] にバックアップします。" & vbCrLf & "よろしいですか？"
            Else
                sMsg = "一覧上チェックが付いているものを、それぞれ、指定されているディレクトリにバックアップします。" & vbCrLf & "【保存先が指定されていないものは無視されます】" & vbCrLf & "よろしいですか？"
            End If

            ' Answering No leaves without starting a thread.
            If MessageBox.Show(sMsg, "Life シリーズ 武蔵", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then
                Exit Try
            End If

            ' The copy runs on a background thread so the form stays responsive; IsBackground lets
            ' the process exit without waiting for it.
            pFilethread = New Thread(New ThreadStart(AddressOf FileBackUp2))
            pFilethread.IsBackground = True
            pFilethread.Start()
            ' The flag is raised after Start. FileBackUp2 clears it in its Finally block, and its
            ' abort handler reports a cancellation only while the flag is True.
            pFilethreadFlg = True

        Catch ex As Exception
        Finally
            GC.Collect()
        End Try
    End Sub

    '------------------------------------
    'ファイル指定バックアップ（スレッド処理）
    '------------------------------------
    Private Sub FileBackUp2()
        ' Worker for the file backup. For each checked row it scans clSaveInfoTab2 in order for
        ' the first entry whose text equals the row text, copies that entry and stops scanning.
        ' Rows with no matching entry are skipped without a message.
        Dim dlgMsg As DspMsgDelegate
        Dim dlgStatus As FileStatusDelegate
        Dim i As Integer = 0
        Dim k As Integer = 0
        Dim sSavePath As String = ""
        Dim sErrMsg As String = ""
        Dim sMsg As String = ""

        ' These delegates let the worker run DspMsg and DspFileStatus on the UI thread through
        ' Me.Invoke.
        dlgMsg = New DspMsgDelegate(AddressOf DspMsg)
        dlgStatus = New FileStatusDelegate(AddressOf DspFileStatus)

        Try
            If rdoFSavAll.Checked = True Then
                ' ◆全て同じ保存先にバックアップ
                sSavePath = clSaveInfoTab2.SavaPathAll
                ' A trailing backslash is added when missing, then "File_" plus the date, a space
                ' and the time is appended. For example "D:\Bk" becomes "D:\Bk\File_yyyyMMdd
                ' HHmmss\" filled with the current values, and all rows go into this one folder.
                If sSavePath.Substring(sSavePath.Length - 1, 1) <> "\" Then sSavePath = sSavePath & "\"
                sSavePath = sSavePath & "File_" & Format(Now, "yyyyMMdd HHmmss") & "\"

                For i = 0 To lstFile.CheckedIndices.Count - 1
                    For k = 0 To clSaveInfoTab2.Count - 1
                        If clSaveInfoTab2(k) = lstFile.Items(lstFile.CheckedIndices(i)).ToString() Then
                            sMsg = ""
                            ' Each copy has its own Try, so an exception from one file is recorded
                            ' as text and the loop continues with the next row.
                            Try
                                clComm.CopyFile(clSaveInfoTab2(k), sSavePath, sMsg, True)
                            Catch exCopy As Exception
                                sMsg = exCopy.Message
                            End Try
                            If sMsg <> "" Then
                                ' Error texts accumulate one per line. Any error turns the final
                                ' report into a warning (mode 2) that lists them; otherwise an
                                ' information message (mode 1) is shown.
                                sErrMsg = sErrMsg & sMsg & vbCrLf
                            End If
                            Exit For
                        End If
                    Next
                Next

                If sErrMsg <> "" Then
                    Me.Invoke(dlgMsg, New Object() {"[ファイル指定バックアップ]" & vbCrLf & sErrMsg, 2})
                Else
                    Me.Invoke(dlgMsg, New Object() {"[ファイル指定バックアップ]" & vbCrLf & "バックアップが完了しました。", 1})
                End If
            Else
                ' ◆それぞれの保存先にバックアップ
                For i = 0 To lstFile.CheckedIndices.Count - 1
                    For k = 0 To clSaveInfoTab2.Count - 1
                        If clSaveInfoTab2(k) = lstFile.Items(lstFile.CheckedIndices(i)).ToString() Then
                            ' Each entry uses its own destination. An empty one ends the scan for
                            ' this row, so the row is skipped silently, as the confirmation
                            ' message announced.
                            sSavePath = clSaveInfoTab2.ItemSavaPath(k)
                            If sSavePath = "" Then Exit For
                            If sSavePath.Substring(sSavePath.Length - 1, 1) <> "\" Then sSavePath = sSavePath & "\"
                            ' This timestamp has no space and is taken again for each row. Rows
                            ' copied in different seconds therefore land in different File_
                            ' folders under the same destination.
                            sSavePath = sSavePath & "File_" & Format(Now, "yyyyMMddHHmmss") & "\"
                            sMsg = ""
                            ' This copy has no per-item Try. CopyFile returns a failure in sMsg
                            ' instead of throwing, so the remaining items are still copied.
                            clComm.CopyFile(clSaveInfoTab2(k), sSavePath, sMsg, True)
                            If sMsg <> "" Then
                                sErrMsg = sErrMsg & sMsg & vbCrLf
                            End If
                            Exit For
                        End If
                    Next
                Next

                If sErrMsg <> "" Then
                    Me.Invoke(dlgMsg, New Object() {"[ファイル指定バックアップ]" & vbCrLf & sErrMsg, 2})
                Else
                    Me.Invoke(dlgMsg, New Object() {"[ファイル指定バックアップ]" & vbCrLf & "バックアップが完了しました。", 1})
                End If
            End If

        Catch ex As ThreadAbortException
            ' Abort from Button11 raises ThreadAbortException here. The runtime re-raises it at
            ' the end of this Catch, after the Finally block has run.
            If pFilethreadFlg = True Then
                Me.Invoke(dlgMsg, New Object() {"[ファイル指定バックアップ]" & vbCrLf & "ユーザによって中止されました。", 2})
            End If
        Catch ex As Exception
            ' Any other exception stops the remaining rows and is shown as an error (mode 3).
            Me.Invoke(dlgMsg, New Object() {"[ファイル指定バックアップ]" & vbCrLf & ex.Message, 3})
        Finally
            ' The status label and the flag are cleared in Finally, so this happens on every exit
            ' path, including an abort.
            Me.Invoke(dlgStatus, New Object() {""})
            pFilethreadFlg = False
            GC.Collect()
        End Try
    End Sub

    '------------------------------------
    'OutlookExpressバックアップボタン押下時
    '------------------------------------
    Private Sub OutLookBackUp()
        ' Backs up the mail store synchronously on the UI thread. It checks the destination,
        ' locates the source folder, and copies either everything or only the checked files.
        Dim i As Integer
        Dim sSrc As String = ""
        Dim sDirSrc As String = ""
        Dim sMsg As String = ""

        Try

            lblMailStatus.Text = ""

            ' =================================================================================================
            ' ◆保存先がブランクじゃないかバリデートチェック ----------------------------------
            '   存在チェック
            ' --------------------------------------------------------------------------------
            ' =================================================================================================
            If clSaveInfoTab4.SavaPathAll = "" Then
                MessageBox.Show("保存先が指定されていません。", "Life シリーズ 武蔵", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Try
            Else
                If Directory.Exists(clSaveInfoTab4.SavaPathAll) = False Then
                    MessageBox.Show("保存先が存在しません。", "Life シリーズ 武蔵", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Try
                End If
            End If

            ' --------------------------------------------------------------------------------
            ' ◆バックアップ元ディレクトリ取得
            ' --------------------------------------------------------------------------------
            sDirSrc = clComm.GetOutLookExpressPath
            ' An empty result from GetOutLookExpressPath means the store was not found. The check
            ' must come before the backslash step below, because that step reads the last
            ' character of the string.
            If sDirSrc = "" Then
                MessageBox.Show("Outlook Expressのファイルが見つかりませんでした。", "Life シリーズ 武蔵", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Try
            End If
            If sDirSrc.Substring(sDirSrc.Length - 1, 1) <> "\" Then sDirSrc = sDirSrc & "\"

            ' --------------------------------------------------------------------------------
            ' ◆年月日時分秒のフォルダ名 + \ を付与
            ' --------------------------------------------------------------------------------
            sSrc = clSaveInfoTab4.SavaPathAll
            If sSrc.Substring(sSrc.Length - 1, 1) <> "\" Then sSrc = sSrc & "\"
            ' The destination becomes the saved path plus "Mail_" and a date-space-time folder, in
            ' the same form as the file backup.
            sSrc = sSrc & "Mail_" & Format(Now, "yyyyMMdd HHmmss") & "\"

            ' ==========================================================================================
            ' ◆Outlook Expressのディレクトリに存在する、全てのバックアップ対象ファイルをコピーする
            ' ------------------------------------------------------------------------------------------
            If rdoOutlookAll.Checked = True Then
                ' ◆全てバックアップ
                Call clComm.CopyDirectory(sDirSrc, sSrc, sMsg, 0, False, False)
            Else
                ' Each checked chkLst item is a file name relative to the source folder. The same
                ' sMsg is passed to every call and is not reset between them.
                For i = 0 To chkLst.CheckedIndices.Count - 1
                    Call clComm.CopyFile(sDirSrc & chkLst.Items(chkLst.CheckedIndices(i)).ToString(), sSrc, sMsg, False)
                Next
            End If

            ' Success is shown only in lblMailStatus, with the completion time. Any text left in
            ' sMsg is shown as a warning instead.
            If sMsg = "" Then
                ' [メール]
                ' バックアップが完了しました。
                lblMailStatus.Text = Format(Now, "yyyy/MM/dd HH:mm:ss") & "   完了しました。"
            Else
                MessageBox.Show(sMsg, "Life シリーズ 武蔵", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If


        Catch ex As Exception
            MessageBox.Show(ex.Message, "Life シリーズ 武蔵", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            GC.Collect()
        End Try



    End Sub

    ''' <summary>
    ''' Saves the settings of all four tabs in order, then clears each edit flag and restores each
    ''' tab caption. An exception in any save skips the later saves and leaves every flag and
    ''' caption unchanged.
    ''' </summary>
    Private Sub AllSetDataSave()

        Try

            SetTab1Save()
            SetTab2Save()
            SetTab4Save()
            SetTab5Save()

            pbEditTab1 = False
            TabControl1.TabPages(0).Text = pTAB1_TEXT

            pbEditTab2 = False
            TabControl1.TabPages(1).Text = pTAB2_TEXT

            pbEditTab4 = False
            ' Page index 2 carries the Tab4 caption and index 3 the Tab5 caption, so page indexes
            ' and the tab numbers in these names do not match one to one.
            TabControl1.TabPages(2).Text = pTAB4_TEXT

            pbEditTab5 = False
            TabControl1.TabPages(3).Text = pTAB5_TEXT

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Life シリーズ 武蔵", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally

            GC.Collect()
        End Try
    End Sub

    '------------------------------------
    'フォルダ指定バックアップ開始
    '------------------------------------
    Private Sub DirBackUp1()
        ' Folder counterpart of FileBackUp1, with the same checks, confirmation and thread start.
        ' The mode comes from clSaveInfoTab1.Mode instead of a radio button.
        Dim sMsg As String = ""

        Try
            If lstDir.Items.Count = 0 OrElse lstDir.SelectedIndex = -1 OrElse lstDir.CheckedIndices.Count = 0 Then
                MessageBox.Show("対象ファイルが選択されていません。", "Life シリーズ 武蔵", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Try
            End If

            If clSaveInfoTab1.Mode = SaveInfo.MODE_ALL Then
                If clSaveInfoTab1.SavaPathAll = "" Then
                    MessageBox.Show("保存先が指定されていません。", "Life シリーズ 武蔵", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Try
                End If
                If Directory.Exists(clSaveInfoTab1.SavaPathAll) = False Then
                    MessageBox.Show("保存先が存在しません。", "Life シリーズ 武蔵", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Try
                End If
                sMsg = "一覧上チェックが付いているものを [" & clSaveInfoTab1.SavaPathAll & "] にバックアップします。" & vbCrLf & "よろしいですか？"
            Else
                sMsg = "一覧上チェックが付いているものを、それぞれ、指定されているディレクトリにバックアップします。" & vbCrLf & "【保存先が指定されていないものは無視されます】" & vbCrLf & "よろしいですか？"
            End If

            If MessageBox.Show(sMsg, "Life シリーズ 武蔵", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then
                Exit Try
            End If

            pDirthread = New Thread(New ThreadStart(AddressOf DirBackUp2))
            pDirthread.IsBackground = True
            pDirthread.Start()
            ' Set after Start; DirBackUp2 clears it in Finally.
            pDirthreadFlg = True

        Catch ex As Exception
        Finally
            GC.Collect()
        End Try
    End Sub

    ''' <summary>
    ''' Called from DirBackUp2 through DirStatusDelegate, so the label is written on the UI thread.
    ''' An empty string clears the status.
    ''' </summary>
    Public Sub DspDirStatus(ByVal sMsg As String)

        Try
            ' フォルダ指定バックアップのステータス部分

            Me.lblDirStatus.Text = sMsg

        Catch ex As Exception

        End Try


    End Sub

    ''' <summary>
    ''' Called from FileBackUp2 through FileStatusDelegate; FileBackUp2 passes an empty string when
    ''' it finishes.
    ''' </summary>
    Public Sub DspFileStatus(ByVal sMsg As String)

        Try
            ' ファイル指定バックアップのステータス部分

            Me.lblFileStatus.Text = sMsg

        Catch ex As Exception

        End Try

    End Sub

    '------------------------------------
    'フォルダ指定バックアップ（スレッド処理）
    '------------------------------------
    Private Sub DirBackUp2()
        ' Worker for the folder backup, using the same matching and reporting scheme as
        ' FileBackUp2. It copies whole directories, and SubFolders(k) decides for each entry
        ' whether subfolders are included.
        Dim dlgStatus As DirStatusDelegate
        Dim dlgMsg As DspMsgDelegate
        Dim i As Integer = 0
        Dim k As Integer = 0
        Dim sDate As String = ""
        Dim sSavePath As String = ""
        Dim sErrMsg As String = ""
        Dim sMsg As String = ""

        dlgMsg = New DspMsgDelegate(AddressOf DspMsg)
        dlgStatus = New DirStatusDelegate(AddressOf DspDirStatus)

        Try
            ' The timestamp is taken once, so in both modes every folder of one run goes into a
            ' "DIR_" folder with the same name. In per-item mode, two entries that share a
            ' destination also share that folder.
            sDate = Format(Now, "yyyyMMdd HHmmss")

            If clSaveInfoTab1.Mode = SaveInfo.MODE_ALL Then
                ' ◆全て同じ保存先にバックアップ
                sSavePath = clSaveInfoTab1.SavaPathAll
                If sSavePath.Substring(sSavePath.Length - 1, 1) <> "\" Then sSavePath = sSavePath & "\"
                sSavePath = sSavePath & "DIR_" & sDate & "\"

                For i = 0 To lstDir.CheckedIndices.Count - 1
                    For k = 0 To clSaveInfoTab1.Count - 1
                        If clSaveInfoTab1(k) = lstDir.Items(lstDir.CheckedIndices(i)).ToString() Then
                            sMsg = ""
                            Try
                                clComm.CopyDirectory(clSaveInfoTab1(k), sSavePath, sMsg, 0, clSaveInfoTab1.SubFolders(k), True)
                            Catch exCopy As Exception
                                sMsg = exCopy.Message
                            End Try
                            If sMsg <> "" Then
                                ' Error texts are appended exactly as CopyDirectory returns them;
                                ' no separator is added here.
                                sErrMsg = sErrMsg & sMsg
                            End If
                            Exit For
                        End If
                    Next
                Next

                If sErrMsg <> "" Then
                    Me.Invoke(dlgMsg, New Object() {"[フォルダ指定バックアップ]" & vbCrLf & sErrMsg, 2})
                Else
                    Me.Invoke(dlgMsg, New Object() {"[フォルダ指定バックアップ]" & vbCrLf & "バックアップが完了しました。", 1})
                End If
            Else
                ' ◆それぞれの保存先にバックアップ
                For i = 0 To lstDir.CheckedIndices.Count - 1
                    For k = 0 To clSaveInfoTab1.Count - 1
                        If clSaveInfoTab1(k) = lstDir.Items(lstDir.CheckedIndices(i)).ToString() Then
                            sSavePath = clSaveInfoTab1.ItemSavaPath(k)
                            ' An entry with no destination is skipped, as the confirmation text in
                            ' DirBackUp1 announces.
                            If sSavePath = "" Then Exit For
                            If sSavePath.Substring(sSavePath.Length - 1, 1) <> "\" Then sSavePath = sSavePath & "\"
                            sSavePath = sSavePath & "DIR_" & sDate & "\"
                            sMsg = ""
                            Try
                                clComm.CopyDirectory(clSaveInfoTab1(k), sSavePath, sMsg, 0, clSaveInfoTab1.SubFolders(k), True)
                            Catch exCopy As Exception
                                sMsg = exCopy.Message
                            End Try
                            If sMsg <> "" Then
                                sErrMsg = sErrMsg & sMsg
                            End If
                            Exit For
                        End If
                    Next
                Next

                If sErrMsg <> "" Then
                    Me.Invoke(dlgMsg, New Object() {"[フォルダ指定バックアップ]" & vbCrLf & sErrMsg, 2})
                Else
                    Me.Invoke(dlgMsg, New Object() {"[フォルダ指定バックアップ]" & vbCrLf & "バックアップが完了しました。", 1})
                End If
            End If

        Catch ex As ThreadAbortException
            ' Raised by the Abort in Button10 and reported only while pDirthreadFlg is still True.
            If pDirthreadFlg = True Then
                Me.Invoke(dlgMsg, New Object() {"[フォルダ指定バックアップ]" & vbCrLf & "ユーザによって中止されました。", 2})
            End If
        Catch ex As Exception
            Me.Invoke(dlgMsg, New Object() {"[フォルダ指定バックアップ]" & vbCrLf & ex.Message, 3})
        Finally
            ' Runs on every exit. It clears lblDirStatus through the UI thread and lowers the
            ' flag.
            Me.Invoke(dlgStatus, New Object() {""})
            pDirthreadFlg = False
            GC.Collect()
        End Try
    End Sub

    '------------------------------------
    'メッセージ表示
    '------------------------------------
    Private Sub DspMsg(ByVal sMsg As String, ByVal iMode As Integer)

        ' Mode 1 shows an information icon, 2 a warning and 3 an error; any other value shows
        ' information. The workers call this through Me.Invoke, so the box is shown by the UI
        ' thread.
        Try
            Select Case iMode
                Case 1
                    MessageBox.Show(sMsg, "Life シリーズ 武蔵", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Case 2
                    MessageBox.Show(sMsg, "Life シリーズ 武蔵", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Case 3
                    MessageBox.Show(sMsg, "Life シリーズ 武蔵", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Case Else
                    MessageBox.Show(sMsg, "Life シリーズ 武蔵", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End Select
        Catch ex As Exception

        End Try

    End Sub

    '------------------------------------
    'ドライブ直下のディレクトリチェック
    '------------------------------------
    Private Function ChkDriveDir(ByVal pstrDir As String) As Boolean
        ' Returns True when the path is non-blank and is not the root of a drive reported as
        ' Fixed, NoRootDir or Unknown. A blank path returns False with no message.
        Dim bRet As Boolean = False
        Dim sDrive As String
        Dim sDrives() As String
        Dim iErr As Integer = 0

        Try
            If Trim(pstrDir) <> "" Then
                If Trim(pstrDir) = "" Then
                    MessageBox.Show(pstrDir & " は存在しません", "Life シリーズ 武蔵", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Else
                    sDrives = Directory.GetLogicalDrives()
                    ' Only an exact drive root matches. For example, "D:\Data" matches no root and
                    ' passes, while "C:\" on a fixed drive shows a warning and fails. Removable,
                    ' CD-ROM, network and RAM-disk roots are accepted without a message.
                    For Each sDrive In sDrives
                        ' GetLogicalDrives returns roots in the form "C:\". The comparison
                        ' ignores case and a trailing "\", so "c:" matches it too.
                        If StrComp(pstrDir.TrimEnd("\"c), sDrive.TrimEnd("\"c), CompareMethod.Text) = 0 Then
                            Select Case clComm.GetDriveTypeEx(sDrive)
                                Case Comm.DriveType.Fixed
                                    MessageBox.Show("膨大なファイル数が予測されるため、設定を変更して下さい。", "Life シリーズ 武蔵", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                    iErr = 1
                                Case Comm.DriveType.Removable
                                Case Comm.DriveType.CDROM
                                Case Comm.DriveType.Remote
                                Case Comm.DriveType.RAMDisk
                                Case Comm.DriveType.NoRootDir
                                    MessageBox.Show("ルートディレクトリが存在しません。", "Life シリーズ 武蔵", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                    iErr = 1
                                Case Comm.DriveType.Unknown
                                    MessageBox.Show("違うディレクトリを設定して下さい。", "Life シリーズ 武蔵", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                    iErr = 1
                            End Select
                        End If
                    Next
                    If iErr = 0 Then
                        bRet = True
                    End If
                End If
            End If

        Catch ex As Exception
            ' An exception is shown as an error, and the function returns False.
            MessageBox.Show(ex.Message, "Life シリーズ 武蔵", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            sDrives = Nothing
            GC.Collect()
        End Try

        Return bRet
    End Function

    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.Click
        Try
            ' Abort raises ThreadAbortException inside DirBackUp2, whose handler shows the
            ' cancellation notice. Any exception from this call is discarded.
            pDirthread.Abort()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub Button11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button11.Click
        Try
            ' Does the same for the file backup thread and FileBackUp2.
            pFilethread.Abort()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Try
            ' Process.Start on a directory path opens it in the shell. An empty box does nothing,
            ' and failures are ignored.
            If txtReadPath.Text <> "" Then
                Process.Start(txtReadPath.Text)
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub Button12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button12.Click
        Try
            If txtOutlookBkDir.Text <> "" Then
                Process.Start(txtOutlookBkDir.Text)
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub Button13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button13.Click
        Dim sPath As String = ""

        Try
            ' Opens the folder returned by GetIEFavorit when it is non-empty.
            sPath = clComm.GetIEFavorit()
            If sPath <> "" Then
                Process.Start(sPath)
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        Try
            If txtIeBkDir.Text <> "" Then
                Process.Start(txtIeBkDir.Text)
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub バージョンVToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles バージョンVToolStripMenuItem1.Click
        Dim frm As frmVer

        Try
            ' Shows the version dialog modally; the method returns only after the dialog closes.
            frm = New frmVer()
            frm.ShowDialog()
        Catch ex As Exception
        Finally
            frm = Nothing
            GC.Collect()
        End Try
    End Sub

    Private Sub メーカーHPToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles メーカーHPToolStripMenuItem.Click
        Try
            ' Process.Start with a web address hands it to the default browser; errors are
            ' ignored.
            Process.Start("http://www.maker.example")
        Catch ex As Exception

        End Try
    End Sub


End Class
