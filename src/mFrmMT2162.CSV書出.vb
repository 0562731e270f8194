' Builds a name lookup table, gathers one quarter's sales data, and writes a CSV report's title
' line and column heading row. subGetSnameNM gives gdtbSname a composite MAIN/SUB primary key and
' fills it; fnc名称取得 reads from that table, so the table must be prepared before any heading is
' built. sub4半期ﾃﾞｰﾀ取得 runs two database passes, each followed by its own table-loading routine,
' and steps the progress bar on gFrmプリント範囲 between them. subＣＳＶ書出処理 gets a target file from
' gobjCommDB, then writes the title line through fncCSV_Write_Head, which writes the heading row
' through fncCSV_Write_Title before data items are written.
Option Strict Off
Option Explicit On

Imports System.Data.OracleClient
Imports NnsTextBox
Imports Frm集計明細
Imports Frm集計合計
Imports Frmプリント範囲

Partial Public Class mFrmMT2162
	Inherits System.Windows.Forms.Form
	'XMLﾌｧｲﾙ
    Private mstr画面定義_File As String = "\INI\MT2162_会計売上詳細表.xml" 'XMLﾌｧｲﾙ名
    Private Shift_JIS As System.Text.Encoding = System.Text.Encoding.GetEncoding("Shift_JIS")
	Public mXml画面定義 As New XmlData                         'XMLﾌｧｲﾙ用構造体
    Private serializer As New System.Xml.Serialization.XmlSerializer(GetType(XmlData)) 'XML出力用の変数
	''' <summary>
	''' Running record count; sub4半期ﾃﾞｰﾀ取得 adds to it and never resets it, so repeated calls keep
	''' accumulating.
	''' </summary>
	Private mdecRec_Cnt As Decimal = 0								'処理件数
	Private mdecRec_Cnt_M As Decimal = 0							'処理件数(店舗毎)
	Private mdecRec_Cnt_T As Decimal = 0							'処理件数(合計)
	Private mcmdMate As New OracleCommand
	''' <summary>
	''' Result table whose row count is added to mdecRec_Cnt once the main-data pass has been
	''' loaded.
	''' </summary>
	Private mudtOutTable_1 As New DataTable
    Private mintInitFlag As Integer = 0
    Private mintInitFlag_Sub As Integer = 0

    Private mintTenpo As Integer = 0                                '店舗
    Private mintRegno As Integer = 0
    Private mintDenp As Integer = 0

	'========================================================================================
	'①　合計準備
	'========================================================================================
	Private Sub subGetSnameNM()
		' Two key columns form the composite primary key, in MAIN then SUB order; fnc名称取得 must
		' build its search key in that same order.
		Dim Key(1) As DataColumn

		'ｷｰをｾｯﾄ
		Key(0) = gdtbSname.Columns.Add("MAIN", Type.GetType("System.Int32"))
		Key(1) = gdtbSname.Columns.Add("SUB", Type.GetType("System.Int64"))
		' Setting the primary key is what makes Rows.Find usable and rejects duplicate MAIN/SUB
		' pairs. Because the columns are added here without checking, running this routine a
		' second time on the same table raises a duplicate-column exception, so it runs once per
		' table.
		gdtbSname.PrimaryKey = Key

		'ＮＭ
		gdtbSname.Columns.Add("NM", Type.GetType("System.String"))

		'ｸﾗｽ呼
		With gobjSname
			' The company code is set on the shared object before gdtbSname, which now has the key
			' and NM columns, is passed to the fill call.
			.mintKaisya = gintIni会社
			.fncSQL_DataTable_Index_Get(gdtbSname)
		End With

	End Sub

	'========================================================================================
	' 機能      : Function 名称取得(int MAIN, int SUB)
	'
	' 返り値    : 文字列      名称
	'
	' 機能説明  : 社内コード名称を取得する
	'
	' 引数      : int MAIN   ,IN :　MAIN Code
	'             int Sub    ,IN :  Sub Code
	'
	'========================================================================================
	Private Function fnc名称取得(ByVal intMain As Integer, ByVal intSub As Integer) As String
		' Key values go in primary-key order: element 0 matches MAIN and element 1 matches SUB.
		Dim Key(1) As Object
		Dim drSELECT As DataRow
		Dim strNM As String = ""

		Key(0) = intMain
		Key(1) = intSub

		' Find returns Nothing when no row has this MAIN/SUB pair.
		drSELECT = gdtbSname.Rows.Find(Key)

		' On a miss, the name becomes the text of message 87. If that message also cannot be
		' fetched, the result stays "", so a heading built from fnc名称取得(25, 1) would read
		' "純売上＿＿回数".
		If drSELECT Is Nothing Then
			With gobjCommDB
				If .FncGET_MSG(87, 87) = True Then
					strNM = .mstrMsg_1
				End If
			End With
		Else
			' The Object-to-String conversion is implicit here, which Option Strict Off permits.
			strNM = drSELECT.Item("NM")
		End If

		Return (strNM)
	End Function

	'========================================================================================
	'④　DBﾃﾞｰﾀ取得(半期分)
	'========================================================================================
	Public Sub sub4半期ﾃﾞｰﾀ取得()

		' All progress output goes through CntFP. Within this method slot 1 of mcntFPintPbar steps
		' through 2, 3, 4 and 5, and cntsubFP_Disp(6) redisplays the bar after each change.
		With gFrmプリント範囲
			'④>>'Progress Bar 表示
			.CntFP.mcntFPintPbar(1) = 2
			Call .CntFP.cntsubFP_Disp(6)
			'<<④
			glngSearchFromS_date = gobj日付管理.mintStart４半日付
			glngSearchToS_date = gobj日付管理.mintEnd４半日付

			'④>>
			Call subDBﾃﾞｰﾀ取得(2)								'DBﾃﾞｰﾀ取得(純売上、その他)
			'<<④

            '-----------------------------------------------------------------------------
            '④       4半期データをデータテーブルに格納する
            '-----------------------------------------------------------------------------
            Call subdtbData_To_dtbNebik_Syori()

			'④>>'Progress Bar 表示
		    .CntFP.mcntFPintPbar(1) = 3
		    Call .CntFP.cntsubFP_Disp(6)
		    '<<④

            .CntFP.mcntFPintPbar(1) = 4
            Call .CntFP.cntsubFP_Disp(6) '④

			'-----------------------------------------------------------------------------
			'④       DBデータ取得
			'-----------------------------------------------------------------------------
			Call subDBﾃﾞｰﾀ取得(1)							'DBﾃﾞｰﾀ取得(純売上、その他以外)

			'-----------------------------------------------------------------------------
			'④       4半期データをデータテーブルに格納する2
			'-----------------------------------------------------------------------------
			Call subdtbData_To_dtbMain_Syori()

			' The count is taken after both loads have run, so it reflects the table as the final
			' load step left it.
			mdecRec_Cnt = mdecRec_Cnt + mudtOutTable_1.Rows.Count

			'④>>'Progress Bar 表示
		    .CntFP.mcntFPintPbar(1) = 5
		    Call .CntFP.cntsubFP_Disp(6)
		    '<<④
		End With


	End Sub

    '========================================================================================
	'④　CSV書出処理
	'========================================================================================
    Private Sub subＣＳＶ書出処理() '④

        Dim intStatus As Integer

        ' Message 26 is shown through the progress display (mode 5) before the file dialog runs.
        ' If the message can't be fetched, the previous text stays.
        With gobjCommDB
            If .FncGET_MSG(26, 26) = True Then
                gFrmプリント範囲.CntFP.mcntFPstrMsg = .mstrMsg_1 '④
            End If
        End With
        Call gFrmプリント範囲.CntFP.cntsubFP_Disp(5) '④

        gobjCommDB.mstrCSV_Write_Title = Replace(Replace(gHeaderTitle, "　", ""), " ", "") & "ＣＳＶ書出し"
        ' A setting of 1 reuses the folder remembered from the last successful write, which is
        ' stored only after both writes below succeed.
        If gintIniCSV_WRITE_Last = 1 Then
            gobjCommDB.mstrCSV_Write_Path = gstrIniCSV_WRITE_PATHLast
        Else
            gobjCommDB.mstrCSV_Write_Path = gstrIniCSV_WRITE_PATH
        End If

        ' The default file name is the space-stripped title, an underscore, the program ID and
        ' ".csv".
        gobjCommDB.mstrCSV_Write_Name = Replace(Replace(gHeaderTitle, "　", ""), " ", "") & "_" & gstrPGMID & ".csv"

        gobjCommDB.mstrCSV_Write_Filter = "CSVファイル(*.csv)|*.CSV"
        gobjCommDB.mstrCSV_Write_Filter_Chk = ".CSV"

        ' The write setup call leaves its outcome in mintCSV_Write_Status, which selects the
        ' branch below.
        gobjCommDB.pfcCSV_Write_Main()

        intStatus = gobjCommDB.mintCSV_Write_Status

        ' Status 0 goes on to writing. Statuses 1 and 2 show messages 21 and 22, and any other
        ' value shows message 20, all through the progress display.
        Select Case intStatus
            Case 0

                ' Data items are written only if the title and heading lines both succeed. On
                ' failure fncCSV_Write_Head has already shown its own message box, and nothing
                ' more happens here.
                If fncCSV_Write_Head() = True Then
                    If fncCSV_Write_Item() = True Then '④

                        With gobjCommDB
                            If .FncGET_MSG(27, 27) = True Then
                                gFrmプリント範囲.CntFP.mcntFPstrMsg = .mstrMsg_1 '④
                            End If
                        End With
                        Call gFrmプリント範囲.CntFP.cntsubFP_Disp(5) '④

                        ' The chosen path is remembered only after the head and item writes
                        ' succeed, for the next run when the reuse setting is 1.
                        gstrIniCSV_WRITE_PATHLast = gobjCommDB.mstrCSV_Write_Path

                    End If
                End If

            Case 1

                With gobjCommDB
                    If .FncGET_MSG(21, 21) = True Then
                        gFrmプリント範囲.CntFP.mcntFPstrMsg = .mstrMsg_1 '④
                    End If
                    Call gFrmプリント範囲.CntFP.cntsubFP_Disp(5) '④

                End With

            Case 2

                With gobjCommDB
                    If .FncGET_MSG(22, 22) = True Then
                        gFrmプリント範囲.CntFP.mcntFPstrMsg = .mstrMsg_1 '④
                    End If
                    Call gFrmプリント範囲.CntFP.cntsubFP_Disp(5) '④

                End With

            Case Else

                With gobjCommDB
                    If .FncGET_MSG(20, 20) = True Then
                        gFrmプリント範囲.CntFP.mcntFPstrMsg = .mstrMsg_1 '④
                    End If
                    Call gFrmプリント範囲.CntFP.cntsubFP_Disp(5) '④

                End With

        End Select

    End Sub
    '========================================================================================
    '⑤－２　ＣＳＶ書込（ＣＳＶタイトル編集）
    '========================================================================================
    Private Function fncCSV_Write_Head() As Boolean

        Dim strOutBuff As String = ""

        ' gintRbnFlag2 picks the period label: 1 日次, 2 週, 3 月次, 4 4半期, 5 年次, 6 期間. For example,
        ' flag 3 with title "会計売上詳細表" gives "会計売上詳細表(月次)(" & gstrPGMID & ")" followed by CRLF. Any
        ' other value leaves the buffer as "".
        Select Case gintRbnFlag2
            Case 1
                strOutBuff = Replace(Replace(gHeaderTitle, "　", ""), " ", "") & "(日次)(" & gstrPGMID & ")" & vbCrLf
            Case 2
                strOutBuff = Replace(Replace(gHeaderTitle, "　", ""), " ", "") & "(週)(" & gstrPGMID & ")" & vbCrLf
            Case 3
                strOutBuff = Replace(Replace(gHeaderTitle, "　", ""), " ", "") & "(月次)(" & gstrPGMID & ")" & vbCrLf
            Case 4
                strOutBuff = Replace(Replace(gHeaderTitle, "　", ""), " ", "") & "(4半期)(" & gstrPGMID & ")" & vbCrLf
            Case 5
                strOutBuff = Replace(Replace(gHeaderTitle, "　", ""), " ", "") & "(年次)(" & gstrPGMID & ")" & vbCrLf
            Case 6
                strOutBuff = Replace(Replace(gHeaderTitle, "　", ""), " ", "") & "(期間)(" & gstrPGMID & ")" & vbCrLf
        End Select


        'ダミーの会社
        If gobjCommDB.pfcCSV_Write_Item(gstrPGMID, False, strOutBuff) = True Then
            ' The heading row is attempted only after the title line succeeds. Either failure
            ' returns False, so the caller skips the item write.
            If fncCSV_Write_Title() = True Then
                Return True
            Else
                Return False
            End If
        Else
            ' This failure path shows message 20 in a message box rather than on the progress
            ' form.
            With gobjCommDB
                If .FncGET_MSG(20, 20) = True Then
                    MsgBox(.mstrMsg_1)
                End If
            End With
            Return False
        End If
    End Function

    '========================================================================================
    '⑤－３　ＣＳＶ書込（タイトル）
    '========================================================================================
    Private Function fncCSV_Write_Title() As Boolean

        Dim strOutBuff As String

        ' The heading row is one comma-joined string in which every field, including the last,
        ' ends with a comma. It holds 110 columns at minimum, 111 with the 売掛入金 column, and up to
        ' 119 with the eight cancel/void columns.
        strOutBuff = "店舗,店舗名称,ﾚｼﾞ番号,ﾚｼﾞ名称,"

        '明細
        strOutBuff = strOutBuff & "純売上＿総売上＿回数,純売上＿総売上＿金額,純売上＿返品＿回数,純売上＿返品＿金額,"

        'テンダー名称.
        strOutBuff = strOutBuff & "純売上＿" & fnc名称取得(25, 1) & "＿回数,純売上＿" & fnc名称取得(25, 1) & "＿金額,"
        strOutBuff = strOutBuff & "純売上＿" & fnc名称取得(25, 2) & "＿回数,純売上＿" & fnc名称取得(25, 2) & "＿金額,"
        strOutBuff = strOutBuff & "純売上＿" & fnc名称取得(25, 3) & "＿回数,純売上＿" & fnc名称取得(25, 3) & "＿金額,"
        strOutBuff = strOutBuff & "純売上＿" & fnc名称取得(25, 4) & "＿回数,純売上＿" & fnc名称取得(25, 4) & "＿金額,"
        strOutBuff = strOutBuff & "純売上＿" & fnc名称取得(25, 5) & "＿回数,純売上＿" & fnc名称取得(25, 5) & "＿金額,"

        strOutBuff = strOutBuff & "純売上＿" & fnc名称取得(26, 1) & "＿回数,純売上＿" & fnc名称取得(26, 1) & "＿金額,"
        strOutBuff = strOutBuff & "純売上＿" & fnc名称取得(26, 2) & "＿回数,純売上＿" & fnc名称取得(26, 2) & "＿金額,"
        strOutBuff = strOutBuff & "純売上＿" & fnc名称取得(26, 3) & "＿回数,純売上＿" & fnc名称取得(26, 3) & "＿金額,"
        strOutBuff = strOutBuff & "純売上＿" & fnc名称取得(26, 4) & "＿回数,純売上＿" & fnc名称取得(26, 4) & "＿金額,"
        strOutBuff = strOutBuff & "純売上＿" & fnc名称取得(26, 5) & "＿回数,純売上＿" & fnc名称取得(26, 5) & "＿金額,"


        strOutBuff = strOutBuff & "純売上＿総売上額＿金額,"
        strOutBuff = strOutBuff & "純売上＿消費税＿金額,"
        strOutBuff = strOutBuff & "純売上＿純売上＿金額,"

        'テンダー名称.
        strOutBuff = strOutBuff & "テンダー＿" & fnc名称取得(7, 1) & "＿回数,テンダー＿" & fnc名称取得(7, 1) & "＿金額,"
        strOutBuff = strOutBuff & "テンダー＿" & fnc名称取得(7, 2) & "＿回数,テンダー＿" & fnc名称取得(7, 2) & "＿金額,"
        strOutBuff = strOutBuff & "テンダー＿" & fnc名称取得(7, 3) & "＿回数,テンダー＿" & fnc名称取得(7, 3) & "＿金額,"
        strOutBuff = strOutBuff & "テンダー＿" & fnc名称取得(7, 4) & "＿回数,テンダー＿" & fnc名称取得(7, 4) & "＿金額,"
        strOutBuff = strOutBuff & "テンダー＿" & fnc名称取得(7, 5) & "＿回数,テンダー＿" & fnc名称取得(7, 5) & "＿金額,"
        strOutBuff = strOutBuff & "テンダー＿" & fnc名称取得(7, 6) & "＿回数,テンダー＿" & fnc名称取得(7, 6) & "＿金額,"
        strOutBuff = strOutBuff & "テンダー＿" & fnc名称取得(7, 7) & "＿回数,テンダー＿" & fnc名称取得(7, 7) & "＿金額,"
        strOutBuff = strOutBuff & "テンダー＿" & fnc名称取得(7, 8) & "＿回数,テンダー＿" & fnc名称取得(7, 8) & "＿金額,"
        strOutBuff = strOutBuff & "テンダー＿" & fnc名称取得(7, 9) & "＿回数,テンダー＿" & fnc名称取得(7, 9) & "＿金額,"
        strOutBuff = strOutBuff & "テンダー＿" & fnc名称取得(7, 10) & "＿回数,テンダー＿" & fnc名称取得(7, 10) & "＿金額,"

        strOutBuff = strOutBuff & "在高＿精算回数,"
        strOutBuff = strOutBuff & "在高＿現金＿金額,"

        ' When gintDkubn30 is 1, one extra 在高 column appears here. Otherwise it is omitted, and
        ' every later column sits one position further left.
        If gintDkubn30 = 1 Then
            strOutBuff = strOutBuff & "在高＿売掛入金＿金額,"
        End If

        strOutBuff = strOutBuff & "在高＿準備金＿金額,"
        strOutBuff = strOutBuff & "在高＿回収金＿金額,"
        strOutBuff = strOutBuff & "在高＿過不足金＿金額,"

        'レジ入金項目
        strOutBuff = strOutBuff & "入金＿" & fnc名称取得(23, 1) & "＿回数,入金＿" & fnc名称取得(23, 1) & "＿金額,"
        strOutBuff = strOutBuff & "入金＿" & fnc名称取得(23, 2) & "＿回数,入金＿" & fnc名称取得(23, 2) & "＿金額,"
        strOutBuff = strOutBuff & "入金＿" & fnc名称取得(23, 3) & "＿回数,入金＿" & fnc名称取得(23, 3) & "＿金額,"
        strOutBuff = strOutBuff & "入金＿" & fnc名称取得(23, 4) & "＿回数,入金＿" & fnc名称取得(23, 4) & "＿金額,"
        strOutBuff = strOutBuff & "入金＿" & fnc名称取得(23, 5) & "＿回数,入金＿" & fnc名称取得(23, 5) & "＿金額,"
        strOutBuff = strOutBuff & "入金＿" & fnc名称取得(23, 6) & "＿回数,入金＿" & fnc名称取得(23, 6) & "＿金額,"
        strOutBuff = strOutBuff & "入金＿" & fnc名称取得(23, 7) & "＿回数,入金＿" & fnc名称取得(23, 7) & "＿金額,"
        strOutBuff = strOutBuff & "入金＿" & fnc名称取得(23, 8) & "＿回数,入金＿" & fnc名称取得(23, 8) & "＿金額,"
        strOutBuff = strOutBuff & "入金＿" & fnc名称取得(23, 9) & "＿回数,入金＿" & fnc名称取得(23, 9) & "＿金額,"
        strOutBuff = strOutBuff & "入金＿" & fnc名称取得(23, 10) & "＿回数,入金＿" & fnc名称取得(23, 10) & "＿金額,"

        'レジ出金項目
        strOutBuff = strOutBuff & "出金＿" & fnc名称取得(24, 1) & "＿回数,出金＿" & fnc名称取得(24, 1) & "＿金額,"
        strOutBuff = strOutBuff & "出金＿" & fnc名称取得(24, 2) & "＿回数,出金＿" & fnc名称取得(24, 2) & "＿金額,"
        strOutBuff = strOutBuff & "出金＿" & fnc名称取得(24, 3) & "＿回数,出金＿" & fnc名称取得(24, 3) & "＿金額,"
        strOutBuff = strOutBuff & "出金＿" & fnc名称取得(24, 4) & "＿回数,出金＿" & fnc名称取得(24, 4) & "＿金額,"
        strOutBuff = strOutBuff & "出金＿" & fnc名称取得(24, 5) & "＿回数,出金＿" & fnc名称取得(24, 5) & "＿金額,"
        strOutBuff = strOutBuff & "出金＿" & fnc名称取得(24, 6) & "＿回数,出金＿" & fnc名称取得(24, 6) & "＿金額,"
        strOutBuff = strOutBuff & "出金＿" & fnc名称取得(24, 7) & "＿回数,出金＿" & fnc名称取得(24, 7) & "＿金額,"
        strOutBuff = strOutBuff & "出金＿" & fnc名称取得(24, 8) & "＿回数,出金＿" & fnc名称取得(24, 8) & "＿金額,"
        strOutBuff = strOutBuff & "出金＿" & fnc名称取得(24, 9) & "＿回数,出金＿" & fnc名称取得(24, 9) & "＿金額,"
        strOutBuff = strOutBuff & "出金＿" & fnc名称取得(24, 10) & "＿回数,出金＿" & fnc名称取得(24, 10) & "＿金額,"


        ' Fixed tax, productivity and point columns follow; they need no name lookup.
        strOutBuff = strOutBuff & "消費税計算＿総額課税＿税抜売上,消費税計算＿総額課税＿税金額,消費税計算＿総額課税＿税込額,"

        strOutBuff = strOutBuff & "消費税計算＿非課税＿税抜売上,消費税計算＿非課税＿税金額,消費税計算＿非課税＿税込額,"

        strOutBuff = strOutBuff & "生産性分析＿税抜売上,生産性分析＿売上点数,生産性分析＿客数,生産性分析＿客単価,生産性分析＿平均単価,"

        strOutBuff = strOutBuff & "ポイント分析＿還元,ポイント分析＿加算,ポイント分析＿調整,"

        ' When gintIni取消中止 is 1, four count/amount pairs are added, which is 8 columns. Each label
        ' comes from report header slot C_ヘッダー4, and an empty label falls back to the built-in
        ' one. For example, an empty mstrHeaderNm1 gives "中止(売上)_回数,中止(売上)_金額,". These columns use
        ' a half-width "_" separator, unlike the full-width "＿" used elsewhere.
        If gintIni取消中止 = 1 Then
            With gudt帳票ヘッダー項目Data(C_ヘッダー4)
                If .mstrHeaderNm1 = "" Then
                    strOutBuff = strOutBuff & "中止(売上)_回数,"
                    strOutBuff = strOutBuff & "中止(売上)_金額,"
                Else
                    strOutBuff = strOutBuff & .mstrHeaderNm1 & "_回数,"
                    strOutBuff = strOutBuff & .mstrHeaderNm1 & "_金額,"
                End If

                If .mstrHeaderNm2 = "" Then
                    strOutBuff = strOutBuff & "中止(返品)_回数,"
                    strOutBuff = strOutBuff & "中止(返品)_金額,"
                Else
                    strOutBuff = strOutBuff & .mstrHeaderNm2 & "_回数,"
                    strOutBuff = strOutBuff & .mstrHeaderNm2 & "_金額,"
                End If

                If .mstrHeaderNm3 = "" Then
                    strOutBuff = strOutBuff & "取消(売上)_回数,"
                    strOutBuff = strOutBuff & "取消(売上)_金額,"
                Else
                    strOutBuff = strOutBuff & .mstrHeaderNm3 & "_回数,"
                    strOutBuff = strOutBuff & .mstrHeaderNm3 & "_金額,"
                End If

                If .mstrHeaderNm4 = "" Then
                    strOutBuff = strOutBuff & "取消(返品)_回数,"
                    strOutBuff = strOutBuff & "取消(返品)_金額,"
                Else
                    strOutBuff = strOutBuff & .mstrHeaderNm4 & "_回数,"
                    strOutBuff = strOutBuff & .mstrHeaderNm4 & "_金額,"
                End If
            End With

        End If

        'ダミーの会社
        If gobjCommDB.pfcCSV_Write_Item(gstrPGMID, True, strOutBuff) = True Then
            Return True
        Else
            With gobjCommDB
                If .FncGET_MSG(20, 20) = True Then
                    MsgBox(.mstrMsg_1)
                End If
            End With
            Return False
        End If

    End Function

End Class
