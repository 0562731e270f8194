Option Strict Off
Option Explicit On

Imports System.Data.OracleClient

''' <summary>
''' MT2162 会計売上詳細表 の共通変数 (g*) とクラスオブジェクト。
''' オブジェクトはすべてここで生成し、Load で接続と gobjCommDB を渡す。
''' </summary>
Public Module ModMT2162_Main

    '//**********
    '//***プログラム情報
    '//**********
    Public gstrPGMID As String = "MT2162"
    Public gstrVER As String
    Public gstrAPL_PATH As String
    Public gHeaderTitle As String
    Public gstrPrinterNm As String = ""

    '//**********
    '//***DB接続・クラスオブジェクト
    '//**********
    Public mcnnMate As New OracleConnection
    ''' <summary>
    ''' The other file uses this object for message 87 when a store or register name is missing, for
    ''' pfcCSV_Write_Item and message 20 on each CSV row, and for psbログ出力ERR when a query fails.
    ''' </summary>
    Public gobjCommDB As New cls共通処理.cls共通処理
    ''' <summary>
    ''' Each clsMaster field from here through gobjClass is a separate New instance of the same
    ''' type, created when the module is first used.
    ''' </summary>
    Public gobjTenpo As New clsMaster.clsMaster
    Public gobjDbnri As New clsMaster.clsMaster
    Public gobjBunri As New clsMaster.clsMaster
    Public gobjBumon As New clsMaster.clsMaster
    Public gobjTanto As New clsMaster.clsMaster
    Public gobjSiire As New clsMaster.clsMaster
    Public gobjMaker As New clsMaster.clsMaster
    Public gobjSyohn As New clsMaster.clsMaster
    Public gobjKmf As New clsMaster.clsMaster
    Public gobjClass As New clsMaster.clsMaster
    Public gobjSname As New clsSNAME.clsSNAME
    ''' <summary>
    ''' fncCSV_Write_Item resizes mudtREGMF to one element, puts the company, store and register key
    ''' in element 0, calls fncレジ集配信_get and reads mstrNM from that same element, so this object is
    ''' overwritten for every CSV row.
    ''' </summary>
    Public gobjRegmf As New clsREGMF.clsREGMF
    Public gobjSystm As New clsSYSTM.clsSYSTM
    Public gobjEigyo As New clsEIGYO.clsEIGYO
    Public gobj日付管理 As New 日付管理.日付管理
    Public gobjPassWord As New FrmPassWord.FrmPassWord
    Public gFrmMs_Get As New FrmMs_Get.FrmMs_Get
    Public gFrm集計明細 As New Frm集計明細.Frm集計明細
    Public gFrmプリント範囲 As New Frmプリント範囲.Frmプリント範囲
    ''' <summary>
    ''' Module fields are set up in declaration order, so this line must stay below gFrmプリント範囲,
    ''' whose CntFP it reads while the module is being initialized.
    ''' </summary>
    Public gcntFP As cntFkeyPanel86.cntFkeyPanel86 = gFrmプリント範囲.CntFP

    '//**********
    '//***データテーブル
    '//**********
    Public gdtbMain As New DataTable
    ''' <summary>
    ''' subNebikDataTable_Set gives this table the columns TENPO, REGNO, NKUBN, NEBIK and NEBIK_KAI,
    ''' all defaulting to 0.
    ''' </summary>
    Public gdtbNebik As New DataTable
    Public gdtbSname As New DataTable

    '//**********
    '//***画面定義 (Frmプリント範囲へ渡す)
    '//**********
    Public gudt項目Data(15) As Frmプリント範囲.項目Data
    ''' <summary>
    ''' A VB array bound is the last index, so these arrays hold 16, 6, 3 and 3 elements, starting
    ''' at index 0.
    ''' </summary>
    Public gudtCommandData(5) As Frmプリント範囲.CommandData
    Public gudtチェックボックス項目Data(2) As Frmプリント範囲.グループ項目Data
    Public gudtラジオボックス項目Data(2) As Frmプリント範囲.グループ項目Data
    ''' <summary>
    ''' The bound 4 gives five header rows, and each row holds up to thirty names.
    ''' </summary>
    Public gudt帳票ヘッダー項目Data(4) As 帳票ヘッダー項目Data

    ''' <summary>帳票ヘッダー項目 1行分 (画面定義の ヘッダーA～D)</summary>
    Public Structure 帳票ヘッダー項目Data
        ''' <summary>
        ''' Fields that are never assigned stay Nothing, not an empty string.
        ''' </summary>
        Dim mstrHeaderNm1 As String
        Dim mstrHeaderNm2 As String
        Dim mstrHeaderNm3 As String
        Dim mstrHeaderNm4 As String
        Dim mstrHeaderNm5 As String
        Dim mstrHeaderNm6 As String
        Dim mstrHeaderNm7 As String
        Dim mstrHeaderNm8 As String
        Dim mstrHeaderNm9 As String
        Dim mstrHeaderNm10 As String
        Dim mstrHeaderNm11 As String
        Dim mstrHeaderNm12 As String
        Dim mstrHeaderNm13 As String
        Dim mstrHeaderNm14 As String
        Dim mstrHeaderNm15 As String
        Dim mstrHeaderNm16 As String
        Dim mstrHeaderNm17 As String
        Dim mstrHeaderNm18 As String
        Dim mstrHeaderNm19 As String
        Dim mstrHeaderNm20 As String
        Dim mstrHeaderNm21 As String
        Dim mstrHeaderNm22 As String
        Dim mstrHeaderNm23 As String
        Dim mstrHeaderNm24 As String
        Dim mstrHeaderNm25 As String
        Dim mstrHeaderNm26 As String
        Dim mstrHeaderNm27 As String
        Dim mstrHeaderNm28 As String
        Dim mstrHeaderNm29 As String
        Dim mstrHeaderNm30 As String
    End Structure

    '//**********
    '//***集計中の1レジ分の値
    '//**********
    Public gItemData As ItemData

    ''' <summary>
    ''' Every count (_Kai) is paired with its amount (_Kin), following the same groups and names as
    ''' the gdtbMain columns that the CSV writer reads.
    ''' </summary>
    Public Structure ItemData
        Dim intTENPO As Integer
        Dim intRegno As Integer
        Dim intDenp As Integer
        Dim intNkubn As Integer
        Dim decNebik As Decimal
        ''' <summary>
        ''' In VB.NET one As clause at the end of a Dim list types every name in it, so all four of
        ''' these fields are Decimal; the same holds on each such line below.
        ''' </summary>
        Dim decUri_Total_Uri_Kai, decUri_Total_Uri_Kin, decUri_Henpin_Kai, decUri_Henpin_Kin As Decimal
        Dim decUri_Nebik_1_Kai, decUri_Nebik_1_Kin, decUri_Nebik_2_Kai, decUri_Nebik_2_Kin As Decimal
        Dim decUri_Nebik_3_Kai, decUri_Nebik_3_Kin, decUri_Nebik_4_Kai, decUri_Nebik_4_Kin As Decimal
        Dim decUri_Nebik_S_Kai, decUri_Nebik_S_Kin As Decimal
        Dim decUri_Snebik_1_Kai, decUri_Snebik_1_Kin, decUri_Snebik_2_Kai, decUri_Snebik_2_Kin As Decimal
        Dim decUri_Snebik_3_Kai, decUri_Snebik_3_Kin, decUri_Snebik_4_Kai, decUri_Snebik_4_Kin As Decimal
        Dim decUri_Snebik_S_Kai, decUri_Snebik_S_Kin As Decimal
        Dim decUri_J_Uri_Kin, decUri_Vat_Kin As Decimal
        Dim decTen_1_Kai, decTen_1_Kin, decTen_2_Kai, decTen_2_Kin, decTen_3_Kai, decTen_3_Kin As Decimal
        Dim decTen_4_Kai, decTen_4_Kin, decTen_5_Kai, decTen_5_Kin, decTen_6_Kai, decTen_6_Kin As Decimal
        Dim decTen_7_Kai, decTen_7_Kin, decTen_8_Kai, decTen_8_Kin, decTen_9_Kai, decTen_9_Kin As Decimal
        Dim decTen_10_Kai, decTen_10_Kin As Decimal
        Dim intZai_S_Kai As Integer
        Dim decZai_J_Kin, decZai_K_Kin, decZai_KF_Kin, decZai_30_Kin As Decimal
        Dim decNyk_1_Kai, decNyk_1_Kin, decNyk_2_Kai, decNyk_2_Kin, decNyk_3_Kai, decNyk_3_Kin As Decimal
        Dim decNyk_4_Kai, decNyk_4_Kin, decNyk_5_Kai, decNyk_5_Kin, decNyk_6_Kai, decNyk_6_Kin As Decimal
        Dim decNyk_7_Kai, decNyk_7_Kin, decNyk_8_Kai, decNyk_8_Kin, decNyk_9_Kai, decNyk_9_Kin As Decimal
        Dim decNyk_10_Kai, decNyk_10_Kin As Decimal
        Dim decSyk_1_Kai, decSyk_1_Kin, decSyk_2_Kai, decSyk_2_Kin, decSyk_3_Kai, decSyk_3_Kin As Decimal
        Dim decSyk_4_Kai, decSyk_4_Kin, decSyk_5_Kai, decSyk_5_Kin, decSyk_6_Kai, decSyk_6_Kin As Decimal
        Dim decSyk_7_Kai, decSyk_7_Kin, decSyk_8_Kai, decSyk_8_Kin, decSyk_9_Kai, decSyk_9_Kin As Decimal
        Dim decSyk_10_Kai, decSyk_10_Kin As Decimal
        Dim decVat_T_Taxable_Uri, decVat_T_Taxable_Tax, decVat_T_Taxable_Uris As Decimal
        Dim decVat_N_Taxable_Uri, decVat_N_Taxable_Tax, decVat_N_Taxable_Uris As Decimal
        Dim decPdc_Uri, decPdc_Kosu, decPdc_Kyaku As Decimal
        Dim decPnt_Return, decPnt_Add, decPnt_Adjustment As Decimal
        Dim decCANCEL1_Kai, decCANCEL1_Kin, decCANCEL2_Kai, decCANCEL2_Kin As Decimal
        Dim decVOID1_Kai, decVOID1_Kin, decVOID2_Kai, decVOID2_Kin As Decimal
    End Structure

    '//**********
    '//***Xml初期設定から
    '//**********
    Public gintIni会社 As Integer
    Public gintIni店舗 As Integer
    Public gstrIni名称 As String
    Public gintIni端末 As Integer
    Public gstrIni端末名称 As String
    Public glngIni担当者 As Long
    Public gintIni複数起動 As Integer
    Public gstrIniオラクル As String
    Public gstrIniCSV_READ_PATH As String
    Public gstrIniCSV_READ_PATHLast As String
    Public gintIniCSV_READ_Last As Integer
    Public gstrIniCSV_WRITE_PATH As String
    Public gstrIniCSV_WRITE_PATHLast As String
    Public gintIniCSV_WRITE_Last As Integer
    Public gstrIniEXCEL_PATH As String
    Public gstrIniPDF_PATH As String
    Public gstrIniLOG_PATH As String
    Public gstrIniLOG As String
    Public gintIni端末Level As Integer
    Public gintIni担当Level As Integer
    Public gintIniメンテMode As Integer
    Public gblnIni実行chk As Boolean
    Public gintIniSuperPassWord As Integer
    Public gintIniPrintNo As Integer
    Public gintIni検索 As Integer
    ''' <summary>
    ''' subMake_Sql reads this value: 99999 takes the store range from the screen, and any other
    ''' value uses this one store as both search bounds.
    ''' </summary>
    Public gintIni処理店舗 As Integer
    Public gstrIniプリンター As String
    Public gintIni週開始曜日 As Integer
    Public gintIniTotalPage As Integer
    ''' <summary>
    ''' When this is 1, each CSV row gets eight more fields, the cancel and void counts and amounts.
    ''' </summary>
    Public gintIni取消中止 As Integer
    ''' <summary>
    ''' When this is 1, the CSV writer adds ZAI_30_KIN after the first stock fields, so rows get one
    ''' more field than with any other value.
    ''' </summary>
    Public gintDkubn30 As Integer
    Public gint期首 As Integer
    Public gint締日 As Integer

    '//**********
    '//***処理中の値
    '//**********
    Public gintSTART_Date As Integer
    Public gintSTART_Time As Integer
    Public gintRbnFlag2 As Integer
    Public gintPrintType As Integer
    Public gblnItemRegno As Boolean
    Public gblnItemTenpo As Boolean
    Public gblnAllTenpo As Boolean
    ''' <summary>
    ''' subWhere＿共通 turns each From and To pair into SQL. If both are 0, or both are the all-nines
    ''' value (99999 for stores, 9999 for registers), no condition is added. Equal bounds give an
    ''' equality test. For example, 3 to 3 gives A.TENPO = 3, and 3 to 7 gives BETWEEN 3 AND 7.
    ''' </summary>
    Public glngSearchFromTenpo As Long
    Public glngSearchToTenpo As Long
    Public glngSearchFromRegno As Long
    Public glngSearchToRegno As Long
    ''' <summary>
    ''' These dates are compared as plain numbers against A.S_DATE, with 99999999 as the all-nines
    ''' value. Since Long starts at 0, there is no date condition until these are set.
    ''' </summary>
    Public glngSearchFromS_date As Long
    Public glngSearchToS_date As Long

    '//**********
    '//***帳票の項目名称 (その他名称マスタより)
    '//**********
    Public gstrUri_Nebik_1_Nm, gstrUri_Nebik_2_Nm, gstrUri_Nebik_3_Nm, gstrUri_Nebik_4_Nm, gstrUri_Nebik_S_Nm As String
    ''' <summary>
    ''' Each header name here is a String, because the As String at the end of the list applies to
    ''' every name in it.
    ''' </summary>
    Public gstrUri_Snebik_1_Nm, gstrUri_Snebik_2_Nm, gstrUri_Snebik_3_Nm, gstrUri_Snebik_4_Nm, gstrUri_Snebik_S_Nm As String
    Public gstrTen_1_Nm, gstrTen_2_Nm, gstrTen_3_Nm, gstrTen_4_Nm, gstrTen_5_Nm As String
    Public gstrTen_6_Nm, gstrTen_7_Nm, gstrTen_8_Nm, gstrTen_9_Nm, gstrTen_10_Nm As String
    Public gstrNyk_1_Nm, gstrNyk_2_Nm, gstrNyk_3_Nm, gstrNyk_4_Nm, gstrNyk_5_Nm As String
    Public gstrNyk_6_Nm, gstrNyk_7_Nm, gstrNyk_8_Nm, gstrNyk_9_Nm, gstrNyk_10_Nm As String
    Public gstrSyk_1_Nm, gstrSyk_2_Nm, gstrSyk_3_Nm, gstrSyk_4_Nm, gstrSyk_5_Nm As String
    Public gstrSyk_6_Nm, gstrSyk_7_Nm, gstrSyk_8_Nm, gstrSyk_9_Nm, gstrSyk_10_Nm As String

    '//**********
    '//***ファンクションキーの色
    '//**********
    Public gcolB表示 As Color = Color.LightSkyBlue
    ''' <summary>
    ''' Each output mode has a pair of colours: the B field is set to a light colour and the F field
    ''' to Black.
    ''' </summary>
    Public gcolF表示 As Color = Color.Black
    Public gcolB即印字 As Color = Color.LightGreen
    Public gcolF即印字 As Color = Color.Black
    Public gcolBＰＤＦ As Color = Color.Khaki
    Public gcolFＰＤＦ As Color = Color.Black
    Public gcolBＣＳＶ As Color = Color.PaleTurquoise
    Public gcolFＣＳＶ As Color = Color.Black

End Module
