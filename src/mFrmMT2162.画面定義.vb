' Builds the screen and report definition for the form as comma-separated rows held in mXml画面定義,
' and converts those rows into the global item, check-box, radio-box, report-header and command
' arrays. subXML_NoFile fills every row with defaults and serializes the object to
' mstrXml画面定義_File in Shift_JIS. subXml_to_項目Data reads whatever mXml画面定義 holds, so it must run
' only after that object is populated, whether from the file or from the defaults. Each row is
' split on commas and handed to a converter that reads fixed positions. Position 0 is always
' skipped, so field numbering starts at 1. Option Strict Off lets the text fields be assigned
' straight to numeric and Boolean members.
Option Strict Off
Option Explicit On
Partial Public Class mFrmMT2162
	Inherits System.Windows.Forms.Form

	'
	' * 機能      : XMLファイルがない場合にデフォルト値を書き込む処理
	' *
	' * 返り値    : なし
	' *
	' * 機能説明  : 
	' *
	' * 備考      : 
	' *
	Private Sub subXML_NoFile()
		'Dummy,Name           ,Flag,Key,PosX,PosY,Inde,Tabs,Home,Order,Note,NoteContents          ,ToTxtFlag,InitFrom,     InitTo       ,NnsMaxByte,CopyFlag,Memo1                                                      ,Meno2             ,
		mXml画面定義.Xml名称 = "Dummy,Name           ,Flag,Key,PosX,PosY,Inde,Tabs,Home,Order,Note,NoteContents          ,ToTxtFlag,InitFrom,     InitTo       ,NnsMaxByte,CopyFlag,Memo1                                                      ,Meno2             ,"
		' The title row goes through the same converter as the input fields, so it must keep the
		' same 19-column layout as the commented header. Its Home column is 0999, which the
		' converter stores as 999.
		mXml画面定義.Xmlタイトル = "Dummy,           ,0001,000,0000,0000,0000,0000,0999,00000,0000,                      ,000000000,0000000000000,0000000000000,0000000000,00000000,会 計 売 上 詳 細 表                                    ,                  ,"
        ' Traced through sub各項目定義変換処理: element 1 "店舗コード*:   " becomes the name, spaces included.
        ' "0001" gives Flag 1 and "003" gives Key 3. InitTo "0000000099999" becomes 99999 and
        ' NnsMaxByte "0000000005" becomes 5. The trailing comma adds an empty element 19, which is
        ' never read.
        mXml画面定義.Xml店舗 = "Dummy,店舗コード*:   ,0001,003,0270,0124,0001,0001,0003,00001,0000,店舗                  ,000000001,0000000000000,0000000099999,0000000005,00000001,店舗を設定してください。　０－９９９９９                   ,                  ,"

        mXml画面定義.Xml年月 = "Dummy,基準年月*:     ,0001,000,0270,0176,0002,0001,0900,00000,0002,年月                  ,000000001,0000000000000,0000000999999,0000000008,00000000,年月を設定してください。                                   ,                  ,"
        mXml画面定義.Xml日付 = "Dummy,基準日付*:     ,0001,001,0270,0202,0003,0001,0900,00000,0002,日付                  ,000000000,0000000000000,0000099999999,0000000007,00000000,日付を設定してください。                                   ,                  ,"
        mXml画面定義.Xml大分類 = "Dummy,大分類*:     ,0000,004,0270,0234,0000,0001,0007,00000,0000,大分類                ,000000001,0000000000000,0000000009999,0000000004,00000001,大分類を設定してください。　０－９９９９                   ,                  ,"
        mXml画面定義.Xml分類 = "Dummy,分類*:         ,0000,005,0270,0286,0000,0001,0006,00000,0000,分類                  ,000000001,0000000000000,0000000009999,0000000004,00000001,分類を設定してください。　０－９９９９                     ,                  ,"
        mXml画面定義.Xml部門 = "Dummy,部門*:         ,0000,006,0270,0336,0000,0001,0005,00001,0000,部門                  ,000000001,0000000000000,0000000009999,0000000004,00000001,部門を設定してください。　０－９９９９                     ,                  ,"
        mXml画面定義.Xml仕入先 = "Dummy,仕入先*:     ,0000,007,0270,0386,0000,0001,0008,00001,0000,仕入先                ,000000001,0000000000000,0000000999999,0000000006,00000001,仕入先を設定してください。　０－９９９９９９               ,                  ,"
        mXml画面定義.Xmlメーカー = "Dummy,メーカー*: ,0000,008,0270,0442,0000,0001,0009,00001,0000,メーカー              ,000000001,0000000000000,0000999999999,0000000009,00000001,メーカーを設定してください。　０－９９９９９９９９９       ,                  ,"
        mXml画面定義.Xml商品 = "Dummy,商品*:         ,0000,010,0270,0498,0000,0001,0101,00001,0000,商品　　              ,000000001,0000000000000,0999999999999,0000000013,00000001,商品を設定してください。　０－９９９９９９９９９           ,                  ,"
        mXml画面定義.Xml得意先 = "Dummy,得意先*:     ,0000,012,0270,0554,0000,0001,0022,00001,0000,得意先　              ,000000001,0000000000000,0999999999999,0000000013,00000001,得意先を設定してください。　０－９９９９９９９９９         ,                  ,"
        mXml画面定義.Xml担当者 = "Dummy,担当者*:   　,0000,011,0270,0234,0000,0001,0014,00001,0000,担当者　　            ,000000001,0000000000000,0000000099999,0000000005,00000001,担当者を設定してください。　０－９９９９９９９９９         ,                  ,"
        mXml画面定義.Xmlクラス = "Dummy,クラス*:   　,0000,009,0270,0498,0000,0001,0023,00001,0000,クラス　　            ,000000001,0000000000000,0000000009999,0000000004,00000001,クラスを設定してください。　０－９９９９                   ,                  ,"
        ' This row's InitTo converts to 9 and its NnsMaxByte to 1, the smallest range among these
        ' rows.
        mXml画面定義.Xml委託 = "Dummy,委託   :     　,0000,019,0270,0554,0000,0001,0999,00001,0000,委託　　　            ,000000001,0000000000000,0000000000009,0000000001,00000001,委託を設定してください。　０－９  　　               　　　,                  ,"
        mXml画面定義.Xmlレポート = "Dummy,レポート : ,0000,015,0270,0582,0000,0001,0999,00001,0000,レポート　            ,000000001,0000000000000,0000000009999,0000000004,00000001,レポート番号を設定してください。　０－９９９９  　　       ,                  ,"
        mXml画面定義.Xmlレジ = "Dummy,レジ番号 :     ,0001,020,0270,0234,0004,0001,0004,00001,0000,レジ番号　            ,000000001,0000000000000,0000000009999,0000000004,00000001,レジ番号を設定してください。　０－９９９９  　　      　　 ,                  ,"

        ' Check-box rows use a different layout from the item rows: 1 flag, 2 group caption, 3 to
        ' 6 X, Y, width and height, then six groups of flag, X, Y and caption at positions 7 to
        ' 30. Element 0, here "Use     ", is ignored.
        mXml画面定義.Xmlチェック1 = "Use     ,1,プリント店舗,270,410,590,062,1,150,024,レジ個別,1,275,024,店舗個別,1,400,024,店舗合計,0,788,024,box4    ,0,588,024,box5    ,0,588,024,box6    ,"
        ' This row carries seven box groups, but the converter reads only up to index 30. The last
        ' "box6" group, at indices 31 to 34, therefore has no effect.
        mXml画面定義.Xmlチェック2 = "使用禁止,0,プリント店舗,222,400,590,062,1,152,024,個別店舗,1,388,024,店舗合計,0,588,024,box3    ,0,788,024,box4    ,0,588,024,box5    ,0,588,024,box6    ,"

        ' This row also has one box group more than the six the converter reads, so its fields
        ' past index 30 are dropped.
        mXml画面定義.Xmlラジオ1 = "　使用禁止,0,プリント明細,220,480,590,062,1,152,024,部門別  ,1,388,024,分類別  ,0,588,024,box3    ,0,788,024,box4    ,0,588,024,box5    ,0,588,024,box6    ,"
        ' Six options sit at X 060, with Y stepping by 40 from 040 to 240. Each option's flag is
        ' 1.
        mXml画面定義.Xmlラジオ2 = "　Dummy   ,1,期間指定    ,030,114,220,300,1,060,040,日 次   ,1,060,080,週      ,1,060,120,月　次  ,1,060,160,４半期  ,1,060,200,年　次  ,1,060,240,期間指定,"


        mXml画面定義.Xml帳票ヘッダーA = "Dummy,───　純　売　上　───,項目名,回数,金額,総売上,返品,合　　計,純売上額,消費税,合　　計,───　テンダー　───,項目名,回数,金額,合　　計,───　在高　───,現金,準備金,回収金,───　入金・出金　───,項目名,回数,金額,合　　計,合　　計,───　消費税計算　───,項目名,税抜売上,税金額,税込額,,"
        mXml画面定義.Xml帳票ヘッダーB = "Dummy,総額課税,非課税,合　　計,───　生産性分析　───,税抜売上,売上点数,客　数,客単価,平均単価,───　ポイント分析　───,ポイント還元,ポイント加算,ポイント調整,過不足金,精算回数,,,,,,,,,,,,,,,,,"
        mXml画面定義.Xml帳票ヘッダーC = "Dummy,商品名称　,        ,金額　　　,　　　　　,　　　　　,          ,          ,　　　　  ,　　　　　,　　　　　,達成率　　,　　      ,,,,,,,,,,,,,,,,,,,,"
        ' Only four labels are real. The trailing commas must keep the row at 31 or more elements,
        ' and slots after the fourth label then receive empty strings.
        mXml画面定義.Xml帳票ヘッダーD = "Dummy,中止(売上),中止(返品),取消(売上),取消(返品),,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,"

        mXml画面定義.Xmlプリンター = ""

        ' The second argument False opens the file for overwrite rather than append, so every call
        ' replaces the whole definition file. Shift_JIS is the output encoding.
        Dim writer As New System.IO.StreamWriter(mstrXml画面定義_File, False, Shift_JIS)

        'XML I/O処理
        serializer.Serialize(writer, mXml画面定義)
        ' Closing flushes the buffered XML to disk and releases the file. Without it the file
        ' could stay incomplete or locked.
        writer.Close()
    End Sub

    ''' <summary>
    ''' Converts every row of mXml画面定義 into the global arrays, one fixed-index target per row. Each
    ''' row type needs the converter that matches its column layout, because a mismatch would read
    ''' the wrong positions or run past the end of the array.
    ''' </summary>
    Private Sub subXml_to_項目Data()
        gudt項目Data(0).mintHome = C_レポート

        'Xmlタイトル
        Dim strData() As String = Split(mXml画面定義.Xmlタイトル, ",")
        ' The title row is stored in slot 0 of gudt項目Data. The converter then overwrites every
        ' member it sets there, including mintHome, with values from the row.
        Call sub各項目定義変換処理(strData, 0)

        '店舗
        strData = Split(mXml画面定義.Xml店舗, ",")
        Call sub各項目定義変換処理(strData, C_店舗)

        '年月
        strData = Split(mXml画面定義.Xml年月, ",")
        Call sub各項目定義変換処理(strData, C_年月)

        '日付
        strData = Split(mXml画面定義.Xml日付, ",")
        Call sub各項目定義変換処理(strData, C_日付)

        '大分類
        strData = Split(mXml画面定義.Xml大分類, ",")
        Call sub各項目定義変換処理(strData, C_大分)

        '分類
        strData = Split(mXml画面定義.Xml分類, ",")
        Call sub各項目定義変換処理(strData, C_分類)

        '部門
        strData = Split(mXml画面定義.Xml部門, ",")
        Call sub各項目定義変換処理(strData, C_部門)

        '仕入先
        strData = Split(mXml画面定義.Xml仕入先, ",")
        Call sub各項目定義変換処理(strData, C_仕入先)

        'メーカー
        strData = Split(mXml画面定義.Xmlメーカー, ",")
        Call sub各項目定義変換処理(strData, C_メーカー)

        '商品
        strData = Split(mXml画面定義.Xml商品, ",")
        Call sub各項目定義変換処理(strData, C_商品)

        '得意先
        strData = Split(mXml画面定義.Xml得意先, ",")
        Call sub各項目定義変換処理(strData, C_得意先)

        '担当者
        strData = Split(mXml画面定義.Xml担当者, ",")
        Call sub各項目定義変換処理(strData, C_担当者)

        'クラス
        strData = Split(mXml画面定義.Xmlクラス, ",")
        Call sub各項目定義変換処理(strData, C_クラス)

        '委託
        strData = Split(mXml画面定義.Xml委託, ",")
        Call sub各項目定義変換処理(strData, C_委託)

        'レポート
        strData = Split(mXml画面定義.Xmlレポート, ",")
        Call sub各項目定義変換処理(strData, C_レポート)

        'レジ
        strData = Split(mXml画面定義.Xmlレジ, ",")
        Call sub各項目定義変換処理(strData, C_レジ)

        'チェックボックス１
        strData = Split(mXml画面定義.Xmlチェック1, ",")
        ' Check-box rows go to gudtチェックボックス項目Data at C_チェック1. They must not be passed to
        ' sub各項目定義変換処理, whose column positions differ.
        Call subチェックボックス定義変換処理(strData, C_チェック1)

        'チェックボックス２
        strData = Split(mXml画面定義.Xmlチェック2, ",")
        Call subチェックボックス定義変換処理(strData, C_チェック2)

        'ラジオボックス１プリント明細
        strData = Split(mXml画面定義.Xmlラジオ1, ",")
        Call subラジオボックス定義変換処理(strData, C_ラジオ1)

        'ラジオボックス２期間指定
        strData = Split(mXml画面定義.Xmlラジオ2, ",")
        Call subラジオボックス定義変換処理(strData, C_ラジオ2)

        '帳票ヘッダー項目定義
        'ヘッダーA
        strData = Split(mXml画面定義.Xml帳票ヘッダーA, ",")
        Call sub帳票ヘッダー項目定義変換処理(strData, C_ヘッダー1)

        'ヘッダーB
        strData = Split(mXml画面定義.Xml帳票ヘッダーB, ",")
        Call sub帳票ヘッダー項目定義変換処理(strData, C_ヘッダー2)

        'ヘッダーC
        strData = Split(mXml画面定義.Xml帳票ヘッダーC, ",")
        Call sub帳票ヘッダー項目定義変換処理(strData, C_ヘッダー3)

        'ヘッダーD
        strData = Split(mXml画面定義.Xml帳票ヘッダーD, ",")
        Call sub帳票ヘッダー項目定義変換処理(strData, C_ヘッダー4)

        'プリンター指定
        gstrPrinterNm = mXml画面定義.Xmlプリンター

        'Commandライン処理;
        strData = Split(mstrCommand, ",")
        ' The command string uses the same comma convention, but each element is stored as is,
        ' with no skipped leading field.
        Call subＣｏｍｍａｎｄ項目定義変換処理(strData)

    End Sub

    '
    ' * 機能      : Comamand項目定義変換処理
    ' *
    ' * 返り値    : なし
    ' *
    ' * 機能説明  : 
    ' *
    ' * 備考      : 
    ' *
    Private Sub subＣｏｍｍａｎｄ項目定義変換処理(ByVal strData() As String)
        ' Copies up to five command-line fields into gudtCommandData slots 1 to 5. Slot 0 is never
        ' written.
        Dim i As Integer

        For i = 0 To strData.GetUpperBound(0)
            ' Maps element i to slot i + 1. For "A,B,C", slots 1 to 3 get A, B and C, and slots 4
            ' and 5 keep their previous contents.
            Select Case i
                Case 0
                    gudtCommandData(1).mstrConnand = strData(i)
                Case 1
                    gudtCommandData(2).mstrConnand = strData(i)
                Case 2
                    gudtCommandData(3).mstrConnand = strData(i)
                Case 3
                    gudtCommandData(4).mstrConnand = strData(i)
                Case 4
                    gudtCommandData(5).mstrConnand = strData(i)
                ' A sixth or later element falls here and is dropped.
                Case Else
            End Select
        Next

    End Sub

    '
    ' * 機能      : 帳票ヘッダー項目定義変換処理
    ' *
    ' * 返り値    : なし
    ' *
    ' * 機能説明  : 
    ' *
    ' * 備考      : 
    ' *
    Private Sub sub帳票ヘッダー項目定義変換処理(ByVal strData() As String, ByVal intI As Integer)
        ' Copies header labels 1 to 30 into one gudt帳票ヘッダー項目Data entry. The array must have at
        ' least 31 elements, or indexing throws IndexOutOfRangeException.
        Dim i As Integer

        i = intI

        ' Element 0 is the placeholder column, so mstrHeaderNm1 takes element 1. Labels are stored
        ' untrimmed, including full-width spaces used for alignment.
        gudt帳票ヘッダー項目Data(i).mstrHeaderNm1 = strData(1)
        gudt帳票ヘッダー項目Data(i).mstrHeaderNm2 = strData(2)
        gudt帳票ヘッダー項目Data(i).mstrHeaderNm3 = strData(3)
        gudt帳票ヘッダー項目Data(i).mstrHeaderNm4 = strData(4)
        gudt帳票ヘッダー項目Data(i).mstrHeaderNm5 = strData(5)
        gudt帳票ヘッダー項目Data(i).mstrHeaderNm6 = strData(6)
        gudt帳票ヘッダー項目Data(i).mstrHeaderNm7 = strData(7)
        gudt帳票ヘッダー項目Data(i).mstrHeaderNm8 = strData(8)
        gudt帳票ヘッダー項目Data(i).mstrHeaderNm9 = strData(9)
        gudt帳票ヘッダー項目Data(i).mstrHeaderNm10 = strData(10)
        gudt帳票ヘッダー項目Data(i).mstrHeaderNm11 = strData(11)
        gudt帳票ヘッダー項目Data(i).mstrHeaderNm12 = strData(12)
        gudt帳票ヘッダー項目Data(i).mstrHeaderNm13 = strData(13)
        gudt帳票ヘッダー項目Data(i).mstrHeaderNm14 = strData(14)
        gudt帳票ヘッダー項目Data(i).mstrHeaderNm15 = strData(15)
        gudt帳票ヘッダー項目Data(i).mstrHeaderNm16 = strData(16)
        gudt帳票ヘッダー項目Data(i).mstrHeaderNm17 = strData(17)
        gudt帳票ヘッダー項目Data(i).mstrHeaderNm18 = strData(18)
        gudt帳票ヘッダー項目Data(i).mstrHeaderNm19 = strData(19)
        gudt帳票ヘッダー項目Data(i).mstrHeaderNm20 = strData(20)
        gudt帳票ヘッダー項目Data(i).mstrHeaderNm21 = strData(21)
        gudt帳票ヘッダー項目Data(i).mstrHeaderNm22 = strData(22)
        gudt帳票ヘッダー項目Data(i).mstrHeaderNm23 = strData(23)
        gudt帳票ヘッダー項目Data(i).mstrHeaderNm24 = strData(24)
        gudt帳票ヘッダー項目Data(i).mstrHeaderNm25 = strData(25)
        gudt帳票ヘッダー項目Data(i).mstrHeaderNm26 = strData(26)
        gudt帳票ヘッダー項目Data(i).mstrHeaderNm27 = strData(27)
        gudt帳票ヘッダー項目Data(i).mstrHeaderNm28 = strData(28)
        gudt帳票ヘッダー項目Data(i).mstrHeaderNm29 = strData(29)
        gudt帳票ヘッダー項目Data(i).mstrHeaderNm30 = strData(30)


    End Sub

    '
    ' * 機能      : チェックボックス項目定義変換処理
    ' *
    ' * 返り値    : なし
    ' *
    ' * 機能説明  : 
    ' *
    ' * 備考      : 
    ' *
    Private Sub subチェックボックス定義変換処理(ByVal strData() As String, ByVal intI As Integer)
        ' Fills one check-box definition from the 31-position layout. A shorter array throws
        ' IndexOutOfRangeException, and elements after 30 are ignored.
        Dim i As Integer

        i = intI

        ' With Option Strict Off, "1" is converted implicitly to the integer 1. A non-numeric
        ' value in a numeric position would throw InvalidCastException at run time.
        gudtチェックボックス項目Data(i).mintFlag = strData(1)
        gudtチェックボックス項目Data(i).mstrGbxNm = strData(2)
        gudtチェックボックス項目Data(i).mintLocationX = strData(3)
        gudtチェックボックス項目Data(i).mintLocationY = strData(4)
        gudtチェックボックス項目Data(i).mintSizeWidth = strData(5)
        gudtチェックボックス項目Data(i).mintSizeHeight = strData(6)
        ' The text "1" converts to True and "0" to False through the implicit Boolean conversion.
        gudtチェックボックス項目Data(i).mblnchkNm1Flag = strData(7)
        gudtチェックボックス項目Data(i).mintchkNm1_X = strData(8)
        gudtチェックボックス項目Data(i).mintchkNm1_Y = strData(9)
        gudtチェックボックス項目Data(i).mstrchkNm1 = strData(10)
        gudtチェックボックス項目Data(i).mblnchkNm2Flag = strData(11)
        gudtチェックボックス項目Data(i).mintchkNm2_X = strData(12)
        gudtチェックボックス項目Data(i).mintchkNm2_Y = strData(13)
        gudtチェックボックス項目Data(i).mstrchkNm2 = strData(14)
        gudtチェックボックス項目Data(i).mblnchkNm3Flag = strData(15)
        gudtチェックボックス項目Data(i).mintchkNm3_X = strData(16)
        gudtチェックボックス項目Data(i).mintchkNm3_Y = strData(17)
        gudtチェックボックス項目Data(i).mstrchkNm3 = strData(18)
        gudtチェックボックス項目Data(i).mblnchkNm4Flag = strData(19)
        gudtチェックボックス項目Data(i).mintchkNm4_X = strData(20)
        gudtチェックボックス項目Data(i).mintchkNm4_Y = strData(21)
        gudtチェックボックス項目Data(i).mstrchkNm4 = strData(22)
        gudtチェックボックス項目Data(i).mblnchkNm5Flag = strData(23)
        gudtチェックボックス項目Data(i).mintchkNm5_X = strData(24)
        gudtチェックボックス項目Data(i).mintchkNm5_Y = strData(25)
        gudtチェックボックス項目Data(i).mstrchkNm5 = strData(26)
        gudtチェックボックス項目Data(i).mblnchkNm6Flag = strData(27)
        gudtチェックボックス項目Data(i).mintchkNm6_X = strData(28)
        gudtチェックボックス項目Data(i).mintchkNm6_Y = strData(29)
        gudtチェックボックス項目Data(i).mstrchkNm6 = strData(30)

    End Sub

    '
    ' * 機能      : ラジオボックス項目定義変換処理
    ' *
    ' * 返り値    : なし
    ' *
    ' * 機能説明  : 
    ' *
    ' * 備考      : 
    ' *
    Private Sub subラジオボックス定義変換処理(ByVal strData() As String, ByVal intI As Integer)
        ' Identical field mapping to the check-box converter, but it writes to gudtラジオボックス項目Data.
        ' The two layouts must change together if the row format changes.
        Dim i As Integer

        i = intI

        gudtラジオボックス項目Data(i).mintFlag = strData(1)
        gudtラジオボックス項目Data(i).mstrGbxNm = strData(2)
        gudtラジオボックス項目Data(i).mintLocationX = strData(3)
        gudtラジオボックス項目Data(i).mintLocationY = strData(4)
        gudtラジオボックス項目Data(i).mintSizeWidth = strData(5)
        gudtラジオボックス項目Data(i).mintSizeHeight = strData(6)
        ' For Xmlラジオ2, element 7 "1" makes this True, and elements 8 and 9 give position 60, 40
        ' for the first option.
        gudtラジオボックス項目Data(i).mblnchkNm1Flag = strData(7)
        gudtラジオボックス項目Data(i).mintchkNm1_X = strData(8)
        gudtラジオボックス項目Data(i).mintchkNm1_Y = strData(9)
        gudtラジオボックス項目Data(i).mstrchkNm1 = strData(10)
        gudtラジオボックス項目Data(i).mblnchkNm2Flag = strData(11)
        gudtラジオボックス項目Data(i).mintchkNm2_X = strData(12)
        gudtラジオボックス項目Data(i).mintchkNm2_Y = strData(13)
        gudtラジオボックス項目Data(i).mstrchkNm2 = strData(14)
        gudtラジオボックス項目Data(i).mblnchkNm3Flag = strData(15)
        gudtラジオボックス項目Data(i).mintchkNm3_X = strData(16)
        gudtラジオボックス項目Data(i).mintchkNm3_Y = strData(17)
        gudtラジオボックス項目Data(i).mstrchkNm3 = strData(18)
        gudtラジオボックス項目Data(i).mblnchkNm4Flag = strData(19)
        gudtラジオボックス項目Data(i).mintchkNm4_X = strData(20)
        gudtラジオボックス項目Data(i).mintchkNm4_Y = strData(21)
        gudtラジオボックス項目Data(i).mstrchkNm4 = strData(22)
        gudtラジオボックス項目Data(i).mblnchkNm5Flag = strData(23)
        gudtラジオボックス項目Data(i).mintchkNm5_X = strData(24)
        gudtラジオボックス項目Data(i).mintchkNm5_Y = strData(25)
        gudtラジオボックス項目Data(i).mstrchkNm5 = strData(26)
        gudtラジオボックス項目Data(i).mblnchkNm6Flag = strData(27)
        gudtラジオボックス項目Data(i).mintchkNm6_X = strData(28)
        gudtラジオボックス項目Data(i).mintchkNm6_Y = strData(29)
        gudtラジオボックス項目Data(i).mstrchkNm6 = strData(30)

    End Sub

    '
    ' * 機能      : 各項目定義変換処理
    ' *
    ' *　返り値   :     なし
    ' *
    ' *　機能説明 :
    ' *
    ' *　備考     :
    ' *
    Private Sub sub各項目定義変換処理(ByVal strData() As String, ByVal intI As Integer)
        ' Maps one 19-column input-field row into gudt項目Data(intI), using positions 1 to 18 in the
        ' order of the commented header in subXML_NoFile. The row must have at least 19 elements.
        Dim i As Integer

        i = intI

        ' The name keeps its padding spaces, for example "部門*:         ".
        gudt項目Data(i).mstrName = strData(1)
        ' Zero-padded fields such as "0001" or "006" convert implicitly to 1 and 6.
        gudt項目Data(i).mintFlag = strData(2)
        gudt項目Data(i).mintKey = strData(3)
        gudt項目Data(i).mintPosX = strData(4)
        gudt項目Data(i).mintPosY = strData(5)
        gudt項目Data(i).mintIndex = strData(6)
        gudt項目Data(i).mintTabStop = strData(7)
        gudt項目Data(i).mintHome = strData(8)
        gudt項目Data(i).mintOrder = strData(9)
        gudt項目Data(i).mintNoteFlag = strData(10)
        gudt項目Data(i).mstrNoteContents = strData(11)
        gudt項目Data(i).mintToTxtFlag = strData(12)
        ' CLng handles the widest ranges. For 商品, InitTo "0999999999999" is 999,999,999,999, which
        ' is beyond Integer's limit of 2,147,483,647.
        gudt項目Data(i).mlngInitFrom = CLng(strData(13))
        gudt項目Data(i).mlngInitTo = CLng(strData(14))
        ' CInt suffices here because these columns hold small values, such as "0000000013", which
        ' becomes 13.
        gudt項目Data(i).mintNnsMaxByte = CInt(strData(15))
        gudt項目Data(i).mintCopyFlag = CInt(strData(16))
        gudt項目Data(i).mstrMemo1 = strData(17)
        gudt項目Data(i).mstrMemo2 = strData(18)


    End Sub
End Class
