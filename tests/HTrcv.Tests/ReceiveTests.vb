Imports System.IO

''' <summary>The receive jobs: serial (YMODEM from the handheld stand-in), FTP drop and host folder.</summary>
Public Class ReceiveTests

    ' 50 棚卸 lines make Ht.dat larger than one 1024-byte block; one 検品 and two 返品 follow
    Private Shared ReadOnly HtData As String =
        String.Concat(Enumerable.Repeat("1001234567890123456789" & vbCrLf, 50)) &
        "5001230000000" & vbCrLf & "2101230000" & vbCrLf & "2101239999" & vbCrLf
    ''' <summary>
    ''' One line, counted as one 売上 in the store's row.
    ''' </summary>
    Private Const UriData As String = "7101230000001234" & vbCrLf

    ''' <summary>
    ''' Joins the last count lines of a Handy file, each ending in CRLF.
    ''' </summary>
    Private Shared Function LastLines(fileName As String, count As Integer) As String
        Dim lines As String() = File.ReadAllLines(ProgramRun.HandyDir & "/" & fileName)
        Return String.Join(vbCrLf, lines.Skip(lines.Length - count)) & vbCrLf
    End Function

    <Fact>
    Public Sub SerialReceive_AppendsBacksUpAndAddsACountedRowPerTerminal()
        ' The second terminal's single line, counted as one 発注 in its row.
        Const Ht2 As String = "2009990000" & vbCrLf
        ' HtALL.dat already holds a line, to show that received data is appended rather than
        ' replacing it.
        Using run As New ProgramRun(Nothing, "HtALL.dat", "earlier" & vbCrLf)
            ' "+" separates the two terminals' batches: the first sends Ht.dat and Uri.dat, the
            ' second only Ht.dat.
            run.StartHandheld("Ht.dat", HtData, "Uri.dat", UriData, "+", "Ht.dat", Ht2)
            run.Press(Keys.F11)
            ' After each batch the program asks whether another handheld follows. Yes receives the
            ' next batch and No stops.
            Assert.Contains("続けて別のハンディーターミナル", run.Answer(DialogResult.Yes))
            run.Answer(DialogResult.No)

            Assert.Equal("earlier" & vbCrLf & HtData & Ht2, File.ReadAllText(ProgramRun.HandyDir & "/HtALL.dat"))
            Assert.Equal(UriData, File.ReadAllText(ProgramRun.HandyDir & "/UriALL.dat"))
            ' An ordinal sort puts both H backups before the U one, with the two H names in
            ' receive order.
            Dim backups As String() = Directory.GetFiles(ProgramRun.HandyDir & "/Data_Bak").Select(Function(f) Path.GetFileName(f)).OrderBy(Function(f) f, StringComparer.Ordinal).ToArray()
            Assert.Equal(3, backups.Length)
            Assert.Matches("^H\d{12}\.dat$", backups(0))
            Assert.Equal(HtData, File.ReadAllText(ProgramRun.HandyDir & "/Data_Bak/" & backups(0)))
            Assert.Equal(Ht2, File.ReadAllText(ProgramRun.HandyDir & "/Data_Bak/" & backups(1)))
            ' The Uri backup carries the same twelve digits as the first Ht backup from the same
            ' batch.
            Assert.Equal("U" & backups(0).Substring(1), backups(2))
            ' The received Ht.dat is not left behind in Handy.
            Assert.False(File.Exists(ProgramRun.HandyDir & "/Ht.dat"))
            ' newest first: 店番|棚卸|発注|返品|検品|出庫|入庫|売上|その他|受信日時|受信結果
            Dim rows As String()() = run.Rows().Select(Function(r) r.Split("|"c)).ToArray()
            Assert.Equal(2, rows.Length)
            ' There is one row per terminal, newest first. Zero counts show blank, while
            ' HtRecv.txt stores them as 0.
            Assert.Equal({"0999", "", "1", "", "", "", "", "", ""}, rows(0).Take(9).ToArray())
            Assert.Equal({"0123", "50", "", "2", "1", "", "", "1", ""}, rows(1).Take(9).ToArray())
            Assert.Equal("正常", rows(1)(10))
            ' TrimStart drops a byte-order mark in case the file starts with one.
            Assert.StartsWith("0123,50,0,2,1,0,0,1,0,", File.ReadAllText(ProgramRun.HandyDir & "/HtRecv.txt").TrimStart(ChrW(&HFEFF)))
        End Using
    End Sub

    <Fact>
    Public Sub SerialReceive_RefusesWhatItCannotDo()
        ' No port: fncPortOpen's message, and no receive
        Using run As New ProgramRun(Nothing)
            run.Press(Keys.F11)
            Assert.Contains("COM1", run.Answer(DialogResult.OK))
            Assert.True(run.Call(Function() run.Form.btn11.Enabled))
        End Using
        ' A modem is set: not supported
        ProgramRun.WriteUserIni("modem", "XmlModem", "1")
        Using run As New ProgramRun("modem")
            run.StartHandheld()
            run.Press(Keys.F11)
            Assert.Equal("モデム機能は未対応", run.Answer(DialogResult.OK))
            Assert.Empty(run.Rows())
        End Using
        ' A batch with no bytes: ﾃﾞｰﾀ無
        Using run As New ProgramRun(Nothing)
            ' An empty Ht.dat gives a zero-data message and a row marked ﾃﾞｰﾀ無, and HtALL.dat is
            ' not created.
            run.StartHandheld("Ht.dat", "")
            run.Press(Keys.F11)
            Assert.Contains("データ数がゼロ", run.Answer(DialogResult.OK))
            ' The question about another handheld still follows.
            run.Answer(DialogResult.No)
            Assert.Equal("ﾃﾞｰﾀ無", run.Rows().Single().Split("|"c)(10))
            Assert.False(File.Exists(ProgramRun.HandyDir & "/HtALL.dat"))
        End Using
    End Sub

    <Fact>
    Public Sub F3_CancelsAWaitingReceive()
        Using run As New ProgramRun(Nothing)
            run.StartHandheld()
            run.Press(Keys.F11)
            ' This status means the receive is in its "C" loop, where timeouts do not count, so
            ' without F3 it would keep waiting.
            ProgramRun.WaitFor(Function() run.Call(Function() run.Form.lblStatus.Text = "受信待機中・・・"))
            run.Press(Keys.F3)
            ProgramRun.WaitFor(Function() run.Call(Function() run.Form.btn11.Enabled))
            ' 受信中断 is gstrErrMsg(1), YRecv's code for a cancel. The port is closed afterwards and
            ' no row is added.
            Assert.Equal("受信中断", run.Call(Function() run.Form.lblStatus.Text))
            Assert.False(gobjSerialPort.IsOpen)
            Assert.Empty(run.Rows())
        End Using
    End Sub

    <Fact>
    Public Sub Ftp_PicksUpDroppedFilesAtStartAndOnF11()
        ' With XmlMyPrinter set to ASP, files already dropped in Handy are taken in at start
        ' without a key press.
        ProgramRun.WriteUserIni("ftp", "XmlMyPrinter", "ASP")
        Using run As New ProgramRun("ftp", "01HT.dat", HtData, "02URI.dat", UriData)
            ' Each dropped file gives its own row. The rows are sorted here because their order is
            ' not what this test checks.
            Assert.Equal({"0123|50||2|1||||", "0123|||||||1|"}, run.Rows().Select(Function(r) String.Join("|", r.Split("|"c).Take(9))).OrderBy(Function(r) r, StringComparer.Ordinal).ToArray())
            Assert.Equal(HtData, File.ReadAllText(ProgramRun.HandyDir & "/HtALL.dat"))
            Assert.Equal(UriData, File.ReadAllText(ProgramRun.HandyDir & "/UriALL.dat"))
            Assert.False(File.Exists(ProgramRun.HandyDir & "/01HT.dat"))
            ' In this mode the F11 button reads 受信 再表示.
            Assert.Equal("受信 再表示", run.Call(Function() run.Form.btn11.Text))

            ' A file dropped while the program runs is taken in by F11. The rows are polled
            ' because no dialog appears to wait on.
            File.WriteAllText(ProgramRun.HandyDir & "/03HT.dat", "2001230000" & vbCrLf)
            run.Press(Keys.F11)
            ProgramRun.WaitFor(Function() run.Rows().Length = 3)
            Assert.Equal(HtData & "2001230000" & vbCrLf, File.ReadAllText(ProgramRun.HandyDir & "/HtALL.dat"))
        End Using
    End Sub

    <Fact>
    Public Sub HostDir_CopiesTheReceivedFilesToTheHostFolder()
        ' The host folder is recreated empty, so the file count reflects only this run.
        Dim hostDir As String = ProgramRun.AppDir & "/host"
        If Directory.Exists(hostDir) Then Directory.Delete(hostDir, True)
        Directory.CreateDirectory(hostDir)
        ProgramRun.WriteUserIni("hostuser", "XmlMyHostDir", hostDir)
        Using run As New ProgramRun("hostuser")
            ' The history list is hidden when a host folder is set.
            Assert.False(run.Call(Function() run.Form.lsv履歴.Visible))
            run.StartHandheld("Ht.dat", HtData, "Uri.dat", UriData)
            run.Press(Keys.F11)
            ' Only the question about another handheld needs an answer.
            run.Answer(DialogResult.No)
            Assert.Equal(2, Directory.GetFiles(hostDir).Length)
            Dim htCopy As String = Directory.GetFiles(hostDir, "*Ht.dat").Single()
            ' Each copy gets a twelve-digit prefix before the received name.
            Assert.Matches("/\d{12}Ht\.dat$", htCopy)
            Assert.Equal(HtData, File.ReadAllText(htCopy))
            Dim uriCopy As String = Directory.GetFiles(hostDir, "*Uri.dat").Single()
            Assert.Matches("/\d{12}Uri\.dat$", uriCopy)
            Assert.Equal(UriData, File.ReadAllText(uriCopy))
            ' Received data is still appended and backed up locally as well as copied.
            Assert.Equal(HtData, File.ReadAllText(ProgramRun.HandyDir & "/HtALL.dat"))
            Assert.Equal(2, Directory.GetFiles(ProgramRun.HandyDir & "/Data_Bak").Length)
        End Using
    End Sub

End Class
