<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMT0601
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lsv履歴 = New System.Windows.Forms.ListView()
        Me.TENBAN = New System.Windows.Forms.ColumnHeader()
        Me.TANA = New System.Windows.Forms.ColumnHeader()
        Me.HATYUU = New System.Windows.Forms.ColumnHeader()
        Me.HENPIN = New System.Windows.Forms.ColumnHeader()
        Me.KENPIN = New System.Windows.Forms.ColumnHeader()
        Me.IDOU = New System.Windows.Forms.ColumnHeader()
        Me.NYUUKO = New System.Windows.Forms.ColumnHeader()
        Me.URIAGE = New System.Windows.Forms.ColumnHeader()
        Me.ETC = New System.Windows.Forms.ColumnHeader()
        Me.RcvDateTime = New System.Windows.Forms.ColumnHeader()
        Me.STATUS = New System.Windows.Forms.ColumnHeader()
        Me.TO_DB = New System.Windows.Forms.ColumnHeader()
        Me.RESULT_TO_DB = New System.Windows.Forms.ColumnHeader()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lblErrOK = New System.Windows.Forms.Label()
        Me.lblDataKeta = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblModem = New System.Windows.Forms.Label()
        Me.lblBaudRate = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblPortNum = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cntPanel1 = New System.Windows.Forms.Panel()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.lbl09 = New System.Windows.Forms.Label()
        Me.lbl07 = New System.Windows.Forms.Label()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.lbl11 = New System.Windows.Forms.Label()
        Me.lbl05 = New System.Windows.Forms.Label()
        Me.lbl04 = New System.Windows.Forms.Label()
        Me.lbl03 = New System.Windows.Forms.Label()
        Me.lbl02 = New System.Windows.Forms.Label()
        Me.btn11 = New System.Windows.Forms.Button()
        Me.btn09 = New System.Windows.Forms.Button()
        Me.btn07 = New System.Windows.Forms.Button()
        Me.btn05 = New System.Windows.Forms.Button()
        Me.btn04 = New System.Windows.Forms.Button()
        Me.btn01 = New System.Windows.Forms.Button()
        Me.btn02 = New System.Windows.Forms.Button()
        Me.btn03 = New System.Windows.Forms.Button()
        Me.lbl01 = New System.Windows.Forms.Label()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.lblCopy = New System.Windows.Forms.Label()
        Me.lblMyHostDir = New System.Windows.Forms.Label()
        Me.Panel1.SuspendLayout()
        Me.cntPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lsv履歴
        '
        Me.lsv履歴.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.TENBAN, Me.TANA, Me.HATYUU, Me.HENPIN, Me.KENPIN, Me.IDOU, Me.NYUUKO, Me.URIAGE, Me.ETC, Me.RcvDateTime, Me.STATUS, Me.TO_DB, Me.RESULT_TO_DB})
        Me.lsv履歴.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lsv履歴.FullRowSelect = True
        Me.lsv履歴.GridLines = True
        Me.lsv履歴.Location = New System.Drawing.Point(20, 48)
        Me.lsv履歴.Name = "lsv履歴"
        Me.lsv履歴.Size = New System.Drawing.Size(752, 368)
        Me.lsv履歴.TabIndex = 4
        Me.lsv履歴.UseCompatibleStateImageBehavior = False
        Me.lsv履歴.View = System.Windows.Forms.View.Details
        '
        'TENBAN
        '
        Me.TENBAN.Text = "店番"
        '
        'TANA
        '
        Me.TANA.Text = "棚卸"
        Me.TANA.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'HATYUU
        '
        Me.HATYUU.Text = "発注"
        Me.HATYUU.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'HENPIN
        '
        Me.HENPIN.Text = "返品"
        Me.HENPIN.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'KENPIN
        '
        Me.KENPIN.Text = "検品"
        Me.KENPIN.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'IDOU
        '
        Me.IDOU.Text = "出庫"
        Me.IDOU.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'NYUUKO
        '
        Me.NYUUKO.Text = "入庫"
        Me.NYUUKO.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'URIAGE
        '
        Me.URIAGE.Text = "売上"
        Me.URIAGE.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.URIAGE.Width = 1
        '
        'ETC
        '
        Me.ETC.Text = "その他"
        Me.ETC.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ETC.Width = 65
        '
        'RcvDateTime
        '
        Me.RcvDateTime.Text = "受信日時"
        Me.RcvDateTime.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.RcvDateTime.Width = 155
        '
        'STATUS
        '
        Me.STATUS.Text = "受信結果"
        Me.STATUS.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.STATUS.Width = 85
        '
        'TO_DB
        '
        Me.TO_DB.Text = "本部送信"
        Me.TO_DB.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TO_DB.Width = 1
        '
        'RESULT_TO_DB
        '
        Me.RESULT_TO_DB.Text = "送信結果"
        Me.RESULT_TO_DB.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.RESULT_TO_DB.Width = 1
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.lblErrOK)
        Me.Panel1.Controls.Add(Me.lblDataKeta)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.lblModem)
        Me.Panel1.Controls.Add(Me.lblBaudRate)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.lblPortNum)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Location = New System.Drawing.Point(8, 420)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(764, 32)
        Me.Panel1.TabIndex = 6
        '
        'lblErrOK
        '
        Me.lblErrOK.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblErrOK.Location = New System.Drawing.Point(720, 8)
        Me.lblErrOK.Name = "lblErrOK"
        Me.lblErrOK.Size = New System.Drawing.Size(32, 16)
        Me.lblErrOK.TabIndex = 8
        Me.lblErrOK.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblDataKeta
        '
        Me.lblDataKeta.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblDataKeta.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.lblDataKeta.Location = New System.Drawing.Point(620, 6)
        Me.lblDataKeta.Name = "lblDataKeta"
        Me.lblDataKeta.Size = New System.Drawing.Size(86, 18)
        Me.lblDataKeta.TabIndex = 7
        Me.lblDataKeta.Text = "59桁モード"
        Me.lblDataKeta.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(476, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(147, 13)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "データフォーマット："
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblModem
        '
        Me.lblModem.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblModem.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.lblModem.Location = New System.Drawing.Point(352, 6)
        Me.lblModem.Name = "lblModem"
        Me.lblModem.Size = New System.Drawing.Size(110, 18)
        Me.lblModem.TabIndex = 5
        Me.lblModem.Text = "未使用"
        Me.lblModem.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblBaudRate
        '
        Me.lblBaudRate.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblBaudRate.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.lblBaudRate.Location = New System.Drawing.Point(232, 6)
        Me.lblBaudRate.Name = "lblBaudRate"
        Me.lblBaudRate.Size = New System.Drawing.Size(56, 18)
        Me.lblBaudRate.TabIndex = 4
        Me.lblBaudRate.Text = "115200"
        Me.lblBaudRate.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label4.Location = New System.Drawing.Point(300, 8)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(63, 13)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "モデム："
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.Location = New System.Drawing.Point(156, 8)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(77, 13)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "通信速度："
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblPortNum
        '
        Me.lblPortNum.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblPortNum.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.lblPortNum.Location = New System.Drawing.Point(97, 6)
        Me.lblPortNum.Name = "lblPortNum"
        Me.lblPortNum.Size = New System.Drawing.Size(44, 18)
        Me.lblPortNum.TabIndex = 1
        Me.lblPortNum.Text = "COM1"
        Me.lblPortNum.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.Location = New System.Drawing.Point(8, 8)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(91, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "通信ポート："
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cntPanel1
        '
        Me.cntPanel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cntPanel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.cntPanel1.Controls.Add(Me.lblStatus)
        Me.cntPanel1.Controls.Add(Me.lbl09)
        Me.cntPanel1.Controls.Add(Me.lbl07)
        Me.cntPanel1.Controls.Add(Me.ProgressBar1)
        Me.cntPanel1.Controls.Add(Me.lbl11)
        Me.cntPanel1.Controls.Add(Me.lbl05)
        Me.cntPanel1.Controls.Add(Me.lbl04)
        Me.cntPanel1.Controls.Add(Me.lbl03)
        Me.cntPanel1.Controls.Add(Me.lbl02)
        Me.cntPanel1.Controls.Add(Me.btn11)
        Me.cntPanel1.Controls.Add(Me.btn09)
        Me.cntPanel1.Controls.Add(Me.btn07)
        Me.cntPanel1.Controls.Add(Me.btn05)
        Me.cntPanel1.Controls.Add(Me.btn04)
        Me.cntPanel1.Controls.Add(Me.btn01)
        Me.cntPanel1.Controls.Add(Me.btn02)
        Me.cntPanel1.Controls.Add(Me.btn03)
        Me.cntPanel1.Controls.Add(Me.lbl01)
        Me.cntPanel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.cntPanel1.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.cntPanel1.Location = New System.Drawing.Point(0, 457)
        Me.cntPanel1.Name = "cntPanel1"
        Me.cntPanel1.Size = New System.Drawing.Size(792, 99)
        Me.cntPanel1.TabIndex = 7
        '
        'lblStatus
        '
        Me.lblStatus.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblStatus.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblStatus.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblStatus.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblStatus.Location = New System.Drawing.Point(20, 8)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(556, 26)
        Me.lblStatus.TabIndex = 1002
        Me.lblStatus.Text = "処理中です"
        Me.lblStatus.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbl09
        '
        Me.lbl09.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.lbl09.BackColor = System.Drawing.Color.Silver
        Me.lbl09.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl09.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lbl09.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl09.Location = New System.Drawing.Point(440, 38)
        Me.lbl09.Name = "lbl09"
        Me.lbl09.Size = New System.Drawing.Size(78, 20)
        Me.lbl09.TabIndex = 1001
        Me.lbl09.Text = "F9"
        Me.lbl09.Visible = False
        '
        'lbl07
        '
        Me.lbl07.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.lbl07.BackColor = System.Drawing.Color.Silver
        Me.lbl07.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl07.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lbl07.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl07.Location = New System.Drawing.Point(388, 39)
        Me.lbl07.Name = "lbl07"
        Me.lbl07.Size = New System.Drawing.Size(78, 20)
        Me.lbl07.TabIndex = 1000
        Me.lbl07.Text = "F7"
        Me.lbl07.Visible = False
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Enabled = False
        Me.ProgressBar1.Location = New System.Drawing.Point(588, 18)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(198, 16)
        Me.ProgressBar1.TabIndex = 999
        Me.ProgressBar1.Visible = False
        '
        'lbl11
        '
        Me.lbl11.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.lbl11.BackColor = System.Drawing.Color.Silver
        Me.lbl11.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl11.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lbl11.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl11.Location = New System.Drawing.Point(672, 39)
        Me.lbl11.Name = "lbl11"
        Me.lbl11.Size = New System.Drawing.Size(78, 20)
        Me.lbl11.TabIndex = 25
        Me.lbl11.Text = "F11"
        '
        'lbl05
        '
        Me.lbl05.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.lbl05.BackColor = System.Drawing.Color.Silver
        Me.lbl05.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl05.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lbl05.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl05.Location = New System.Drawing.Point(352, 39)
        Me.lbl05.Name = "lbl05"
        Me.lbl05.Size = New System.Drawing.Size(78, 20)
        Me.lbl05.TabIndex = 19
        Me.lbl05.Text = "F5"
        Me.lbl05.Visible = False
        '
        'lbl04
        '
        Me.lbl04.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.lbl04.BackColor = System.Drawing.Color.Silver
        Me.lbl04.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl04.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lbl04.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl04.Location = New System.Drawing.Point(264, 39)
        Me.lbl04.Name = "lbl04"
        Me.lbl04.Size = New System.Drawing.Size(78, 20)
        Me.lbl04.TabIndex = 18
        Me.lbl04.Text = "F4"
        Me.lbl04.Visible = False
        '
        'lbl03
        '
        Me.lbl03.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.lbl03.BackColor = System.Drawing.Color.Silver
        Me.lbl03.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl03.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lbl03.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl03.Location = New System.Drawing.Point(184, 39)
        Me.lbl03.Name = "lbl03"
        Me.lbl03.Size = New System.Drawing.Size(78, 20)
        Me.lbl03.TabIndex = 17
        Me.lbl03.Text = "F3"
        '
        'lbl02
        '
        Me.lbl02.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.lbl02.BackColor = System.Drawing.Color.Silver
        Me.lbl02.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl02.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lbl02.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl02.Location = New System.Drawing.Point(96, 39)
        Me.lbl02.Name = "lbl02"
        Me.lbl02.Size = New System.Drawing.Size(78, 20)
        Me.lbl02.TabIndex = 16
        Me.lbl02.Text = "F2"
        '
        'btn11
        '
        Me.btn11.BackColor = System.Drawing.SystemColors.ControlLight
        Me.btn11.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btn11.Location = New System.Drawing.Point(672, 59)
        Me.btn11.Name = "btn11"
        Me.btn11.Size = New System.Drawing.Size(108, 32)
        Me.btn11.TabIndex = 0
        Me.btn11.TabStop = False
        Me.btn11.Tag = "11"
        Me.btn11.Text = "受信開始"
        Me.btn11.UseVisualStyleBackColor = False
        '
        'btn09
        '
        Me.btn09.BackColor = System.Drawing.SystemColors.ControlLight
        Me.btn09.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btn09.Location = New System.Drawing.Point(488, 59)
        Me.btn09.Name = "btn09"
        Me.btn09.Size = New System.Drawing.Size(48, 32)
        Me.btn09.TabIndex = 0
        Me.btn09.TabStop = False
        Me.btn09.Tag = "9"
        Me.btn09.Text = "受信データ表示"
        Me.btn09.UseVisualStyleBackColor = False
        '
        'btn07
        '
        Me.btn07.BackColor = System.Drawing.SystemColors.ControlLight
        Me.btn07.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btn07.Location = New System.Drawing.Point(412, 59)
        Me.btn07.Name = "btn07"
        Me.btn07.Size = New System.Drawing.Size(72, 32)
        Me.btn07.TabIndex = 0
        Me.btn07.TabStop = False
        Me.btn07.Tag = "7"
        Me.btn07.Text = "受信済データを本部へ送信"
        Me.btn07.UseVisualStyleBackColor = False
        '
        'btn05
        '
        Me.btn05.BackColor = System.Drawing.SystemColors.ControlLight
        Me.btn05.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btn05.Location = New System.Drawing.Point(352, 59)
        Me.btn05.Name = "btn05"
        Me.btn05.Size = New System.Drawing.Size(56, 32)
        Me.btn05.TabIndex = 0
        Me.btn05.TabStop = False
        Me.btn05.Tag = "5"
        Me.btn05.Text = "エラーデータ表示"
        Me.btn05.UseVisualStyleBackColor = False
        '
        'btn04
        '
        Me.btn04.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.btn04.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btn04.Location = New System.Drawing.Point(264, 59)
        Me.btn04.Name = "btn04"
        Me.btn04.Size = New System.Drawing.Size(80, 32)
        Me.btn04.TabIndex = 0
        Me.btn04.TabStop = False
        Me.btn04.Tag = "4"
        Me.btn04.Text = "設定"
        Me.btn04.UseVisualStyleBackColor = False
        Me.btn04.Visible = False
        '
        'btn01
        '
        Me.btn01.BackColor = System.Drawing.SystemColors.ControlLight
        Me.btn01.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btn01.Location = New System.Drawing.Point(16, 59)
        Me.btn01.Name = "btn01"
        Me.btn01.Size = New System.Drawing.Size(80, 32)
        Me.btn01.TabIndex = 0
        Me.btn01.TabStop = False
        Me.btn01.Tag = "1"
        Me.btn01.Text = "終了"
        Me.btn01.UseVisualStyleBackColor = False
        '
        'btn02
        '
        Me.btn02.BackColor = System.Drawing.SystemColors.ControlLight
        Me.btn02.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btn02.Location = New System.Drawing.Point(96, 59)
        Me.btn02.Name = "btn02"
        Me.btn02.Size = New System.Drawing.Size(88, 32)
        Me.btn02.TabIndex = 0
        Me.btn02.TabStop = False
        Me.btn02.Tag = "2"
        Me.btn02.Text = "履歴消去"
        Me.btn02.UseVisualStyleBackColor = False
        '
        'btn03
        '
        Me.btn03.BackColor = System.Drawing.SystemColors.ControlLight
        Me.btn03.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btn03.Location = New System.Drawing.Point(184, 59)
        Me.btn03.Name = "btn03"
        Me.btn03.Size = New System.Drawing.Size(80, 32)
        Me.btn03.TabIndex = 0
        Me.btn03.TabStop = False
        Me.btn03.Tag = "3"
        Me.btn03.Text = "中止"
        Me.btn03.UseVisualStyleBackColor = False
        '
        'lbl01
        '
        Me.lbl01.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.lbl01.BackColor = System.Drawing.Color.Silver
        Me.lbl01.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl01.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl01.Location = New System.Drawing.Point(16, 39)
        Me.lbl01.Name = "lbl01"
        Me.lbl01.Size = New System.Drawing.Size(78, 20)
        Me.lbl01.TabIndex = 4
        Me.lbl01.Text = "F1"
        '
        'lblTitle
        '
        Me.lblTitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblTitle.Font = New System.Drawing.Font("MS UI Gothic", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTitle.ForeColor = System.Drawing.Color.White
        Me.lblTitle.Location = New System.Drawing.Point(212, 8)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(388, 32)
        Me.lblTitle.TabIndex = 8
        Me.lblTitle.Text = "ハンディーデータの受信"
        Me.lblTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblCopy
        '
        Me.lblCopy.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblCopy.ForeColor = System.Drawing.Color.Red
        Me.lblCopy.Location = New System.Drawing.Point(28, 72)
        Me.lblCopy.Name = "lblCopy"
        Me.lblCopy.Size = New System.Drawing.Size(396, 16)
        Me.lblCopy.TabIndex = 9
        Me.lblCopy.Text = "受信を正常に終了後、このプログラムを終了し "
        Me.lblCopy.Visible = False
        '
        'lblMyHostDir
        '
        Me.lblMyHostDir.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMyHostDir.ForeColor = System.Drawing.Color.Red
        Me.lblMyHostDir.Location = New System.Drawing.Point(68, 88)
        Me.lblMyHostDir.Name = "lblMyHostDir"
        Me.lblMyHostDir.Size = New System.Drawing.Size(564, 16)
        Me.lblMyHostDir.TabIndex = 10
        Me.lblMyHostDir.Text = "「商品管理 MATE」 の ハンディー受信　から データを確認して F7.本部送信を行ってください　"
        Me.lblMyHostDir.Visible = False
        '
        'frmMT0601
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(792, 556)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblMyHostDir)
        Me.Controls.Add(Me.lblCopy)
        Me.Controls.Add(Me.lblTitle)
        Me.Controls.Add(Me.cntPanel1)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.lsv履歴)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMT0601"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "HTrcv"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.cntPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lsv履歴 As System.Windows.Forms.ListView
    Friend WithEvents TENBAN As System.Windows.Forms.ColumnHeader
    Friend WithEvents TANA As System.Windows.Forms.ColumnHeader
    Friend WithEvents HATYUU As System.Windows.Forms.ColumnHeader
    Friend WithEvents KENPIN As System.Windows.Forms.ColumnHeader
    Friend WithEvents IDOU As System.Windows.Forms.ColumnHeader
    Friend WithEvents URIAGE As System.Windows.Forms.ColumnHeader
    Friend WithEvents ETC As System.Windows.Forms.ColumnHeader
    Friend WithEvents RcvDateTime As System.Windows.Forms.ColumnHeader
    Friend WithEvents STATUS As System.Windows.Forms.ColumnHeader
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblPortNum As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblBaudRate As System.Windows.Forms.Label
    Friend WithEvents lblModem As System.Windows.Forms.Label
    Friend WithEvents cntPanel1 As System.Windows.Forms.Panel
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents lbl11 As System.Windows.Forms.Label
    Friend WithEvents lbl05 As System.Windows.Forms.Label
    Friend WithEvents lbl04 As System.Windows.Forms.Label
    Friend WithEvents lbl03 As System.Windows.Forms.Label
    Friend WithEvents lbl02 As System.Windows.Forms.Label
    Friend WithEvents btn11 As System.Windows.Forms.Button
    Friend WithEvents btn09 As System.Windows.Forms.Button
    Friend WithEvents btn07 As System.Windows.Forms.Button
    Friend WithEvents btn05 As System.Windows.Forms.Button
    Friend WithEvents btn04 As System.Windows.Forms.Button
    Friend WithEvents btn01 As System.Windows.Forms.Button
    Friend WithEvents btn02 As System.Windows.Forms.Button
    Friend WithEvents btn03 As System.Windows.Forms.Button
    Friend WithEvents lbl01 As System.Windows.Forms.Label
    Friend WithEvents lbl07 As System.Windows.Forms.Label
    Friend WithEvents lbl09 As System.Windows.Forms.Label
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Friend WithEvents HENPIN As System.Windows.Forms.ColumnHeader
    Friend WithEvents lblDataKeta As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TO_DB As System.Windows.Forms.ColumnHeader
    Friend WithEvents NYUUKO As System.Windows.Forms.ColumnHeader
    Friend WithEvents RESULT_TO_DB As System.Windows.Forms.ColumnHeader
    Friend WithEvents lblErrOK As System.Windows.Forms.Label
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents lblCopy As System.Windows.Forms.Label
    Friend WithEvents lblMyHostDir As System.Windows.Forms.Label
End Class
