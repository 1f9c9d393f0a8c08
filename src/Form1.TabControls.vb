' Event handlers for a four-tab backup settings form: a folder list, a file list, a checklist tab
' driven by chkLst, and a tab switched by the chkIeBk checkbox. Each tab has its own settings
' object: clSaveInfoTab1, clSaveInfoTab2, clSaveInfoTab4 and clSaveInfoTab5. The handlers copy
' control changes into that object as they happen, so the object, not the controls, holds the
' values kept. A change marks its tab dirty by setting the matching pbEditTab flag and appending "
' *" to the tab caption, and most handlers do this only when the new value differs from the stored
' one. pbLoadFlg gates that marking in several handlers, and lstDir_SelectedIndexChanged clears it
' briefly so its own control updates do not count as edits. Positions in lstDir and lstFile are
' used directly as item indexes into the matching settings object, so rows and settings entries
' must be appended in the same order.
Imports System.Threading
Imports System.IO


Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region "変数"

#End Region

#Region "フォルダタブ[タブ１]"

#Region "コントロール 変更"
    ''' <summary>
    ''' Lets the user pick the single destination folder used in whole-folder mode. The dialog opens
    ''' at the stored path when there is one, and at C:\ when none is stored or assigning the stored
    ''' path throws. On OK the text box and clSaveInfoTab1.SavaPathAll are both updated. The tab is
    ''' marked dirty only when the path changed: stored D:\Bk with D:\Bk chosen again leaves the
    ''' caption as it is.
    ''' </summary>
    Private Sub cmdSetD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSetD.Click
        Dim obj As New FolderBrowserDialog

        Try
            obj.Description = "フォルダを指定してください。"
            obj.RootFolder = Environment.SpecialFolder.Desktop

            If clSaveInfoTab1.SavaPathAll <> "" Then
                ' The nested Try keeps a rejected stored path from aborting the picker; otherwise
                ' the outer Catch would show an error and the dialog would never open.
                Try
                    obj.SelectedPath = clSaveInfoTab1.SavaPathAll
                Catch ex As Exception
                    obj.SelectedPath = "C:\"
                End Try
            Else
                obj.SelectedPath = "C:\"
            End If

            obj.ShowNewFolderButton = True

            If obj.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                txtAllDir.Text = obj.SelectedPath

                ' This compare must run before SavaPathAll is overwritten below; in the other
                ' order the two paths would always match and the dirty mark would never be set.
                If clSaveInfoTab1.SavaPathAll <> obj.SelectedPath Then
                    Me.pbEditTab1 = True : Me.TabControl1.TabPages(0).Text = "フォルダ指定バックアップ *"
                End If
                clSaveInfoTab1.SavaPathAll = obj.SelectedPath
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Life シリーズ 武蔵", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Runs whether the dialog was cancelled, accepted or failed.
            GC.Collect()
        End Try
    End Sub

    ''' <summary>
    ''' Per-item picker for the directory currently selected in lstDir. The selected row position is
    ''' used directly as the index into clSaveInfoTab1.ItemSavaPath, which depends on the drop
    ''' handler appending rows and entries in step. With nothing selected (index -1), a warning is
    ''' shown and no dialog opens.
    ''' </summary>
    Private Sub cmdSetKo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSetKo.Click

        Dim obj As New FolderBrowserDialog
        Try
            If lstDir.SelectedIndex <> -1 Then
                obj.Description = "フォルダを指定してください。"
                obj.RootFolder = Environment.SpecialFolder.Desktop

                If clSaveInfoTab1.ItemSavaPath(lstDir.SelectedIndex) <> "" Then
                    Try
                        obj.SelectedPath = clSaveInfoTab1.ItemSavaPath(lstDir.SelectedIndex)
                    Catch ex As Exception
                        obj.SelectedPath = "C:\"
                    End Try
                Else
                    obj.SelectedPath = "C:\"
                End If

                obj.ShowNewFolderButton = True

                If obj.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                    txtKobetuDir.Text = obj.SelectedPath

                    ' Same compare-then-store order as the whole-folder picker, checked against
                    ' the per-item path at the selected position.
                    If clSaveInfoTab1.ItemSavaPath(lstDir.SelectedIndex) <> obj.SelectedPath Then
                        Me.pbEditTab1 = True : Me.TabControl1.TabPages(0).Text = "フォルダ指定バックアップ *"
                    End If
                    clSaveInfoTab1.ItemSavaPath(lstDir.SelectedIndex) = obj.SelectedPath
                End If
            Else
                MessageBox.Show("バックアップ対象ディレクトリが選択されていません。", "Life シリーズ 武蔵", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Life シリーズ 武蔵", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            GC.Collect()
        End Try

    End Sub

    ''' <summary>
    ''' Raised for rdoAllD but reads rdoKobetu, so one handler covers both radios of the pair. The
    ''' tab is marked dirty only while pbLoadFlg is True and the tab is still clean. The test
    ''' compares the stored Mode with the radio before Mode is overwritten: stored MODE_ITEM with
    ''' rdoKobetu unchecked counts as a change, and so does any other stored mode with rdoKobetu
    ''' checked.
    ''' </summary>
    Private Sub rdoAllD_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoAllD.CheckedChanged
        If Me.pbLoadFlg = True Then
            If Me.pbEditTab1 = False Then
                If clSaveInfoTab1.Mode = SaveInfo.MODE_ITEM Then
                    If Me.rdoKobetu.Checked = False Then
                        Me.pbEditTab1 = True : Me.TabControl1.TabPages(0).Text = "フォルダ指定バックアップ *"
                    End If
                Else
                    If Me.rdoKobetu.Checked = True Then
                        Me.pbEditTab1 = True : Me.TabControl1.TabPages(0).Text = "フォルダ指定バックアップ *"
                    End If
                End If
            End If
        End If

        ' Runs whatever pbLoadFlg holds, so the stored Mode always follows rdoKobetu and only the
        ' picker button for the active mode stays enabled.
        If Me.rdoKobetu.Checked = True Then
            Me.cmdSetD.Enabled = False
            Me.cmdSetKo.Enabled = True
            clSaveInfoTab1.Mode = SaveInfo.MODE_ITEM
        Else
            Me.cmdSetD.Enabled = True
            Me.cmdSetKo.Enabled = False
            clSaveInfoTab1.Mode = SaveInfo.MODE_ALL
        End If

    End Sub

    ''' <summary>
    ''' Adds each dropped directory to lstDir and appends a matching entry to clSaveInfoTab1, so row
    ''' position and settings index stay aligned. Dropped paths that are not directories are skipped
    ''' without a message. Each addition marks the tab dirty and selects the new row, which raises
    ''' SelectedIndexChanged and fills the detail boxes for that row.
    ''' </summary>
    Private Sub lstDir_DragDrop(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lstDir.DragDrop
        ' If the drag carries no file list, this yields Nothing, and the Length access in the loop
        ' then fails inside the Try, which ends in the generic error message.
        Dim DragFiles() As String = DirectCast( _
            e.Data.GetData(DataFormats.FileDrop, False), String() _
        )
        Dim intCount As Integer
        Dim objAttr As FileAttribute

        Try
            For intCount = 0 To DragFiles.Length - 1

                ' If GetAttr throws for a path, the Catch shows one message and the loop stops
                ' there; directories added before that path stay in the list and in the settings.
                objAttr = GetAttr(DragFiles(intCount))

                If (objAttr And FileAttribute.Directory) = FileAttribute.Directory Then

                    Me.pbEditTab1 = True : Me.TabControl1.TabPages(0).Text = "フォルダ指定バックアップ *"

                    lstDir.Items.Add(DragFiles(intCount))
                    ' Appended right after the list row, so the new settings entry sits at the
                    ' same index as the new row.
                    clSaveInfoTab1.Add(DragFiles(intCount), "", False, True)
                    ' When several folders are dropped at once, each is selected in turn and the
                    ' last one stays selected.
                    lstDir.SelectedIndex = lstDir.Items.Count - 1
                End If

            Next
        Catch ex As Exception
            MessageBox.Show("不正なファイルをドラッグしました", "Life シリーズ 武蔵", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            objAttr = Nothing
            DragFiles = Nothing
            GC.Collect()
        End Try
    End Sub

    ''' <summary>
    ''' Offers Copy only for file-list drags; any other data gets None, so the cursor shows no-drop
    ''' and the drop is refused.
    ''' </summary>
    Private Sub lstDir_DragEnter(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lstDir.DragEnter
        Try
            If e.Data.GetDataPresent(DataFormats.FileDrop) Then
                e.Effect = DragDropEffects.Copy
            Else
                e.Effect = DragDropEffects.None
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Life シリーズ 武蔵", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' ItemCheck fires before the box changes, so the new state comes from e.NewValue, and
    ''' Indeterminate counts as unchecked. The stored check is updated even while loading.
    ''' </summary>
    Private Sub lstDir_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles lstDir.ItemCheck
        ' Only the dirty mark depends on pbLoadFlg here; lstFile_ItemCheck, by contrast, also
        ' skips storing the check when the flag is False.
        If Me.pbLoadFlg = True Then
            Me.pbEditTab1 = True : Me.TabControl1.TabPages(0).Text = "フォルダ指定バックアップ *"
        End If

        If e.NewValue = CheckState.Checked Then
            clSaveInfoTab1.ItemChk(e.Index) = True
        Else
            clSaveInfoTab1.ItemChk(e.Index) = False
        End If
    End Sub

    ''' <summary>
    ''' Shows the selected directory and its per-item destination, and sets ToolStripComboBox1 from
    ''' the item's SubFolders value, index 0 for True and 1 for False.
    ''' </summary>
    Private Sub lstDir_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstDir.SelectedIndexChanged
        Dim pbFlg As Boolean
        pbFlg = False

        If lstDir.SelectedIndex <> -1 Then
            txtDir.Text = lstDir.SelectedItem.ToString()
            txtKobetuDir.Text = clSaveInfoTab1.ItemSavaPath(lstDir.SelectedIndex)
            ' pbLoadFlg is saved, forced to False while the combo index is set, then restored. Any
            ' handler that reads the flag during that change sees False, so this programmatic
            ' selection is not taken as an edit. With no selection the flag is left as it is.
            pbFlg = Me.pbLoadFlg
            If Me.pbLoadFlg = True Then Me.pbLoadFlg = False
            If clSaveInfoTab1.SubFolders(lstDir.SelectedIndex) = True Then
                ToolStripComboBox1.SelectedIndex = 0
            Else
                ToolStripComboBox1.SelectedIndex = 1
            End If
            Me.pbLoadFlg = pbFlg
        End If

    End Sub
#End Region

#End Region

#Region "ファイルタブ[タブ２]"

#Region "コントロール 変更"
    ''' <summary>
    ''' Checks every row of lstFile. Each SetItemChecked raises lstFile_ItemCheck, so the stored
    ''' checks change only while pbLoadFlg is True. If a row throws, the loop stops there and the
    ''' exception is swallowed without a message.
    ''' </summary>
    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        Dim i As Integer
        i = 0
        Try
            For i = 0 To lstFile.Items.Count - 1
                lstFile.SetItemChecked(i, True)
            Next
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Unchecks every row of lstFile, with the same ItemCheck side effects and silent stop on error
    ''' as Button7_Click.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Dim i As Integer
        i = 0
        Try
            For i = 0 To lstFile.Items.Count - 1
                lstFile.SetItemChecked(i, False)
            Next
        Catch ex As Exception
        End Try
    End Sub

#Region "バックアップの実行"
    ''' <summary>
    ''' Starts a file backup only when pFilethreadFlg is False; when it is True the click does
    ''' nothing. The old pFilethread reference is dropped before FileBackUp1 is called.
    ''' </summary>
    Private Sub cmdFileBkNow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFileBkNow.Click

        If Me.pFilethreadFlg = False Then
            Try
                Me.pFilethread = Nothing
            Catch ex As Exception
            End Try

            FileBackUp1()
        End If

    End Sub

    ''' <summary>
    ''' Whole-destination picker for the file tab. It works against clSaveInfoTab2 with the same C:\
    ''' fallback and compare-before-store dirty check as cmdSetD_Click.
    ''' </summary>
    Private Sub cmdFBkAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFBkAll.Click

        Dim obj As New FolderBrowserDialog

        Try
            obj.Description = "フォルダを指定してください。"
            obj.RootFolder = Environment.SpecialFolder.Desktop

            If clSaveInfoTab2.SavaPathAll <> "" Then
                Try
                    obj.SelectedPath = clSaveInfoTab2.SavaPathAll
                Catch ex As Exception
                    obj.SelectedPath = "C:\"
                End Try
            Else
                obj.SelectedPath = "C:\"
            End If

            obj.ShowNewFolderButton = True

            If obj.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                txtFAllSavaPath.Text = obj.SelectedPath

                If clSaveInfoTab2.SavaPathAll <> obj.SelectedPath Then
                    Me.pbEditTab2 = True : Me.TabControl1.TabPages(1).Text = "ファイル指定バックアップ *"
                End If
                clSaveInfoTab2.SavaPathAll = obj.SelectedPath
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Life シリーズ 武蔵", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            GC.Collect()
        End Try

    End Sub

    ''' <summary>
    ''' Per-file destination picker. The lstFile position indexes clSaveInfoTab2.ItemSavaPath, and
    ''' with no selection only a warning is shown.
    ''' </summary>
    Private Sub cmdFBkKo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFBkKo.Click
        Dim obj As New FolderBrowserDialog
        Try
            If lstFile.SelectedIndex <> -1 Then
                obj.Description = "フォルダを指定してください。"
                obj.RootFolder = Environment.SpecialFolder.Desktop

                If clSaveInfoTab2.ItemSavaPath(lstFile.SelectedIndex) <> "" Then
                    Try
                        obj.SelectedPath = clSaveInfoTab2.ItemSavaPath(lstFile.SelectedIndex)
                    Catch ex As Exception
                        obj.SelectedPath = "C:\"
                    End Try
                Else
                    obj.SelectedPath = "C:\"
                End If

                obj.ShowNewFolderButton = True

                If obj.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                    txtFKoSavaPath.Text = obj.SelectedPath

                    If clSaveInfoTab2.ItemSavaPath(lstFile.SelectedIndex) <> obj.SelectedPath Then
                        Me.pbEditTab2 = True : Me.TabControl1.TabPages(1).Text = "ファイル指定バックアップ *"
                    End If
                    clSaveInfoTab2.ItemSavaPath(lstFile.SelectedIndex) = obj.SelectedPath
                End If
            Else
                MessageBox.Show("バックアップ対象ファイルが選択されていません。", "Life シリーズ 武蔵", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Life シリーズ 武蔵", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            GC.Collect()
        End Try
    End Sub

    ''' <summary>
    ''' Here the handler's own radio decides the change test, gated by pbLoadFlg and by the tab
    ''' still being clean. Stored MODE_ALL with rdoFSavAll unchecked counts as a change, and so does
    ''' any other stored mode with rdoFSavAll checked. Mode is overwritten only after that
    ''' comparison.
    ''' </summary>
    Private Sub rdoFSavAll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoFSavAll.CheckedChanged
        If Me.pbLoadFlg = True Then
            If Me.pbEditTab2 = False Then
                If clSaveInfoTab2.Mode = SaveInfo.MODE_ALL Then
                    If Me.rdoFSavAll.Checked = False Then
                        Me.pbEditTab2 = True : Me.TabControl1.TabPages(1).Text = "ファイル指定バックアップ *"
                    End If
                Else
                    If Me.rdoFSavAll.Checked = True Then
                        Me.pbEditTab2 = True : Me.TabControl1.TabPages(1).Text = "ファイル指定バックアップ *"
                    End If
                End If
            End If
        End If

        ' Here a checked radio means whole-destination mode, so cmdFBkAll is enabled and cmdFBkKo
        ' disabled; the stored Mode always follows the radio.
        If Me.rdoFSavAll.Checked = True Then
            Me.cmdFBkAll.Enabled = True
            Me.cmdFBkKo.Enabled = False
            clSaveInfoTab2.Mode = SaveInfo.MODE_ALL
        Else
            Me.cmdFBkAll.Enabled = False
            Me.cmdFBkKo.Enabled = True
            clSaveInfoTab2.Mode = SaveInfo.MODE_ITEM
        End If
    End Sub

    ''' <summary>
    ''' Counterpart of lstDir_DragDrop that keeps only non-directory paths. Each is appended to
    ''' lstFile and to clSaveInfoTab2 at the same position, the tab is marked dirty, and the new row
    ''' is selected.
    ''' </summary>
    Private Sub lstFile_DragDrop(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lstFile.DragDrop
        Dim DragFiles() As String = DirectCast( _
            e.Data.GetData(DataFormats.FileDrop, False), String() _
        )
        Dim intCount As Integer
        Dim objAttr As FileAttribute
        Dim tmpFileName As String
        Try
            For intCount = 0 To DragFiles.Length - 1

                objAttr = GetAttr(DragFiles(intCount))

                ' The test is inverted: any path without the Directory bit is treated as a file.
                If (objAttr And FileAttribute.Directory) <> FileAttribute.Directory Then

                    tmpFileName = DragFiles(intCount)
                    Me.pbEditTab2 = True : Me.TabControl1.TabPages(1).Text = "ファイル指定バックアップ *"
                    lstFile.Items.Add(tmpFileName)

                    clSaveInfoTab2.Add(tmpFileName, "", False, True)

                    lstFile.SelectedIndex = lstFile.Items.Count - 1
                End If

            Next
        Catch ex As Exception
            MessageBox.Show("不正なファイルをドラッグしました", "Life シリーズ 武蔵", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            objAttr = Nothing
            DragFiles = Nothing
            GC.Collect()
        End Try
    End Sub

    Private Sub lstFile_DragEnter(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lstFile.DragEnter
        Try
            If e.Data.GetDataPresent(DataFormats.FileDrop) Then
                e.Effect = DragDropEffects.Copy
            Else
                e.Effect = DragDropEffects.None
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Life シリーズ 武蔵", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Both the dirty mark and the stored check require pbLoadFlg to be True. When it is False, the
    ''' box still toggles on screen but clSaveInfoTab2.ItemChk keeps its old value. e.NewValue is
    ''' read because the box has not changed yet when ItemCheck fires.
    ''' </summary>
    Private Sub lstFile_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles lstFile.ItemCheck
        If Me.pbLoadFlg = True Then
            Me.pbEditTab2 = True : Me.TabControl1.TabPages(1).Text = "ファイル指定バックアップ *"
            If e.NewValue = CheckState.Checked Then
                clSaveInfoTab2.ItemChk(e.Index) = True
            Else
                clSaveInfoTab2.ItemChk(e.Index) = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shows the selected file and its per-item destination; with no selection, both boxes keep
    ''' their previous text.
    ''' </summary>
    Private Sub lstFile_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstFile.SelectedIndexChanged
        If lstFile.SelectedIndex <> -1 Then
            txtFile.Text = lstFile.SelectedItem.ToString()
            txtFKoSavaPath.Text = clSaveInfoTab2.ItemSavaPath(lstFile.SelectedIndex)
        End If
    End Sub

#End Region

#End Region

#End Region

#Region "Outlook Expressバックアップタブ[タブ３]"

#Region "コントロール 変更"

#Region "ボタン クリック"
    ''' <summary>
    ''' Checks every row of chkLst. Each change runs chkLst_ItemCheck, which adds entries to
    ''' clSaveInfoTab4 only while pbLoadFlg is True.
    ''' </summary>
    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        Dim i As Integer
        i = 0
        Try
            For i = 0 To chkLst.Items.Count - 1
                chkLst.SetItemChecked(i, True)
            Next
        Catch ex As Exception
        End Try
    End Sub

    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click
        Dim i As Integer
        i = 0
        Try
            For i = 0 To chkLst.Items.Count - 1
                chkLst.SetItemChecked(i, False)
            Next
        Catch ex As Exception
        End Try
    End Sub

    Private Sub cmdOEbKNow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOEbKNow.Click
        OutLookBackUp()
    End Sub
#End Region

    ''' <summary>
    ''' While pbLoadFlg is True, keeps clSaveInfoTab4 in line with the checked chkLst item texts.
    ''' Checking a row adds its text with an empty second argument. Unchecking a row searches the
    ''' stored entries by text and passes the position of the first equal entry to Remove;
    ''' unchecking a row named Inbox, for example, removes the first stored Inbox entry. If no entry
    ''' matched, nothing is removed. Exceptions are swallowed by the empty Catch, so a failed add or
    ''' removal shows no message.
    ''' </summary>
    Private Sub chkLst_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles chkLst.ItemCheck
        Dim i As Integer
        i = 0
        Dim pbFlg As Boolean
        pbFlg = False

        Try
            If Me.pbLoadFlg = True Then
                Me.pbEditTab4 = True : Me.TabControl1.TabPages(2).Text = "Outlook Expressバックアップ *"
                If e.NewValue <> CheckState.Checked Then
                    For i = 0 To clSaveInfoTab4.Count
                        If clSaveInfoTab4(i) = chkLst.Items(e.Index).ToString Then
                            pbFlg = True
                            Exit For
                        End If
                    Next
                    If pbFlg = True Then
                        clSaveInfoTab4.Remove(i)
                    End If
                Else
                    clSaveInfoTab4.Add(chkLst.Items(e.Index).ToString, "")
                End If
            End If
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Unlike the other tabs, this handler does not test pbLoadFlg, so any change of the radio
    ''' while the tab is clean can mark it dirty. Stored MODE_ALL with rdoOutlookAll unchecked
    ''' counts as a change, and so does any other stored mode with rdoOutlookSel unchecked. Mode is
    ''' then set from rdoOutlookAll alone.
    ''' </summary>
    Private Sub rdoOutlookAll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoOutlookAll.CheckedChanged
        '既存の変数を使うとバグっぽい挙動なので…
        If Me.pbEditTab4 = False Then
            If clSaveInfoTab4.Mode = SaveInfo.MODE_ALL Then
                If Me.rdoOutlookAll.Checked = False Then
                    Me.pbEditTab4 = True : Me.TabControl1.TabPages(2).Text = "Outlook Expressバックアップ *"
                End If
            Else
                If Me.rdoOutlookSel.Checked = False Then
                    Me.pbEditTab4 = True : Me.TabControl1.TabPages(2).Text = "Outlook Expressバックアップ *"
                End If

            End If
        End If

        If Me.rdoOutlookAll.Checked Then
            clSaveInfoTab4.Mode = SaveInfo.MODE_ALL
        Else
            clSaveInfoTab4.Mode = SaveInfo.MODE_ITEM
        End If

    End Sub

    ''' <summary>
    ''' Destination picker for the third tab. It stores into clSaveInfoTab4.SavaPathAll with the
    ''' same C:\ fallback and compare-before-store dirty check as the other pickers.
    ''' </summary>
    Private Sub cmdOutlookBkDir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOutlookBkDir.Click
        Dim obj As New FolderBrowserDialog

        Try
            obj.Description = "フォルダを指定してください。"
            obj.RootFolder = Environment.SpecialFolder.Desktop

            If clSaveInfoTab4.SavaPathAll <> "" Then
                Try
                    obj.SelectedPath = clSaveInfoTab4.SavaPathAll
                Catch ex As Exception
                    obj.SelectedPath = "C:\"
                End Try
            Else
                obj.SelectedPath = "C:\"
            End If

            obj.ShowNewFolderButton = True

            If obj.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                txtOutlookBkDir.Text = obj.SelectedPath

                If clSaveInfoTab4.SavaPathAll <> obj.SelectedPath Then
                    Me.pbEditTab4 = True : Me.TabControl1.TabPages(2).Text = "Outlook Expressバックアップ *"
                End If
                clSaveInfoTab4.SavaPathAll = obj.SelectedPath
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Life シリーズ 武蔵", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            GC.Collect()
        End Try

    End Sub

#End Region

#End Region

#Region "IE お気に入り[タブ４]"

#Region "バックアップの実行"
    Private Sub cmdIEBkNow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdIEBkNow.Click
        IEBackUp()
    End Sub
#End Region

#Region "コントロール 変更"
    ''' <summary>
    ''' Uses Click rather than CheckedChanged, so it runs on user toggles but not when Checked is
    ''' set in code, and it is not gated by pbLoadFlg. Stored MODE_SAVE with the box cleared marks
    ''' the fourth tab dirty, and so does any other stored mode with the box ticked. Mode then
    ''' becomes MODE_SAVE or MODE_NOSAVE from the box.
    ''' </summary>
    Private Sub chkIeBk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkIeBk.Click
        If Me.pbEditTab5 = False Then
            If clSaveInfoTab5.Mode = IESaveInfo.MODE_SAVE Then
                If Me.chkIeBk.Checked = False Then
                    Me.pbEditTab5 = True : Me.TabControl1.TabPages(3).Text = "IEお気に入りバックアップ *"
                End If
            Else
                If Me.chkIeBk.Checked = True Then
                    Me.pbEditTab5 = True : Me.TabControl1.TabPages(3).Text = "IEお気に入りバックアップ *"
                End If
            End If
        End If

        If Me.chkIeBk.Checked = True Then
            clSaveInfoTab5.Mode = IESaveInfo.MODE_SAVE
        Else
            clSaveInfoTab5.Mode = IESaveInfo.MODE_NOSAVE
        End If
    End Sub

    ''' <summary>
    ''' Destination picker for the fourth tab, writing clSaveInfoTab5.SavaPathAll with the same C:\
    ''' fallback and dirty rule as the other pickers.
    ''' </summary>
    Private Sub cmdIeBkDir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdIeBkDir.Click
        Dim obj As New FolderBrowserDialog

        Try
            obj.Description = "フォルダを指定してください。"
            obj.RootFolder = Environment.SpecialFolder.Desktop

            If clSaveInfoTab5.SavaPathAll <> "" Then
                Try
                    obj.SelectedPath = clSaveInfoTab5.SavaPathAll
                Catch ex As Exception
                    obj.SelectedPath = "C:\"
                End Try
            Else
                obj.SelectedPath = "C:\"
            End If

            obj.ShowNewFolderButton = True

            If obj.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                txtIeBkDir.Text = obj.SelectedPath

                If clSaveInfoTab5.SavaPathAll <> obj.SelectedPath Then
                    Me.pbEditTab5 = True : Me.TabControl1.TabPages(3).Text = "IEお気に入りバックアップ *"
                End If
                clSaveInfoTab5.SavaPathAll = obj.SelectedPath
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Life シリーズ 武蔵", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            GC.Collect()
        End Try
    End Sub

#End Region

#End Region

End Class
