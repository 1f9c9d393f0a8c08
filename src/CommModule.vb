' Holds the application-wide state and entry point: constants for the INI file and its BK1 to BK5
' sections, the INI path read by Comm, one save-info object per tab plus the shared Comm instance,
' icons loaded from embedded resources, and the kernel32 INI imports that Comm calls. Main refuses
' to start a second copy and then shows Form1 modally.
Imports System
Imports System.Runtime.InteropServices
Imports System.Text
Imports System.Windows.Forms
Module CommModule
    Public oForm As Form1

    Public Const G_CON_MSG_TITLE As String = "Life シリーズ 武蔵"
    Public Const G_INI_FILE As String = "musasi.ini"
    Public Const G_DEF_KEY_DATA As String = "NON"
    Public Const G_BK1_SECTION As String = "BK1"
    Public Const G_BK2_SECTION As String = "BK2"
    Public Const G_BK3_SECTION As String = "BK3"
    Public Const G_BK4_SECTION As String = "BK4"
    Public Const G_BK5_SECTION As String = "BK5"

    Public gsAppPath As String
    Public gsINIFilePath As String
    Public gschr5C As String = Chr(&H5C)


    Public clSaveInfoTab1 As New SaveInfo()
    Public clSaveInfoTab2 As New SaveInfo()
    Public clSaveInfoTab3 As New SaveInfoExt()
    Public clSaveInfoTab4 As New SaveInfo()
    Public clSaveInfoTab5 As New IESaveInfo()
    Public clSaveInfoExt As New SaveInfoExt()
    Public clComm As New Comm()

    ''' <summary>
    ''' Kept open and locked while this copy runs. Under Mono every other copy is named after the
    ''' runtime (mono-sgen), so the process name check cannot see it; the lock can.
    ''' </summary>
    Dim fsRunLock As IO.FileStream

    ''' ***************************************************************************
    ''' <summary>メイン処理</summary>
    ''' <history>
    '''   2010.06.18 (NEW)
    ''' </history>
    ''' ***************************************************************************
    <STAThread()> _
    Public Sub Main()
        Try
            Dim pc() As System.Diagnostics.Process
            Dim pcName As String

            '多重起動チェック
            pcName = System.Diagnostics.Process.GetCurrentProcess.ProcessName
            pc = System.Diagnostics.Process.GetProcessesByName(pcName)
            ' The returned list includes this process, so an upper bound above 0 means another
            ' copy with the same name is running and this one ends.
            If UBound(pc) > 0 Then
                End
            End If
            ' 起動中のコピーがロックしていれば Lock が例外となり、Catch で終了する
            fsRunLock = New IO.FileStream(Application.StartupPath & "\musasi.lock", IO.FileMode.OpenOrCreate)
            ' Locks the first byte; because fsRunLock is a module field, the lock stays held for
            ' as long as this process runs.
            fsRunLock.Lock(0, 1)

            Application.DoEvents()

            oForm = New Form1

            ' ShowDialog blocks until the form closes, after which Main returns and the
            ' application ends.
            oForm.ShowDialog()

            Application.DoEvents()

        Catch ex As Exception
            End
        Finally
            GC.Collect()

        End Try
    End Sub

    '**********************************************
    ' 便利機能タブのデータを保持するクラスを使った変数
    '**********************************************

    Public thisExe As System.Reflection.Assembly = _
  System.Reflection.Assembly.GetExecutingAssembly()

    ''' <summary>
    ''' Resource names follow the root namespace plus the file name; the streams are kept as fields
    ''' because Image.FromStream requires its stream to stay open for the image's lifetime.
    ''' </summary>
    Dim picDelete As IO.Stream = _
      thisExe.GetManifestResourceStream("musasi.delete.ico")
    Dim picSet As IO.Stream = _
      thisExe.GetManifestResourceStream("musasi.set.ico")
    Dim picOpenD As IO.Stream = _
      thisExe.GetManifestResourceStream("musasi.openD.ico")

    Public gimgDelete As Image = Image.FromStream(picDelete)
    Public gimgSet As Image = Image.FromStream(picSet)
    Public gimgOpenD As Image = Image.FromStream(picOpenD)

    Delegate Sub FileStatusDelegate(ByVal sMsg As String)

    Delegate Sub DirStatusDelegate(ByVal sMsg As String)

    ''' <summary>
    ''' The wide entry point writes UTF-16 text into the StringBuilder, and nSize is its capacity in
    ''' characters.
    ''' </summary>
    Declare Unicode Function GetPrivateProfileString Lib "kernel32" Alias "GetPrivateProfileStringW" _
        (ByVal lpApplicationName As String, _
        ByVal lpKeyName As String, _
        ByVal lpDefault As String, _
        ByVal lpReturnedString As StringBuilder, _
        ByVal nSize As UInt32, _
        ByVal lpFileName As String) As UInt32

    <DllImport("kernel32.dll", EntryPoint:="WritePrivateProfileString")> _
    Public Function WritePrivateProfileString _
        (ByVal lpApplicationName As String, _
        ByVal lpKeyName As String, _
        ByVal lpString As String, _
        ByVal lpFilename As String) As Boolean
    End Function

End Module
