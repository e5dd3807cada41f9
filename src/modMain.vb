Option Explicit On
Option Strict Off

''' <summary>
''' 受信画面 frmMT0601 が使う共通の情報と、アプリケーションの初期処理・ログ
''' </summary>
Module modMain
    ' アプリケーションのパス (Application.StartupPath)
    Public gstrAPL_PATH As String = ""
    ' ユーザーフォルダ  起動の第1引数  引数が無い時は空白
    Public gstrUserDir As String = ""
    ' ハンディーの受信フォルダ (アプリケーションの下)
    Public C_DIR_HANDY As String = "\Handy"
    ' Handy_B.xml の桁数の合計
    Public gintDataKeta As Integer
    ' FTP受信の時 True
    Public gblnFTP As Boolean
    ' 受信中断の要求 (F1 F3)
    Public gblnFlgCancel As Boolean
    ' RS232C のポート
    Public gobjSerialPort As System.IO.Ports.SerialPort

    ' 受信ファイルの情報
    Public Structure RcvInfo
        ''' <summary>
        ''' The name is taken from the YMODEM header block, and each new header in a batch
        ''' overwrites it.
        ''' </summary>
        Public strFileName As String
        ''' <summary>
        ''' The size comes from the header, capped at Integer.MaxValue. It is also Integer.MaxValue
        ''' when the header gives no numeric size.
        ''' </summary>
        Public intSize As Integer
        ''' <summary>
        ''' fncYBatch sets this when the first block of a receive arrives.
        ''' </summary>
        Public dtmStart As Date
        ''' <summary>
        ''' YRecv sets this when the receive returns, whatever the result.
        ''' </summary>
        Public dtmEnd As Date
        ''' <summary>
        ''' YRecv clears this first, then sets it to the gstrErrMsg text of its return code.
        ''' </summary>
        Public strStatus As String
    End Structure
    ''' <summary>
    ''' One shared record, overwritten by every receive, so it describes only the last file of the
    ''' last batch.
    ''' </summary>
    Public gudtRcvInfo As RcvInfo

    ' YRecv の戻り値ごとの受信結果  0 は正常終了
    Public gstrErrMsg() As String = {"正常", "受信中断", "タイムアウト", "リトライオーバー", _
        "ブロック番号異常", "ハンディーから中断", "ファイル書込みエラー", "通信ポートエラー"}

    ' ボタンの背景色(B)と文字色(F)
    Public gcolBフリー As Color = Color.LightGray
    Public gcolFフリー As Color = Color.Black
    Public gcolB変更 As Color = Color.LightYellow
    Public gcolF変更 As Color = Color.Blue
    Public gcolB印字 As Color = Color.LightGreen
    Public gcolF印字 As Color = Color.DarkGreen

    '*************************************************************************************
    '*
    '*          アプリケーションの初期時の処理
    '*
    '*************************************************************************************
    Public Function fncStartMain() As Boolean
        ' subPutLog builds the log path from this, so fncStartMain must run before anything is
        ' logged.
        gstrAPL_PATH = Application.StartupPath
        ' 第1引数はユーザーフォルダ
        gstrUserDir = ""
        If My.Application.CommandLineArgs.Count > 0 Then
            ' The leading "\" lets the value be appended straight to a path; for example, an
            ' argument " shop1 " gives "\shop1".
            gstrUserDir = "\" & Trim(My.Application.CommandLineArgs(0))
        End If
        ' ユーザーフォルダや設定ファイルが無い時は fncReadHandyIni のチェックでメッセージを出して終る
        Return True
    End Function

    '*************************************************************************************
    '*
    '*          受信フォルダ Handy と Data_Bak の作成
    '*
    '*************************************************************************************
    Public Sub subReMake履歴(ByVal strPara1 As String, ByVal strPara2 As String)
        Dim TargetDir As String = Application.StartupPath & C_DIR_HANDY
        ' Only Data_Bak is checked. CreateDirectory also creates a missing Handy folder above it.
        If My.Computer.FileSystem.DirectoryExists(TargetDir & "\Data_Bak") = False Then
            My.Computer.FileSystem.CreateDirectory(TargetDir & "\Data_Bak")
        End If
    End Sub

    '*************************************************************************************
    '*
    '*          Handy.Log への書込み
    '*
    '*************************************************************************************
    Public Sub subPutLog(ByVal strMsg As String)
        ' Appends one line per call in the system's default encoding, stamped yyyy/MM/dd HH:mm:ss.
        ' Writing to the same Handy folder that receives files keeps the log next to the data it
        ' describes.
        My.Computer.FileSystem.WriteAllText(gstrAPL_PATH & C_DIR_HANDY & "\Handy.Log", _
            Format(Now, "yyyy/MM/dd HH:mm:ss") & " " & strMsg & vbNewLine, True, System.Text.Encoding.Default)
    End Sub

End Module
