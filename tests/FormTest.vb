Imports System.Reflection
Imports Microsoft.Win32
Imports musasi

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' What the tests of the program share: a work folder of their own, musasi.ini where Form1_Load
''' looks for it, fresh settings holders, Form1 made as Sub Main makes it, and a timer that answers
''' the program's message boxes (queued answers first, then OK or No) and keeps their texts.
''' </summary>
Public MustInherit Class FormTest
    Implements IDisposable

    Protected Const OE_KEY As String = "Identities\{musasi-test}"
    Protected ReadOnly Work As String = Path.Combine(Path.GetTempPath(), "musasi-test-" & Guid.NewGuid().ToString("N"))
    Protected ReadOnly IniPath As String = Path.Combine(Application.StartupPath, "musasi.ini")
    Protected ReadOnly Messages As New List(Of String)
    Private ReadOnly Answers As New Queue(Of DialogResult)
    Private WithEvents Answerer As New Timer With {.Interval = 20}
    Protected Form As Form1

    Protected Sub New()
        Directory.CreateDirectory(Work)
        File.Delete(IniPath)
        NewHolders()
        Answerer.Start()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If Form IsNot Nothing Then Form.Dispose()
        Answerer.Stop()
        File.Delete(IniPath)
        Registry.CurrentUser.DeleteSubKeyTree(OE_KEY, False)
        Directory.Delete(Work, True)
    End Sub

    ''' <summary>Form1 shown as Sub Main shows it, so Form1_Load runs; the holders start fresh.</summary>
    Protected Sub Start()
        If Form IsNot Nothing Then Form.Dispose()
        NewHolders()
        Form = New Form1()
        oForm = Form
        Form.Show()
        Application.DoEvents()
        Messages.Clear()
    End Sub

    ''' <summary>The CommModule holders live as long as the process: each test and each start begins with fresh ones.</summary>
    Private Sub NewHolders()
        clSaveInfoTab1 = New SaveInfo()
        clSaveInfoTab2 = New SaveInfo()
        clSaveInfoTab4 = New SaveInfo()
        clSaveInfoTab5 = New IESaveInfo()
    End Sub

    Protected Sub Answer(ByVal ParamArray results() As DialogResult)
        For Each r In results
            Answers.Enqueue(r)
        Next
    End Sub

    Private Sub Answerer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Answerer.Tick
        For Each f As Form In Application.OpenForms
            If f.GetType().Name = "MessageBoxForm" AndAlso f.Visible Then
                Dim flags = BindingFlags.NonPublic Or BindingFlags.Instance
                Dim buttons = CType(f.GetType().GetField("buttons", flags).GetValue(f), Button()).Where(Function(b) b IsNot Nothing)
                Dim wanted = If(Answers.Count > 0, Answers.Peek(), DialogResult.OK)
                Dim pick = If(buttons.FirstOrDefault(Function(b) b.Text = wanted.ToString()),
                              buttons.FirstOrDefault(Function(b) b.Text = "OK" OrElse b.Text = "No"))
                If pick Is Nothing Then Return
                If Answers.Count > 0 Then Answers.Dequeue()
                Messages.Add(f.GetType().GetField("msgbox_text", flags).GetValue(f))
                pick.PerformClick()
                Return
            End If
        Next
    End Sub

    ''' <summary>Lets the message loop run until the condition holds, for at most 30 seconds.</summary>
    Protected Sub WaitFor(ByVal condition As Func(Of Boolean))
        Dim limit = Now.AddSeconds(30)
        Do Until condition() OrElse Now > limit
            Application.DoEvents()
            Threading.Thread.Sleep(5)
        Loop
        Assert.True(condition(), "timed out; messages: " & String.Join(" | ", Messages))
    End Sub

    Protected Function LastMessage() As String
        Return If(Messages.Count = 0, "", Messages(Messages.Count - 1))
    End Function

    ''' <summary>Runs a private handler of Form1.</summary>
    Protected Sub Run(ByVal name As String, ByVal ParamArray args() As Object)
        GetType(Form1).GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Form, args)
    End Sub

    Protected Function Field(ByVal name As String, Optional ByVal target As Form1 = Nothing) As Object
        Return GetType(Form1).GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(If(target, Form))
    End Function

    ''' <summary>Drops paths on a list as Explorer would.</summary>
    Protected Sub Drop(ByVal handler As String, ByVal list As Control, ByVal ParamArray paths() As String)
        Dim data As New DataObject(DataFormats.FileDrop, paths)
        Run(handler, list, New DragEventArgs(data, 0, 0, 0, DragDropEffects.Copy, DragDropEffects.Copy))
    End Sub

    ''' <summary>Makes files under the work folder, each holding its own name; returns their paths.</summary>
    Protected Function MakeFiles(ByVal ParamArray names() As String) As String()
        Return names.Select(Function(n)
                                Dim p = Path.Combine(Work, n)
                                Directory.CreateDirectory(Path.GetDirectoryName(p))
                                File.WriteAllText(p, n)
                                Return p
                            End Function).ToArray()
    End Function

    Protected Function MakeDir(ByVal name As String) As String
        Return Directory.CreateDirectory(Path.Combine(Work, name)).FullName
    End Function

    Protected Sub WriteIni(ByVal ParamArray lines() As String)
        File.WriteAllLines(IniPath, lines)
    End Sub

    ''' <summary>The one stamped folder a backup made under dest, checked against its name pattern.</summary>
    Protected Function Stamped(ByVal dest As String, ByVal prefix As String, Optional ByVal stamp As String = "\d{8} \d{6}") As String
        Dim found = Directory.GetDirectories(dest, prefix & "*").Single()
        Assert.Matches("^" & prefix & stamp & "$", Path.GetFileName(found))
        Return found
    End Function

    ''' <summary>Every file below a folder, as paths relative to it with "/" between parts.</summary>
    Protected Function Tree(ByVal folder As String) As String()
        Return Directory.GetFiles(folder, "*", SearchOption.AllDirectories).
            Select(Function(f) f.Substring(folder.Length + 1).Replace("\", "/")).OrderBy(Function(f) f).ToArray()
    End Function

    ''' <summary>An Outlook Express store as the registry names it, with %VAR% in its path.</summary>
    Protected Function MakeStore(ByVal ParamArray names() As String) As String
        MakeFiles(names.Select(Function(n) "store/" & n).ToArray())
        Environment.SetEnvironmentVariable("MUSASI_TEST_ROOT", Work)
        Using key = Registry.CurrentUser.CreateSubKey(OE_KEY & "\Software\Microsoft\Outlook Express\5.0")
            key.SetValue("Store Root", "%MUSASI_TEST_ROOT%\store")
        End Using
        Return Work & "\store"
    End Function

    ''' <summary>A folder of many large files, so that a backup of it runs long enough to be stopped.</summary>
    Protected Function MakeLargeFolder(ByVal name As String) As String
        Dim folder = MakeDir(name)
        For i = 1 To 100
            Using fs As New FileStream(Path.Combine(folder, "f" & i & ".bin"), FileMode.Create)
                fs.SetLength(4000000)
            End Using
        Next
        Return folder
    End Function
End Class
