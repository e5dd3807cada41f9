Imports System.IO

''' <summary>The history list and the other keys: F2 clear, column sort, fncCheck履歴, F1 clean-up, Shift.</summary>
Public Class HistoryTests

    ' 店番, eight counts, 受信日時, 受信結果 as DisplayFileInfo writes them
    Private Const History As String =
        "0001,9,0,0,0,0,0,0,0,26/12/01 10:00:00,正常" & vbCrLf &
        "0002,10,0,0,0,0,0,0,0,26/12/03 10:00:00,正常" & vbCrLf &
        "0003,0,5,0,0,0,0,0,0,26/12/02 10:00:00,正常" & vbCrLf

    <Fact>
    Public Sub F2_ClearsTheHistoryOnlyAfterYes()
        ' Answering No to the F2 question keeps all three rows. Only Yes empties the list and
        ' deletes HtRecv.txt.
        Using run As New ProgramRun(Nothing, "HtRecv.txt", History)
            run.Press(Keys.F2)
            Assert.Contains("受信履歴をクリア", run.Answer(DialogResult.No))
            Assert.Equal(3, run.Rows().Length)
            run.Press(Keys.F2)
            run.Answer(DialogResult.Yes)
            Assert.Empty(run.Rows())
            Assert.False(File.Exists(ProgramRun.HandyDir & "/HtRecv.txt"))
        End Using
    End Sub

    <Fact>
    Public Sub ColumnClick_SortsNumbersAsNumbersAndTurnsTheOrder()
        Using run As New ProgramRun(Nothing, "HtRecv.txt", History)
            ' newest first at the start
            Assert.Equal({"0002", "0003", "0001"}, run.Rows().Select(Function(r) r.Substring(0, 4)).ToArray())
            ' Raises the list's protected OnColumnClick through reflection on the form's thread,
            ' as a header click does.
            Dim click = Sub(column As Integer) run.Call(Function() run.Form.lsv履歴.GetType().GetMethod("OnColumnClick",
                Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(run.Form.lsv履歴, {New ColumnClickEventArgs(column)}))
            ' Column 1 holds 9, 10 and 0 for stores 0001, 0002 and 0003. Putting 0002 above 0001
            ' only works with a numeric comparison, because as text "9" sorts after "10".
            click(1)
            Assert.Equal({"0002", "0001", "0003"}, run.Rows().Select(Function(r) r.Substring(0, 4)).ToArray())
            ' A second click on the same column reverses the order.
            click(1)
            Assert.Equal({"0003", "0001", "0002"}, run.Rows().Select(Function(r) r.Substring(0, 4)).ToArray())
        End Using
    End Sub

    <Fact>
    Public Sub CheckHistory_TellsWhetherAReceiveIsIncomplete()
        Using run As New ProgramRun(Nothing)
            ' Without HtRecv.txt the check gives False. Adding a row whose result is タイムアウト makes
            ' it True.
            Assert.False(run.Call(Function() run.Form.fncCheck履歴()))
        End Using
        Using run As New ProgramRun(Nothing, "HtRecv.txt", History & "0004,0,0,0,0,0,0,0,0,26/12/04 10:00:00,タイムアウト" & vbCrLf)
            Assert.True(run.Call(Function() run.Form.fncCheck履歴()))
        End Using
    End Sub

    <Fact>
    Public Sub F1_DropsOldBackupsMovesABigLogAndEnds()
        ' A log of 1,000,001 characters is big enough to be moved away. A backup last written two
        ' months and a day ago is deleted, while one written now stays.
        Using run As New ProgramRun(Nothing, "Handy.Log", New String("x"c, 1000001))
            File.WriteAllText(ProgramRun.HandyDir & "/Data_Bak/Hold.dat", "old")
            File.SetLastWriteTime(ProgramRun.HandyDir & "/Data_Bak/Hold.dat", Now.AddMonths(-2).AddDays(-1))
            File.WriteAllText(ProgramRun.HandyDir & "/Data_Bak/Hnew.dat", "new")
            ' F1 tidies Data_Bak and moves Handy.Log into it, then ends the program.
            run.Press(Keys.F1)
            Assert.True(run.Ended())
            Assert.Equal({"Handy.Log", "Hnew.dat"}, Directory.GetFiles(ProgramRun.HandyDir & "/Data_Bak").Select(Function(f) Path.GetFileName(f)).OrderBy(Function(f) f).ToArray())
            Assert.False(File.Exists(ProgramRun.HandyDir & "/Handy.Log"))
        End Using
    End Sub

    <Fact>
    Public Sub Shift_ShowsF4OnlyWithoutAUserFolder()
        Using run As New ProgramRun(Nothing)
            ' Holding Shift without a user folder swaps btn11 for btn04, and releasing it swaps
            ' them back.
            run.Press(Keys.ShiftKey, release:=False)
            Assert.True(run.Call(Function() run.Form.btn04.Visible And Not run.Form.btn11.Visible))
            run.Release(Keys.ShiftKey)
            Assert.True(run.Call(Function() Not run.Form.btn04.Visible And run.Form.btn11.Visible))
        End Using
        ' With a user folder, neither button shows while Shift is held.
        ProgramRun.WriteUserIni("shiftuser")
        Using run As New ProgramRun("shiftuser")
            run.Press(Keys.ShiftKey, release:=False)
            Assert.False(run.Call(Function() run.Form.btn04.Visible Or run.Form.btn11.Visible))
        End Using
    End Sub

End Class
