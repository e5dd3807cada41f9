Imports System.IO
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports System.Text
Imports System.Threading

''' <summary>
''' Starts HTrcv the way "mono HTrcv.exe [user folder]" starts it from this folder, and acts on its
''' form as a user does: keys through the form's KeyDown, MessageBoxes answered by their buttons.
''' Under Mono, Application.StartupPath comes from the process's argv[0], which in the test host
''' names the host; it is set to HTrcv.exe here first. My.Application's Main then runs on a
''' thread of its own, and the test reaches the form through Invoke.
''' </summary>
Friend NotInheritable Class ProgramRun
    Implements IDisposable

    <DllImport("__Internal")>
    Private Shared Function mono_runtime_set_main_args(argc As Integer, argv As String()) As Integer
    End Function

    Public Shared ReadOnly AppDir As String = AppDomain.CurrentDomain.BaseDirectory.TrimEnd("/"c)
    Public Shared ReadOnly HandyDir As String = AppDir & "/Handy"
    Private Shared ReadOnly Handheld As String = Path.GetFullPath(AppDir & "/../../../../../stubs/handheld.sh")
    Private Shared ReadOnly SJis As Encoding = Encoding.GetEncoding("Shift_JIS")

    Public ReadOnly Form As frmMT0601
    Private ReadOnly mThread As Thread
    Private mHandheld As Process

    ''' <summary>
    ''' Empties the Handy folder, writes the given name/content pairs into it and starts the program,
    ''' with a user folder when one is named.
    ''' </summary>
    Public Sub New(userDir As String, ParamArray handyFiles As String())
        If Directory.Exists(HandyDir) Then Directory.Delete(HandyDir, True)
        Directory.CreateDirectory(HandyDir)
        For i As Integer = 0 To handyFiles.Length - 1 Step 2
            File.WriteAllText(HandyDir & "/" & handyFiles(i), handyFiles(i + 1))
        Next
        mono_runtime_set_main_args(1, {AppDir & "/HTrcv.exe"})
        Dim args As String() = If(userDir Is Nothing, {}, {userDir})
        mThread = New Thread(Sub() HTrcv.My.MyApplication.Main(args))
        mThread.Start()
        Dim before As frmMT0601() = Application.OpenForms.OfType(Of frmMT0601)().ToArray()
        Form = WaitFor(Function() Application.OpenForms.OfType(Of frmMT0601)().Except(before).FirstOrDefault())
        WaitFor(Function() [Call](Function() Form.btn11.Visible))
    End Sub

    ''' <summary>Writes UserDir\INI\Handy_B.xml: the shipped settings with the given fields set.</summary>
    Public Shared Sub WriteUserIni(userDir As String, ParamArray fieldValues As String())
        Dim xml As String = File.ReadAllText(AppDir & "/INI/Handy_B.xml", SJis)
        For i As Integer = 0 To fieldValues.Length - 1 Step 2
            xml = RegularExpressions.Regex.Replace(xml, "<" & fieldValues(i) & ">[^<]*<",
                                                   "<" & fieldValues(i) & ">" & fieldValues(i + 1) & "<")
        Next
        Directory.CreateDirectory(AppDir & "/" & userDir & "/INI")
        File.WriteAllText(AppDir & "/" & userDir & "/INI/Handy_B.xml", xml, SJis)
    End Sub

    ''' <summary>
    ''' Starts the handheld stand-in on COM1 here, sending the given name/content pairs; a "+" starts
    ''' the batch of the next terminal.
    ''' </summary>
    Public Sub StartHandheld(ParamArray nameContents As String())
        Dim files As New List(Of String)
        Dim i As Integer = 0, batch As Integer = 0
        Do While i < nameContents.Length
            If nameContents(i) = "+" Then
                batch += 1
                files.Add("+")
                i += 1
            Else
                files.Add(AppDir & "/handheld/" & batch & "/" & nameContents(i))
                Directory.CreateDirectory(Path.GetDirectoryName(files.Last()))
                File.WriteAllText(files.Last(), nameContents(i + 1))
                i += 2
            End If
        Loop
        mHandheld = Process.Start("sh", Handheld & " " & AppDir & " " & String.Join(" ", files))
        WaitFor(Function() File.Exists(AppDir & "/COM1"))
    End Sub

    Public Function [Call](Of T)(f As Func(Of T)) As T
        Return CType(Form.Invoke(f), T)
    End Function

    ''' <summary>Sends a key down (and up) through the form, as the keyboard does with KeyPreview on.</summary>
    Public Sub Press(key As Keys, Optional release As Boolean = True)
        Dim onKey As MethodInfo = GetType(Control).GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance)
        Form.BeginInvoke(Sub() onKey.Invoke(Form, {New KeyEventArgs(key)}))
        If release Then Me.Release(key)
    End Sub

    Public Sub Release(key As Keys)
        Dim onKey As MethodInfo = GetType(Control).GetMethod("OnKeyUp", BindingFlags.NonPublic Or BindingFlags.Instance)
        Form.BeginInvoke(Sub() onKey.Invoke(Form, {New KeyEventArgs(key)}))
    End Sub

    ''' <summary>Waits for the program's MessageBox, answers it as its button does and returns the message.</summary>
    Public Function Answer(result As DialogResult) As String
        Dim box As Form = WaitFor(Function() Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.GetType().Name = "MessageBoxForm"))
        Dim text As String = CStr(box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box))
        box.Invoke(Sub() box.DialogResult = result)
        WaitFor(Function() box.IsDisposed OrElse Not box.Visible)
        Return text
    End Function

    ''' <summary>The history rows as shown: each row's texts joined by "|".</summary>
    Public Function Rows() As String()
        Return [Call](Function() Form.lsv履歴.Items.Cast(Of ListViewItem)().Select(
            Function(r) String.Join("|", r.SubItems.Cast(Of ListViewItem.ListViewSubItem)().Select(Function(s) s.Text))).ToArray())
    End Function

    ''' <summary>True once the program has ended (its main form closed).</summary>
    Public Function Ended() As Boolean
        Return mThread.Join(10000)
    End Function

    Public Shared Function WaitFor(Of T)(f As Func(Of T), Optional seconds As Integer = 60) As T
        Dim limit As Date = Now.AddSeconds(seconds)
        Do
            Dim value As T = f()
            If value IsNot Nothing AndAlso Not value.Equals(False) Then Return value
            If Now > limit Then Throw New TimeoutException("waited " & seconds & "s")
            Thread.Sleep(100)
        Loop
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        ' A receive that a failed test leaves running is cancelled as F3 would, then the form closed
        gblnFlgCancel = True
        If mThread.IsAlive Then Form.BeginInvoke(Sub() Form.Close())
        mThread.Join(10000)
        If mHandheld IsNot Nothing AndAlso Not mHandheld.HasExited Then Process.Start("kill", mHandheld.Id.ToString()).WaitForExit()
    End Sub

End Class
