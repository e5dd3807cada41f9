' Receives data files from handheld terminals, either over a serial port through YRecv or by
' picking up FTP-delivered files in the Handy directory. Each received file is appended to a
' cumulative file and moved to Data_Bak, and a one-line summary is added to HtRecv.txt and the
' history list. Load reads Handy_B.xml and sums its field widths into gintDataKeta, and it picks
' FTP mode or host-copy mode. Shown builds the CRC table, loads the history and, in FTP mode,
' processes pending files at once. For each reception, mintCnt and mstr店番 are reset first, then
' ApendSyori and AppendFile fill them, and then DisplayFileInfo records them. gblnFlgCancel, set
' by F1 or F3, ends the serial receive loop.
Option Explicit On
Option Strict Off

Imports System.IO
Imports System.Xml
Imports System.Xml.Serialization
Imports System.Text
Imports System.IO.Ports

Public Class frmMT0601
    ' Xml用情報
    Public gudtMyIni As HandyIni
    ''' <summary>
    ''' XmlSerializer maps each public field to an element of the same name in Handy_B.xml. Every
    ''' field is a String, so the width fields are checked with IsNumeric in fncReadHandyIni before
    ''' they are summed.
    ''' </summary>
    Public Structure HandyIni
        ''' <summary>
        ''' When its trimmed value is "ASP", Load sets gblnFTP, and F11 then scans for files instead
        ''' of opening a serial port.
        ''' </summary>
        Public XmlMyPrinter As String           ' 自分のプリンタ名 ASPだとFTP受信
        ''' <summary>
        ''' Shown turns this into "COM" plus the value in lblPortNum, and sub受信処理 reads the port
        ''' name from that label, not from this field.
        ''' </summary>
        Public XmlPort As String
        ''' <summary>
        ''' Copied into lblBaudRate; if the text is not numeric, sub受信処理 passes a speed of 0 to
        ''' fncPortOpen.
        ''' </summary>
        Public XmlBaudRate As String
        ''' <summary>
        ''' "1" shows the modem label; sub受信処理 converts the value with CBool, and True makes the
        ''' receive loop stop with an unsupported-modem message.
        ''' </summary>
        Public XmlModem As String
        Public XmlErrOK As String

        ''' <summary>
        ''' Each width field must be numeric; all fourteen are added together to give the record
        ''' length shown as the 桁モード.
        ''' </summary>
        Public Xml桁数_区分 As String
        Public Xml桁数_店番 As String
        Public Xml桁数_号機 As String
        Public Xml桁数_汎用 As String
        Public Xml桁数_JAN As String
        Public Xml桁数_数量 As String
        Public Xml桁数_日付 As String
        Public Xml桁数_時刻 As String
        Public Xml桁数_担当 As String
        Public Xml桁数_仕入先 As String
        Public Xml桁数_帳合先 As String
        Public Xml桁数_原価 As String
        Public Xml桁数_売価 As String
        Public Xml桁数_部門FLG As String

        ''' <summary>
        ''' If this is non-blank and FTP mode is off, Load hides the history list and buttons. After
        ''' each successful serial reception, CopyToMyHost copies Uri.dat and Ht.dat into this
        ''' directory under timestamped names.
        ''' </summary>
        Public XmlMyHostDir As String           ' 自分がHostのとき Ｃｏｍ土禁

    End Structure

    ' 種別ごとの集計件数
    Private mintCnt() As Integer
    ' 受信データの店番
    Private mstr店番 As String = ""

    '*************************************************************************************
    '*
    '*          初期時の処理
    '*
    '*************************************************************************************
    Private Sub frmMT0601_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' アプリケーションの初期時の処理
        If fncStartMain() = False Then
            End      ' 画面は表示されてない
        End If

        ' 画面のイニシャル
        Init_HeadPanel()
        ' Colours the function buttons and hides all of them except F1; Shown later decides which
        ' ones become visible again.
        Init_FuncPanel()

        ' INI情報の読込み
        gintDataKeta = fncReadHandyIni()
        ' A negative value is the error code from fncReadHandyIni: -1 for a missing file, -2 for
        ' unreadable XML, -3 for a non-numeric width. Any other value is the summed record width.
        ' End stops the application before the form appears.
        If gintDataKeta < 0 Then
            MessageBox.Show("設定ファイル Handy_B.xmlが無いか、又は 設定内容が不正です。", "確認", _
             MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End     ' 画面は表示されてない
        End If

        ' FTP受信時の設定
        gblnFTP = False
        ' Every file path in this form is built from C_DIR_HANDY, so it has to be set here, before
        ' Shown loads the history and scans for files.
        If Trim(gudtMyIni.XmlMyPrinter) = "ASP" Then      ' 自分のプリンタ名
            gblnFTP = True
            C_DIR_HANDY = "\Handy"
        End If
        ' ＣｏｍＬｏｃｋ引数が空白でなく FTPでない時にはこの端末はHostである
        If Trim(gudtMyIni.XmlMyHostDir) <> "" And gblnFTP = False Then
            ' ゲストの場合にサーバーのディレクトリをCopyする方式
            lblMyHostDir.Visible = True
            lblCopy.Visible = True
            ' Shrinks the form and moves Panel1 up above cntPanel1, because the history list and
            ' the F2 clear button are hidden in this mode.
            Me.Height = 290
            Panel1.Top = cntPanel1.Top - Panel1.Height - 4
            btn02.Visible = False
            lbl02.Visible = False
            lsv履歴.Visible = False
            ' The Handy directory and its Data_Bak subfolder are created here because ApendSyori
            ' moves every non-empty received file into Data_Bak.
            C_DIR_HANDY = "\Handy"
            ' appの下にディレクトリがなかったらＣｒｅａｔＤｉｒする
            Dim TargetDir As String = Application.StartupPath & C_DIR_HANDY
            ' Without this the directory may not exist, and the later writes and moves into it
            ' would fail.
            If My.Computer.FileSystem.DirectoryExists(TargetDir) = False Then
                My.Computer.FileSystem.CreateDirectory(TargetDir)
            End If
            If My.Computer.FileSystem.DirectoryExists(TargetDir & "\Data_Bak") = False Then
                My.Computer.FileSystem.CreateDirectory(TargetDir & "\Data_Bak")
            End If
        End If
        ' finish

    End Sub

    '*************************************************************************************
    '*
    '*          初期時のDisplay
    '*
    '*************************************************************************************
    '*
    Private Sub frmMT0601_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' ＋＋＋＋＋＋＋＋＋＋＋＋＋＋＋＋
        ' ＋  初期情報の取得
        ' ＋＋＋＋＋＋＋＋＋＋＋＋＋＋＋＋
        Me.Cursor = Cursors.WaitCursor
        ' The steps below run on the UI thread, so Refresh paints the wait message before they
        ' start.
        lblStatus.Text = " 初期情報を取得中・・・  しばらくお待ち下さい"
        Me.Refresh()
        ' ＣＲＣテーブル作成
        Set_Crctab16()
        ' Dir情報の取得  モジュールのＳａｐ　ＭＴ　１７００から拝借しているので中が汚い
        subReMake履歴("", "")
        '
        ' イニシャルの受信履歴をListViewに設定する
        ' 
        subLoad受信履歴()
        ' FTP受信のとき
        If gblnFTP = True Then
            ' FTP受信ファイルをReNameしてHt.Datにする
            ToHtFileFromFtpFile()
            ' In FTP mode F11 rescans the directory instead of opening a port, so the button is
            ' relabelled and the serial settings panel is hidden.
            btn11.Text = "受信 再表示"
            btn07.Text = "受信済データの更新 実行"
            Panel1.Visible = False
        Else
            ' Litaral行の設定
            lblPortNum.Text = "COM" & gudtMyIni.XmlPort
            ' sub受信処理 reads the port and speed from these labels, so the labels must be filled
            ' before reception starts.
            lblBaudRate.Text = gudtMyIni.XmlBaudRate
            If gudtMyIni.XmlModem = "1" Then
                lblModem.Text = "モデムを使用"
            Else
                lblModem.Text = "モデム未使用"
            End If

        End If
        ' Shows the sum from fncReadHandyIni. For example, widths 2, 4, 2, 0, 13, 5, 6, 4, 4, 6,
        ' 6, 8, 8, 1 give "69桁モード".
        lblDataKeta.Text = gintDataKeta.ToString & "桁モード"

        ' The static sort flags all start False, so this first call sorts the 受信日時 column
        ' descending, newest first, and the next click on that header sorts ascending. The
        ' yy/MM/dd HH:mm:ss text orders by time when compared as text, within one century.
        sublsv履歴Sort(RcvDateTime.Index)

        ' ボタンのDisplay
        btn02.Visible = lsv履歴.Visible
        ' F3 is the cancel key and F11 starts reception; F4, F5, F7 and F9 stay hidden, and F2
        ' follows the history list's visibility.
        btn03.Visible = True
        btn04.Visible = False ' 設定
        btn05.Visible = False ' ﾃﾞｰﾀ表示
        btn07.Visible = False
        btn09.Visible = False '　ﾃﾞｰﾀ表示
        btn11.Visible = True
        lblStatus.Text = ""
        Me.Cursor = Cursors.Default
        ' finish

    End Sub

    Private Sub frmMT0601_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
    End Sub

    '*************************************************************************************
    '*
    '*          HandyIni.xml の読込み
    '*
    '*************************************************************************************
    Private Function fncReadHandyIni() As Integer

        ' Xml ファイルの読み込み 
        Dim Enc As System.Text.Encoding = System.Text.Encoding.GetEncoding("Shift_JIS") ' 文字コード
        ' The reader decodes the file as Shift_JIS before the serializer sees it, so the Japanese
        ' element names and values are read as text.
        Dim Xml As XmlSerializer = New XmlSerializer(GetType(HandyIni))
        Dim intDataKeta As Integer = 0
        '
        Dim strFPath1 As String
        ' The settings file sits in an INI folder under the application directory, with
        ' gstrUserDir inserted between the two.
        strFPath1 = My.Application.Info.DirectoryPath & gstrUserDir & "\INI\Handy_B.xml"
        If Not My.Computer.FileSystem.FileExists(strFPath1) Then
            Return (-1)             ' 設定ファイルはありません。
        End If
        '
        Dim sr As New StreamReader(strFPath1, Enc)
        ' A deserialize failure still closes the reader and returns -2, so the file is never left
        ' open.
        Try
            gudtMyIni = CType(Xml.Deserialize(sr), HandyIni)
            sr.Close()
        Catch ex As Exception
            sr.Close() ' Exceptionが発生した時にも閉じる
            Return (-2)             ' 設定ファイルの内容が異常です。
        End Try
        ' ================
        ' Check
        ' ================
        ' 桁数
        If Not IsNumeric(gudtMyIni.Xml桁数_区分) Then Return (-3)     ' 設定ファイルの内容が異常です。
        ' Every width must pass IsNumeric; otherwise CInt below would throw on non-numeric text,
        ' so bad text returns -3 instead.
        If Not IsNumeric(gudtMyIni.Xml桁数_店番) Then Return (-3)     ' 設定ファイルの内容が異常です。
        If Not IsNumeric(gudtMyIni.Xml桁数_号機) Then Return (-3)     ' 設定ファイルの内容が異常です。
        If Not IsNumeric(gudtMyIni.Xml桁数_汎用) Then Return (-3)     ' 設定ファイルの内容が異常です。
        If Not IsNumeric(gudtMyIni.Xml桁数_JAN) Then Return (-3)     ' 設定ファイルの内容が異常です。
        If Not IsNumeric(gudtMyIni.Xml桁数_数量) Then Return (-3)     ' 設定ファイルの内容が異常です。
        If Not IsNumeric(gudtMyIni.Xml桁数_日付) Then Return (-3)     ' 設定ファイルの内容が異常です。
        If Not IsNumeric(gudtMyIni.Xml桁数_時刻) Then Return (-3)     ' 設定ファイルの内容が異常です。
        If Not IsNumeric(gudtMyIni.Xml桁数_担当) Then Return (-3)     ' 設定ファイルの内容が異常です。
        If Not IsNumeric(gudtMyIni.Xml桁数_仕入先) Then Return (-3)     ' 設定ファイルの内容が異常です。
        If Not IsNumeric(gudtMyIni.Xml桁数_帳合先) Then Return (-3)     ' 設定ファイルの内容が異常です。
        If Not IsNumeric(gudtMyIni.Xml桁数_原価) Then Return (-3)     ' 設定ファイルの内容が異常です。
        If Not IsNumeric(gudtMyIni.Xml桁数_売価) Then Return (-3)     ' 設定ファイルの内容が異常です。
        If Not IsNumeric(gudtMyIni.Xml桁数_部門FLG) Then Return (-3)     ' 設定ファイルの内容が異常です。

        ' The widths are added in declaration order, and the total becomes the return value. A
        ' total of zero or more counts as success in Load.
        intDataKeta = intDataKeta + CInt(gudtMyIni.Xml桁数_区分)
        intDataKeta = intDataKeta + CInt(gudtMyIni.Xml桁数_店番)
        intDataKeta = intDataKeta + CInt(gudtMyIni.Xml桁数_号機)
        intDataKeta = intDataKeta + CInt(gudtMyIni.Xml桁数_汎用)
        intDataKeta = intDataKeta + CInt(gudtMyIni.Xml桁数_JAN)
        intDataKeta = intDataKeta + CInt(gudtMyIni.Xml桁数_数量)
        intDataKeta = intDataKeta + CInt(gudtMyIni.Xml桁数_日付)
        intDataKeta = intDataKeta + CInt(gudtMyIni.Xml桁数_時刻)
        intDataKeta = intDataKeta + CInt(gudtMyIni.Xml桁数_担当)
        intDataKeta = intDataKeta + CInt(gudtMyIni.Xml桁数_仕入先)
        intDataKeta = intDataKeta + CInt(gudtMyIni.Xml桁数_帳合先)
        intDataKeta = intDataKeta + CInt(gudtMyIni.Xml桁数_原価)
        intDataKeta = intDataKeta + CInt(gudtMyIni.Xml桁数_売価)
        intDataKeta = intDataKeta + CInt(gudtMyIni.Xml桁数_部門FLG)
        Return (intDataKeta)
        ' finish

    End Function

    '*************************************************************************************
    '*
    '*          受信履歴のLoad Procedure
    '*
    '*************************************************************************************
    Public Sub subLoad受信履歴()
        ' Rebuilds the history list from HtRecv.txt. Each line there was written by
        ' DisplayFileInfo as the store number, eight counts, the time and the status.
        Dim strFile名 As String
        '
        strFile名 = Application.StartupPath & C_DIR_HANDY & "\HtRecv.txt"
        Dim strDelimiter As String, strData() As String
        Dim lvItem As ListViewItem
        Dim i As Integer
        ' 区切り文字
        strDelimiter = ","
        ' The sorter is cleared so the list is not re-sorted on every insert; Shown or the callers
        ' set a sorter again afterwards.
        Me.lsv履歴.Items.Clear()
        Me.lsv履歴.ListViewItemSorter = Nothing
        ' チェック
        If Not My.Computer.FileSystem.FileExists(strFile名) Then
            ' 無いのは出品っから
            Exit Sub
        End If
        '
        Using Data As New Microsoft.VisualBasic.FileIO.TextFieldParser(strFile名, System.Text.Encoding.Default)
            ' Field 0 becomes the row's main text. Each "0" count becomes a blank, which matches
            ' DisplayFileInfo showing zero counts as empty text.
            Data.SetDelimiters(strDelimiter)
            Do While Data.EndOfData = False
                strData = Data.ReadFields()
                lvItem = Me.lsv履歴.Items.Add(strData(0))
                For i = 1 To strData.Length - 1
                    If strData(i) = "0" Then
                        lvItem.SubItems.Add(" ")
                    Else
                        lvItem.SubItems.Add(strData(i))
                    End If
                Next i
            Loop
        End Using
        ' finish

    End Sub


    '*************************************************************************************
    '*
    '*          受信処理のMain Procedure
    '*
    '*************************************************************************************
    ''' <summary>
    ''' HandyからのData受信処理
    ''' </summary>
    ''' <remarks>
    ''' RS232C通信で  R  を行う場合の 入口
    ''' 2009/01/22 名前を変更  subRS232C_R() --> sub受信処理()
    ''' </remarks>
    Private Sub sub受信処理()
        ' Wraps one serial session: it opens the port, runs the receive loop until the user stops
        ' it, then closes the port and restores the buttons.
        Dim strComBuff As String
        Dim intComSpeed As Integer
        Dim blnModemUse As Boolean
        Dim Ret As String
        '
        ' 初期設定
        ' 
        strComBuff = Trim(lblPortNum.Text)
        intComSpeed = 0
        ' The modem flag goes from the ini text to a Boolean here; True makes subRecievEndress
        ' leave its loop at once.
        blnModemUse = CBool(gudtMyIni.XmlModem)
        If IsNumeric(Trim(lblBaudRate.Text)) Then
            intComSpeed = CInt(Trim(lblBaudRate.Text))
        End If

        ' fncPortOpen returns Nothing on success; any other return is a message string, which is
        ' shown and means no reception is attempted.
        Ret = fncPortOpen(strComBuff, intComSpeed)         ' RS232Cのポート開設 SerialPortｵﾌﾞｼﾞｪｸﾄの設定
        If Ret Is Nothing Then            ' ポート開設が完了した場合
            ' F2, F5, F7, F9 and F11 are disabled while receiving. F1 and F3 stay enabled because
            ' they are the keys that set gblnFlgCancel.
            btn02.Enabled = False
            btn05.Enabled = False
            btn07.Enabled = False
            btn09.Enabled = False
            btn11.Enabled = False
            ProgressBar1.Visible = True
            ' モデム機能の制御はPublic Sub Recieveｴﾝﾊﾟｲｱ--Loopの中で行う
            subRecievEndress(blnModemUse)    'RS232C回線からのデータ受信
            ' The port is closed however the loop ended: after the No answer, the modem exit or
            ' cancellation.
            fncPortClose()                   ' RS232Cのポート解放
            btn02.Enabled = True
            btn05.Enabled = True
            btn07.Enabled = True
            btn09.Enabled = True
            btn11.Enabled = True
            ProgressBar1.Visible = False
        Else
            MessageBox.Show(Ret, "確認", MessageBoxButtons.OK, _
            MessageBoxIcon.Exclamation)
        End If

    End Sub

    ''' <summary>
    ''' ハンディーからのData受信処理
    ''' </summary>
    ''' <remarks>
    ''' 複数端末分のはタイプを端末を替えて　何回も回す
    ''' 1台ごとのタイプは Do 〜 Loop Untilにより終端識別子　 applEnd を一区切りとする
    ''' </remarks>
    Private Sub subRecievEndress(ByVal blnModemUse As Boolean)
        '
        ' ３．ハンディーのResponse 'SOH'チェック
        Dim RetcdModem As Integer
        ' The result of YRecv; 0 means success, and the values 0 to 7 index gstrErrMsg for the
        ' status text.
        Dim Retcd As Integer
        '
        Dim lngHtBytes As Long = 0       '            常にCount(受信回数）
        ' These hold the byte lengths that ApendSyori returns for this reception; if both are
        ' zero, the terminal sent an empty reception.
        Dim lngUriBytes As Long = 0     '            常にCount(受信回数）
        Dim strFile As String = ""      ' 送受するﾌｧｲﾙ名
        Dim strErr As String = ""
        '
        '＋＋＋＋＋＋＋＋＋＋＋＋＋＋＋＋＋＋＋＋＋＋＋＋＋＋＋＋＋＋＋＋＋＋
        ' 
        ' ＊＊＊＊＊＊＊＊ Ｒ Ｓ ２ ３ ２ Ｃ 　 Ｒ _ Ｒ ｅ ｃ ｖ ＊＊＊＊＊＊　　
        ' 
        '＋＋＋＋＋＋＋＋＋＋＋＋＋＋＋＋＋＋＋＋＋＋＋＋＋＋＋＋＋＋＋＋＋＋
        '
        gblnFlgCancel = False
        ' One pass per terminal. The loop ends on the modem branch, on a No answer to the continue
        ' question, or once gblnFlgCancel is True.
        Do
            Me.Cursor = Cursors.WaitCursor
            ' Progress Barの初期化
            Me.ProgressBar1.Value = 0
            ' モデムによる起動 in R_Recv()  
            If blnModemUse = True Then
                MessageBox.Show("モデム機能は未対応", "確認", MessageBoxButtons.OK, _
                            MessageBoxIcon.Exclamation)
                ' Modem reception is not handled, so the loop ends here and the port is closed by
                ' the caller.
                Exit Do
                ' NOｍｏｄｅＭｏｄｅｍ Startの時　
            End If
            '==============================
            '    Start Send  or Receive
            '==============================
            If blnModemUse = False Or RetcdModem = 1 Then
                Me.lblStatus.Text = "受信待機中・・・"
                Me.lblStatus.Refresh()
                ' Leftover Ht.dat and Uri.dat are deleted first, because ApendSyori treats any
                ' file it finds as data from this reception.
                strFile = Application.StartupPath & C_DIR_HANDY & "\Ht.dat"
                If My.Computer.FileSystem.FileExists(strFile) Then      ' 既に存在していたら削除する
                    My.Computer.FileSystem.DeleteFile(strFile)
                End If
                strFile = Application.StartupPath & C_DIR_HANDY & "\Uri.dat"
                If My.Computer.FileSystem.FileExists(strFile) Then      ' 既に存在していたら削除する
                    My.Computer.FileSystem.DeleteFile(strFile)
                End If
                ' The reception info is reset so the backup names and the history row describe
                ' only this terminal's transfer.
                gudtRcvInfo.strFileName = ""
                gudtRcvInfo.intSize = 0
                gudtRcvInfo.dtmStart = Nothing
                gudtRcvInfo.dtmEnd = Nothing
                ' New Integer(10) gives indexes 0 to 10; AppendFile fills indexes 1 to 8, and
                ' DisplayFileInfo shows those eight.
                mintCnt = New Integer(10) {}
                mstr店番 = ""
                subPutLog("受信開始　待機中・・・")
                ' Blocks until the terminal's transfer ends or fails, then returns a status code.
                Retcd = YRecv()
                ' Only codes 0 to 7 have a message; any other code leaves the previous status text
                ' on screen.
                If 0 <= Retcd And Retcd <= 7 Then
                    lblStatus.Text = gstrErrMsg(Retcd)
                End If
                ' Pauses one second so the result message stays readable before the status text
                ' changes again.
                System.Threading.Thread.Sleep(1000)
                If Retcd = 0 Then
                    lblStatus.Text = "受信データの整理中・・・"
                    lblStatus.Refresh()
                    subPutLog("受信 正常終了")
                Else
                    subPutLog("受信 異常終了 Ret=" + Retcd.ToString)
                End If
                ' The host copy must come before ApendSyori, because ApendSyori moves or deletes
                ' Ht.dat and Uri.dat.
                If Retcd = 0 And Trim(gudtMyIni.XmlMyHostDir) <> "" Then    ' Hostのディレクトリへ Copy
                    CopyToMyHost("Uri.dat")
                    CopyToMyHost("Ht.dat")
                End If
                ' 上記のﾌｧｲﾙをAPPEND       ' ｶｳﾝﾀ付の処理

                lngUriBytes = ApendSyori(Retcd, "Uri.dat")
                lngHtBytes = ApendSyori(Retcd, "Ht.dat")
                ' After a failure no history row is written and no question is asked, so the loop
                ' waits for the next transfer unless cancel was set.
                If Retcd = 0 Then
                    lblStatus.Text = ""

                    '  ｆ店Ｄｉｒも初期化する
                    If lngUriBytes = 0 And lngHtBytes = 0 Then
                        ' "????" marks the row of an empty reception, and its status reads ﾃﾞｰﾀ無.
                        mstr店番 = " " + "????"
                        gudtRcvInfo.strStatus = "ﾃﾞｰﾀ無"
                        strErr = "受信ファイルのデータ数がゼロです。" + vbNewLine + _
                        "ハンディーのデータ件数を確認して下さい。"
                        MessageBox.Show(strErr, "確認", MessageBoxButtons.OK, _
                              MessageBoxIcon.Exclamation)
                    Else
                        If Trim(gudtMyIni.XmlMyHostDir) <> "" Then
                            lblStatus.Text = "受信を正常に終了しました"
                        End If
                    End If
                    ' Displayする
                    DisplayFileInfo()
                    ' The history row and its HtRecv.txt line are written before the continue
                    ' question, so each terminal is recorded even if the user stops here.
                    Me.Cursor = Cursors.Default
                    ' 
                    lsv履歴.ListViewItemSorter = New ListViewItemComparer.Descending(RcvDateTime.Index)
                    ' 
                    strErr = "続けて別のハンディーターミナルの受信を行いますか？"
                    ' The default button is No; answering No ends the loop, and Yes waits for the
                    ' next terminal.
                    If DialogResult.No = _
                     MessageBox.Show(strErr, "確認", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) Then
                        Exit Do
                    End If
                End If
            End If ' モデムで無いとき
        Loop Until gblnFlgCancel = True
        Me.Cursor = Cursors.Default

    End Sub
    '*************************************************************************************
    '*
    '*          Data受信の後処理
    '*
    '*************************************************************************************
    Private Function ApendSyori(ByVal intRcvStatus As Integer, strFileName As String) As Long
        ' Handles one received file in the Handy directory. If reception succeeded, the file is
        ' appended to a cumulative file, then it is moved into Data_Bak, and its original byte
        ' length is returned. The return is 0 if the file does not exist.
        Dim RetBytes As Long
        Dim strAppendFile As String
        Dim strBackupFile As String
        ' 引数チェック
        Dim strCheckFile As String = gstrAPL_PATH & C_DIR_HANDY & "\" & strFileName
        RetBytes = 0
        If My.Computer.FileSystem.FileExists(strCheckFile) Then
            Dim fi As System.IO.FileInfo = _
            My.Computer.FileSystem.GetFileInfo(strCheckFile)
            ' The names are matched without regard to case by substring. Any name containing
            ' HT.DAT goes to HtALL.dat with an "H" backup, names containing URI.DAT go to
            ' UriALL.dat with a "U" backup, and anything else goes to EtcAll.dat with a "Z"
            ' backup. Each backup name adds dtmStart as twelve yyMMddHHmmss digits.
            If strFileName.ToUpper.IndexOf("HT.DAT") <> -1 Then
                strAppendFile = gstrAPL_PATH & C_DIR_HANDY & "\HtALL.dat"
                strBackupFile = gstrAPL_PATH & C_DIR_HANDY & "\Data_Bak\H" + Format(gudtRcvInfo.dtmStart, "yyMMddHHmmss") + ".dat"
            ElseIf strFileName.ToUpper.IndexOf("URI.DAT") <> -1 Then
                strAppendFile = gstrAPL_PATH & C_DIR_HANDY & "\UriALL.dat"
                strBackupFile = gstrAPL_PATH & C_DIR_HANDY & "\Data_Bak\U" + Format(gudtRcvInfo.dtmStart, "yyMMddHHmmss") + ".dat"
            Else
                strAppendFile = gstrAPL_PATH & C_DIR_HANDY & "\EtcAll.dat"
                strBackupFile = gstrAPL_PATH & C_DIR_HANDY & "\Data_Bak\Z" + Format(gudtRcvInfo.dtmStart, "yyMMddHHmmss") + ".dat"
            End If
            ' There are no APPEND action if error
            If intRcvStatus = 0 And (fi.Length <> 0) Then
                ' Appends only when the reception status is 0 and the file is not empty.
                AppendFile(strCheckFile, strAppendFile) ' Apendの前に未四捨五入の集計件数を調べる
            End If
            ' The length is read from the FileInfo taken before the move, so it still reports the
            ' received size.
            RetBytes = fi.Length
            '  About Backup as Bin Copy
            If fi.Length <> 0 Then
                ' Overwrite is True, so two files of the same kind with the same start second
                ' leave only the later backup.
                My.Computer.FileSystem.MoveFile(strCheckFile, strBackupFile, True)
            Else
                ' An empty file is neither appended nor kept; deleting it keeps an FTP rescan from
                ' counting it again.
                My.Computer.FileSystem.DeleteFile(strCheckFile)
            End If
        End If
        Return (RetBytes)
        ' finish

    End Function
    ''' <summary>
    ''' Copies the source file to the end of the target file line by line, and counts the lines by
    ''' their two-character type code into mintCnt. It also takes the store number from characters 2
    ''' to 5 of each line.
    ''' </summary>
    Public Sub AppendFile(ByVal FileName_S As String, ByVal FileName_D As String)
        Dim wkstr As String
        Dim i As Integer, j As Integer
        Dim blnHtData As Boolean
        Dim TensRcv As String
        ' 
        i = 0
        blnHtData = False
        ' 送信元Fileがどれ所属かの識別
        If FileName_S.ToUpper.IndexOf("HT.DAT") <> -1 Then
            blnHtData = True
        End If
        '
        i = FreeFile()                      ' i : 送信元File IDを獲得
        ' Opened with the VB file-number API; both numbers are closed at the end of the loop.
        FileOpen(i, FileName_S, OpenMode.Input)
        ' For Read
        j = FreeFile()                      ' j : 送信先File IDを獲得
        ' Append mode creates the cumulative file if it is not there yet.
        FileOpen(j, FileName_D, OpenMode.Append)    ' For Append
        ' Read & Write
        Do Until EOF(i)                     ' 受信Fileの ＥＯＦ チェック
            ' Reads one line at a time; PrintLine writes it back followed by a line break.
            wkstr = LineInput(i)            ' 区切り記号が CR だろうが何だろうか関係なく　一行分を読込む
            PrintLine(j, wkstr)             ' 追加 Fileに書込み(=Append)
            ' 店番を取ってくる
            If wkstr.Length >= 6 Then mstr店番 = wkstr.Substring(2, 4)
            ' 集計カウント
            If wkstr.Length >= 6 Then
                ' For the line "201234...", the type "20" adds 1 to mintCnt(2) and mstr店番 becomes
                ' "1234". Lines shorter than 6 characters are copied but are not counted and do
                ' not change the store number.
                TensRcv = wkstr.Substring(0, 2)
                ' 種別
                Select Case TensRcv
                    ' Types 60 and 71 to 73 are all added to index 7; 61, 68 and 69 are copied but
                    ' not counted; every other code adds to index 8.
                    Case "10", "11" : mintCnt(1) += 1   ' 棚卸
                    Case "20" : mintCnt(2) += 1         ' 発注
                    Case "50" : mintCnt(4) += 1         ' 検品
                    Case "21", "22", "28", "29" : mintCnt(3) += 1         ' 返品
                    ' 出庫はKubunが2行目
                    Case "40" : mintCnt(5) += 1         ' 出庫
                    Case "41" : mintCnt(6) += 1         ' 入庫
                    Case "60" : mintCnt(7) += 1         ' 値付
                        ' 請求・アンド返品・売上は一括計上
                    Case "71", "72", "73" : mintCnt(7) += 1         ' 売上
                    Case "61"
                    Case "69", "68"
                    Case Else : mintCnt(8) += 1         ' ﾀｸ名（その他）
                End Select
            End If
        Loop
        ' Both files are closed only after the whole source has been read; a failure in the loop
        ' would leave them open.
        FileClose(i)
        FileClose(j)                        ' 追加 Fileのclose 
        ' Finish
    End Sub

    '*************************************************************************************
    '*
    '*          ＬｉｓｔＢｏｘ　渡　ｆｒｍ060Ｄａｔａ
    '*
    '*************************************************************************************
    Private Sub DisplayFileInfo()
        ' Adds a history row made of the store number, counts 1 to 8, the start time and the
        ' status. It also appends the same values as one comma-separated line to HtRecv.txt, which
        ' subLoad受信履歴 reads back on the next start.
        Dim i As Integer
        Dim wkItem As ListViewItem
        Dim wkTime As String
        Dim wkstr As String = ""
        Dim strFImsi As String = ""
        '
        lsv履歴.ListViewItemSorter = Nothing
        ' 店番
        wkItem = lsv履歴.Items.Add(mstr店番)
        ' The list shows counts with Format "#", which turns 0 into empty text, while the file
        ' line keeps "0". For example, mintCnt(2) = 15 shows "15" in both.
        wkstr = wkstr + mstr店番 + ","
        ' Eight counts follow the store number, so each row has 11 subitems, which fncCheck履歴
        ' relies on to find the status column.
        For i = 1 To 8
            ' カウント
            wkItem.SubItems.Add(Format(mintCnt(i), "#"))
            wkstr = wkstr & mintCnt(i).ToString + ","
        Next
        ' 日時
        If IsNothing(gudtRcvInfo.dtmStart) Then
            ' Fallback text: the current time to the minute, followed by 不明.
            wkTime = Format(Now, "yy/MM/dd HH:mm") + "不明"
        Else
            ' ftpの時には開始が無い場合がある
            wkTime = Format(gudtRcvInfo.dtmStart, "yy/MM/dd HH:mm:ss")
        End If
        wkItem.SubItems.Add(wkTime)
        wkstr = wkstr + wkTime + ","
        ' ステータス
        wkItem.SubItems.Add(gudtRcvInfo.strStatus)
        ' The status is the last field, and the line break ends this reception's line in
        ' HtRecv.txt.
        wkstr = wkstr + gudtRcvInfo.strStatus + vbNewLine
        ' Fileに記録
        strFImsi = gstrAPL_PATH & C_DIR_HANDY & "\HtRecv.txt"
        ' True appends, so earlier receptions stay in the file until F2 deletes it.
        My.Computer.FileSystem.WriteAllText(strFImsi, wkstr, True, System.Text.Encoding.Default)
        ' Fin

    End Sub

    '*************************************************************************************
    '*
    '*          各Button Click Procedure
    '*
    '*************************************************************************************
    '*  Ｆ＿Ｋｅｙ　効かんので
    '*************************************************************************************
    '*
    Private Sub frmMT0601_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Maps the function keys to the buttons; a key fires only when its button is both visible
        ' and enabled, so the same rules apply to keys and clicks.
        Dim WKKEY_CODE As Keys

        WKKEY_CODE = e.KeyCode

        Select Case WKKEY_CODE
            Case Keys.F1    '終了
                If btn01.Visible And btn01.Enabled = True Then btn01_Click(sender, e)
            Case Keys.F2    '履歴消去
                If btn02.Visible And btn02.Enabled = True Then btn02_Click(sender, e)
            Case Keys.F3    '中止
                If btn03.Visible And btn03.Enabled = True Then btn03_Click(sender, e)
            Case Keys.F4    '設定
                If btn04.Visible And btn04.Enabled = True Then btn04_Click(sender, e)
            Case Keys.F5    'エラデータ表示
                If btn05.Visible And btn05.Enabled = True Then btn05_Click(sender, e)
            Case Keys.F7    '本部への設定
                If btn07.Visible And btn07.Enabled = True Then btn07_Click(sender, e)
            Case Keys.F9    '受信データ表示
                If btn09.Visible And btn09.Enabled = True Then btn09_Click(sender, e)
            Case Keys.F11    '受信開始
                If btn11.Visible And btn11.Enabled = True Then btn11_Click(sender, e)
            ' While Shift is held, the normal buttons are hidden, and the F4 settings button
            ' appears only when gstrUserDir is empty.
            Case Keys.ShiftKey
                btn02.Visible = False
                btn03.Visible = False
                btn05.Visible = False
                btn07.Visible = False
                btn09.Visible = False
                btn11.Visible = False
                ' Tag No.4 設定 をVisibleにする
                If gstrUserDir = "" Then
                    btn04.Visible = True
                    lbl04.Visible = True
                End If
            Case Else
        End Select

    End Sub
    '*************************************************************************************
    '*
    '*          各Button Click Procedure
    '*
    '*************************************************************************************
    Private Sub frmMT0601_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        ' btn03 being hidden marks the Shift layout, so this restores the normal layout only after
        ' Shift-mode was actually entered.
        If e.KeyCode = Keys.ShiftKey And btn03.Visible = False Then
            btn02.Visible = True
            btn03.Visible = True
            btn11.Visible = True
            btn04.Visible = False
            lbl04.Visible = False           ' 設定用ﾗﾍﾞﾙ
        End If

    End Sub

    '*************************************************************************************
    '*
    '*          各Button Click Procedure
    '*
    '*************************************************************************************
    Private Sub btn01_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn01.Click


        ' F1 sets the cancel flag, trims the backups and the log, then closes the form.
        gblnFlgCancel = True

        ' ポート開設が完了した場合
        If Not (gobjSerialPort Is Nothing) Then
            ' 通信が確立している場合
            If gobjSerialPort.IsOpen = True Then
                lblStatus.Text = "受信中断の処理中・・・"
            End If
        End If
        '
        'Uri.datのBackup格納Dirのﾌｧｲﾙを消す 時刻付なのでBackupのでれくとりをLoopする
        Dim fi As System.IO.FileInfo
        Dim ImsiStr As String
        Dim Bf_Str As String
        Dim l As Long
        ' Every file in Data_Bak is checked: received backups and the saved log alike.
        For Each foundFile As String In My.Computer.FileSystem.GetFiles(
            gstrAPL_PATH & C_DIR_HANDY & "\Data_Bak\")

            fi = My.Computer.FileSystem.GetFileInfo(foundFile)
            ' ２ヶ月以前の物は削除する
            If fi.CreationTime.AddMonths(2) < Now Then
                My.Computer.FileSystem.DeleteFile(foundFile)
            End If
        Next foundFile
        ''
        ' Handy.Logが100万bytesを超えたら Data_Bak にCopyしてから削除する
        ImsiStr = gstrAPL_PATH & C_DIR_HANDY & "\Handy.Log"
        If My.Computer.FileSystem.FileExists(ImsiStr) Then
            l = My.Computer.FileSystem.GetFileInfo(ImsiStr).Length

            ' If the log is larger than 1,000,000 bytes, it is copied over any earlier Handy.Log
            ' in Data_Bak and then deleted, so only the latest saved log is kept.
            If l > 1000000 Then
                ' 
                Bf_Str = gstrAPL_PATH & C_DIR_HANDY & "\Data_Bak\Handy.Log"
                My.Computer.FileSystem.CopyFile(ImsiStr, Bf_Str, True)
                My.Computer.FileSystem.DeleteFile(ImsiStr)
            End If
        End If
        ' Closing the form ends the application's only window shown here.
        Close()

    End Sub
    '*
    '*          Ｆ２ ＋ 履歴の消去
    '*
    Private Sub btn02_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn02.Click
        ' F2 deletes HtRecv.txt and clears the list, after a Yes/No question whose default is No;
        ' nothing happens if the file is missing.
        Dim a_file As String
        Dim strErr As String
        '
        a_file = gstrAPL_PATH & C_DIR_HANDY & "\HtRecv.txt"
        strErr = ""
        If My.Computer.FileSystem.FileExists(a_file) Then
            strErr = "表示されている受信履歴をクリアします。" + vbNewLine + _
            "         よろしいですか？"
            If DialogResult.Yes = _
               MessageBox.Show(strErr, "確認", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) Then
                My.Computer.FileSystem.DeleteFile(a_file)
                Me.lsv履歴.Items.Clear()
            End If
        End If
    End Sub

    '*
    '*          Ｆ３ 取込中断
    '*
    Private Sub btn03_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn03.Click
        '
        ' Tag No.3   受信中断

        If btn04.Visible = True Then            ' in Tag No.4  Btn.3が中断ボタンとなっている
            ' While the Shift settings layout is showing, F3 returns to the normal layout instead
            ' of cancelling a reception.
            btn03.Visible = True
            btn11.Visible = True
            btn04.Visible = False
            lbl04.Visible = False           ' 設定用ﾗﾍﾞﾙ
            Exit Sub
        End If
        ' 受信中断の時
        gblnFlgCancel = True
        ' ポート開設が完了した場合
        If Not (gobjSerialPort Is Nothing) Then
            ' 通信が確立している場合
            If gobjSerialPort.IsOpen = True Then
                ' The flag only asks for a stop; the receive loop checks gblnFlgCancel at the end
                ' of each pass.
                lblStatus.Text = "受信中断の処理中・・・"
                subPutLog("受信中断の処理")
            End If
        End If

    End Sub
    '*
    '*          Ｆ4 ＋ パス情報の設定 入力画面
    '*
    Private Sub btn04_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn04.Click

    End Sub

    '*
    '*          Ｆ5 ＋ ｴﾗｰﾃﾞｰﾀの表示
    '*
    Private Sub btn05_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn05.Click

    End Sub

    '*
    '*          Ｆ7 ＋ 本部への設定
    '*
    Private Sub btn07_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn07.Click

    End Sub

    '*
    '*          Ｆ9   受信Ｄａｔａの表示
    '*
    Private Sub btn09_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn09.Click

    End Sub

    '*************************************************************************************
    '*
    '*          ShowWaitMessage
    '*  印刷編集中を表示する 後に生きてくるかも
    '*************************************************************************************
    Private Sub ShowWaitMessage(ByVal blnShow As Boolean)

        ' Shows a fixed 30 percent progress bar and a wait cursor, or clears both; Refresh makes
        ' the change visible before any long work.
        If blnShow = True Then
            '
            ' 表示
            '
            Me.lblStatus.Text = "印刷データを編集中・・・ しばらくお待ちください"
            Me.ProgressBar1.Maximum = 100
            Me.ProgressBar1.Value = 30
            Me.ProgressBar1.Visible = True
            Me.Cursor = Cursors.WaitCursor
            Me.Refresh()
        Else
            '
            ' 消去
            '
            Me.lblStatus.Text = ""
            Me.lblStatus.Refresh()
            Me.ProgressBar1.Visible = False
            Me.Cursor = Cursors.Default
            Me.Refresh()
        End If

    End Sub

    '*
    '*          Ｆ１１ ＋ Data受信の開始
    '*
    Private Sub btn11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn11.Click
        ' FTP受信と 直結RS-232C受信を分ける
        If gblnFTP = True Then
            ' FTP mode processes every pending file, then sorts the history by 受信日時, newest first.
            ToHtFileFromFtpFile()
            lsv履歴.ListViewItemSorter = New ListViewItemComparer.Descending(RcvDateTime.Index)


        Else
            ' Serial mode opens the port and blocks in the receive loop until the user ends it.
            sub受信処理()

        End If
    End Sub

    '*************************************************************************************
    '*
    '*          ＬｉｓｔＶｉｅｗ関連の処理  
    '*
    '*************************************************************************************
    '*
    '*          カラム名クリックでソート
    '*
    Private Sub lsv履歴_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lsv履歴.ColumnClick
        ' ソート処理呼び出し
        sublsv履歴Sort(e.Column)

    End Sub

    ''' <summary>
    ''' カラムヘッダーのクリックによるソート処理
    ''' </summary>
    ''' <param name="intIndex">カラム名インデックス</param>
    ''' <remarks></remarks>
    Private Sub sublsv履歴Sort(ByVal intIndex As Integer)
        ' カラム数を取得してソート順配列数とする
        Static lsv履歴ソート順() As Boolean = New Boolean(lsv履歴.Columns.Count) {}    'True:昇順 False:降順

        ' カラムに対応するソート順Trueで昇順、Falseで降順を設定
        If lsv履歴ソート順(intIndex) Then
            ' 昇順
            lsv履歴.ListViewItemSorter = New ListViewItemComparer.Ascending(intIndex)
        Else
            ' 降順
            lsv履歴.ListViewItemSorter = New ListViewItemComparer.Descending(intIndex)
        End If

        ' ソート順を反転
        lsv履歴ソート順(intIndex) = Not lsv履歴ソート順(intIndex)
        '
        ' Fin
    End Sub


    '*************************************************************************************
    '*
    '*          受信履歴Checkの呼出しPubilc Subroutine
    '*
    '*************************************************************************************
    '* 2014/04/18    Check-boxを使わないで 正常・異常をcontorolするｒｔｎへと変更
    Public Function fncCheck履歴() As Boolean
        ' A row counts as incomplete when its 受信結果 is missing or not 正常. Rows built by
        ' DisplayFileInfo, or loaded from its lines, have 11 subitems (店番, eight counts, time,
        ' status). An empty list, or one of normal rows only, returns False.
        For Each lsvItem As ListViewItem In lsv履歴.Items
            If lsvItem.SubItems.Count <= STATUS.Index OrElse lsvItem.SubItems(STATUS.Index).Text <> gstrErrMsg(0) Then
                Return (True)
            End If
        Next
        Return (False)
        ' Fin
    End Function

    '*************************************************************************************
    '*
    '*          FTP用のFile名を Ht.datに変換
    '*
    '*************************************************************************************
    '*
    '２０１４０９１５  Rename MyCheckとAppend&HtData集計件数のCountをpublicにした
    Private Sub ToHtFileFromFtpFile()
        ' Processes FTP-delivered files as separate receptions. Every file matching *HT.dat is
        ' handled first, then every file matching *URI.dat; each one is appended, moved to
        ' Data_Bak and written as its own history row.
        Dim fi As System.IO.FileInfo
        Dim strDir As String = Application.StartupPath & C_DIR_HANDY
        ' The pattern matches any name ending in HT.dat, including a plain Ht.dat, because Windows
        ' compares file names without regard to case.
        Dim HeadStr As String = "*HT.dat"
        fi = Nothing

        If Not (System.IO.Directory.Exists(strDir)) Then
            Exit Sub
        End If
        ' Every row from this scan is marked 正常; an empty file still gets a row, with blank
        ' counts.
        gudtRcvInfo.strStatus = "正常"
        ' HT.datの処理
        Try
            ' Since ApendSyori moves or deletes each file, a later rescan finds only files that
            ' arrived after this one.
            For Each foundFile As String In My.Computer.FileSystem.GetFiles(strDir, FileIO.SearchOption.SearchTopLevelOnly, HeadStr)
                fi = My.Computer.FileSystem.GetFileInfo(foundFile)
                ' Counterの初期化 #
                mintCnt = New Integer(10) {}
                mstr店番 = ""
                ' The file's creation time is used as the reception start, so it names the backup
                ' and fills the row's time column.
                gudtRcvInfo.dtmStart = fi.CreationTime
                '   "Append＆HTrecv.Txtへの書込み"
                ApendSyori(0, fi.Name)
                DisplayFileInfo()
            Next foundFile
            ' URI.datの処理
            HeadStr = "*URI.dat"
            ' Uri files are counted separately from Ht files, so one delivery of both kinds gives
            ' two history rows.
            For Each foundFile As String In My.Computer.FileSystem.GetFiles(strDir, FileIO.SearchOption.SearchTopLevelOnly, HeadStr)

                fi = My.Computer.FileSystem.GetFileInfo(foundFile)

                ' Counterの初期化   #
                mintCnt = New Integer(10) {}
                mstr店番 = ""
                gudtRcvInfo.dtmStart = fi.CreationTime
                '   "Append＆HTrecv.Txtへの書込み"
                ApendSyori(0, fi.Name)
                DisplayFileInfo()
            Next foundFile
        Catch exc As Exception
            ' One exception stops the rest of the scan; files already processed stay appended and
            ' moved.
            MsgBox("FTP受信ﾌｧｲﾙのAppendエラー" + exc.Message)
            subPutLog("FTP受信ﾌｧｲﾙのAppendエラー" + exc.Message)
        End Try

    End Sub

    '*************************************************************************************
    '*
    '*          各Date受信の後処理
    '*
    '*************************************************************************************
    Private Function CopyToMyHost(strFileName As String) As Long
        ' Copies a received file into the host directory. The new name is a yyMMddHHmmss timestamp
        ' followed by the file name, for example twelve digits followed by "Ht.dat". It returns
        ' the copy's length, or 0 after a logged failure.
        Dim RetBytes As Long
        Dim strCopyFile As String
        Dim strTempFile As String
        ' 引数
        strCopyFile = Trim(gudtMyIni.XmlMyHostDir) + "\" + Now.ToString("yyMMddHHmmss") + strFileName
        strTempFile = gstrAPL_PATH & C_DIR_HANDY & "\" & strFileName
        RetBytes = 0        ' consolのBytes数を返す戻り数
        Try
            ' Copying without overwrite throws if the target already exists; the catch logs the
            ' error and the return stays 0.
            My.Computer.FileSystem.CopyFile(strTempFile, strCopyFile)
            ' Waits 200 ms before reading the copy's size.
            System.Threading.Thread.Sleep(200)
            RetBytes = My.Computer.FileSystem.GetFileInfo(strCopyFile).Length
        Catch exc As Exception
            subPutLog("受信ﾌｧｲﾙのServerへのCopyエラー" + exc.Message)
        End Try
        '
        Return (RetBytes)
        ' finish

    End Function
    '*************************************************************************************
    '*
    '*          Headerｒｅエリアの初期設定
    '*
    '*************************************************************************************
    Private Sub Init_HeadPanel()

        ' FormのBorder及び、Head-Bar関連の情報
        With Me
            ' A Fixed3D border, and a title that shows the product version.
            .FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
            .Text = " HTrcv.exe   Ver " & Me.ProductVersion
        End With
        ' Finish
    End Sub

    '*************************************************************************************
    '*
    '*          Function Area 　ﾌｧﾝｸｼｮﾝｴﾘｱ ﾌｧﾝｸｼｮﾝｷｰの設定
    '*
    '*************************************************************************************
    Private Sub Init_FuncPanel()
        '
        ' F1
        ' 
        btn01.BackColor = Color.LightCoral
        ' Sets the colours for each key; the colours for F4 to F9 come from shared colour
        ' settings.
        btn01.ForeColor = Color.Black

        ' F2
        btn02.BackColor = Color.LightGray
        btn02.ForeColor = Color.Black

        'F3
        btn03.BackColor = Color.LightPink
        btn03.ForeColor = Color.Red

        ' F4
        btn04.BackColor = gcolBフリー
        btn04.ForeColor = gcolFフリー

        ' F5
        btn05.BackColor = gcolBフリー
        btn05.ForeColor = gcolFフリー

        ' F7
        btn07.BackColor = gcolB変更
        btn07.ForeColor = gcolF変更

        ' F9
        btn09.BackColor = gcolB印字
        btn09.ForeColor = gcolF印字


        ' Lect-Key
        btn11.BackColor = Color.LightGray
        btn11.ForeColor = Color.Black

        ' All-Hidden
        btn02.Visible = False
        ' Every button except F1 starts hidden; Shown and the Shift key handlers decide which ones
        ' appear.
        btn03.Visible = False
        btn04.Visible = False
        btn05.Visible = False
        btn07.Visible = False
        btn09.Visible = False
        btn11.Visible = False

    End Sub

    '２０１７０５１８ frmMT0601は Form Name
End Class
