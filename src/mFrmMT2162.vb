' Hosts a hidden, disabled launcher form whose only job is to prepare and show the print-range
' dialog gFrmプリント範囲 and then close itself. Load runs first: it starts the shared gobjCommDB
' object, opens or adopts the mcnnMate connection, hands that connection and gobjCommDB to the
' master-access globals, copies the XML initial settings into globals, reads two その他名称 values and
' the system master, and loads the screen definition. Shown then copies the definition arrays,
' header and function-key setup into the dialog, applies the command-line choice, and blocks in
' ShowDialog. FormClosed writes the operator settings back and releases the globals.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Data
Imports System.Drawing
Imports System.Text
Imports System.Windows.Forms
Imports System.Data.OracleClient
Imports clsSYSTM.clsSYSTM
Imports System.IO
Imports System.Xml.Serialization

Imports cls共通処理.cls共通処理

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class mFrmMT2162
    Inherits System.Windows.Forms.Form

#Region " WindowsFormsDesigner で生成されたコード "

    'メモ : 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更してください。  
    'コード エディタを使って変更しないください。
#End Region

#Region "   変数定義  "

    ''' <summary>
    ''' Designer container; Dispose releases it only when it is not Nothing.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Records whether Load opened the connection itself; FormClosed uses it to decide whether to
    ''' close it.
    ''' </summary>
    Private mblnDBOpen As Boolean

    '<<<メニュー定義>>>
    ''個別画面定義ファイル
    Private mstrXml画面定義_File As String

    '<<<Xml出力>>>

    '//**********
    '//***DataGrid関連
    '//**********
    Private mTxtBox As NnsTextBox.NnsTextBox

    Private mintTag As Integer

    ''' <summary>
    ''' Holds the raw command-line string captured near the end of Load.
    ''' </summary>
    Private mstrCommand As String
    Private mstrSQL As String

    Private mdtb取得ﾃﾞｰﾀ As DataTable
    Private mintRowCo As Integer

    '//**********
    '//***画面特有Fkey定数
    '//**********
    Private Const C_F終了 As Integer = 1
    ''' <summary>
    ''' Function-key slots, used as indexes into the CntFP arrays and into Fkey, which Shown fills
    ''' for slots 1 to 24; numbers not listed here are not configured by this form.
    ''' </summary>
    Private Const C_F中止 As Integer = 3
    '
    Private Const C_F印刷 As Integer = 5
    Private Const C_F即印刷 As Integer = 6
    Private Const C_FＰＤＦ As Integer = 7
    Private Const C_FＣＳＶ As Integer = 8
    Private Const C_F実行 As Integer = 12
    Private Const C_F担当 As Integer = 13
    Private Const C_F設定 As Integer = 17

    '//**********               
    '//***コントロール名識別
    '//**********
    '//*** Command
    '//*** Textbox
    Private Const C_店舗 As Integer = 1
    Private Const C_年月 As Integer = 2
    Private Const C_日付 As Integer = 3
    Private Const C_大分 As Integer = 4
    Private Const C_分類 As Integer = 5
    Private Const C_部門 As Integer = 6
    Private Const C_仕入先 As Integer = 7
    Private Const C_メーカー As Integer = 8
    Private Const C_商品 As Integer = 9
    Private Const C_得意先 As Integer = 10
    Private Const C_担当者 As Integer = 11
    Private Const C_担当者変更 As Integer = 91
    Private Const C_クラス As Integer = 12
    Private Const C_委託 As Integer = 13
    Private Const C_レポート As Integer = 14
    Private Const C_レジ As Integer = 15

    '//*** チェック項目
    Private Const C_チェック1 As Integer = 1
    Private Const C_チェック2 As Integer = 2

    '//*** ラジオ項目
    Private Const C_ラジオ1 As Integer = 1
    ''' <summary>
    ''' C_ラジオ2 is the radio group that subCommand_処理 drives from the first command-line value.
    ''' </summary>
    Private Const C_ラジオ2 As Integer = 2

    '//*** ヘッダー項目
    Private Const C_ヘッダー1 As Integer = 1
    Private Const C_ヘッダー2 As Integer = 2
    Private Const C_ヘッダー3 As Integer = 3
    Private Const C_ヘッダー4 As Integer = 4

    '//*** PrintNo.
    Private Const C_基本 As Integer = 0
    Private Const C_バラ As Integer = 1

#End Region

#Region "   Main処理 & 事前処理 & 事後処理"

    ''' <summary>
    ''' Entry point: Application.Run keeps the message loop alive until Shown closes this form after
    ''' the dialog returns; STAThread is required for Windows Forms and the modal dialog.
    ''' </summary>
    <STAThread()> Public Shared Sub Main()
        Dim u As New MT2162.mFrmMT2162()
        Application.Run(u)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed components are released only on an explicit Dispose, not from a finalizer.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        '
        'mFrmMT2162
        '
        Me.SuspendLayout()
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(104, 19)
        Me.ControlBox = False
        Me.Enabled = False
        Me.ForeColor = System.Drawing.Color.White
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "mFrmMT2162"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = ""
        Me.TransparencyKey = System.Drawing.Color.White
        Me.ResumeLayout(False)

    End Sub

    ''' <summary>
    ''' Order matters here: the operator, the operator level and the last CSV write path are pushed
    ''' into Xml初期設定 before psb共通終了, whose heading says it writes the initial settings, so values
    ''' changed while the dialog was open are saved. The connection is closed before gobjCommDB is
    ''' set to Nothing below.
    ''' </summary>
    Private Sub mFrmMT2162_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        '------------------------------------------------------------------------------
        'メインプログラムの終了＆メモリー開放
        '       ①ＤＢクローズ
        '       ②クラスオブジェクトクリア
        '------------------------------------------------------------------------------

        '---------------------------------------------------
        'Xmlオブジェクト - 担当者 に値をセット
        '---------------------------------------------------
        gobjCommDB.Xml初期設定.Xml担当者 = Format(glngIni担当者, "00000")
        ' The previous line zero-pads the operator number to five digits, so 123 is written as
        ' "00123"; the level uses "0", so 2 stays "2".
        gobjCommDB.Xml初期設定.Xml担当Level = Format(gintIni担当Level, "0")
        gobjCommDB.Xml初期設定.XmlCSV_WRITE_PATHLast = gstrIniCSV_WRITE_PATHLast

        '---------------------------------------------------
        '共通処理の終了処理(Xml初期設定書込)
        '---------------------------------------------------
        gobjCommDB.psb共通終了()

        'ＤＢクローズ
        If mblnDBOpen = True Then
            ' Closed only when this form opened it; a connection that was already open at Load is
            ' left open for whoever opened it.
            gobjCommDB.mcnnMate.Close()
        End If

        'オブジェクトクラス解放
        gobjCommDB = Nothing
        ' After these lines the shared objects are Nothing, so nothing may use them once the form
        ' has closed.
        gobjTenpo = Nothing
        gobjDbnri = Nothing
        gobjBunri = Nothing
        gobjBumon = Nothing
        gobjTanto = Nothing
        gobjSiire = Nothing
        gobjMaker = Nothing
        gobjRegmf = Nothing
        gobjSystm = Nothing
        gobjClass = Nothing
        gobjSname = Nothing
        gobjEigyo = Nothing
        gFrmMs_Get = Nothing
        gFrm集計明細 = Nothing


        gFrmプリント範囲 = Nothing

    End Sub

    Private Sub mFrmMT2162_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        '------------------------------------------------------------------------------
        'メインプログラムの開始＆一般事項の取り出し＆変数へのセット
        '　　　　　①バージョン番号＆作業ディレクトリの書き込み
        '　　　　　②全体共通のオブジェクトクラスの生成＆ＤＢクローズ
        '　　　　　③共通処理の開始処理
        '　　　　　④その他共通処理
        '------------------------------------------------------------------------------
        'バージョン番号を書き込み
        gstrVER = "Ver " & Me.ProductVersion

        '現在のディレクトリを取得
        gstrAPL_PATH = Application.StartupPath

        ' pfc共通開始 runs after this assignment, so it sees the startup folder.
        gobjCommDB.mstrPATH = gstrAPL_PATH

        '<<<共通処理の開始処理>>>
        If gobjCommDB.pfc共通開始(Nothing) = False Then
            ' End terminates the process at once, so none of the later steps in Load run without
            ' common processing or a connection.
            MsgBox("プログラム開始できませんでした。強制終了いたします。")
            End
        End If

        '<<<ＤＢオープン処理>>>
        If mcnnMate.State = ConnectionState.Closed Then
            ' When mcnnMate is closed, gobjCommDB opens a new connection, which this form then
            ' owns (mblnDBOpen = True); when it is already open, gobjCommDB adopts it and
            ' mblnDBOpen stays False, so FormClosed will not close it.
            If gobjCommDB.pfcDBOpen() = False Then
                MsgBox("データベースに接続できませんでした。強制終了いたします。")
                End
            End If
            mcnnMate = gobjCommDB.mcnnMate
            mblnDBOpen = True
        Else
            gobjCommDB.mcnnMate = mcnnMate
            mblnDBOpen = False
        End If

        ' The master objects and both helper forms share the one connection chosen above; this
        ' wiring must finish before the その他名称 and system-master lookups further down use gobjSname
        ' and gobjSystm.
        gobjTenpo.mcnnMate = gobjCommDB.mcnnMate
        gobjDbnri.mcnnMate = gobjCommDB.mcnnMate
        gobjBunri.mcnnMate = gobjCommDB.mcnnMate
        gobjBumon.mcnnMate = gobjCommDB.mcnnMate
        gobjTanto.mcnnMate = gobjCommDB.mcnnMate
        gobjSiire.mcnnMate = gobjCommDB.mcnnMate
        gobjMaker.mcnnMate = gobjCommDB.mcnnMate
        gobjSyohn.mcnnMate = gobjCommDB.mcnnMate
        gobjKmf.mcnnMate = gobjCommDB.mcnnMate
        gobjClass.mcnnMate = gobjCommDB.mcnnMate
        gobjSname.mcnnMate = gobjCommDB.mcnnMate
        gobjEigyo.mcnnMate = gobjCommDB.mcnnMate
        gobjRegmf.mcnnMate = gobjCommDB.mcnnMate
        gobjSystm.mcnnMate = gobjCommDB.mcnnMate
        gFrmMs_Get.mcnnMate = gobjCommDB.mcnnMate                             '// '15/04/18
        gFrm集計明細.gcnnMate = gobjCommDB.mcnnMate

        gFrmプリント範囲.mcnnMate = gobjCommDB.mcnnMate

        '/**********************************************
        '***クラスオブジェクトのmobjcommDBをセット
        '***I/Oクラスの詳細で使用している
        '/**********************************************
        gobjTenpo.mobjcommDB = gobjCommDB
        gobjDbnri.mobjcommDB = gobjCommDB
        gobjBunri.mobjcommDB = gobjCommDB
        gobjBumon.mobjcommDB = gobjCommDB
        gobjTanto.mobjcommDB = gobjCommDB
        gobjSiire.mobjcommDB = gobjCommDB
        gobjMaker.mobjcommDB = gobjCommDB
        gobjRegmf.mobjcommDB = gobjCommDB
        gobjSystm.mobjcommDB = gobjCommDB
        gobjSyohn.mobjcommDB = gobjCommDB
        gobjKmf.mobjcommDB = gobjCommDB
        gobjClass.mobjcommDB = gobjCommDB
        gobjSname.mobjcommDB = gobjCommDB
        gobjEigyo.mobjcommDB = gobjCommDB

        ' The print-range dialog gets the same gobjCommDB instance as the I/O classes above.
        gFrmプリント範囲.gobjCommDB = gobjCommDB

        '/**********************************************
        '***スタートタイム取得
        '/**********************************************
        gobjCommDB.pfcGetSysdate()
        ' pfcGetSysdate fills mintSYSDATE and mintSYSDATE_Time, which are kept as the session
        ' start date and time.
        gintSTART_Date = gobjCommDB.mintSYSDATE
        gintSTART_Time = gobjCommDB.mintSYSDATE_Time

        '//**********
        '//***Xmlから初期値をセット
        '//**********
        gintIni会社 = gobjCommDB.Xml初期設定.Xml会社
        ' All settings are copied from Xml初期設定 in one pass; FormClosed writes back only the
        ' operator, the operator level and the last CSV write path, so this form does not save
        ' changes to the other globals.
        gintIni店舗 = gobjCommDB.Xml初期設定.Xml店舗
        gstrIni名称 = gobjCommDB.Xml初期設定.Xml名称
        gintIni端末 = gobjCommDB.Xml初期設定.Xml端末
        gstrIni端末名称 = gobjCommDB.Xml初期設定.Xml端末名称
        glngIni担当者 = gobjCommDB.Xml初期設定.Xml担当者
        gintIni複数起動 = gobjCommDB.Xml初期設定.Xml複数起動
        gstrIniオラクル = gobjCommDB.Xml初期設定.Xmlオラクル

        gstrIniCSV_READ_PATH = gobjCommDB.Xml初期設定.XmlCSV_READ_PATH
        gstrIniCSV_READ_PATHLast = gobjCommDB.Xml初期設定.XmlCSV_READ_PATHLast
        gintIniCSV_READ_Last = gobjCommDB.Xml初期設定.XmlCSV_READ_Last

        gstrIniCSV_WRITE_PATH = gobjCommDB.Xml初期設定.XmlCSV_WRITE_PATH
        gstrIniCSV_WRITE_PATHLast = gobjCommDB.Xml初期設定.XmlCSV_WRITE_PATHLast
        gintIniCSV_WRITE_Last = gobjCommDB.Xml初期設定.XmlCSV_WRITE_Last

        gstrIniEXCEL_PATH = gobjCommDB.Xml初期設定.XmlEXCEL_PATH
        gstrIniPDF_PATH = gobjCommDB.Xml初期設定.XmlPDF_PATH
        gstrIniLOG_PATH = gobjCommDB.Xml初期設定.XmlLOG_PATH
        gstrIniLOG = gobjCommDB.Xml初期設定.XmlLOG

        gintIni端末Level = gobjCommDB.Xml初期設定.Xml端末Level
        gintIni担当Level = gobjCommDB.Xml初期設定.Xml担当Level
        gintIniメンテMode = gobjCommDB.Xml初期設定.XmlメンテMode
        gblnIni実行chk = gobjCommDB.Xml初期設定.Xml実行チェック
        gintIniSuperPassWord = gobjCommDB.Xml初期設定.XmlSuperPassWord
        gintIniPrintNo = gobjCommDB.Xml初期設定.XmlPrintNo
        gintIni検索 = gobjCommDB.Xml初期設定.Xml検索
        gintIni処理店舗 = gobjCommDB.Xml初期設定.Xml処理店舗
        gstrIniプリンター = gobjCommDB.Xml初期設定.Xmlプリンター
        gintIni週開始曜日 = gobjCommDB.Xml初期設定.Xml週開始曜日
        gintIniTotalPage = gobjCommDB.Xml初期設定.XmlTotalPage
        '----- 20110216 ------------------------------------------------------------------- START
        gintIni取消中止 = 0
        ' Clears the lookup buffer, then asks for main code 999, sub code 47 for the configured
        ' company. gintIni取消中止 was reset to 0 just before, so it stays 0 when no record is found;
        ' otherwise it takes VALUE1, converted implicitly under Option Strict Off.
        With gobjSname
            Call .subその他名_Clear_All()
            .mudtSNAME(0).mintKAISYA = gintIni会社
            .mudtSNAME(0).mintMAIN = 999
            .mudtSNAME(0).mlngSUB = 47
            'その他名称マスタ検索
            If .fncその他名_get = True Then
                gintIni取消中止 = .mudtSNAME(0).mdecVALUE1
            End If
        End With
        '------------------------------------------------------------------- END
        '----- 20111227 ------------------------------------------------------------------- START
        gintDkubn30 = 0
        ' Same lookup pattern, with sub code 232 feeding gintDkubn30; the clear is repeated
        ' because the buffer still holds the previous query.
        With gobjSname
            Call .subその他名_Clear_All()
            .mudtSNAME(0).mintKAISYA = gintIni会社
            .mudtSNAME(0).mintMAIN = 999
            .mudtSNAME(0).mlngSUB = 232
            'その他名称マスタ検索
            If .fncその他名_get = True Then
                gintDkubn30 = .mudtSNAME(0).mdecVALUE1
            End If
        End With
        '------------------------------------------------------------------- END
        mstrCommand = Command()

        '<<<引数, 初期値の読み込み>>>
        Call subXml_画面定義_Read()

        'システムマスタの読込(期首,締日)
        gobjSystm.subシステム_Clear_All()
        ' Only the company key is set before the get; HAJIME and SIME of the first record then
        ' feed gint期首 and gint締日.
        gobjSystm.mudtSYSTM(0).mintKAISYA = gintIni会社
        gobjSystm.fncシステム_get()
        gint期首 = gobjSystm.mudtSYSTM(0).mintHAJIME
        gint締日 = gobjSystm.mudtSYSTM(0).mintSIME


        '<<<<YMDデータテーブル設定>>>
        Call subMainDataTable_Set()
        Call subNebikDataTable_Set()

        Call subGetSnameNM()


    End Sub

    ''' <summary>
    ''' Handler for the dialog's Frmプリント範囲_ShownGo event, attached in Shown. For any store setting
    ''' other than 99999, it resets mintToTxtFlag of item 1 and selects the text in txt年月From; for
    ''' 99999 it leaves the dialog unchanged.
    ''' </summary>
    Private Sub gFrmプリント範囲_ShownGo()
        If gintIni処理店舗 = 99999 Then
            'NOP
        Else
            gFrmプリント範囲.gudt項目Data(1).mintToTxtFlag = 0
            gFrmプリント範囲.txt年月From.SelectAll()

        End If

    End Sub

    ''' <summary>
    ''' Runs after Load has filled the global definition arrays. Handlers are attached before
    ''' ShowDialog so that the dialog's events reach this form. Everything else configures the
    ''' dialog, which then runs modally; when it returns, this form closes, and that ends
    ''' Application.Run.
    ''' </summary>
    Private Sub mFrmMT2162_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Dim i As Integer

        With gFrmプリント範囲
            'サブルーチン追加
            AddHandler .Frmプリント範囲_Out, AddressOf gFrmプリント範囲_Out
            AddHandler .Frmプリント範囲_ShownGo, AddressOf gFrmプリント範囲_ShownGo

            '<<<ファイルPath共通処理クラスへ渡す>>>
            .mstr画面定義_File = mstr画面定義_File

            '<<<UC_プリント範囲へデータセット>>>'iniでの起動時に対応
            ReDim .gudtCommandData(UBound(gudtCommandData) + 1)
            ' The assignment makes the dialog field refer to the global array itself, so later
            ' edits made through either name, such as the flags set below, show up in both. The
            ' same holds for the three pairs that follow.
            .gudtCommandData = gudtCommandData

            ReDim .gudtチェックボックス項目Data(UBound(gudtチェックボックス項目Data) + 1)
            .gudtチェックボックス項目Data = gudtチェックボックス項目Data

            ReDim .gudtラジオボックス項目Data(UBound(gudtラジオボックス項目Data) + 1)
            .gudtラジオボックス項目Data = gudtラジオボックス項目Data

            ReDim .gudt項目Data(UBound(gudt項目Data) + 1)
            .gudt項目Data = gudt項目Data

            gHeaderTitle = gudt項目Data(0).mstrMemo1.TrimEnd()
            .Text = gstrPGMID & Replace(Replace(gHeaderTitle, "　", ""), " ", "")

            'CntHP(ヘッダーコントロール) 初期表示
            .CntHP.mcntHP_Init()
            .CntHP.mcntHP_NAME(0) = gHeaderTitle
            .CntHP.mcntHP_NAME(1) = gstrIni名称
            .CntHP.mcntHP_NAME(2) = gstrVER
            .CntHP.mcntHP_NAME(3) = "店舗番号:"
            ' "####0" prints at least one digit with no padding, so 0 shows as "0" and 12 as "12".
            .CntHP.mcntHP_NAME(4) = Format(gintIni店舗, "####0")
            .CntHP.mcntHP_NAME(5) = "端末番号:"
            .CntHP.mcntHP_NAME(6) = Format(gintIni端末, "####0")
            .CntHP.mcntHP_NAME(7) = "担当者:"
            .CntHP.mcntHP_NAME(8) = Format(glngIni担当者, "####0")

            If Len(mXml画面定義.Xmlプリンター.Trim) > 0 Then
                ' The printer name from the screen definition goes into header slot 11. It is set
                ' only when the name is non-blank.
                .CntHP.mcntHP_NAME(11) = mXml画面定義.Xmlプリンター
            End If

            .CntHP.mcntHP_Disp()

            '<<<ファンクションキー表示 & 設定 >>>
            .CntFP.mcntFP_Init()
            '   使用
            .CntFP.mcntFPintF_FUNC(0) = True
            ' Each key gets an enabled flag, a key label, a button caption and back and fore
            ' colours; slot 0 is also switched on.
            .CntFP.mcntFPintF_FUNC(C_F終了) = True
            .CntFP.mcntFPstrL_NAME(C_F終了) = "F1"
            .CntFP.mcntFPstrB_NAME(C_F終了) = "終了"
            .CntFP.mcntFPcolBColor(C_F終了) = Color.LightCoral
            .CntFP.mcntFPcolFColor(C_F終了) = Color.Black
            '   不使用
            .CntFP.mcntFPintF_FUNC(C_F中止) = False
            .CntFP.mcntFPstrL_NAME(C_F中止) = "F3"
            .CntFP.mcntFPstrB_NAME(C_F中止) = "中止"
            .CntFP.mcntFPcolBColor(C_F中止) = Color.LightPink
            .CntFP.mcntFPcolFColor(C_F中止) = Color.Red


            .CntFP.mcntFPintF_FUNC(C_F印刷) = True
            .CntFP.mcntFPstrL_NAME(C_F印刷) = "F5"
            .CntFP.mcntFPstrB_NAME(C_F印刷) = "表示"
            .CntFP.mcntFPcolBColor(C_F印刷) = gcolB表示
            .CntFP.mcntFPcolFColor(C_F印刷) = gcolF表示

            .CntFP.mcntFPintF_FUNC(C_F即印刷) = True
            .CntFP.mcntFPstrL_NAME(C_F即印刷) = "F6"
            .CntFP.mcntFPstrB_NAME(C_F即印刷) = "即印字"
            .CntFP.mcntFPcolBColor(C_F即印刷) = gcolB即印字
            .CntFP.mcntFPcolFColor(C_F即印刷) = gcolF即印字

            .CntFP.mcntFPintF_FUNC(C_FＰＤＦ) = True
            .CntFP.mcntFPstrL_NAME(C_FＰＤＦ) = "F7"
            .CntFP.mcntFPstrB_NAME(C_FＰＤＦ) = "ＰＤＦ"
            .CntFP.mcntFPcolBColor(C_FＰＤＦ) = gcolBＰＤＦ
            .CntFP.mcntFPcolFColor(C_FＰＤＦ) = gcolFＰＤＦ

            .CntFP.mcntFPintF_FUNC(C_FＣＳＶ) = True
            .CntFP.mcntFPstrL_NAME(C_FＣＳＶ) = "F8"
            .CntFP.mcntFPstrB_NAME(C_FＣＳＶ) = "ＣＳＶ"
            .CntFP.mcntFPcolBColor(C_FＣＳＶ) = gcolBＣＳＶ
            .CntFP.mcntFPcolFColor(C_FＣＳＶ) = gcolFＣＳＶ

            .CntFP.mcntFPintF_FUNC(C_F担当) = False
            .CntFP.mcntFPstrL_NAME(C_F担当) = "F1 "
            .CntFP.mcntFPstrB_NAME(C_F担当) = "担当者"
            .CntFP.mcntFPcolBColor(C_F担当) = Color.LightGray
            .CntFP.mcntFPcolFColor(C_F担当) = Color.Black

            '   不使用
            .CntFP.mcntFPintF_FUNC(C_F設定) = False
            .CntFP.mcntFPstrL_NAME(C_F設定) = "F5 "
            .CntFP.mcntFPstrB_NAME(C_F設定) = "設定"
            .CntFP.mcntFPcolBColor(C_F設定) = Color.LightGray
            .CntFP.mcntFPcolFColor(C_F設定) = Color.Black


            ' Copies the 24 display flags into Fkey first. The lines below then force keys 1,
            ' 3, 5-8, 13 and 17 on, including F3, F13 and F17, which are marked unused for
            ' display.
            For i = 1 To 24
                .Fkey(i) = .CntFP.mcntFPintF_FUNC(i)
            Next

            .CntFP.cntsubFP_Disp(1)

            .mblnChk_Cancel = False

            ' Re-renders the header with the operator number padded to five digits, so 42 now
            ' shows as "00042" instead of "42".
            .CntHP.mcntHP_NAME(8) = Format(glngIni担当者, "00000")
            .CntHP.mcntHP_Disp()

            .Fkey(C_F終了) = True
            .Fkey(C_F中止) = True
            .Fkey(C_F印刷) = True
            .Fkey(C_F即印刷) = True
            .Fkey(C_FＰＤＦ) = True
            .Fkey(C_FＣＳＶ) = True

            .Fkey(C_F担当) = True
            .Fkey(C_F設定) = True
            .subFkey_Function()

            '-----印字エリア特殊対応（初期表示）
            '-----
            '   店舗=99999,全体の時全てON
            If gintIni処理店舗 = 99999 Then
                ' Both branches turn on the first two flags of check group 1; only the third flag
                ' depends on whether gintIni処理店舗 is 99999.
                .gudtチェックボックス項目Data(C_チェック1).mblnchkNm1_Chk = True        '//***diviALL
                .gudtチェックボックス項目Data(C_チェック1).mblnchkNm2_Chk = True        '//***Btn_6
                .gudtチェックボックス項目Data(C_チェック1).mblnchkNm3_Chk = True        '//***Btn_7
            Else
                .gudtチェックボックス項目Data(C_チェック1).mblnchkNm1_Chk = True        '//***diviALL
                .gudtチェックボックス項目Data(C_チェック1).mblnchkNm2_Chk = True        '//***Btn_6
                .gudtチェックボックス項目Data(C_チェック1).mblnchkNm3_Chk = False       '//***Btn_7
            End If

            .gudtラジオボックス項目Data(C_ラジオ1).mblnchkNm1_Chk = True

            ' Must run after the arrays are shared with the dialog, because it writes into the
            ' dialog's radio data.
            Call subCommand_処理()
            ' ShowDialog blocks until the dialog closes; only then does this form enable itself
            ' and close.
            .ShowDialog()
            ' Mono は使用不可 (Enabled = False) のフォームを Close しないので、閉じる前に使用可にする。
            Me.Enabled = True
            Me.Close()
        End With


    End Sub

    ''' <summary>
    ''' Acts only when radio group 2 has mintFlag = 1. The first command-line value picks one of
    ''' that group's six flags: values 1 to 5 set flags 1 to 5, while 0, a missing value, a
    ''' non-numeric value or any other number sets flag 6. For example, "3" sets mblnchkNm3_Chk, and
    ''' "abc" or "7" sets mblnchkNm6_Chk. Flags are only ever set to True here and never cleared.
    ''' </summary>
    Private Sub subCommand_処理()

        With gFrmプリント範囲
            '--------------------------------------------
            '   コマンドライン無 
            '--------------------------------------------
            If .gudtラジオボックス項目Data(C_ラジオ2).mintFlag = 1 Then
                If gudtCommandData(1).mstrConnand = Nothing Then
                    '値が取得できない時
                    .gudtラジオボックス項目Data(C_ラジオ2).mblnchkNm6_Chk = True        '//***Btn_6
                Else
                    If IsNumeric(gudtCommandData(1).mstrConnand) = False Then
                        '取得できた値が数値ではない時
                        .gudtラジオボックス項目Data(C_ラジオ2).mblnchkNm6_Chk = True        '//***Btn_6
                    Else
                        '数値の時
                        Select Case CInt(gudtCommandData(1).mstrConnand)
                            Case 0      '（定番）
                                .gudtラジオボックス項目Data(C_ラジオ2).mblnchkNm6_Chk = True        '//***Btn_6
                            Case 1      '（バラエティ）
                                .gudtラジオボックス項目Data(C_ラジオ2).mblnchkNm1_Chk = True
                            Case 2      '（特売）
                                .gudtラジオボックス項目Data(C_ラジオ2).mblnchkNm2_Chk = True
                            Case 3      '（得意先・催し）
                                .gudtラジオボックス項目Data(C_ラジオ2).mblnchkNm3_Chk = True
                            Case 4      '（クラス）
                                .gudtラジオボックス項目Data(C_ラジオ2).mblnchkNm4_Chk = True
                            Case 5      '（委託）
                                .gudtラジオボックス項目Data(C_ラジオ2).mblnchkNm5_Chk = True
                            Case Else
                                '該当なし
                                .gudtラジオボックス項目Data(C_ラジオ2).mblnchkNm6_Chk = True        '//***Btn_6
                        End Select
                    End If
                End If
            End If
        End With

    End Sub

    ''' <summary>
    ''' Joins the startup folder and mstr画面定義_File by plain concatenation, deserializes the file as
    ''' Shift_JIS into mXml画面定義, then copies it into the item arrays. If there is no file,
    ''' subXML_NoFile supplies the definition and the same copy step runs. On any exception, message
    ''' 90/90 is shown if it is found, the reader is closed and the form closes.
    ''' </summary>
    Private Sub subXml_画面定義_Read()

        '------------------------------------------------------------------------------
        '<<<Xml_読込PATH>>>
        '------------------------------------------------------------------------------
        mstrXml画面定義_File = gstrAPL_PATH & mstr画面定義_File

        If File.Exists(mstrXml画面定義_File) = True Then
            Dim sr As New StreamReader(mstrXml画面定義_File, Shift_JIS)

            Try
                mXml画面定義 = serializer.Deserialize(sr)
                ' Closed right after deserializing; if subXml_to_項目Data then throws, the catch
                ' closes the reader again, which StreamReader allows.
                sr.Close()
                subXml_to_項目Data()

            Catch ex As Exception

                With gobjCommDB
                    ' The message text is shown only when FncGET_MSG finds it; the reader is
                    ' closed and the form closes either way.
                    If .FncGET_MSG(90, 90) Then
                        MsgBox(.mstrMsg_1)
                    End If
                End With

                sr.Close()
                Me.Close()
                Exit Sub
            End Try
        Else

            Call subXML_NoFile()
            Call subXml_to_項目Data()
        End If


    End Sub

#End Region

End Class
