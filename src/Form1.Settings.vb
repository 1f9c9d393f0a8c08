' Loads and saves backup settings for several tabs of the form, kept in an INI file through
' clComm, with each tab's state held in a clSaveInfoTab object. GetIniFileInfo reads sections BK1,
' BK2, BK4 and BK5 into clSaveInfoTab1, 2, 4 and 5; SetControlData and GetOutlookInfo then copy
' that state into list boxes, radio buttons and text boxes. The SetTab*Save methods write the
' objects back under the same keys, so saving renumbers entries from 0001. The Get*Number helpers
' turn flags into the "1"/"0" strings the reader expects, and IEBackUp copies the IE favorites
' into a timestamped folder under the Tab5 path.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads every tab's settings from the INI file into the clSaveInfoTab objects, so the methods
    ''' that fill controls or save settings see the loaded values only after this has run.
    ''' clComm.GetIniData returning "NON" is treated throughout as an absent key.
    ''' </summary>
    Private Sub GetIniFileInfo()
        Dim sData As String = Nothing
        Dim iLoopCnt As Integer = 0
        Dim sSec2 As String = Nothing
        Dim iBkNum As Integer = 0
        Dim sDir As String = ""
        Dim bCk As Boolean = False
        Dim sCk As String = ""
        Dim bSubFldCk As Boolean = False

        ' Any exception ends the read at that point and shows its message; tabs read before the
        ' failure keep their values, and later ones keep whatever they held before.
        Try
            ''データファイルを取得

            sData = clComm.GetIniData("BK1", "BK_CNT")

            ' BK_CNT sets how many numbered entries to try; a missing or non-numeric value gives
            ' 0, so the loop below runs no passes and the tab gets no entries.
            If Not sData = "NON" Then
                If IsNumeric(sData) Then
                    iBkNum = CInt(sData)
                Else
                    iBkNum = 0
                End If
            Else
                iBkNum = 0
            End If

            ' The common save folder always ends in a backslash once read, so later code can
            ' append names directly, e.g. "C:\Backup" becomes "C:\Backup\".
            sData = clComm.GetIniData("BK1", "BK_DIR")
            If Not sData = "NON" Then
                If sData.Substring(sData.Length - 1) <> "\" Then
                    sData = sData & "\"
                End If
                clSaveInfoTab1.SavaPathAll = sData
            Else
                clSaveInfoTab1.SavaPathAll = ""
            End If

            ' Keys are numbered from 1 with four digits, e.g. pass 7 reads BK_0007, BS_0007,
            ' CK_0007 and SB_0007.
            For iLoopCnt = 1 To iBkNum
                sSec2 = "BK_" & Format(iLoopCnt, "0000")
                sData = clComm.GetIniData("BK1", sSec2)

                ' A missing BK_ key skips that number but the loop goes on, so entries are packed
                ' with no gaps; with BK_CNT 3 and BK_0002 absent, two entries load and the next
                ' save writes them as BK_0001 and BK_0002.
                If sData <> "NON" Then
                    sDir = sData
                    sSec2 = "BS_" & Format(iLoopCnt, "0000")
                    sData = clComm.GetIniData("BK1", sSec2)
                    ' An entry with no BS_ key gets an empty per-entry save path instead of the
                    ' "NON" marker.
                    If sData = "NON" Then
                        sData = ""
                    End If
                    ''チェック条件
                    sSec2 = "CK_" & Format(iLoopCnt, "0000")
                    sCk = clComm.GetIniData("BK1", sSec2)
                    ' Only the exact string "1" counts as checked; "0", "NON" or any other text
                    ' leaves the entry unchecked, which matches what GetChkConditionNumber writes.
                    If sCk = "1" Then
                        bCk = True
                    Else
                        bCk = False
                    End If
                    ''サブフォルダ条件 "1"はサブフォルダを含む
                    sSec2 = "SB_" & Format(iLoopCnt, "0000")
                    sCk = clComm.GetIniData("BK1", sSec2)
                    If sCk = "1" Then
                        bSubFldCk = True
                    Else
                        bSubFldCk = False
                    End If

                    ' The directory, its own save path, the check flag and the subfolder flag are
                    ' added as one entry, in file order.
                    clSaveInfoTab1.Add(sDir, sData, bCk, bSubFldCk)
                End If

            Next iLoopCnt

            ''*****************************************
            ''個別フォルダモードの場合、すべてはnullになる　それ以外は""
            ''*****************************************
            sData = clComm.GetIniData("BK1", "BK_MODE")
            ' A missing BK_MODE falls into the same branch as "1", so a file with no mode key
            ' gives MODE_ALL; any other value gives MODE_ITEM.
            If sData = "1" OrElse sData = "NON" Then
                clSaveInfoTab1.Mode = SaveInfo.MODE_ALL
            Else
                clSaveInfoTab1.Mode = SaveInfo.MODE_ITEM
            End If

            '*****************************************
            ' Tab2 メール　情報取得
            '*****************************************
            sData = clComm.GetIniData("BK2", "BK_CNT")

            If Not sData = "NON" Then
                If IsNumeric(sData) Then
                    iBkNum = CInt(sData)
                Else
                    iBkNum = 0
                End If
            Else
                iBkNum = 0
            End If

            sData = clComm.GetIniData("BK2", "BK_DIR")

            If Not sData = "NON" Then
                If sData.Substring(sData.Length - 1) <> "\" Then
                    sData = sData & "\"
                End If
                clSaveInfoTab2.SavaPathAll = sData
            Else
                clSaveInfoTab2.SavaPathAll = ""
            End If

            ' Tab2 uses the same key layout as Tab1 except for the SB_ key.
            For iLoopCnt = 1 To iBkNum
                sSec2 = "BK_" & Format(iLoopCnt, "0000")
                sData = ""
                sData = clComm.GetIniData("BK2", sSec2)

                If sData <> "NON" Then
                    sDir = sData
                    sSec2 = "BS_" & Format(iLoopCnt, "0000")
                    sData = clComm.GetIniData("BK2", sSec2)

                    If sData = "NON" Then
                        sData = ""
                    End If

                    ''チェック条件
                    sSec2 = "CK_" & Format(iLoopCnt, "0000")
                    sCk = clComm.GetIniData("BK2", sSec2)

                    If sCk = "1" Then
                        bCk = True
                    Else
                        bCk = False
                    End If

                    ' File entries carry no SB_ key, so their subfolder flag is always False.
                    clSaveInfoTab2.Add(sDir, sData, bCk, False)
                End If

            Next iLoopCnt

            ''*****************************************
            ''* フォルダ一括もしくは個別モード取得
            ''* 個別フォルダモードの場合、'"1"
            ''* フォルダ一括モードの場合、'"2"'
            ''*****************************************

            sData = clComm.GetIniData("BK2", "BK_MODE")

            ''*****************************************
            ''個別フォルダモードの場合、すべてはnullになる　それ以外は""
            ''*****************************************
            If sData = "1" OrElse sData = "NON" Then
                clSaveInfoTab2.Mode = SaveInfo.MODE_ALL
            Else
                clSaveInfoTab2.Mode = SaveInfo.MODE_ITEM
            End If

            '*****************************************
            '* Tab4 メール　情報取得
            '*****************************************

            '**** モード取得
            sData = clComm.GetIniData("BK4", "BK_MODE")

            ''*****************************************
            ''個別フォルダモードの場合、すべてはnullになる　それ以外は""
            ''*****************************************
            If sData = "1" OrElse sData = "NON" Then
                ' Tab4 reads its mode first, then its folder and count, the same order SetTab4Save
                ' writes them in.
                clSaveInfoTab4.Mode = SaveInfo.MODE_ALL
            Else
                clSaveInfoTab4.Mode = SaveInfo.MODE_ITEM
            End If

            ''　保存先ディレクトリ取得
            sData = clComm.GetIniData("BK4", "BK_DIR")

            If Not sData = "NON" Then
                If sData.Substring(sData.Length - 1) <> "\" Then
                    sData = sData & "\"
                End If
                clSaveInfoTab4.SavaPathAll = sData
            Else
                clSaveInfoTab4.SavaPathAll = ""
            End If

            ''　Systemが自動設定する OutLookパス取得
            sData = clComm.GetIniData("BK4", "BK_CNT")

            If Not sData = "NON" Then
                If IsNumeric(sData) Then
                    iBkNum = CInt(sData)
                Else
                    iBkNum = 0
                End If
            Else
                iBkNum = 0
            End If

            ' Tab4 entries are file names only; each found BK_ value is added with an empty save
            ' path.
            For iLoopCnt = 1 To iBkNum
                sSec2 = "BK_" & Format(iLoopCnt, "0000")
                sData = clComm.GetIniData("BK4", sSec2)

                If sData <> "NON" Then
                    ' GetOutlookInfo later compares these stored names with the .dbx files on disk
                    ' and drops any that no longer exist.
                    clSaveInfoTab4.Add(sData, "")
                End If

            Next iLoopCnt

            '*****************************************
            '* Tab5 IE   情報取得
            '*****************************************
            sData = clComm.GetIniData("BK5", "BK_MODE")

            ' For Tab5, "1" or a missing key turns the backup on (MODE_SAVE); any other value
            ' turns it off.
            If sData = "1" OrElse sData = "NON" Then
                clSaveInfoTab5.Mode = IESaveInfo.MODE_SAVE
            Else
                clSaveInfoTab5.Mode = IESaveInfo.MODE_NOSAVE
            End If

            sData = clComm.GetIniData("BK5", "BK_DIR")

            If Not sData = "NON" Then
                If sData.Substring(sData.Length - 1) <> "\" Then
                    sData = sData & "\"
                End If
                clSaveInfoTab5.SavaPathAll = sData
            Else
                clSaveInfoTab5.SavaPathAll = ""
            End If

        Catch ex As Exception
            ' The error is shown to the user and not rethrown, so the caller goes on with partly
            ' loaded settings.
            MessageBox.Show(ex.Message, "Life シリーズ 武蔵", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Runs on every exit path, including after the message box.
            GC.Collect()
        End Try
    End Sub

    ''' <summary>
    ''' Copies the loaded Tab1, Tab2 and Tab5 settings into their controls; Tab4 controls are filled
    ''' by GetOutlookInfo instead.
    ''' </summary>
    Private Sub SetControlData()
        Dim iLoopCnt As Integer = 0

        ' Items keep the order they were loaded in, so list index n matches entry n in
        ' clSaveInfoTab1.
        For iLoopCnt = 0 To clSaveInfoTab1.Count - 1
            lstDir.Items.Add(clSaveInfoTab1.Item(iLoopCnt))

            If clSaveInfoTab1.ItemChk(iLoopCnt) Then
                ' The check state is set by position iLoopCnt, which is the item just added only
                ' when lstDir started out empty.
                lstDir.SetItemCheckState(iLoopCnt, System.Windows.Forms.CheckState.Checked)
            End If
        Next iLoopCnt

        ' The first directory is selected, and the subfolder combo shows that entry's flag: index
        ' 0 when subfolders are included, 1 when not.
        If clSaveInfoTab1.Count > 0 Then
            lstDir.SelectedIndex = 0
            If clSaveInfoTab1.SubFolders(0) Then
                ToolStripComboBox1.SelectedIndex = 0  '' "あり"
            Else
                ToolStripComboBox1.SelectedIndex = 1  '' "なし"
            End If
        End If

        ' An empty saved folder leaves the text box with its current text instead of clearing it.
        If Not clSaveInfoTab1.SavaPathAll = "" Then
            txtAllDir.Text = clSaveInfoTab1.SavaPathAll
        End If


        ' Mode 1, also the default when BK_MODE is missing, selects rdoAllD here; for the file tab
        ' it selects rdoFSavAll.
        If clSaveInfoTab1.Mode = SaveInfo.MODE_ALL Then
            rdoAllD.Checked = True
        Else
            rdoKobetu.Checked = True
        End If


        ' Tab2 follows the same pattern as Tab1 but has no subfolder combo to set.
        For iLoopCnt = 0 To clSaveInfoTab2.Count - 1
            lstFile.Items.Add(clSaveInfoTab2.Item(iLoopCnt))

            If clSaveInfoTab2.ItemChk(iLoopCnt) Then
                lstFile.SetItemCheckState(iLoopCnt, System.Windows.Forms.CheckState.Checked)
            End If
        Next iLoopCnt

        If clSaveInfoTab2.Count > 0 Then
            lstFile.SelectedIndex = 0
        End If

        If Not clSaveInfoTab2.SavaPathAll = "" Then
            txtFAllSavaPath.Text = clSaveInfoTab2.SavaPathAll
        End If

        If clSaveInfoTab2.Mode = SaveInfo.MODE_ALL Then
            rdoFSavAll.Checked = True
        Else
            rdoFSavko.Checked = True
        End If

        ' The IE backup checkbox follows the Tab5 mode: checked only for MODE_SAVE.
        If clSaveInfoTab5.Mode = IESaveInfo.MODE_SAVE Then
            chkIeBk.Checked = True
        Else
            chkIeBk.Checked = False
        End If


        If Not clSaveInfoTab5.SavaPathAll = "" Then
            txtIeBkDir.Text = clSaveInfoTab5.SavaPathAll
        End If

    End Sub

    ''' <summary>
    ''' Writes the Tab1 state to section BK1: count, mode and common folder first, then four keys
    ''' for each entry.
    ''' </summary>
    Private Sub SetTab1Save()

        '************************************************
        '保存　Tab1
        '************************************************

        Dim bRet As Boolean
        Dim iLoopCnt As Integer
        Dim sSec As String

        Try
            '**** BK_CNT の保存
            bRet = clComm.SetIniString("BK1", "BK_CNT", clSaveInfoTab1.Count)
            ' Every write is checked, and the first one that fails shows a warning and ends the
            ' save; keys written before it stay written.
            If Not bRet Then
                MessageBox.Show("設定の保存に失敗しました。", "Life シリーズ 武蔵", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If

            '**** BK_モードの保存
            bRet = clComm.SetIniString("BK1", "BK_MODE", clSaveInfoTab1.Mode)
            If Not bRet Then
                MessageBox.Show("設定の保存に失敗しました。", "Life シリーズ 武蔵", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If

            ' The folder is written as held, so after a load it already ends in a backslash.
            bRet = clComm.SetIniString("BK1", "BK_DIR", clSaveInfoTab1.SavaPathAll)
            If Not bRet Then
                MessageBox.Show("設定の保存に失敗しました。", "Life シリーズ 武蔵", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If

            ' Entries are numbered from 1 in the file but read from index 0 in the object, hence
            ' iLoopCnt - 1. Keys numbered above the new count are not written here, and
            ' GetIniFileInfo reads no further than BK_CNT, so they are never loaded.
            For iLoopCnt = 1 To clSaveInfoTab1.Count
                sSec = "BK_" & Format(iLoopCnt, "0000")
                ''ディレクトリ
                bRet = clComm.SetIniString("BK1", sSec, clSaveInfoTab1.Item(iLoopCnt - 1))
                If Not bRet Then
                    MessageBox.Show("設定の保存に失敗しました。", "Life シリーズ 武蔵", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                End If

                ''サブフォルダ保存先ディレクトリ
                sSec = "BS_" & Format(iLoopCnt, "0000")
                bRet = clComm.SetIniString("BK1", sSec, clSaveInfoTab1.ItemSavaPath(iLoopCnt - 1))
                If Not bRet Then
                    MessageBox.Show("設定の保存に失敗しました。", "Life シリーズ 武蔵", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                End If

                ''チェック状態
                sSec = "CK_" & Format(iLoopCnt, "0000")
                ' The flag is written as "1" or "0", which GetIniFileInfo reads back as the same
                ' value.
                bRet = clComm.SetIniString("BK1", sSec, GetChkConditionNumber(clSaveInfoTab1.ItemChk(iLoopCnt - 1)))
                If Not bRet Then
                    MessageBox.Show("設定の保存に失敗しました。", "Life シリーズ 武蔵", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                End If


                ''サブフォルダ条件
                sSec = "SB_" & Format(iLoopCnt, "0000")
                ' Subfolder flags use the same "1"/"0" form and are read back from the SB_ key.
                bRet = clComm.SetIniString("BK1", sSec, GetSubFolderCondNumber(clSaveInfoTab1.SubFolders(iLoopCnt - 1)))
                If Not bRet Then
                    MessageBox.Show("設定の保存に失敗しました。", "Life シリーズ 武蔵", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                End If
            Next

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Life シリーズ 武蔵", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            GC.Collect()
        End Try

        '********************************************
        '保存　Tab1 終了
        '********************************************
    End Sub

    ''' <summary>
    ''' Writes the Tab2 state to section BK2 in the same layout as Tab1, without SB_ keys.
    ''' </summary>
    Private Sub SetTab2Save()

        '************************************************
        '保存　Tab2 メール見積
        '************************************************

        Dim bRet As Boolean
        Dim iLoopCnt As Integer
        Dim sSec As String

        Try

            '**** BK_CNT の保存
            bRet = clComm.SetIniString("BK2", "BK_CNT", clSaveInfoTab2.Count)
            If Not bRet Then
                MessageBox.Show("設定の保存に失敗しました。", "Life シリーズ 武蔵", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If

            '**** BK_モードの保存
            bRet = clComm.SetIniString("BK2", "BK_MODE", clSaveInfoTab2.Mode)
            If Not bRet Then
                MessageBox.Show("設定の保存に失敗しました。", "Life シリーズ 武蔵", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If

            bRet = clComm.SetIniString("BK2", "BK_DIR", clSaveInfoTab2.SavaPathAll)
            If Not bRet Then
                MessageBox.Show("設定の保存に失敗しました。", "Life シリーズ 武蔵", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If

            ' Numbering and the iLoopCnt - 1 offset are the same as in SetTab1Save.
            For iLoopCnt = 1 To clSaveInfoTab2.Count
                sSec = "BK_" & Format(iLoopCnt, "0000")
                bRet = clComm.SetIniString("BK2", sSec, clSaveInfoTab2.Item(iLoopCnt - 1))
                If Not bRet Then
                    MessageBox.Show("設定の保存に失敗しました。", "Life シリーズ 武蔵", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                End If

                ''保存先ディレクトリ
                sSec = "BS_" & Format(iLoopCnt, "0000")
                bRet = clComm.SetIniString("BK2", sSec, clSaveInfoTab2.ItemSavaPath(iLoopCnt - 1))
                If Not bRet Then
                    MessageBox.Show("設定の保存に失敗しました。", "Life シリーズ 武蔵", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                End If

                ''チェック状態
                sSec = "CK_" & Format(iLoopCnt, "0000")
                bRet = clComm.SetIniString("BK2", sSec, GetChkConditionNumber(clSaveInfoTab2.ItemChk(iLoopCnt - 1)))
                If Not bRet Then
                    MessageBox.Show("設定の保存に失敗しました。", "Life シリーズ 武蔵", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                End If
            Next iLoopCnt
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Life シリーズ 武蔵", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            GC.Collect()
        End Try

        '********************************************
        '保存　Tab2 終了
        '********************************************
    End Sub

    ''' <summary>
    ''' Writes the Tab4 state to section BK4: mode, folder, count, then one BK_ key per selected
    ''' file name.
    ''' </summary>
    Private Sub SetTab4Save()
        '************************************************
        '保存　Tab4 メールOutlook
        '************************************************

        Dim bRet As Boolean
        Dim iLoopCnt As Integer = 0
        Dim sSec As String = ""

        Try

            '**** BK_モードの保存
            bRet = clComm.SetIniString("BK4", "BK_MODE", clSaveInfoTab4.Mode)
            If Not bRet Then
                MessageBox.Show("設定の保存に失敗しました。", "Life シリーズ 武蔵", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If

            bRet = clComm.SetIniString("BK4", "BK_DIR", clSaveInfoTab4.SavaPathAll)
            If Not bRet Then
                MessageBox.Show("設定の保存に失敗しました。", "Life シリーズ 武蔵", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If

            '**** BK_CNT の保存
            bRet = clComm.SetIniString("BK4", "BK_CNT", clSaveInfoTab4.Count)
            If Not bRet Then
                MessageBox.Show("設定の保存に失敗しました。", "Life シリーズ 武蔵", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If


            ' Only the file names are saved; the empty per-entry save paths given at load time are
            ' not written.
            For iLoopCnt = 1 To clSaveInfoTab4.Count
                sSec = "BK_" & Format(iLoopCnt, "0000")
                bRet = clComm.SetIniString("BK4", sSec, clSaveInfoTab4.Item(iLoopCnt - 1))
                If Not bRet Then
                    MessageBox.Show("設定の保存に失敗しました。", "Life シリーズ 武蔵", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                End If

                sSec = "BKS_" & Format(iLoopCnt, "0000")
            Next iLoopCnt

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Life シリーズ 武蔵", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            GC.Collect()
        End Try
        '********************************************
        '保存　Tab4 終了
        '********************************************
    End Sub

    ''' <summary>
    ''' Writes the Tab5 mode and IE backup folder to section BK5; the second write runs only if the
    ''' first succeeds.
    ''' </summary>
    Private Sub SetTab5Save()
        '************************************************
        '保存　Tab5 IE
        '************************************************

        Dim bRet As Boolean

        Try
            bRet = clComm.SetIniString("BK5", "BK_MODE", clSaveInfoTab5.Mode)
            If bRet = False Then
                MessageBox.Show("設定の保存に失敗しました。", "Life シリーズ 武蔵", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If

            bRet = clComm.SetIniString("BK5", "BK_DIR", clSaveInfoTab5.SavaPathAll)
            If bRet = False Then
                MessageBox.Show("設定の保存に失敗しました。", "Life シリーズ 武蔵", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Life シリーズ 武蔵", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            GC.Collect()
        End Try

    End Sub

    ''' <summary>
    ''' Fills the Tab4 controls: it lists every .dbx file in the mail folder clComm reports, ticks
    ''' those already in clSaveInfoTab4, and removes from clSaveInfoTab4 any stored name with no
    ''' matching file.
    ''' </summary>
    Private Sub GetOutlookInfo()
        Dim sPath As String = ""
        Dim sFil() As String = Nothing
        Dim sFilePath As String = ""
        Dim sExt As String = ""
        Dim iLoopCnt As Integer = 0
        Dim iLoopCnt2 As Integer = 0
        Dim bExit As Integer = 0
        Dim bChecker() As Boolean = Nothing

        Try
            ' Radio buttons and folder text follow the mode and path loaded by GetIniFileInfo.
            If clSaveInfoTab4.Mode = SaveInfo.MODE_ALL Then
                rdoOutlookAll.Checked = True
            Else
                rdoOutlookSel.Checked = True
            End If

            If Not clSaveInfoTab4.SavaPathAll = "" Then
                txtOutlookBkDir.Text = clSaveInfoTab4.SavaPathAll
            End If

            ' The folder is shown before it is read, so it stays visible even if the file listing
            ' below fails.
            sPath = clComm.GetOutLookExpressPath()
            txtReadPath.Text = sPath

            ' If the folder does not exist or cannot be read, this throws, the catch shows the
            ' message, and no files are listed or entries removed.
            sFil = System.IO.Directory.GetFiles(sPath)

            ' One flag per stored entry records whether its file was found; with no stored entries
            ' the array stays Nothing.
            If clSaveInfoTab4.Count > 0 Then
                ReDim bChecker(clSaveInfoTab4.Count - 1)
            End If

            For Each sFilePath In sFil
                sExt = System.IO.Path.GetExtension(sFilePath)

                '' Outlookの特殊ファイルのみを読み込み
                If sExt.ToUpper = ".DBX" Then
                    ' Reset for each file; it is an Integer used as a found flag (0 not found, 1
                    ' found).
                    bExit = 0
                    If clSaveInfoTab4.Count > 0 Then

                        ' Names are compared exactly, file name only. The search stops at the
                        ' first match, so if one name is stored twice only the first copy is
                        ' marked and the other is removed below.
                        For iLoopCnt2 = 0 To clSaveInfoTab4.Count - 1

                            If clSaveInfoTab4.Item(iLoopCnt2) = System.IO.Path.GetFileName(sFilePath) Then
                                bChecker(iLoopCnt2) = True
                                bExit = 1
                                Exit For
                            End If
                        Next iLoopCnt2
                    End If

                    ' The file is added ticked when it matched a stored entry and unticked
                    ' otherwise.
                    If bExit = 0 Then
                        chkLst.Items.Add(System.IO.Path.GetFileName(sFilePath), False)
                    Else
                        chkLst.Items.Add(System.IO.Path.GetFileName(sFilePath), True)
                    End If
                End If
            Next

            ' Skipped when there were no stored entries.
            If Not bChecker Is Nothing Then

                ' Removal runs from the last index down so that removing one entry does not shift
                ' the ones still to check; with three entries and only index 1 found, index 2 goes
                ' first, then index 0.
                For iLoopCnt = bChecker.Length - 1 To 0 Step -1
                    If Not bChecker(iLoopCnt) = True Then
                        ''消す
                        clSaveInfoTab4.Remove(iLoopCnt)
                    End If
                Next
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Life シリーズ 武蔵", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            GC.Collect()
        End Try
    End Sub

    ''' <summary>
    ''' Turns a check flag into the INI text "1" for True or "0" for False, the only forms
    ''' GetIniFileInfo reads back as checked or unchecked.
    ''' </summary>
    Private Function GetChkConditionNumber(ByVal bCond As Boolean) As String
        '*************************************************
        '* チェック条件
        '* チェックありモードの場合、'"1"
        '* チェックなしモードの場合、'"0"
        '*************************************************
        Dim sRet As String = ""

        Try
            If bCond Then
                sRet = "1"
            Else
                sRet = "0"
            End If
        Catch ex As Exception
            'なにもしない
        End Try

        Return sRet
    End Function

    ''' <summary>
    ''' Same mapping for the subfolder flag written under SB_ keys: "1" includes subfolders, "0"
    ''' does not.
    ''' </summary>
    Private Function GetSubFolderCondNumber(ByVal bCond As Boolean) As String
        '*************************************************
        '* サブフォルダ条件
        '* チェックありモードの場合、'"1"
        '* チェックなしモードの場合、'"0"
        '*************************************************
        Dim sRet As String = ""

        Try
            If bCond Then
                sRet = "1"
            Else
                sRet = "0"
            End If
        Catch ex As Exception
            'なにもしない
        End Try

        Return sRet
    End Function

    ''' <summary>
    ''' Turns a mode flag into "1" for True and "0" for False.
    ''' </summary>
    Private Function GetSubFolderModeNumber(ByVal bMode As Boolean) As String
        '*********************************************
        '個別フォルダ　メールモード
        '個別フォルダモードの場合、'"1"
        'フォルダ一括モードの場合、'"0"
        '*********************************************
        Dim sRet As String = ""

        Try
            If bMode Then
                sRet = "1"
            Else
                sRet = "0"
            End If
        Catch ex As Exception
            'なにもしない
        End Try

        Return sRet
    End Function

    ''' <summary>
    ''' Reads a mail selection value: only "1" gives True, and anything else, including "NON" or
    ''' Nothing, gives False.
    ''' </summary>
    Private Function GetMailSelectCond(ByVal sSel As String) As Boolean
        '*****************************************
        '* メールセレクト
        '* 選択モードの場合、'"1"
        '* 全てモードの場合、'"0"
        '*****************************************
        Dim bRet As Boolean = False

        Try
            If sSel = "1" Then
                bRet = True
            Else
                bRet = False
            End If
        Catch ex As Exception
            'なにもしない
        End Try

        Return bRet
    End Function

    ''' <summary>
    ''' The opposite of GetMailSelectCond: True becomes "1" and False "0", so the two round-trip.
    ''' </summary>
    Private Function GetMailSelectCond2(ByVal bSel As Boolean) As String
        '*****************************************
        '* メールセレクト
        '* 選択モードの場合、'"1"
        '* 全てモードの場合、'"0"
        '*****************************************
        Dim sRet As String = ""

        Try
            If bSel Then
                sRet = "1"
            Else
                sRet = "0"
            End If
        Catch ex As Exception
            'なにもしない
        End Try

        Return sRet
    End Function

    ''' <summary>
    ''' Copies the IE favorites folder into a new timestamped folder under the Tab5 save path and
    ''' reports the result on lblFavStatus.
    ''' </summary>
    Private Sub IEBackUp()
        Dim sFavPath As String = ""
        Dim sSavePath As String = ""
        Dim sErr As String = ""

        Try
            lblFavStatus.Text = ""

            ' Without a save folder nothing is copied; the status label has already been cleared.
            If clSaveInfoTab5.SavaPathAll = "" Then
                MessageBox.Show("保存先が指定されていません。", "Life シリーズ 武蔵", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If

            ' An empty result from clComm means the favorites folder was not found, and the backup
            ' stops.
            sFavPath = clComm.GetIEFavorit()

            If sFavPath = "" Then
                MessageBox.Show("IEのお気に入りが見つかりませんでした。", "Life シリーズ 武蔵", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If

            sSavePath = clSaveInfoTab5.SavaPathAll

            ' The path may be set from the text box as well as from the INI file, so the backslash
            ' is checked again here.
            If sSavePath.Substring(sSavePath.Length - 1, 1) <> "\" Then
                sSavePath = sSavePath & "\"
            End If

            ' Each run gets its own folder named Favorit_ plus date, a space and time to the
            ' second, e.g. a time part of 140509 for 14:05:09; two runs in the same second get the
            ' same name.
            sSavePath = sSavePath & "Favorit_" & Format(Now, "yyyyMMdd HHmmss") & "\"

            ' CopyDirectory reports failure through sErr; an empty sErr after the call counts as
            ' success.
            clComm.CopyDirectory(sFavPath, sSavePath, sErr, 1, True, False)
            '2020/05/10 ADD STR
            If sErr = "" Then
                ' On success the label shows the finish time; on failure the text from sErr is
                ' shown in a warning box and the label stays empty.
                lblFavStatus.Text = Format(Now, "yyyy/MM/dd HH:mm:ss") & "   完了しました。"
            Else
                MessageBox.Show(sErr, "Life シリーズ 武蔵", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
            '2020/05/10 ADD END
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Life シリーズ 武蔵", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            GC.Collect()
        End Try
    End Sub

End Class
