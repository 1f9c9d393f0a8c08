' Gathers shared helpers: a drive-type lookup through kernel32, locating the Favorites folder and
' "Store Root" folders from the current user's registry, INI read and write against the
' module-wide INI path, file and folder copying that collects failures into a message string, and
' an error log that is rewritten in full on each append. Most methods swallow exceptions and
' return an empty string or Nothing instead, so callers test the result rather than catching. The
' three store-path methods share one registry walk and differ only in how many folders they return
' and how they choose one.
Option Strict On

Imports System
Imports System.IO
Imports System.Runtime.InteropServices
Imports Microsoft.VisualBasic
Imports System.Windows.Forms

Public Class Comm

#Region " ドライブタイプ判定API用定数等の定義"
    ''' <summary>
    ''' Values mirror the integer codes returned by the Win32 GetDriveType function, so the raw
    ''' result can be cast straight to this enum.
    ''' </summary>
    Public Enum DriveType
        Unknown = 0     '-- ドライブの種類が認識できない.
        NoRootDir = 1   '-- ドライブのパスが存在しない.
        Removable = 2   '-- ドライブの種類がリムーバブル.
        Fixed = 3       '-- ドライブの種類が固定ドライブ.
        Remote = 4      '-- ドライブの種類がリモート(ネットワー).
        CDROM = 5       '-- ドライブの種類がCD-ROM.
        RAMDisk = 6     '-- ドライブの種類がRAMディス.
    End Enum

    <DllImport("kernel32.dll", EntryPoint:="GetDriveType")> _
    Private Shared Function GetDriveType(ByVal pstrDrive As String) As Integer
    End Function

    ''' =============================================================================================================
    ''' -- Name     : GetDriveTypeEx
    ''' -- Param    : drive ... 00:XX
    ''' -- Result   : DriveType (Enum)
    ''' -- Function : 指定されたドライブの種類を判定する.
    ''' -- Caution  : OSに依存しないようにWin32API(GetDriveType)を直接コールしている.
    ''' =============================================================================================================
    Public Function GetDriveTypeEx(ByVal drive As String) As DriveType
        ' If the native call throws, control falls out of the Try without a Return, so the
        ' function yields the enum's default value 0, which is Unknown.
        Try
            Return CType(GetDriveType(drive), DriveType)
        Catch ex As Exception
        End Try
    End Function

#End Region

#Region " Internet Expolerのお気に入りのパスを求める( VB.NET Cookbook )"
    ''' ***************************************************************************
    ''' <summary>IEのお気に入りパスを求める( VB.NET Cookbook )</summary>
    ''' <returns>IEのお気に入りパス</returns>
    ''' <history>
    '''   2010.06.18 (NEW)
    ''' </history>
    ''' ***************************************************************************
    Public Function GetIEFavorit() As String
        Dim sReturn As String
        Dim sWork As String = ""

        sReturn = ""

        ' The special-folder path is returned only when that directory actually exists; otherwise,
        ' or on any exception, the result stays an empty string.
        Try
            'Internet Expolerのお気に入りのパスを求める
            sWork = Environment.GetFolderPath(Environment.SpecialFolder.Favorites)

            'ディレクトリが存在するかをチェック
            If System.IO.Directory.Exists(sWork) = True Then
                sReturn = sWork
            End If
        Catch ex As Exception

        Finally

            'メモリー解放
            GC.Collect()

        End Try

        Return sReturn

    End Function
#End Region

#Region " OutLookExpressの予定表パスを求める "
    ''' ***************************************************************************
    ''' <summary>OutLookExpressの予定表パスを求める</summary>
    ''' <returns>OutLookExpressの予定表パスを</returns>
    ''' <history>
    '''   2010.06.18 (NEW)
    ''' </history>
    ''' ***************************************************************************
    Public Function GetOutLookExpressPath() As String
        ' Walks HKCU\Identities, takes the first identity whose subkey built in Path exists, then
        ' reads "Store Root" from the last subkey under it; the expanded path is returned only if
        ' that folder exists, and any failure leaves an empty string.
        Dim rk As Microsoft.Win32.RegistryKey
        Dim sReturn As String

        Dim RootPath As String
        Dim Values() As String

        Dim Keys() As String = Nothing

        Dim Path As String
        Dim Index As Integer

        Dim EnvKey As String

        Path = ""
        Index = 0
        Values = Nothing
        sReturn = ""

        Try
            rk = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Identities")

            If rk IsNot Nothing Then
                Keys = rk.GetSubKeyNames()
                rk.Close()
                rk = Nothing

                '該当の'HKEY_CURRENT_USERに'OutLook ExpressのIdentitiesがあるか否か検索する
                If Keys Is Nothing = False Then
                    ' The loop exits with rk still open on the first identity that has the key and
                    ' Path pointing at it; if no identity has it, rk ends as Nothing and the
                    ' nested block is skipped.
                    For Index = 0 To Keys.Length - 1
                        Path = "Identities\" & Keys(Index) & "\Software\Microsoft\OutLook Express"
                        rk = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(Path)
                        If rk IsNot Nothing Then
                            Exit For
                        End If
                    Next

                    If rk IsNot Nothing Then
                        Keys = rk.GetSubKeyNames()
                        rk.Close()
                        rk = Nothing

                        'レジストリキー「HKEY_CURRENT_USER￥Identities」直下に発見した
                        '任意のレジストリキーの下に存在する。
                        '値名「Store Root」の値を記録する
                        If Keys Is Nothing = False Then
                            ' Only the last subkey in GetSubKeyNames order is read here, whereas
                            ' GetOutLookExpressPathNew and GetOutLookExpressPathALL examine every
                            ' subkey.
                            rk = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(Path & "\" & Keys(Keys.Length - 1))
                            RootPath = rk.GetValue("Store Root", "").ToString()
                            rk.Close()

                            'RootPath は環境変数　%Username% を含む
                            Values = Split(RootPath, "%")
                            ' Expands one %VAR% reference: for "%USERPROFILE%\Store" Split gives
                            ' {"", "USERPROFILE", "\Store"}, so element 1 names the variable and
                            ' element 2 is appended to its value; any text before the first % is
                            ' dropped.
                            If Values.Length > 1 Then
                                EnvKey = Values(1)
                                RootPath = Environment.GetEnvironmentVariable(EnvKey) & Values(2)
                            End If

                            If System.IO.Directory.Exists(RootPath) Then

                                sReturn = RootPath
                            End If
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
        Finally
            GC.Collect()

        End Try
        Return sReturn
    End Function

    ''' <summary>
    ''' Same registry walk as GetOutLookExpressPath, but every subkey's "Store Root" is read and the
    ''' one whose folder holds the most recently written file wins.
    ''' </summary>
    Public Function GetOutLookExpressPathNew() As String
        Dim rk As Microsoft.Win32.RegistryKey
        Dim sReturn As String

        Dim RootPath As String
        Dim Values() As String

        Dim Keys() As String = Nothing

        Dim Path As String
        Dim Index As Integer

        Dim EnvKey As String

        Dim Dates(,) As String
        Dim sTgtDt As String
        Dim iToList As Integer
        Dim iCurList As Integer

        Path = ""
        Index = 0
        Values = Nothing
        sReturn = ""
        Dates = Nothing


        Try
            rk = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Identities")

            If rk IsNot Nothing Then
                Keys = rk.GetSubKeyNames()
                rk.Close()
                rk = Nothing

                '該当の'HKEY_CURRENT_USERに'OutLook ExpressのIdentitiesがあるか否か検索する
                If Keys Is Nothing = False Then
                    For Index = 0 To Keys.Length - 1
                        Path = "Identities\" & Keys(Index) & "\Software\Microsoft\OutLook Express"
                        rk = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(Path)
                        If rk IsNot Nothing Then
                            Exit For
                        End If
                    Next

                    If rk IsNot Nothing Then
                        Keys = rk.GetSubKeyNames()
                        rk.Close()
                        rk = Nothing

                        'レジストリキー「HKEY_CURRENT_USER￥Identities」直下に発見した
                        '任意のレジストリキーの下に存在する。
                        '値名「Store Root」の値を記録する
                        If Keys Is Nothing = False Then
                            ' Dates is a two-row table with one column per subkey: row 0 holds the
                            ' expanded store path, row 1 the newest file timestamp from
                            ' GetNewDate, which is empty when the folder is missing, has no files
                            ' or cannot be read.
                            ReDim Dates(1, Keys.Length - 1)

                            For Index = 0 To Keys.Length - 1
                                rk = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(Path & "\" & Keys(Index))
                                RootPath = CStr(rk.GetValue("Store Root", ""))
                                rk.Close()


                                'RootPath は環境変数　%Username% を含む
                                Values = Split(RootPath, "%")
                                If Values.Length > 1 Then
                                    EnvKey = Values(1)
                                    RootPath = Environment.GetEnvironmentVariable(EnvKey) & Values(2)
                                End If

                                Dates(0, Index) = RootPath
                                Dates(1, Index) = GetNewDate(RootPath)
                            Next

                            sTgtDt = ""
                            iToList = 0

                            ' Picks the column with the greatest timestamp: the fixed "yyyy/MM/dd
                            ' HH:mm:ss" layout makes string order match time order, the strict
                            ' comparison keeps the earlier column on ties, and if every timestamp
                            ' is empty iToList stays 0 so the first subkey's path is returned.
                            For iCurList = 0 To Keys.Length - 1
                                If sTgtDt >= Dates(1, iCurList) Then

                                Else
                                    sTgtDt = Dates(1, iCurList)
                                    iToList = iCurList
                                End If
                            Next


                            sReturn = Dates(0, iToList)

                        End If
                    End If
                End If
            End If
        Catch ex As Exception
        Finally
            GC.Collect()
        End Try
        Return sReturn
    End Function

    ''' <summary>
    ''' Returns the expanded "Store Root" of every subkey under the first matching identity, in
    ''' GetSubKeyNames order, without checking that the folders exist; the result is Nothing when
    ''' the key is not found.
    ''' </summary>
    Public Function GetOutLookExpressPathALL() As String()
        Dim rk As Microsoft.Win32.RegistryKey
        Dim sReturn() As String = Nothing

        Dim RootPath As String
        Dim Values() As String

        Dim Keys() As String = Nothing

        Dim Path As String
        Dim Index As Integer

        Dim EnvKey As String

        Path = ""
        Index = 0
        Values = Nothing
        sReturn = Nothing

        Try
            rk = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Identities")

            If rk IsNot Nothing Then
                Keys = rk.GetSubKeyNames()
                rk.Close()
                rk = Nothing

                '該当の'HKEY_CURRENT_USERに'OutLook ExpressのIdentitiesがあるか否か検索する
                If Keys Is Nothing = False Then
                    For Index = 0 To Keys.Length - 1
                        Path = "Identities\" & Keys(Index) & "\Software\Microsoft\OutLook Express"
                        rk = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(Path)
                        If rk IsNot Nothing Then
                            Exit For
                        End If
                    Next

                    If rk IsNot Nothing Then
                        Keys = rk.GetSubKeyNames()
                        rk.Close()
                        rk = Nothing

                        'レジストリキー「HKEY_CURRENT_USER￥Identities」直下に発見した
                        '任意のレジストリキーの下に存在する。
                        '値名「Store Root」の値を記録する
                        If Keys Is Nothing = False Then
                            ' The array is sized before the loop, so an exception partway through
                            ' still returns it with the remaining entries left as Nothing.
                            ReDim sReturn(Keys.Length - 1)

                            For Index = 0 To Keys.Length - 1
                                rk = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(Path & "\" & Keys(Index))
                                RootPath = CStr(rk.GetValue("Store Root", ""))
                                rk.Close()

                                'RootPath は環境変数　%Username% を含む
                                Values = Split(RootPath, "%")
                                If Values.Length > 1 Then
                                    EnvKey = Values(1)
                                    RootPath = Environment.GetEnvironmentVariable(EnvKey) & Values(2)
                                End If

                                sReturn(Index) = RootPath

                            Next
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
        Finally
            GC.Collect()

        End Try
        Return sReturn
    End Function

    ''' <summary>
    ''' Returns the newest last-write time among the files directly inside pstrPath, without
    ''' searching subfolders; the invariant culture keeps the "/" and ":" separators fixed so the
    ''' layout never varies with the user's locale, and a missing folder, no files or any error
    ''' gives an empty string.
    ''' </summary>
    Private Function GetNewDate(pstrPath As String) As String

        Dim sFiles As String

        Dim sDtmp As String

        sFiles = ""
        sDtmp = ""

        Dim sDate As String
        Dim sNewDate As String

        sDate = ""
        sNewDate = ""

        Try
            If System.IO.Directory.Exists(pstrPath) = True Then
                sDtmp = ""

                For Each sFiles In System.IO.Directory.GetFiles(pstrPath, "*.*")
                    sDate = System.IO.File.GetLastWriteTime(sFiles).ToString("yyyy/MM/dd HH:mm:ss", Globalization.CultureInfo.InvariantCulture)
                    ' Keeps the larger string; the zero-padded year-to-second layout makes this a
                    ' chronological maximum.
                    If sDtmp >= sDate Then

                    Else
                        sDtmp = sDate
                    End If
                Next

            End If

            sNewDate = sDtmp
        Catch ex As Exception

        Finally
            GC.Collect()

        End Try

        Return sNewDate

    End Function

#End Region
    ''' ***************************************************************************
    ''' <summary>INI読み込み</summary>
    ''' <param name="sTitl">セクション</param>
    ''' <param name="sKey">キー</param>
    ''' <returns>結果STR</returns>
    ''' <history>
    '''   2010.06.18 (NEW)
    ''' </history>
    ''' ***************************************************************************
    Public Function GetIniData(ByVal sTitl As String, ByVal sKey As String) As String

        ' GetPrivateProfileString fills this buffer, and its capacity of 256 characters is passed
        ' as nSize, so longer values come back truncated.
        Dim ResultV As New System.Text.StringBuilder(256)
        Dim sSTR As String = ""
        Dim ResultUI As UInteger = Convert.ToUInt32(ResultV.Capacity)
        Dim Result As UInteger = 0


        ' Reads from gsINIFilePath in CommModule, which must already hold the INI path; a missing
        ' key yields the default "NON", and an empty value is mapped to "NON" below as well, so
        ' callers see the same G_DEF_KEY_DATA marker for both.
        Result = GetPrivateProfileString(sTitl, sKey, "NON", ResultV, ResultUI, gsINIFilePath)
        sSTR = ResultV.ToString()
        If sSTR = "" Then
            sSTR = "NON"
        End If

        GetIniData = sSTR

    End Function
    ''' ***************************************************************************
    ''' <summary>INI書込み</summary>
    ''' <param name="lpszSection">セクション</param>
    ''' <param name="lpszEntry">キー</param>
    ''' <param name="lpszString">内容</param>
    ''' <returns>結果（True or False）</returns>
    ''' <history>
    '''   2010.06.18 (NEW)
    ''' </history>
    ''' ***************************************************************************
    Public Function SetIniString(ByVal lpszSection As String, ByVal lpszEntry As String, ByVal lpszString As String) As Boolean

        ' Returns the Win32 success flag; the section and key are created in gsINIFilePath if
        ' absent, otherwise the value is replaced.
        Return WritePrivateProfileString(lpszSection, lpszEntry, lpszString, gsINIFilePath)


    End Function
#Region " ファイル・フォルダのコピー "
    ''' ***************************************************************************
    ''' <summary>ファイルを指定フォルダにコピー</summary>
    ''' <param name="sSrcFile">コピー元ファイル</param>
    ''' <param name="sDestDir">コピー先フォルダ（無ければ作成）</param>
    ''' <param name="sMsg">失敗時にファイル名と理由を返す（成功時はそのまま）</param>
    ''' <param name="bOverWrite">True:既存ファイルを上書きする</param>
    ''' ***************************************************************************
    Public Sub CopyFile(ByVal sSrcFile As String, ByVal sDestDir As String, ByRef sMsg As String, ByVal bOverWrite As Boolean)
        ' On success sMsg is left untouched; on any failure it is replaced, not appended, with
        ' "source : reason", so callers should clear it first, as CopyDirectory does for each
        ' file.
        Try
            ' Appends a trailing backslash so the file name can be concatenated; an empty sDestDir
            ' makes Substring throw, which is reported through sMsg like any other failure.
            If sDestDir.Substring(sDestDir.Length - 1, 1) <> "\" Then sDestDir = sDestDir & "\"
            If Directory.Exists(sDestDir) = False Then
                Directory.CreateDirectory(sDestDir)
            End If

            ' The target keeps the source file name; with bOverWrite False an existing target
            ' raises an IOException that ends up in sMsg.
            File.Copy(sSrcFile, sDestDir & Path.GetFileName(sSrcFile), bOverWrite)
        Catch ex As Exception
            sMsg = sSrcFile & " : " & ex.Message
        End Try
    End Sub

    ''' ***************************************************************************
    ''' <summary>フォルダを指定フォルダにコピー</summary>
    ''' <param name="sSrcDir">コピー元フォルダ</param>
    ''' <param name="sDestDir">コピー先フォルダ（無ければ作成）</param>
    ''' <param name="sMsg">コピーできなかったものを1行ずつ追加して返す</param>
    ''' <param name="iMode">0以外:既存ファイルを上書きする</param>
    ''' <param name="bSubFolder">True:サブフォルダも対象とする</param>
    ''' <param name="bAddSrcName">True:コピー先にコピー元フォルダ名のフォルダを作る</param>
    ''' ***************************************************************************
    Public Sub CopyDirectory(ByVal sSrcDir As String, ByVal sDestDir As String, ByRef sMsg As String, _
                             ByVal iMode As Integer, ByVal bSubFolder As Boolean, ByVal bAddSrcName As Boolean)
        Dim sFile As String
        Dim sSubDir As String
        Dim sFileMsg As String

        Try
            ' Trailing separators are trimmed so Path.GetFileName returns the folder's own name:
            ' "C:\Data\" becomes "C:\Data", giving "Data".
            sSrcDir = sSrcDir.TrimEnd("\"c, Path.DirectorySeparatorChar)
            If sDestDir.Substring(sDestDir.Length - 1, 1) <> "\" Then sDestDir = sDestDir & "\"
            ' With bAddSrcName, destination "D:\Backup" and source "C:\Data" give
            ' "D:\Backup\Data\".
            If bAddSrcName = True Then
                sDestDir = sDestDir & Path.GetFileName(sSrcDir) & "\"
            End If

            ' A missing source adds a line to sMsg and leaves through Exit Try, which still runs
            ' the Finally block.
            If Directory.Exists(sSrcDir) = False Then
                sMsg = sMsg & sSrcDir & " は存在しません" & vbCrLf
                Exit Try
            End If
            Directory.CreateDirectory(sDestDir)

            ' Each file gets a fresh sFileMsg because CopyFile overwrites its message; only
            ' failures are added to sMsg, one line each, and the loop continues past them.
            For Each sFile In Directory.GetFiles(sSrcDir)
                sFileMsg = ""
                CopyFile(sFile, sDestDir, sFileMsg, iMode <> 0)
                If sFileMsg <> "" Then
                    sMsg = sMsg & sFileMsg & vbCrLf
                End If
            Next

            If bSubFolder = True Then
                For Each sSubDir In Directory.GetDirectories(sSrcDir)
                    ' Recursion passes the already extended destination and forces bSubFolder and
                    ' bAddSrcName to True, so every subfolder is recreated under its own name at
                    ' each depth regardless of the caller's bAddSrcName.
                    CopyDirectory(sSubDir, sDestDir, sMsg, iMode, True, True)
                Next
            End If
        Catch ex As Exception
            ' An error outside CopyFile, such as being unable to list or create a folder, stops
            ' work on this folder and records it on its own line; copies already made are kept.
            sMsg = sMsg & sSrcDir & " : " & ex.Message & vbCrLf
        Finally
            GC.Collect()
        End Try
    End Sub
#End Region
    ''' ***************************************************************************
    ''' <summary>エラー内容をlogに書き出し</summary>
    ''' <param name="sMsg">MSG</param>
    ''' <param name="sDir"> 出力先</param>
    ''' <history>
    '''   2010.06.18 (NEW)
    ''' </history>
    ''' ***************************************************************************
    Public Sub OutPutLogMsg(ByVal sMsg As String, ByVal sDir As String)
        ' Appends sMsg as a new line to ERR_LOG.txt in sDir by reading the whole existing file
        ' into memory and rewriting it with the new line at the end, reading and writing Shift_JIS
        ' text through File_Access.
        Dim FileWork As File_Access = New File_Access()
        Dim sSTR As String = ""
        Dim iEof As Integer = 0

        Dim sLogStr As String = ""

        Try
            If IO.Directory.Exists(sDir) <> True Then
                Directory.CreateDirectory(sDir)
            End If

            '末尾がパスセパレータをチェック
            If sDir.Chars(sDir.Length - 1) <> IO.Path.DirectorySeparatorChar Then
                sDir = sDir & IO.Path.DirectorySeparatorChar
            End If

            FileWork.FileName = sDir & "ERR_LOG.txt"

            ' If the log does not exist yet, FilOpen returns False and the text is started from
            ' empty.
            If FileWork.FilOpen(File_Access.FILE_MODE_READ) = True Then
                Do
                    If FileWork.FileRead(sSTR, iEof) = False Then
                        ' If reading fails partway, the log is closed and sMsg is not written.
                        FileWork.FilClose()
                        Exit Sub
                    End If

                    ' iEof must start at 0, because FileRead only sets it to 1 at end of file and
                    ' never clears it.
                    If iEof = 1 Then
                        Exit Do
                    End If

                    sLogStr = sLogStr & sSTR & vbCrLf

                Loop
                ' Closing the reader first lets the writer open the same file.
                FileWork.FilClose()
            End If

            ' Write mode truncates the file, so the full text gathered above plus the new message
            ' is written back in one call.
            FileWork.FilOpen(File_Access.FILE_MODE_WRITE)
            sLogStr = sLogStr & sMsg & vbCrLf

            FileWork.FileWrite(sLogStr)
            FileWork.FilClose()

        Catch ex As Exception
            ' Any exception here is reported in a message box rather than returned to the caller.
            MessageBox.Show(ex.Message)
        Finally
            GC.Collect()
            FileWork = Nothing
            GC.Collect()
        End Try

    End Sub
End Class
