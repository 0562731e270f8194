Option Strict Off
Option Explicit On

Imports DataDynamics.ActiveReports

''' <summary>
''' This report prints one detail block per row of gdtbMain, headed by the store and register of
''' that row. The fields are unbound: they are declared in DataInitialize and filled one row at a
''' time in FetchData.
''' </summary>
Public Class RptMT2162_Out
    Inherits DataDynamics.ActiveReports.ActiveReport

    '対象データテーブルの行位置
    Private mintI As Integer = 0
    Private mintGyo As Integer
    Private mintDataMax As Integer
    ''' <summary>
    ''' This count is taken once, when the report object is constructed. VB runs field initializers
    ''' during construction, so gdtbMain must already be filled before New is called. Rows added
    ''' later are never fetched, and the same count drives the progress bar maximum.
    ''' </summary>
    Private mintDitailMax As Integer = ModMT2162_Main.gdtbMain.Rows.Count
    Private mintMaxPage As Integer

    'ページ数
    Private mintPage As Integer
    Private mbln1LinePrint As Boolean

    '対象データテーブルのアクティブ行
    Private mRow_Main As DataRow

    ''' <summary>
    ''' Declared WithEvents so that the Handles PageHeader.Format clause on PageHeader_Format
    ''' attaches to whatever section object this field holds. The field starts as Nothing and
    ''' receives the layout's section in InitializeReport, and VB attaches the handler on that
    ''' assignment. The weather logic is therefore connected only after the layout is loaded. Unlike
    ''' the other sections it is Public, so code outside the class can reach the page header section
    ''' through this field.
    ''' </summary>
    Public WithEvents PageHeader As DataDynamics.ActiveReports.PageHeader = Nothing
    ''' <summary>
    ''' The group header holds the store and register heading labels and the search-condition
    ''' labels. No handler in this class names GroupHeader1 in a Handles clause. Its labels are
    ''' still changed by sub検索条件設定処理 and by FetchData's visibility switches, and their Text is read
    ''' back by Detail_Format and PageHeader_Format.
    ''' </summary>
    Private WithEvents GroupHeader1 As DataDynamics.ActiveReports.GroupHeader = Nothing
    ''' <summary>
    ''' WithEvents here connects Detail_Format, which adds one bookmark per detail and clears the
    ''' back color. As with the page header, the handler takes effect when InitializeReport assigns
    ''' the section from the loaded layout.
    ''' </summary>
    Private WithEvents Detail As DataDynamics.ActiveReports.Detail = Nothing
    ''' <summary>
    ''' The group footer and the page footer are fetched from the layout by name. No control field
    ''' is bound from either section and no handler in this class is attached to them.
    ''' </summary>
    Private WithEvents GroupFooter1 As DataDynamics.ActiveReports.GroupFooter = Nothing
    Private WithEvents PageFooter As DataDynamics.ActiveReports.PageFooter = Nothing
    Private txtHead As DataDynamics.ActiveReports.TextBox
    Private lblDATE As DataDynamics.ActiveReports.Label
    Private Label1 As DataDynamics.ActiveReports.Label
    Private Label3 As DataDynamics.ActiveReports.Label
    Private Label4 As DataDynamics.ActiveReports.Label
    Private txtPGMID As DataDynamics.ActiveReports.TextBox
    Private txtVer As DataDynamics.ActiveReports.TextBox
    Private txtSEQ As DataDynamics.ActiveReports.TextBox
    Private txtPage As DataDynamics.ActiveReports.TextBox
    Private txtTotalPage As DataDynamics.ActiveReports.TextBox
    Private Label5 As DataDynamics.ActiveReports.Label
    Private Label6 As DataDynamics.ActiveReports.Label
    Private Label19 As DataDynamics.ActiveReports.Label
    ''' <summary>
    ''' Store-code label in the group header. FetchData hides it on the 99999 total row and shows it
    ''' on every other row. Detail_Format copies its Text into the bookmark. PageHeader_Format uses
    ''' the same Text as the store key for the weather lookup, so there it must hold text that
    ''' converts to a number.
    ''' </summary>
    Private lblH_TENPO_CD As DataDynamics.ActiveReports.Label
    Private lblH_TENPO_NM As DataDynamics.ActiveReports.Label
    ''' <summary>
    ''' lbl1, lbl2 and lbl3 are the captions of the store, date and register search conditions. Each
    ''' has a From label, a To label and a Kara label between them, and sub検索条件設定処理 shows or hides
    ''' them. lbl4 to lbl11 and their From, To and Kara labels are bound in InitializeReport but not
    ''' changed anywhere in this class.
    ''' </summary>
    Private lbl1 As DataDynamics.ActiveReports.Label
    Private lbl2 As DataDynamics.ActiveReports.Label
    Private lbl3 As DataDynamics.ActiveReports.Label
    Private lbl4 As DataDynamics.ActiveReports.Label
    Private lbl5 As DataDynamics.ActiveReports.Label
    Private lbl6 As DataDynamics.ActiveReports.Label
    Private lbl1Kara As DataDynamics.ActiveReports.Label
    Private lbl2Kara As DataDynamics.ActiveReports.Label
    Private lbl4Kara As DataDynamics.ActiveReports.Label
    Private lbl3Kara As DataDynamics.ActiveReports.Label
    Private lbl1From As DataDynamics.ActiveReports.Label
    Private lbl1To As DataDynamics.ActiveReports.Label
    Private lbl2From As DataDynamics.ActiveReports.Label
    Private lbl2To As DataDynamics.ActiveReports.Label
    Private lbl3From As DataDynamics.ActiveReports.Label
    Private lbl4From As DataDynamics.ActiveReports.Label
    Private lbl3To As DataDynamics.ActiveReports.Label
    Private lbl4To As DataDynamics.ActiveReports.Label
    Private lbl5Kara As DataDynamics.ActiveReports.Label
    Private lbl6Kara As DataDynamics.ActiveReports.Label
    Private lbl5From As DataDynamics.ActiveReports.Label
    Private lbl6From As DataDynamics.ActiveReports.Label
    Private lbl5To As DataDynamics.ActiveReports.Label
    Private lbl6To As DataDynamics.ActiveReports.Label
    Private lbl7 As DataDynamics.ActiveReports.Label
    Private lbl8 As DataDynamics.ActiveReports.Label
    Private lbl7Kara As DataDynamics.ActiveReports.Label
    Private lbl8Kara As DataDynamics.ActiveReports.Label
    Private lbl7From As DataDynamics.ActiveReports.Label
    Private lbl8From As DataDynamics.ActiveReports.Label
    Private lbl7To As DataDynamics.ActiveReports.Label
    Private lbl8To As DataDynamics.ActiveReports.Label
    Private lbl9 As DataDynamics.ActiveReports.Label
    Private lbl10 As DataDynamics.ActiveReports.Label
    Private lbl9Kara As DataDynamics.ActiveReports.Label
    Private lbl9From As DataDynamics.ActiveReports.Label
    Private lbl10From As DataDynamics.ActiveReports.Label
    Private lbl9To As DataDynamics.ActiveReports.Label
    Private lbl10To As DataDynamics.ActiveReports.Label
    Private lbl10Kara As DataDynamics.ActiveReports.Label
    Private LineHead As DataDynamics.ActiveReports.Line
    ''' <summary>
    ''' Caption of the selected period option, built in sub検索条件設定処理 from radio group 2. When that
    ''' group's flag is not 1, the label keeps its layout visibility and text.
    ''' </summary>
    Private lbl12 As DataDynamics.ActiveReports.Label
    Private lbl11 As DataDynamics.ActiveReports.Label
    Private Label As DataDynamics.ActiveReports.Label
    ''' <summary>
    ''' Register-code label. It is hidden for the store-total register 9999 and for the 99999 total
    ''' row, and shown for every other register. Detail_Format puts its Text into the bookmark
    ''' without checking whether it is visible.
    ''' </summary>
    Private lblH_REGNO_CD As DataDynamics.ActiveReports.Label
    Private lblH_REGNO_NM As DataDynamics.ActiveReports.Label
    ''' <summary>
    ''' Weather line of the group header. It is touched only in daily mode, where PageHeader_Format
    ''' clears it and refills it for each page.
    ''' </summary>
    Private lblTENKI As DataDynamics.ActiveReports.Label
    Private TextBox59 As DataDynamics.ActiveReports.TextBox
    Private TextBox43 As DataDynamics.ActiveReports.TextBox
    Private TextBox44 As DataDynamics.ActiveReports.TextBox
    Private TextBox45 As DataDynamics.ActiveReports.TextBox
    Private TextBox46 As DataDynamics.ActiveReports.TextBox
    Private TextBox47 As DataDynamics.ActiveReports.TextBox
    Private TextBox48 As DataDynamics.ActiveReports.TextBox
    Private TextBox49 As DataDynamics.ActiveReports.TextBox
    Private TextBox50 As DataDynamics.ActiveReports.TextBox
    Private TextBox51 As DataDynamics.ActiveReports.TextBox
    Private TextBox52 As DataDynamics.ActiveReports.TextBox
    Private TextBox53 As DataDynamics.ActiveReports.TextBox
    Private TextBox54 As DataDynamics.ActiveReports.TextBox
    Private TextBox55 As DataDynamics.ActiveReports.TextBox
    Private TextBox56 As DataDynamics.ActiveReports.TextBox
    Private TextBox58 As DataDynamics.ActiveReports.TextBox
    Private TextBox60 As DataDynamics.ActiveReports.TextBox
    Private TextBox61 As DataDynamics.ActiveReports.TextBox
    Private TextBox62 As DataDynamics.ActiveReports.TextBox
    Private TextBox122 As DataDynamics.ActiveReports.TextBox
    Private TextBox123 As DataDynamics.ActiveReports.TextBox
    Private TextBox124 As DataDynamics.ActiveReports.TextBox
    Private TextBox125 As DataDynamics.ActiveReports.TextBox
    Private TextBox126 As DataDynamics.ActiveReports.TextBox
    Private TextBox127 As DataDynamics.ActiveReports.TextBox
    Private TextBox128 As DataDynamics.ActiveReports.TextBox
    Private TextBox129 As DataDynamics.ActiveReports.TextBox
    Private TextBox130 As DataDynamics.ActiveReports.TextBox
    Private TextBox131 As DataDynamics.ActiveReports.TextBox
    Private TextBox57 As DataDynamics.ActiveReports.TextBox
    Private TextBox85 As DataDynamics.ActiveReports.TextBox
    Private lblH25 As DataDynamics.ActiveReports.Label
    Private TextBox86 As DataDynamics.ActiveReports.TextBox
    Private TextBox65 As DataDynamics.ActiveReports.TextBox
    Private lblH43 As DataDynamics.ActiveReports.Label
    Private lblH42 As DataDynamics.ActiveReports.Label
    Private lblH41 As DataDynamics.ActiveReports.Label
    Private lblH40 As DataDynamics.ActiveReports.Label
    Private TextBox83 As DataDynamics.ActiveReports.TextBox
    Private TextBox84 As DataDynamics.ActiveReports.TextBox
    Private lblH24 As DataDynamics.ActiveReports.Label
    Private TextBox63 As DataDynamics.ActiveReports.TextBox
    Private TextBox64 As DataDynamics.ActiveReports.TextBox
    Private TextBox66 As DataDynamics.ActiveReports.TextBox
    Private TextBox67 As DataDynamics.ActiveReports.TextBox
    Private TextBox68 As DataDynamics.ActiveReports.TextBox
    Private TextBox69 As DataDynamics.ActiveReports.TextBox
    Private TextBox70 As DataDynamics.ActiveReports.TextBox
    Private TextBox71 As DataDynamics.ActiveReports.TextBox
    Private TextBox72 As DataDynamics.ActiveReports.TextBox
    Private TextBox73 As DataDynamics.ActiveReports.TextBox
    Private TextBox74 As DataDynamics.ActiveReports.TextBox
    Private TextBox75 As DataDynamics.ActiveReports.TextBox
    Private TextBox76 As DataDynamics.ActiveReports.TextBox
    Private TextBox77 As DataDynamics.ActiveReports.TextBox
    Private TextBox78 As DataDynamics.ActiveReports.TextBox
    Private TextBox79 As DataDynamics.ActiveReports.TextBox
    Private TextBox80 As DataDynamics.ActiveReports.TextBox
    Private TextBox81 As DataDynamics.ActiveReports.TextBox
    Private TextBox132 As DataDynamics.ActiveReports.TextBox
    Private TextBox133 As DataDynamics.ActiveReports.TextBox
    Private TextBox134 As DataDynamics.ActiveReports.TextBox
    Private TextBox135 As DataDynamics.ActiveReports.TextBox
    Private TextBox136 As DataDynamics.ActiveReports.TextBox
    Private TextBox137 As DataDynamics.ActiveReports.TextBox
    Private TextBox138 As DataDynamics.ActiveReports.TextBox
    Private TextBox139 As DataDynamics.ActiveReports.TextBox
    Private TextBox140 As DataDynamics.ActiveReports.TextBox
    Private TextBox141 As DataDynamics.ActiveReports.TextBox
    Private TextBox82 As DataDynamics.ActiveReports.TextBox
    Private TextBox36 As DataDynamics.ActiveReports.TextBox
    Private TextBox18 As DataDynamics.ActiveReports.TextBox
    Private TextBox19 As DataDynamics.ActiveReports.TextBox
    Private TextBox20 As DataDynamics.ActiveReports.TextBox
    Private TextBox21 As DataDynamics.ActiveReports.TextBox
    Private TextBox22 As DataDynamics.ActiveReports.TextBox
    Private TextBox23 As DataDynamics.ActiveReports.TextBox
    Private TextBox24 As DataDynamics.ActiveReports.TextBox
    Private TextBox25 As DataDynamics.ActiveReports.TextBox
    Private TextBox26 As DataDynamics.ActiveReports.TextBox
    Private TextBox27 As DataDynamics.ActiveReports.TextBox
    Private TextBox28 As DataDynamics.ActiveReports.TextBox
    Private TextBox29 As DataDynamics.ActiveReports.TextBox
    Private TextBox30 As DataDynamics.ActiveReports.TextBox
    Private TextBox31 As DataDynamics.ActiveReports.TextBox
    Private TextBox32 As DataDynamics.ActiveReports.TextBox
    Private TextBox33 As DataDynamics.ActiveReports.TextBox
    Private TextBox34 As DataDynamics.ActiveReports.TextBox
    Private TextBox35 As DataDynamics.ActiveReports.TextBox
    Private TextBox37 As DataDynamics.ActiveReports.TextBox
    Private TextBox112 As DataDynamics.ActiveReports.TextBox
    Private TextBox113 As DataDynamics.ActiveReports.TextBox
    Private TextBox114 As DataDynamics.ActiveReports.TextBox
    Private TextBox115 As DataDynamics.ActiveReports.TextBox
    Private TextBox116 As DataDynamics.ActiveReports.TextBox
    Private TextBox117 As DataDynamics.ActiveReports.TextBox
    Private TextBox118 As DataDynamics.ActiveReports.TextBox
    Private TextBox119 As DataDynamics.ActiveReports.TextBox
    Private TextBox120 As DataDynamics.ActiveReports.TextBox
    Private TextBox121 As DataDynamics.ActiveReports.TextBox
    Private TextBox38 As DataDynamics.ActiveReports.TextBox
    Private lblH15 As DataDynamics.ActiveReports.Label
    Private TextBox39 As DataDynamics.ActiveReports.TextBox
    Private TextBox9 As DataDynamics.ActiveReports.TextBox
    Private TextBox111 As DataDynamics.ActiveReports.TextBox
    Private TextBox110 As DataDynamics.ActiveReports.TextBox
    Private TextBox109 As DataDynamics.ActiveReports.TextBox
    Private TextBox108 As DataDynamics.ActiveReports.TextBox
    Private TextBox107 As DataDynamics.ActiveReports.TextBox
    Private TextBox106 As DataDynamics.ActiveReports.TextBox
    Private TextBox105 As DataDynamics.ActiveReports.TextBox
    Private TextBox104 As DataDynamics.ActiveReports.TextBox
    Private TextBox103 As DataDynamics.ActiveReports.TextBox
    Private TextBox102 As DataDynamics.ActiveReports.TextBox
    Private TextBox11 As DataDynamics.ActiveReports.TextBox
    Private TextBox12 As DataDynamics.ActiveReports.TextBox
    Private TextBox10 As DataDynamics.ActiveReports.TextBox
    Private TextBox8 As DataDynamics.ActiveReports.TextBox
    Private TextBox7 As DataDynamics.ActiveReports.TextBox
    Private TextBox6 As DataDynamics.ActiveReports.TextBox
    Private TextBox5 As DataDynamics.ActiveReports.TextBox
    Private TextBox4 As DataDynamics.ActiveReports.TextBox
    Private TextBox3 As DataDynamics.ActiveReports.TextBox
    Private TextBox2 As DataDynamics.ActiveReports.TextBox
    Private TextBox1 As DataDynamics.ActiveReports.TextBox
    Private TextBox As DataDynamics.ActiveReports.TextBox
    Private txtARARI_10 As DataDynamics.ActiveReports.TextBox
    Private txtARARI_11 As DataDynamics.ActiveReports.TextBox
    Private txtKOSU_9 As DataDynamics.ActiveReports.TextBox
    Private txtURKEI_10 As DataDynamics.ActiveReports.TextBox
    Private txtURKEI_9 As DataDynamics.ActiveReports.TextBox
    Private txtKOSU_10 As DataDynamics.ActiveReports.TextBox
    Private txtURKEI_11 As DataDynamics.ActiveReports.TextBox
    Private TextBox13 As DataDynamics.ActiveReports.TextBox
    Private lblH7 As DataDynamics.ActiveReports.Label
    Private TextBox14 As DataDynamics.ActiveReports.TextBox
    Private TextBox144 As DataDynamics.ActiveReports.TextBox
    Private TextBox92 As DataDynamics.ActiveReports.TextBox
    Private TextBox91 As DataDynamics.ActiveReports.TextBox
    Private lblH33 As DataDynamics.ActiveReports.Label
    Private TextBox142 As DataDynamics.ActiveReports.TextBox
    Private TextBox89 As DataDynamics.ActiveReports.TextBox
    Private TextBox88 As DataDynamics.ActiveReports.TextBox
    Private lblH32 As DataDynamics.ActiveReports.Label
    Private TextBox15 As DataDynamics.ActiveReports.TextBox
    Private TextBox16 As DataDynamics.ActiveReports.TextBox
    Private lblH9 As DataDynamics.ActiveReports.Label
    Private lblH8 As DataDynamics.ActiveReports.Label
    Private lblH29 As DataDynamics.ActiveReports.Label
    Private lblH30 As DataDynamics.ActiveReports.Label
    Private lblH28 As DataDynamics.ActiveReports.Label
    Private lblH27 As DataDynamics.ActiveReports.Label
    Private lblH23 As DataDynamics.ActiveReports.Label
    Private lblH22 As DataDynamics.ActiveReports.Label
    Private lblH21 As DataDynamics.ActiveReports.Label
    Private lblH14 As DataDynamics.ActiveReports.Label
    Private lblH13 As DataDynamics.ActiveReports.Label
    Private lblH12 As DataDynamics.ActiveReports.Label
    Private lblH4 As DataDynamics.ActiveReports.Label
    Private lblH3 As DataDynamics.ActiveReports.Label
    Private lblH2 As DataDynamics.ActiveReports.Label
    Private txtKOSU_12 As DataDynamics.ActiveReports.TextBox
    Private txtKOSU_11 As DataDynamics.ActiveReports.TextBox
    Private txtURKEI_12 As DataDynamics.ActiveReports.TextBox
    Private txtARARI_12 As DataDynamics.ActiveReports.TextBox
    Private txtMAKER_KEY As DataDynamics.ActiveReports.TextBox
    Private lblH1 As DataDynamics.ActiveReports.Label
    Private lblH5 As DataDynamics.ActiveReports.Label
    Private lblH6 As DataDynamics.ActiveReports.Label
    Private lblH10 As DataDynamics.ActiveReports.Label
    Private lblH11 As DataDynamics.ActiveReports.Label
    Private lblH16 As DataDynamics.ActiveReports.Label
    Private lblH17 As DataDynamics.ActiveReports.Label
    Private lblH18 As DataDynamics.ActiveReports.Label
    Private lblH19 As DataDynamics.ActiveReports.Label
    Private lblH20 As DataDynamics.ActiveReports.Label
    Private lblH26 As DataDynamics.ActiveReports.Label
    Private lblH31 As DataDynamics.ActiveReports.Label
    Private lblH34 As DataDynamics.ActiveReports.Label
    Private lblH35 As DataDynamics.ActiveReports.Label
    Private lblH36 As DataDynamics.ActiveReports.Label
    Private lblH37 As DataDynamics.ActiveReports.Label
    Private lblH38 As DataDynamics.ActiveReports.Label
    Private lblH39 As DataDynamics.ActiveReports.Label
    Private lblH44 As DataDynamics.ActiveReports.Label
    Private lblH45 As DataDynamics.ActiveReports.Label
    Private lblH46 As DataDynamics.ActiveReports.Label
    Private lblH47 As DataDynamics.ActiveReports.Label
    Private lblH49 As DataDynamics.ActiveReports.Label
    Private lblH48 As DataDynamics.ActiveReports.Label
    Private lblH50 As DataDynamics.ActiveReports.Label
    Private Line1 As DataDynamics.ActiveReports.Line
    Private Line3 As DataDynamics.ActiveReports.Line
    Private Line2 As DataDynamics.ActiveReports.Line
    Private Line5 As DataDynamics.ActiveReports.Line
    Private Line6 As DataDynamics.ActiveReports.Line
    Private Line As DataDynamics.ActiveReports.Line
    Private TextBox17 As DataDynamics.ActiveReports.TextBox
    Private Line8 As DataDynamics.ActiveReports.Line
    Private Line9 As DataDynamics.ActiveReports.Line
    Private Line10 As DataDynamics.ActiveReports.Line
    Private Line11 As DataDynamics.ActiveReports.Line
    Private Line12 As DataDynamics.ActiveReports.Line
    Private Line13 As DataDynamics.ActiveReports.Line
    Private Line14 As DataDynamics.ActiveReports.Line
    Private TextBox40 As DataDynamics.ActiveReports.TextBox
    Private TextBox41 As DataDynamics.ActiveReports.TextBox
    Private TextBox42 As DataDynamics.ActiveReports.TextBox
    Private Line16 As DataDynamics.ActiveReports.Line
    Private TextBox87 As DataDynamics.ActiveReports.TextBox
    Private TextBox90 As DataDynamics.ActiveReports.TextBox
    Private TextBox93 As DataDynamics.ActiveReports.TextBox
    Private TextBox94 As DataDynamics.ActiveReports.TextBox
    Private TextBox95 As DataDynamics.ActiveReports.TextBox
    Private TextBox96 As DataDynamics.ActiveReports.TextBox
    Private TextBox97 As DataDynamics.ActiveReports.TextBox
    Private TextBox98 As DataDynamics.ActiveReports.TextBox
    Private TextBox99 As DataDynamics.ActiveReports.TextBox
    Private TextBox100 As DataDynamics.ActiveReports.TextBox
    Private TextBox101 As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_KEY As DataDynamics.ActiveReports.TextBox
    Private TextBox143 As DataDynamics.ActiveReports.TextBox
    Private Line15 As DataDynamics.ActiveReports.Line
    Private Line17 As DataDynamics.ActiveReports.Line
    Private Line7 As DataDynamics.ActiveReports.Line
    Private TextBox145 As DataDynamics.ActiveReports.TextBox
    Private lblH51 As DataDynamics.ActiveReports.Label
    Private TextBox146 As DataDynamics.ActiveReports.TextBox
    Private line91 As DataDynamics.ActiveReports.Line
    ''' <summary>
    ''' Controls 91 to 94 form the cancellation and void block: a caption label plus a count box and
    ''' an amount box for each number, and two lines. DataInitialize makes the whole block visible
    ''' when the cancellation flag is 1. Their captions come from row 4 of the header table or from
    ''' a built-in default text.
    ''' </summary>
    Private txt91_kai As DataDynamics.ActiveReports.TextBox
    Private lbl91 As DataDynamics.ActiveReports.Label
    Private txt91_kin As DataDynamics.ActiveReports.TextBox
    Private txt93_kai As DataDynamics.ActiveReports.TextBox
    Private lbl93 As DataDynamics.ActiveReports.Label
    Private txt93_kin As DataDynamics.ActiveReports.TextBox
    Private line93 As DataDynamics.ActiveReports.Line
    Private txt92_kai As DataDynamics.ActiveReports.TextBox
    Private lbl92 As DataDynamics.ActiveReports.Label
    Private txt92_kin As DataDynamics.ActiveReports.TextBox
    Private txt94_kai As DataDynamics.ActiveReports.TextBox
    Private lbl94 As DataDynamics.ActiveReports.Label
    Private txt94_kin As DataDynamics.ActiveReports.TextBox
    Private TextBox147 As DataDynamics.ActiveReports.TextBox
    Private TextBox148 As DataDynamics.ActiveReports.TextBox
    Private TextBox149 As DataDynamics.ActiveReports.TextBox
    Private TextBox150 As DataDynamics.ActiveReports.TextBox
    Private TextBox151 As DataDynamics.ActiveReports.TextBox
    Private TextBox152 As DataDynamics.ActiveReports.TextBox
    Private TextBox153 As DataDynamics.ActiveReports.TextBox
    Private TextBox154 As DataDynamics.ActiveReports.TextBox
    Private TextBox155 As DataDynamics.ActiveReports.TextBox
    Private TextBox156 As DataDynamics.ActiveReports.TextBox
    ''' <summary>
    ''' lblH60 to lblH62 take their captions from row 2 entries 16 to 18. They fall back to fixed
    ''' Japanese texts when those entries are empty or Nothing.
    ''' </summary>
    Private lblH60 As DataDynamics.ActiveReports.Label
    Private lblH61 As DataDynamics.ActiveReports.Label
    Private lblH62 As DataDynamics.ActiveReports.Label
    ''' <summary>
    ''' The Dkubn30 label and text box are placed in DataInitialize when gintDkubn30 is 1 and hidden
    ''' otherwise. Their Top values are set together with those of lblH17 to lblH19, lblH44 and
    ''' their text boxes, so these rows move as one group.
    ''' </summary>
    Private lblDkubn30 As DataDynamics.ActiveReports.Label
    Private txtDkubn30 As DataDynamics.ActiveReports.TextBox

    ''' <summary>
    ''' The layout is loaded inside the constructor so that every section and control field below is
    ''' bound before any report event runs.
    ''' </summary>
    Public Sub New()
        ' Base construction runs first. VB then runs this class's field initializers, including
        ' the row count, before the statement that follows MyBase.New. mintDitailMax is therefore
        ' fixed before the layout is even loaded.
        MyBase.New()
        ' Layout binding happens inside the constructor. DataInitialize, FetchData and the Format
        ' handlers can then rely on every section and control field being set by the time the
        ' engine raises them.
        InitializeReport()
    End Sub

    ''' <summary>
    ''' Public, so callers can reach it, but the constructor already calls it once. Sections are
    ''' found by name and controls by their index in each section's Controls collection. A CType to
    ''' the wrong control type throws InvalidCastException, and an index past the end of a
    ''' collection throws as well. Both happen while the report object is being constructed, before
    ''' any printing starts.
    ''' </summary>
    Public Sub InitializeReport()
        ' The layout is loaded from the embedded resource named "MT2162.RptMT2162_Out.rpx" in this
        ' type's assembly. Every control lookup below uses its position in that layout, so adding,
        ' removing or reordering a control in the layout shifts the indices: a cast then fails at
        ' run time, or the wrong control is bound without any error.
        Me.LoadLayout(Me.GetType, "MT2162.RptMT2162_Out.rpx")
        ' Section names must match the section names in the layout. A renamed section leaves the
        ' field as Nothing and fails on first use.
        Me.PageHeader = Me.Sections("PageHeader")
        Me.GroupHeader1 = Me.Sections("GroupHeader1")
        Me.Detail = Me.Sections("Detail")
        Me.GroupFooter1 = Me.Sections("GroupFooter1")
        Me.PageFooter = Me.Sections("PageFooter")
        ' Page header controls are indexed from 0 in layout order.
        Me.txtHead = CType(Me.PageHeader.Controls(0), DataDynamics.ActiveReports.TextBox)
        Me.lblDATE = CType(Me.PageHeader.Controls(1), DataDynamics.ActiveReports.Label)
        Me.Label1 = CType(Me.PageHeader.Controls(2), DataDynamics.ActiveReports.Label)
        Me.Label3 = CType(Me.PageHeader.Controls(3), DataDynamics.ActiveReports.Label)
        Me.Label4 = CType(Me.PageHeader.Controls(4), DataDynamics.ActiveReports.Label)
        Me.txtPGMID = CType(Me.PageHeader.Controls(5), DataDynamics.ActiveReports.TextBox)
        Me.txtVer = CType(Me.PageHeader.Controls(6), DataDynamics.ActiveReports.TextBox)
        Me.txtSEQ = CType(Me.PageHeader.Controls(7), DataDynamics.ActiveReports.TextBox)
        ' txtPage and txtTotalPage are at indices 8 and 9. When only the total page count is
        ' wanted, DataInitialize hides txtPage, together with Label5 at index 10, and switches
        ' txtTotalPage to a report-wide running summary.
        Me.txtPage = CType(Me.PageHeader.Controls(8), DataDynamics.ActiveReports.TextBox)
        Me.txtTotalPage = CType(Me.PageHeader.Controls(9), DataDynamics.ActiveReports.TextBox)
        Me.Label5 = CType(Me.PageHeader.Controls(10), DataDynamics.ActiveReports.Label)
        Me.Label6 = CType(Me.PageHeader.Controls(11), DataDynamics.ActiveReports.Label)
        ' Group header indices start again at 0 because each section has its own Controls
        ' collection.
        Me.Label19 = CType(Me.GroupHeader1.Controls(0), DataDynamics.ActiveReports.Label)
        ' FetchData shows and hides the store label at index 1 and the register label at index 47
        ' on each row. A shift in this section's control order would make those switches act on
        ' different labels.
        Me.lblH_TENPO_CD = CType(Me.GroupHeader1.Controls(1), DataDynamics.ActiveReports.Label)
        Me.lblH_TENPO_NM = CType(Me.GroupHeader1.Controls(2), DataDynamics.ActiveReports.Label)
        Me.lbl1 = CType(Me.GroupHeader1.Controls(3), DataDynamics.ActiveReports.Label)
        Me.lbl2 = CType(Me.GroupHeader1.Controls(4), DataDynamics.ActiveReports.Label)
        Me.lbl3 = CType(Me.GroupHeader1.Controls(5), DataDynamics.ActiveReports.Label)
        Me.lbl4 = CType(Me.GroupHeader1.Controls(6), DataDynamics.ActiveReports.Label)
        Me.lbl5 = CType(Me.GroupHeader1.Controls(7), DataDynamics.ActiveReports.Label)
        Me.lbl6 = CType(Me.GroupHeader1.Controls(8), DataDynamics.ActiveReports.Label)
        Me.lbl1Kara = CType(Me.GroupHeader1.Controls(9), DataDynamics.ActiveReports.Label)
        Me.lbl2Kara = CType(Me.GroupHeader1.Controls(10), DataDynamics.ActiveReports.Label)
        Me.lbl4Kara = CType(Me.GroupHeader1.Controls(11), DataDynamics.ActiveReports.Label)
        Me.lbl3Kara = CType(Me.GroupHeader1.Controls(12), DataDynamics.ActiveReports.Label)
        Me.lbl1From = CType(Me.GroupHeader1.Controls(13), DataDynamics.ActiveReports.Label)
        Me.lbl1To = CType(Me.GroupHeader1.Controls(14), DataDynamics.ActiveReports.Label)
        Me.lbl2From = CType(Me.GroupHeader1.Controls(15), DataDynamics.ActiveReports.Label)
        Me.lbl2To = CType(Me.GroupHeader1.Controls(16), DataDynamics.ActiveReports.Label)
        Me.lbl3From = CType(Me.GroupHeader1.Controls(17), DataDynamics.ActiveReports.Label)
        Me.lbl4From = CType(Me.GroupHeader1.Controls(18), DataDynamics.ActiveReports.Label)
        Me.lbl3To = CType(Me.GroupHeader1.Controls(19), DataDynamics.ActiveReports.Label)
        Me.lbl4To = CType(Me.GroupHeader1.Controls(20), DataDynamics.ActiveReports.Label)
        Me.lbl5Kara = CType(Me.GroupHeader1.Controls(21), DataDynamics.ActiveReports.Label)
        Me.lbl6Kara = CType(Me.GroupHeader1.Controls(22), DataDynamics.ActiveReports.Label)
        Me.lbl5From = CType(Me.GroupHeader1.Controls(23), DataDynamics.ActiveReports.Label)
        Me.lbl6From = CType(Me.GroupHeader1.Controls(24), DataDynamics.ActiveReports.Label)
        Me.lbl5To = CType(Me.GroupHeader1.Controls(25), DataDynamics.ActiveReports.Label)
        Me.lbl6To = CType(Me.GroupHeader1.Controls(26), DataDynamics.ActiveReports.Label)
        Me.lbl7 = CType(Me.GroupHeader1.Controls(27), DataDynamics.ActiveReports.Label)
        Me.lbl8 = CType(Me.GroupHeader1.Controls(28), DataDynamics.ActiveReports.Label)
        Me.lbl7Kara = CType(Me.GroupHeader1.Controls(29), DataDynamics.ActiveReports.Label)
        Me.lbl8Kara = CType(Me.GroupHeader1.Controls(30), DataDynamics.ActiveReports.Label)
        Me.lbl7From = CType(Me.GroupHeader1.Controls(31), DataDynamics.ActiveReports.Label)
        Me.lbl8From = CType(Me.GroupHeader1.Controls(32), DataDynamics.ActiveReports.Label)
        Me.lbl7To = CType(Me.GroupHeader1.Controls(33), DataDynamics.ActiveReports.Label)
        Me.lbl8To = CType(Me.GroupHeader1.Controls(34), DataDynamics.ActiveReports.Label)
        Me.lbl9 = CType(Me.GroupHeader1.Controls(35), DataDynamics.ActiveReports.Label)
        Me.lbl10 = CType(Me.GroupHeader1.Controls(36), DataDynamics.ActiveReports.Label)
        Me.lbl9Kara = CType(Me.GroupHeader1.Controls(37), DataDynamics.ActiveReports.Label)
        Me.lbl9From = CType(Me.GroupHeader1.Controls(38), DataDynamics.ActiveReports.Label)
        Me.lbl10From = CType(Me.GroupHeader1.Controls(39), DataDynamics.ActiveReports.Label)
        Me.lbl9To = CType(Me.GroupHeader1.Controls(40), DataDynamics.ActiveReports.Label)
        Me.lbl10To = CType(Me.GroupHeader1.Controls(41), DataDynamics.ActiveReports.Label)
        Me.lbl10Kara = CType(Me.GroupHeader1.Controls(42), DataDynamics.ActiveReports.Label)
        ' The only Line in the group header is at index 43. A label moved into this slot would
        ' make the cast throw InvalidCastException during construction.
        Me.LineHead = CType(Me.GroupHeader1.Controls(43), DataDynamics.ActiveReports.Line)
        Me.lbl12 = CType(Me.GroupHeader1.Controls(44), DataDynamics.ActiveReports.Label)
        Me.lbl11 = CType(Me.GroupHeader1.Controls(45), DataDynamics.ActiveReports.Label)
        Me.Label = CType(Me.GroupHeader1.Controls(46), DataDynamics.ActiveReports.Label)
        Me.lblH_REGNO_CD = CType(Me.GroupHeader1.Controls(47), DataDynamics.ActiveReports.Label)
        Me.lblH_REGNO_NM = CType(Me.GroupHeader1.Controls(48), DataDynamics.ActiveReports.Label)
        ' Index 49 is the last control bound in the group header, so that section of the layout
        ' must hold at least 50 controls. Any control after it would load and print but have no
        ' field in this class.
        Me.lblTENKI = CType(Me.GroupHeader1.Controls(49), DataDynamics.ActiveReports.Label)
        ' Detail controls run from index 0 to 256. Each cast must match the control type stored at
        ' that position in the layout.
        Me.TextBox59 = CType(Me.Detail.Controls(0), DataDynamics.ActiveReports.TextBox)
        Me.TextBox43 = CType(Me.Detail.Controls(1), DataDynamics.ActiveReports.TextBox)
        Me.TextBox44 = CType(Me.Detail.Controls(2), DataDynamics.ActiveReports.TextBox)
        Me.TextBox45 = CType(Me.Detail.Controls(3), DataDynamics.ActiveReports.TextBox)
        Me.TextBox46 = CType(Me.Detail.Controls(4), DataDynamics.ActiveReports.TextBox)
        Me.TextBox47 = CType(Me.Detail.Controls(5), DataDynamics.ActiveReports.TextBox)
        Me.TextBox48 = CType(Me.Detail.Controls(6), DataDynamics.ActiveReports.TextBox)
        Me.TextBox49 = CType(Me.Detail.Controls(7), DataDynamics.ActiveReports.TextBox)
        Me.TextBox50 = CType(Me.Detail.Controls(8), DataDynamics.ActiveReports.TextBox)
        Me.TextBox51 = CType(Me.Detail.Controls(9), DataDynamics.ActiveReports.TextBox)
        Me.TextBox52 = CType(Me.Detail.Controls(10), DataDynamics.ActiveReports.TextBox)
        Me.TextBox53 = CType(Me.Detail.Controls(11), DataDynamics.ActiveReports.TextBox)
        Me.TextBox54 = CType(Me.Detail.Controls(12), DataDynamics.ActiveReports.TextBox)
        Me.TextBox55 = CType(Me.Detail.Controls(13), DataDynamics.ActiveReports.TextBox)
        Me.TextBox56 = CType(Me.Detail.Controls(14), DataDynamics.ActiveReports.TextBox)
        Me.TextBox58 = CType(Me.Detail.Controls(15), DataDynamics.ActiveReports.TextBox)
        Me.TextBox60 = CType(Me.Detail.Controls(16), DataDynamics.ActiveReports.TextBox)
        Me.TextBox61 = CType(Me.Detail.Controls(17), DataDynamics.ActiveReports.TextBox)
        Me.TextBox62 = CType(Me.Detail.Controls(18), DataDynamics.ActiveReports.TextBox)
        Me.TextBox122 = CType(Me.Detail.Controls(19), DataDynamics.ActiveReports.TextBox)
        Me.TextBox123 = CType(Me.Detail.Controls(20), DataDynamics.ActiveReports.TextBox)
        Me.TextBox124 = CType(Me.Detail.Controls(21), DataDynamics.ActiveReports.TextBox)
        Me.TextBox125 = CType(Me.Detail.Controls(22), DataDynamics.ActiveReports.TextBox)
        Me.TextBox126 = CType(Me.Detail.Controls(23), DataDynamics.ActiveReports.TextBox)
        Me.TextBox127 = CType(Me.Detail.Controls(24), DataDynamics.ActiveReports.TextBox)
        Me.TextBox128 = CType(Me.Detail.Controls(25), DataDynamics.ActiveReports.TextBox)
        Me.TextBox129 = CType(Me.Detail.Controls(26), DataDynamics.ActiveReports.TextBox)
        Me.TextBox130 = CType(Me.Detail.Controls(27), DataDynamics.ActiveReports.TextBox)
        Me.TextBox131 = CType(Me.Detail.Controls(28), DataDynamics.ActiveReports.TextBox)
        Me.TextBox57 = CType(Me.Detail.Controls(29), DataDynamics.ActiveReports.TextBox)
        Me.TextBox85 = CType(Me.Detail.Controls(30), DataDynamics.ActiveReports.TextBox)
        Me.lblH25 = CType(Me.Detail.Controls(31), DataDynamics.ActiveReports.Label)
        Me.TextBox86 = CType(Me.Detail.Controls(32), DataDynamics.ActiveReports.TextBox)
        Me.TextBox65 = CType(Me.Detail.Controls(33), DataDynamics.ActiveReports.TextBox)
        Me.lblH43 = CType(Me.Detail.Controls(34), DataDynamics.ActiveReports.Label)
        Me.lblH42 = CType(Me.Detail.Controls(35), DataDynamics.ActiveReports.Label)
        Me.lblH41 = CType(Me.Detail.Controls(36), DataDynamics.ActiveReports.Label)
        Me.lblH40 = CType(Me.Detail.Controls(37), DataDynamics.ActiveReports.Label)
        Me.TextBox83 = CType(Me.Detail.Controls(38), DataDynamics.ActiveReports.TextBox)
        Me.TextBox84 = CType(Me.Detail.Controls(39), DataDynamics.ActiveReports.TextBox)
        Me.lblH24 = CType(Me.Detail.Controls(40), DataDynamics.ActiveReports.Label)
        Me.TextBox63 = CType(Me.Detail.Controls(41), DataDynamics.ActiveReports.TextBox)
        Me.TextBox64 = CType(Me.Detail.Controls(42), DataDynamics.ActiveReports.TextBox)
        Me.TextBox66 = CType(Me.Detail.Controls(43), DataDynamics.ActiveReports.TextBox)
        Me.TextBox67 = CType(Me.Detail.Controls(44), DataDynamics.ActiveReports.TextBox)
        Me.TextBox68 = CType(Me.Detail.Controls(45), DataDynamics.ActiveReports.TextBox)
        Me.TextBox69 = CType(Me.Detail.Controls(46), DataDynamics.ActiveReports.TextBox)
        Me.TextBox70 = CType(Me.Detail.Controls(47), DataDynamics.ActiveReports.TextBox)
        Me.TextBox71 = CType(Me.Detail.Controls(48), DataDynamics.ActiveReports.TextBox)
        Me.TextBox72 = CType(Me.Detail.Controls(49), DataDynamics.ActiveReports.TextBox)
        Me.TextBox73 = CType(Me.Detail.Controls(50), DataDynamics.ActiveReports.TextBox)
        Me.TextBox74 = CType(Me.Detail.Controls(51), DataDynamics.ActiveReports.TextBox)
        Me.TextBox75 = CType(Me.Detail.Controls(52), DataDynamics.ActiveReports.TextBox)
        Me.TextBox76 = CType(Me.Detail.Controls(53), DataDynamics.ActiveReports.TextBox)
        Me.TextBox77 = CType(Me.Detail.Controls(54), DataDynamics.ActiveReports.TextBox)
        Me.TextBox78 = CType(Me.Detail.Controls(55), DataDynamics.ActiveReports.TextBox)
        Me.TextBox79 = CType(Me.Detail.Controls(56), DataDynamics.ActiveReports.TextBox)
        Me.TextBox80 = CType(Me.Detail.Controls(57), DataDynamics.ActiveReports.TextBox)
        Me.TextBox81 = CType(Me.Detail.Controls(58), DataDynamics.ActiveReports.TextBox)
        Me.TextBox132 = CType(Me.Detail.Controls(59), DataDynamics.ActiveReports.TextBox)
        Me.TextBox133 = CType(Me.Detail.Controls(60), DataDynamics.ActiveReports.TextBox)
        Me.TextBox134 = CType(Me.Detail.Controls(61), DataDynamics.ActiveReports.TextBox)
        Me.TextBox135 = CType(Me.Detail.Controls(62), DataDynamics.ActiveReports.TextBox)
        Me.TextBox136 = CType(Me.Detail.Controls(63), DataDynamics.ActiveReports.TextBox)
        Me.TextBox137 = CType(Me.Detail.Controls(64), DataDynamics.ActiveReports.TextBox)
        Me.TextBox138 = CType(Me.Detail.Controls(65), DataDynamics.ActiveReports.TextBox)
        Me.TextBox139 = CType(Me.Detail.Controls(66), DataDynamics.ActiveReports.TextBox)
        Me.TextBox140 = CType(Me.Detail.Controls(67), DataDynamics.ActiveReports.TextBox)
        Me.TextBox141 = CType(Me.Detail.Controls(68), DataDynamics.ActiveReports.TextBox)
        Me.TextBox82 = CType(Me.Detail.Controls(69), DataDynamics.ActiveReports.TextBox)
        Me.TextBox36 = CType(Me.Detail.Controls(70), DataDynamics.ActiveReports.TextBox)
        Me.TextBox18 = CType(Me.Detail.Controls(71), DataDynamics.ActiveReports.TextBox)
        Me.TextBox19 = CType(Me.Detail.Controls(72), DataDynamics.ActiveReports.TextBox)
        Me.TextBox20 = CType(Me.Detail.Controls(73), DataDynamics.ActiveReports.TextBox)
        Me.TextBox21 = CType(Me.Detail.Controls(74), DataDynamics.ActiveReports.TextBox)
        Me.TextBox22 = CType(Me.Detail.Controls(75), DataDynamics.ActiveReports.TextBox)
        Me.TextBox23 = CType(Me.Detail.Controls(76), DataDynamics.ActiveReports.TextBox)
        Me.TextBox24 = CType(Me.Detail.Controls(77), DataDynamics.ActiveReports.TextBox)
        Me.TextBox25 = CType(Me.Detail.Controls(78), DataDynamics.ActiveReports.TextBox)
        Me.TextBox26 = CType(Me.Detail.Controls(79), DataDynamics.ActiveReports.TextBox)
        Me.TextBox27 = CType(Me.Detail.Controls(80), DataDynamics.ActiveReports.TextBox)
        Me.TextBox28 = CType(Me.Detail.Controls(81), DataDynamics.ActiveReports.TextBox)
        Me.TextBox29 = CType(Me.Detail.Controls(82), DataDynamics.ActiveReports.TextBox)
        Me.TextBox30 = CType(Me.Detail.Controls(83), DataDynamics.ActiveReports.TextBox)
        Me.TextBox31 = CType(Me.Detail.Controls(84), DataDynamics.ActiveReports.TextBox)
        Me.TextBox32 = CType(Me.Detail.Controls(85), DataDynamics.ActiveReports.TextBox)
        Me.TextBox33 = CType(Me.Detail.Controls(86), DataDynamics.ActiveReports.TextBox)
        Me.TextBox34 = CType(Me.Detail.Controls(87), DataDynamics.ActiveReports.TextBox)
        Me.TextBox35 = CType(Me.Detail.Controls(88), DataDynamics.ActiveReports.TextBox)
        Me.TextBox37 = CType(Me.Detail.Controls(89), DataDynamics.ActiveReports.TextBox)
        Me.TextBox112 = CType(Me.Detail.Controls(90), DataDynamics.ActiveReports.TextBox)
        Me.TextBox113 = CType(Me.Detail.Controls(91), DataDynamics.ActiveReports.TextBox)
        Me.TextBox114 = CType(Me.Detail.Controls(92), DataDynamics.ActiveReports.TextBox)
        Me.TextBox115 = CType(Me.Detail.Controls(93), DataDynamics.ActiveReports.TextBox)
        Me.TextBox116 = CType(Me.Detail.Controls(94), DataDynamics.ActiveReports.TextBox)
        Me.TextBox117 = CType(Me.Detail.Controls(95), DataDynamics.ActiveReports.TextBox)
        Me.TextBox118 = CType(Me.Detail.Controls(96), DataDynamics.ActiveReports.TextBox)
        Me.TextBox119 = CType(Me.Detail.Controls(97), DataDynamics.ActiveReports.TextBox)
        Me.TextBox120 = CType(Me.Detail.Controls(98), DataDynamics.ActiveReports.TextBox)
        Me.TextBox121 = CType(Me.Detail.Controls(99), DataDynamics.ActiveReports.TextBox)
        Me.TextBox38 = CType(Me.Detail.Controls(100), DataDynamics.ActiveReports.TextBox)
        Me.lblH15 = CType(Me.Detail.Controls(101), DataDynamics.ActiveReports.Label)
        Me.TextBox39 = CType(Me.Detail.Controls(102), DataDynamics.ActiveReports.TextBox)
        Me.TextBox9 = CType(Me.Detail.Controls(103), DataDynamics.ActiveReports.TextBox)
        Me.TextBox111 = CType(Me.Detail.Controls(104), DataDynamics.ActiveReports.TextBox)
        Me.TextBox110 = CType(Me.Detail.Controls(105), DataDynamics.ActiveReports.TextBox)
        Me.TextBox109 = CType(Me.Detail.Controls(106), DataDynamics.ActiveReports.TextBox)
        Me.TextBox108 = CType(Me.Detail.Controls(107), DataDynamics.ActiveReports.TextBox)
        Me.TextBox107 = CType(Me.Detail.Controls(108), DataDynamics.ActiveReports.TextBox)
        Me.TextBox106 = CType(Me.Detail.Controls(109), DataDynamics.ActiveReports.TextBox)
        Me.TextBox105 = CType(Me.Detail.Controls(110), DataDynamics.ActiveReports.TextBox)
        Me.TextBox104 = CType(Me.Detail.Controls(111), DataDynamics.ActiveReports.TextBox)
        Me.TextBox103 = CType(Me.Detail.Controls(112), DataDynamics.ActiveReports.TextBox)
        Me.TextBox102 = CType(Me.Detail.Controls(113), DataDynamics.ActiveReports.TextBox)
        Me.TextBox11 = CType(Me.Detail.Controls(114), DataDynamics.ActiveReports.TextBox)
        Me.TextBox12 = CType(Me.Detail.Controls(115), DataDynamics.ActiveReports.TextBox)
        Me.TextBox10 = CType(Me.Detail.Controls(116), DataDynamics.ActiveReports.TextBox)
        Me.TextBox8 = CType(Me.Detail.Controls(117), DataDynamics.ActiveReports.TextBox)
        Me.TextBox7 = CType(Me.Detail.Controls(118), DataDynamics.ActiveReports.TextBox)
        Me.TextBox6 = CType(Me.Detail.Controls(119), DataDynamics.ActiveReports.TextBox)
        Me.TextBox5 = CType(Me.Detail.Controls(120), DataDynamics.ActiveReports.TextBox)
        Me.TextBox4 = CType(Me.Detail.Controls(121), DataDynamics.ActiveReports.TextBox)
        Me.TextBox3 = CType(Me.Detail.Controls(122), DataDynamics.ActiveReports.TextBox)
        Me.TextBox2 = CType(Me.Detail.Controls(123), DataDynamics.ActiveReports.TextBox)
        Me.TextBox1 = CType(Me.Detail.Controls(124), DataDynamics.ActiveReports.TextBox)
        ' The fields named TextBox, and Line at index 196, have the same names as ActiveReports
        ' control types. The declarations and casts use the fully qualified DataDynamics type
        ' names, so the field names and the type names do not clash in this class.
        Me.TextBox = CType(Me.Detail.Controls(125), DataDynamics.ActiveReports.TextBox)
        Me.txtARARI_10 = CType(Me.Detail.Controls(126), DataDynamics.ActiveReports.TextBox)
        Me.txtARARI_11 = CType(Me.Detail.Controls(127), DataDynamics.ActiveReports.TextBox)
        Me.txtKOSU_9 = CType(Me.Detail.Controls(128), DataDynamics.ActiveReports.TextBox)
        Me.txtURKEI_10 = CType(Me.Detail.Controls(129), DataDynamics.ActiveReports.TextBox)
        Me.txtURKEI_9 = CType(Me.Detail.Controls(130), DataDynamics.ActiveReports.TextBox)
        Me.txtKOSU_10 = CType(Me.Detail.Controls(131), DataDynamics.ActiveReports.TextBox)
        Me.txtURKEI_11 = CType(Me.Detail.Controls(132), DataDynamics.ActiveReports.TextBox)
        Me.TextBox13 = CType(Me.Detail.Controls(133), DataDynamics.ActiveReports.TextBox)
        Me.lblH7 = CType(Me.Detail.Controls(134), DataDynamics.ActiveReports.Label)
        Me.TextBox14 = CType(Me.Detail.Controls(135), DataDynamics.ActiveReports.TextBox)
        Me.TextBox144 = CType(Me.Detail.Controls(136), DataDynamics.ActiveReports.TextBox)
        Me.TextBox92 = CType(Me.Detail.Controls(137), DataDynamics.ActiveReports.TextBox)
        Me.TextBox91 = CType(Me.Detail.Controls(138), DataDynamics.ActiveReports.TextBox)
        Me.lblH33 = CType(Me.Detail.Controls(139), DataDynamics.ActiveReports.Label)
        Me.TextBox142 = CType(Me.Detail.Controls(140), DataDynamics.ActiveReports.TextBox)
        Me.TextBox89 = CType(Me.Detail.Controls(141), DataDynamics.ActiveReports.TextBox)
        Me.TextBox88 = CType(Me.Detail.Controls(142), DataDynamics.ActiveReports.TextBox)
        Me.lblH32 = CType(Me.Detail.Controls(143), DataDynamics.ActiveReports.Label)
        Me.TextBox15 = CType(Me.Detail.Controls(144), DataDynamics.ActiveReports.TextBox)
        Me.TextBox16 = CType(Me.Detail.Controls(145), DataDynamics.ActiveReports.TextBox)
        Me.lblH9 = CType(Me.Detail.Controls(146), DataDynamics.ActiveReports.Label)
        Me.lblH8 = CType(Me.Detail.Controls(147), DataDynamics.ActiveReports.Label)
        Me.lblH29 = CType(Me.Detail.Controls(148), DataDynamics.ActiveReports.Label)
        Me.lblH30 = CType(Me.Detail.Controls(149), DataDynamics.ActiveReports.Label)
        Me.lblH28 = CType(Me.Detail.Controls(150), DataDynamics.ActiveReports.Label)
        Me.lblH27 = CType(Me.Detail.Controls(151), DataDynamics.ActiveReports.Label)
        Me.lblH23 = CType(Me.Detail.Controls(152), DataDynamics.ActiveReports.Label)
        Me.lblH22 = CType(Me.Detail.Controls(153), DataDynamics.ActiveReports.Label)
        Me.lblH21 = CType(Me.Detail.Controls(154), DataDynamics.ActiveReports.Label)
        Me.lblH14 = CType(Me.Detail.Controls(155), DataDynamics.ActiveReports.Label)
        Me.lblH13 = CType(Me.Detail.Controls(156), DataDynamics.ActiveReports.Label)
        Me.lblH12 = CType(Me.Detail.Controls(157), DataDynamics.ActiveReports.Label)
        Me.lblH4 = CType(Me.Detail.Controls(158), DataDynamics.ActiveReports.Label)
        Me.lblH3 = CType(Me.Detail.Controls(159), DataDynamics.ActiveReports.Label)
        Me.lblH2 = CType(Me.Detail.Controls(160), DataDynamics.ActiveReports.Label)
        Me.txtKOSU_12 = CType(Me.Detail.Controls(161), DataDynamics.ActiveReports.TextBox)
        Me.txtKOSU_11 = CType(Me.Detail.Controls(162), DataDynamics.ActiveReports.TextBox)
        Me.txtURKEI_12 = CType(Me.Detail.Controls(163), DataDynamics.ActiveReports.TextBox)
        Me.txtARARI_12 = CType(Me.Detail.Controls(164), DataDynamics.ActiveReports.TextBox)
        Me.txtMAKER_KEY = CType(Me.Detail.Controls(165), DataDynamics.ActiveReports.TextBox)
        Me.lblH1 = CType(Me.Detail.Controls(166), DataDynamics.ActiveReports.Label)
        Me.lblH5 = CType(Me.Detail.Controls(167), DataDynamics.ActiveReports.Label)
        Me.lblH6 = CType(Me.Detail.Controls(168), DataDynamics.ActiveReports.Label)
        Me.lblH10 = CType(Me.Detail.Controls(169), DataDynamics.ActiveReports.Label)
        Me.lblH11 = CType(Me.Detail.Controls(170), DataDynamics.ActiveReports.Label)
        Me.lblH16 = CType(Me.Detail.Controls(171), DataDynamics.ActiveReports.Label)
        Me.lblH17 = CType(Me.Detail.Controls(172), DataDynamics.ActiveReports.Label)
        Me.lblH18 = CType(Me.Detail.Controls(173), DataDynamics.ActiveReports.Label)
        Me.lblH19 = CType(Me.Detail.Controls(174), DataDynamics.ActiveReports.Label)
        Me.lblH20 = CType(Me.Detail.Controls(175), DataDynamics.ActiveReports.Label)
        Me.lblH26 = CType(Me.Detail.Controls(176), DataDynamics.ActiveReports.Label)
        Me.lblH31 = CType(Me.Detail.Controls(177), DataDynamics.ActiveReports.Label)
        Me.lblH34 = CType(Me.Detail.Controls(178), DataDynamics.ActiveReports.Label)
        Me.lblH35 = CType(Me.Detail.Controls(179), DataDynamics.ActiveReports.Label)
        Me.lblH36 = CType(Me.Detail.Controls(180), DataDynamics.ActiveReports.Label)
        Me.lblH37 = CType(Me.Detail.Controls(181), DataDynamics.ActiveReports.Label)
        Me.lblH38 = CType(Me.Detail.Controls(182), DataDynamics.ActiveReports.Label)
        Me.lblH39 = CType(Me.Detail.Controls(183), DataDynamics.ActiveReports.Label)
        Me.lblH44 = CType(Me.Detail.Controls(184), DataDynamics.ActiveReports.Label)
        Me.lblH45 = CType(Me.Detail.Controls(185), DataDynamics.ActiveReports.Label)
        Me.lblH46 = CType(Me.Detail.Controls(186), DataDynamics.ActiveReports.Label)
        Me.lblH47 = CType(Me.Detail.Controls(187), DataDynamics.ActiveReports.Label)
        Me.lblH49 = CType(Me.Detail.Controls(188), DataDynamics.ActiveReports.Label)
        Me.lblH48 = CType(Me.Detail.Controls(189), DataDynamics.ActiveReports.Label)
        Me.lblH50 = CType(Me.Detail.Controls(190), DataDynamics.ActiveReports.Label)
        Me.Line1 = CType(Me.Detail.Controls(191), DataDynamics.ActiveReports.Line)
        Me.Line3 = CType(Me.Detail.Controls(192), DataDynamics.ActiveReports.Line)
        Me.Line2 = CType(Me.Detail.Controls(193), DataDynamics.ActiveReports.Line)
        Me.Line5 = CType(Me.Detail.Controls(194), DataDynamics.ActiveReports.Line)
        Me.Line6 = CType(Me.Detail.Controls(195), DataDynamics.ActiveReports.Line)
        Me.Line = CType(Me.Detail.Controls(196), DataDynamics.ActiveReports.Line)
        Me.TextBox17 = CType(Me.Detail.Controls(197), DataDynamics.ActiveReports.TextBox)
        Me.Line8 = CType(Me.Detail.Controls(198), DataDynamics.ActiveReports.Line)
        Me.Line9 = CType(Me.Detail.Controls(199), DataDynamics.ActiveReports.Line)
        Me.Line10 = CType(Me.Detail.Controls(200), DataDynamics.ActiveReports.Line)
        Me.Line11 = CType(Me.Detail.Controls(201), DataDynamics.ActiveReports.Line)
        Me.Line12 = CType(Me.Detail.Controls(202), DataDynamics.ActiveReports.Line)
        Me.Line13 = CType(Me.Detail.Controls(203), DataDynamics.ActiveReports.Line)
        Me.Line14 = CType(Me.Detail.Controls(204), DataDynamics.ActiveReports.Line)
        Me.TextBox40 = CType(Me.Detail.Controls(205), DataDynamics.ActiveReports.TextBox)
        Me.TextBox41 = CType(Me.Detail.Controls(206), DataDynamics.ActiveReports.TextBox)
        Me.TextBox42 = CType(Me.Detail.Controls(207), DataDynamics.ActiveReports.TextBox)
        Me.Line16 = CType(Me.Detail.Controls(208), DataDynamics.ActiveReports.Line)
        Me.TextBox87 = CType(Me.Detail.Controls(209), DataDynamics.ActiveReports.TextBox)
        Me.TextBox90 = CType(Me.Detail.Controls(210), DataDynamics.ActiveReports.TextBox)
        Me.TextBox93 = CType(Me.Detail.Controls(211), DataDynamics.ActiveReports.TextBox)
        Me.TextBox94 = CType(Me.Detail.Controls(212), DataDynamics.ActiveReports.TextBox)
        Me.TextBox95 = CType(Me.Detail.Controls(213), DataDynamics.ActiveReports.TextBox)
        Me.TextBox96 = CType(Me.Detail.Controls(214), DataDynamics.ActiveReports.TextBox)
        Me.TextBox97 = CType(Me.Detail.Controls(215), DataDynamics.ActiveReports.TextBox)
        Me.TextBox98 = CType(Me.Detail.Controls(216), DataDynamics.ActiveReports.TextBox)
        Me.TextBox99 = CType(Me.Detail.Controls(217), DataDynamics.ActiveReports.TextBox)
        Me.TextBox100 = CType(Me.Detail.Controls(218), DataDynamics.ActiveReports.TextBox)
        Me.TextBox101 = CType(Me.Detail.Controls(219), DataDynamics.ActiveReports.TextBox)
        Me.txtTENPO_KEY = CType(Me.Detail.Controls(220), DataDynamics.ActiveReports.TextBox)
        Me.TextBox143 = CType(Me.Detail.Controls(221), DataDynamics.ActiveReports.TextBox)
        Me.Line15 = CType(Me.Detail.Controls(222), DataDynamics.ActiveReports.Line)
        Me.Line17 = CType(Me.Detail.Controls(223), DataDynamics.ActiveReports.Line)
        Me.Line7 = CType(Me.Detail.Controls(224), DataDynamics.ActiveReports.Line)
        Me.TextBox145 = CType(Me.Detail.Controls(225), DataDynamics.ActiveReports.TextBox)
        Me.lblH51 = CType(Me.Detail.Controls(226), DataDynamics.ActiveReports.Label)
        Me.TextBox146 = CType(Me.Detail.Controls(227), DataDynamics.ActiveReports.TextBox)
        ' Indices 228 to 241 hold the cancellation and void block that DataInitialize shows as a
        ' whole. line91 and line93 are the two lines in it, placed between the label, count and
        ' amount groups for 91 to 94.
        Me.line91 = CType(Me.Detail.Controls(228), DataDynamics.ActiveReports.Line)
        Me.txt91_kai = CType(Me.Detail.Controls(229), DataDynamics.ActiveReports.TextBox)
        Me.lbl91 = CType(Me.Detail.Controls(230), DataDynamics.ActiveReports.Label)
        Me.txt91_kin = CType(Me.Detail.Controls(231), DataDynamics.ActiveReports.TextBox)
        Me.txt93_kai = CType(Me.Detail.Controls(232), DataDynamics.ActiveReports.TextBox)
        Me.lbl93 = CType(Me.Detail.Controls(233), DataDynamics.ActiveReports.Label)
        Me.txt93_kin = CType(Me.Detail.Controls(234), DataDynamics.ActiveReports.TextBox)
        Me.line93 = CType(Me.Detail.Controls(235), DataDynamics.ActiveReports.Line)
        Me.txt92_kai = CType(Me.Detail.Controls(236), DataDynamics.ActiveReports.TextBox)
        Me.lbl92 = CType(Me.Detail.Controls(237), DataDynamics.ActiveReports.Label)
        Me.txt92_kin = CType(Me.Detail.Controls(238), DataDynamics.ActiveReports.TextBox)
        Me.txt94_kai = CType(Me.Detail.Controls(239), DataDynamics.ActiveReports.TextBox)
        Me.lbl94 = CType(Me.Detail.Controls(240), DataDynamics.ActiveReports.Label)
        Me.txt94_kin = CType(Me.Detail.Controls(241), DataDynamics.ActiveReports.TextBox)
        Me.TextBox147 = CType(Me.Detail.Controls(242), DataDynamics.ActiveReports.TextBox)
        Me.TextBox148 = CType(Me.Detail.Controls(243), DataDynamics.ActiveReports.TextBox)
        Me.TextBox149 = CType(Me.Detail.Controls(244), DataDynamics.ActiveReports.TextBox)
        Me.TextBox150 = CType(Me.Detail.Controls(245), DataDynamics.ActiveReports.TextBox)
        Me.TextBox151 = CType(Me.Detail.Controls(246), DataDynamics.ActiveReports.TextBox)
        Me.TextBox152 = CType(Me.Detail.Controls(247), DataDynamics.ActiveReports.TextBox)
        Me.TextBox153 = CType(Me.Detail.Controls(248), DataDynamics.ActiveReports.TextBox)
        Me.TextBox154 = CType(Me.Detail.Controls(249), DataDynamics.ActiveReports.TextBox)
        Me.TextBox155 = CType(Me.Detail.Controls(250), DataDynamics.ActiveReports.TextBox)
        Me.TextBox156 = CType(Me.Detail.Controls(251), DataDynamics.ActiveReports.TextBox)
        ' lblH60, lblH61 and lblH62 are the three captions that have built-in defaults in
        ' subヘッダー項目設定処理.
        Me.lblH60 = CType(Me.Detail.Controls(252), DataDynamics.ActiveReports.Label)
        Me.lblH61 = CType(Me.Detail.Controls(253), DataDynamics.ActiveReports.Label)
        Me.lblH62 = CType(Me.Detail.Controls(254), DataDynamics.ActiveReports.Label)
        Me.lblDkubn30 = CType(Me.Detail.Controls(255), DataDynamics.ActiveReports.Label)
        ' txtDkubn30 at index 256 is the last detail control bound here, so the detail section
        ' must contain at least 257 controls in this exact order.
        Me.txtDkubn30 = CType(Me.Detail.Controls(256), DataDynamics.ActiveReports.TextBox)
    End Sub

    ''' <summary>
    ''' This runs once before the first row is fetched. It sets control visibility and position,
    ''' fills the captions and search conditions, and declares every unbound field.
    ''' </summary>
    Private Sub RptMT2162_Out_DataInitialize(ByVal sender As System.Object, _
                        ByVal e As System.EventArgs) Handles MyBase.DataInitialize

        '総ページ数のみ印字する場合
        If ModMT2162_Main.gintIniTotalPage = 1 Then
            ' Label6 is moved to a fixed left offset of 9.66 in the layout's units. The
            ' page-number box and Label5 are hidden in the statements that follow, which leaves
            ' only the total-page text.
            Me.Label6.Left = 9.66F
            ' SummaryRunning.All makes the total box accumulate over the whole report instead of
            ' restarting for each group.
            Me.txtTotalPage.SummaryRunning = DataDynamics.ActiveReports.SummaryRunning.All
            ' Hiding txtPage and Label5 removes the current-page part of the header, so the page
            ' header prints the total count alone.
            Me.txtPage.Visible = False
            Me.Label5.Visible = False
        End If

        '改訂№0234 Add Start 2016/05/16
        '取消中止フラグを判断する
        If ModMT2162_Main.gintIni取消中止 = 1 Then
            ' All fourteen controls of the block are switched on together: two lines and four
            ' groups of caption, count and amount. Nothing in this method switches them off, so
            ' when the flag is not 1 they keep the visibility stored in the layout.
            With Me
                .line91.Visible = True
                .line93.Visible = True
                .lbl91.Visible = True
                .txt91_kai.Visible = True
                .txt91_kin.Visible = True

                .lbl92.Visible = True
                .txt92_kai.Visible = True
                .txt92_kin.Visible = True

                .lbl93.Visible = True
                .txt93_kai.Visible = True
                .txt93_kin.Visible = True

                .lbl94.Visible = True
                .txt94_kai.Visible = True
                .txt94_kin.Visible = True

            End With
        End If
        '改訂№0234 Add End 2016/05/16

        With Me
            ' When this flag is 1, the Dkubn30 row is placed and the four rows below it are moved
            ' down to make room. Otherwise that row is hidden and the other rows keep their layout
            ' positions.
            If ModMT2162_Main.gintDkubn30 = 1 Then              '改訂№0145 Add 2014/12/02
                ' The Dkubn30 pair goes to Top 3.313. The four rows below step down to 3.5, 3.668,
                ' 3.875 and about 4.082, and each label shares the Top of its text box. These are
                ' absolute positions, so a layout change to any of these rows has to be matched
                ' here, or the rows will overlap in this mode.
                .lblDkubn30.Top = 3.313
                .txtDkubn30.Top = 3.313
                .lblH17.Top = 3.5
                .TextBox40.Top = 3.5
                .lblH18.Top = 3.668
                .TextBox41.Top = 3.668
                .lblH19.Top = 3.875
                .TextBox42.Top = 3.875
                .lblH44.Top = 4.082
                .TextBox145.Top = 4.083
            Else
                ' In this branch the pair is hidden but nothing is moved, so the rows below keep
                ' the Top values stored in the layout file.
                .lblDkubn30.Visible = False
                .txtDkubn30.Visible = False
            End If                                              '改訂№0145 Add 2014/12/02

            ' Captions and search conditions only change control text and visibility, so they can
            ' be set before the fields are declared.
            Call sub検索条件設定処理()
            ' The two setup calls write separate sets of labels: lbl1 to lbl3 and lbl12 for the
            ' conditions; lblH, lbl91 to lbl94 for the captions. Their order can be swapped. The
            ' caption routine reads rows 1, 2 and 4 of gudt帳票ヘッダー項目Data, so that array must reach
            ' index 4 or the call throws before any field is declared. The condition routine reads
            ' text boxes of gFrmプリント範囲, so that form must still hold the entries made on it.
            Call subヘッダー項目設定処理()

            ' Every field name written in FetchData must be declared here first. A name written
            ' there without a matching declaration here is not a field of this report.
            .Fields.Add("PGMID")
            ' PGMID, VER, SEQ and DATE are assigned once at the end of DataInitialize, just after
            ' this With block. Every other name is filled row by row in FetchData.
            .Fields.Add("VER")
            .Fields.Add("SEQ")
            .Fields.Add("DATE")
            .Fields.Add("TITLE")
            .Fields.Add("H_TENPO_CD")
            .Fields.Add("H_TENPO_NM")
            .Fields.Add("H_REGNO_CD")                   '改訂№0234 Add 2016/05/16
            .Fields.Add("H_REGNO_NM")                   '改訂№0234 Add 2016/05/16
            ' HEAD_KEY is the store code padded to five digits followed by the register padded to
            ' four. For store 12 and register 3, FetchData builds "00012" & "0003" = "000120003".
            .Fields.Add("HEAD_KEY")
            ' The URI_ group holds sales totals, returns and the five NEBIK and five SNEBIK
            ' discount slots. Each slot is a name, a count (_KAI) and an amount (_KIN).
            .Fields.Add("URI_TOTAL_URI_KAI")
            .Fields.Add("URI_TOTAL_URI_KIN")
            .Fields.Add("URI_HENPIN_KAI")
            .Fields.Add("URI_HENPIN_KIN")
            .Fields.Add("URI_NEBIK_1_NM")
            .Fields.Add("URI_NEBIK_1_KAI")
            .Fields.Add("URI_NEBIK_1_KIN")
            .Fields.Add("URI_NEBIK_2_NM")
            .Fields.Add("URI_NEBIK_2_KAI")
            .Fields.Add("URI_NEBIK_2_KIN")
            .Fields.Add("URI_NEBIK_3_NM")
            .Fields.Add("URI_NEBIK_3_KAI")
            .Fields.Add("URI_NEBIK_3_KIN")
            .Fields.Add("URI_NEBIK_4_NM")
            .Fields.Add("URI_NEBIK_4_KAI")
            .Fields.Add("URI_NEBIK_4_KIN")
            .Fields.Add("URI_NEBIK_S_NM")
            .Fields.Add("URI_NEBIK_S_KAI")
            .Fields.Add("URI_NEBIK_S_KIN")
            .Fields.Add("URI_SNEBIK_1_NM")
            .Fields.Add("URI_SNEBIK_1_KAI")
            .Fields.Add("URI_SNEBIK_1_KIN")
            .Fields.Add("URI_SNEBIK_2_NM")
            .Fields.Add("URI_SNEBIK_2_KAI")
            .Fields.Add("URI_SNEBIK_2_KIN")
            .Fields.Add("URI_SNEBIK_3_NM")
            .Fields.Add("URI_SNEBIK_3_KAI")
            .Fields.Add("URI_SNEBIK_3_KIN")
            .Fields.Add("URI_SNEBIK_4_NM")
            .Fields.Add("URI_SNEBIK_4_KAI")
            .Fields.Add("URI_SNEBIK_4_KIN")
            .Fields.Add("URI_SNEBIK_S_NM")
            .Fields.Add("URI_SNEBIK_S_KAI")
            .Fields.Add("URI_SNEBIK_S_KIN")
            ' URI_NEBIK_SUM, URI_J_URI_KIN and URI_SUM_KIN in this stretch are not read from
            ' columns of gdtbMain. FetchData computes them from other columns of the row before
            ' formatting, so the table needs no columns with these names.
            .Fields.Add("URI_NEBIK_SUM_KAI")
            .Fields.Add("URI_NEBIK_SUM_KIN")
            .Fields.Add("URI_J_URI_KIN")
            .Fields.Add("URI_VAT_KIN")                  '改訂№0324 ADD 2019/04/22
            .Fields.Add("URI_SUM_KIN")                  '改訂№0324 ADD 2019/04/22
            ' TEN_1 to TEN_10 are the ten tender slots. Their names come from module strings,
            ' their counts and amounts come from the row, and TEN_SUM is added up in FetchData.
            .Fields.Add("TEN_1_NM")
            .Fields.Add("TEN_1_KAI")
            .Fields.Add("TEN_1_KIN")
            .Fields.Add("TEN_2_NM")
            .Fields.Add("TEN_2_KAI")
            .Fields.Add("TEN_2_KIN")
            .Fields.Add("TEN_3_NM")
            .Fields.Add("TEN_3_KAI")
            .Fields.Add("TEN_3_KIN")
            .Fields.Add("TEN_4_NM")
            .Fields.Add("TEN_4_KAI")
            .Fields.Add("TEN_4_KIN")
            .Fields.Add("TEN_5_NM")
            .Fields.Add("TEN_5_KAI")
            .Fields.Add("TEN_5_KIN")
            .Fields.Add("TEN_6_NM")
            .Fields.Add("TEN_6_KAI")
            .Fields.Add("TEN_6_KIN")
            .Fields.Add("TEN_7_NM")
            .Fields.Add("TEN_7_KAI")
            .Fields.Add("TEN_7_KIN")
            .Fields.Add("TEN_8_NM")
            .Fields.Add("TEN_8_KAI")
            .Fields.Add("TEN_8_KIN")
            .Fields.Add("TEN_9_NM")
            .Fields.Add("TEN_9_KAI")
            .Fields.Add("TEN_9_KIN")
            .Fields.Add("TEN_10_NM")
            .Fields.Add("TEN_10_KAI")
            .Fields.Add("TEN_10_KIN")
            .Fields.Add("TEN_SUM_KAI")
            .Fields.Add("TEN_SUM_KIN")
            ' The ZAI fields have no subtotal. Each is formatted directly from a row column, and
            ' ZAI_30_KIN uses its own shorter pattern.
            .Fields.Add("ZAI_S_KAI")
            .Fields.Add("ZAI_G_KIN")
            .Fields.Add("ZAI_J_KIN")
            .Fields.Add("ZAI_K_KIN")
            .Fields.Add("ZAI_KF_KIN")
            .Fields.Add("ZAI_30_KIN")                       '改訂№0145 Add 2014/12/11
            ' NYK, and SYK below, repeat the tender pattern: ten slots of name, count and amount,
            ' plus a computed SUM count and SUM amount.
            .Fields.Add("NYK_1_NM")
            .Fields.Add("NYK_1_KAI")
            .Fields.Add("NYK_1_KIN")
            .Fields.Add("NYK_2_NM")
            .Fields.Add("NYK_2_KAI")
            .Fields.Add("NYK_2_KIN")
            .Fields.Add("NYK_3_NM")
            .Fields.Add("NYK_3_KAI")
            .Fields.Add("NYK_3_KIN")
            .Fields.Add("NYK_4_NM")
            .Fields.Add("NYK_4_KAI")
            .Fields.Add("NYK_4_KIN")
            .Fields.Add("NYK_5_NM")
            .Fields.Add("NYK_5_KAI")
            .Fields.Add("NYK_5_KIN")
            .Fields.Add("NYK_6_NM")
            .Fields.Add("NYK_6_KAI")
            .Fields.Add("NYK_6_KIN")
            .Fields.Add("NYK_7_NM")
            .Fields.Add("NYK_7_KAI")
            .Fields.Add("NYK_7_KIN")
            .Fields.Add("NYK_8_NM")
            .Fields.Add("NYK_8_KAI")
            .Fields.Add("NYK_8_KIN")
            .Fields.Add("NYK_9_NM")
            .Fields.Add("NYK_9_KAI")
            .Fields.Add("NYK_9_KIN")
            .Fields.Add("NYK_10_NM")
            .Fields.Add("NYK_10_KAI")
            .Fields.Add("NYK_10_KIN")
            .Fields.Add("NYK_SUM_KAI")
            .Fields.Add("NYK_SUM_KIN")
            .Fields.Add("SYK_1_NM")
            .Fields.Add("SYK_1_KAI")
            .Fields.Add("SYK_1_KIN")
            .Fields.Add("SYK_2_NM")
            .Fields.Add("SYK_2_KAI")
            .Fields.Add("SYK_2_KIN")
            .Fields.Add("SYK_3_NM")
            .Fields.Add("SYK_3_KAI")
            .Fields.Add("SYK_3_KIN")
            .Fields.Add("SYK_4_NM")
            .Fields.Add("SYK_4_KAI")
            .Fields.Add("SYK_4_KIN")
            .Fields.Add("SYK_5_NM")
            .Fields.Add("SYK_5_KAI")
            .Fields.Add("SYK_5_KIN")
            .Fields.Add("SYK_6_NM")
            .Fields.Add("SYK_6_KAI")
            .Fields.Add("SYK_6_KIN")
            .Fields.Add("SYK_7_NM")
            .Fields.Add("SYK_7_KAI")
            .Fields.Add("SYK_7_KIN")
            .Fields.Add("SYK_8_NM")
            .Fields.Add("SYK_8_KAI")
            .Fields.Add("SYK_8_KIN")
            .Fields.Add("SYK_9_NM")
            .Fields.Add("SYK_9_KAI")
            .Fields.Add("SYK_9_KIN")
            .Fields.Add("SYK_10_NM")
            .Fields.Add("SYK_10_KAI")
            .Fields.Add("SYK_10_KIN")
            .Fields.Add("SYK_SUM_KAI")
            .Fields.Add("SYK_SUM_KIN")
            ' The T and N tax rows are copied from the row. The VAT_SUM_ trio after the blank line
            ' is their sum, computed in FetchData.
            .Fields.Add("VAT_T_TAXABLE_URI")
            .Fields.Add("VAT_T_TAXABLE_TAX")
            .Fields.Add("VAT_T_TAXABLE_URIS")
            .Fields.Add("VAT_N_TAXABLE_URI")
            .Fields.Add("VAT_N_TAXABLE_TAX")
            .Fields.Add("VAT_N_TAXABLE_URIS")

            .Fields.Add("VAT_SUM_TAXABLE_URI")
            .Fields.Add("VAT_SUM_TAXABLE_TAX")
            .Fields.Add("VAT_SUM_TAXABLE_URIS")
            ' PDC comes in three sets: the plain columns and the ones ending in 0 and 1. Each set
            ' has sales, item count, customer count and two unit prices. The two TANKA fields of
            ' each set are divided out in FetchData rather than read from the row.
            .Fields.Add("PDC_URI")
            .Fields.Add("PDC_KOSU")
            .Fields.Add("PDC_KYAKU")
            .Fields.Add("PDC_K_TANKA")
            .Fields.Add("PDC_A_TANKA")
            .Fields.Add("PDC_URI0")
            .Fields.Add("PDC_KOSU0")
            .Fields.Add("PDC_KYAKU0")
            .Fields.Add("PDC_K_TANKA0")
            .Fields.Add("PDC_A_TANKA0")
            .Fields.Add("PDC_URI1")
            .Fields.Add("PDC_KOSU1")
            .Fields.Add("PDC_KYAKU1")
            .Fields.Add("PDC_K_TANKA1")
            .Fields.Add("PDC_A_TANKA1")
            .Fields.Add("PNT_ISSUE")
            .Fields.Add("PNT_RETURN")
            .Fields.Add("PNT_ADD")
            .Fields.Add("PNT_ADJUSTMENT")
            ' The cancellation and void fields are always declared, even when they are not
            ' printed, so the layout can refer to them in either mode.
            .Fields.Add("CANCEL1_KAI")                  '改訂№0234 Add 2016/05/16
            .Fields.Add("CANCEL1_KIN")                  '改訂№0234 Add 2016/05/16
            .Fields.Add("CANCEL2_KAI")                  '改訂№0234 Add 2016/05/16
            .Fields.Add("CANCEL2_KIN")                  '改訂№0234 Add 2016/05/16
            .Fields.Add("VOID1_KAI")                    '改訂№0234 Add 2016/05/16
            .Fields.Add("VOID1_KIN")                    '改訂№0234 Add 2016/05/16
            .Fields.Add("VOID2_KAI")                    '改訂№0234 Add 2016/05/16
            .Fields.Add("VOID2_KIN")                    '改訂№0234 Add 2016/05/16

        End With

        mintPage = 0
        mintGyo = 0
        mbln1LinePrint = True
        ' FetchData never reassigns PGMID, VER, SEQ or DATE, so every detail carries the program
        ' id, version, sequence and print time set here.
        Fields("PGMID").Value = gstrPGMID
        Fields("VER").Value = gstrVER
        ' The sequence number is printed with no digit grouping and at least one digit, so 0
        ' prints as "0".
        Fields("SEQ").Value = Format(gobjCommDB.mintPrintSEQ_999, "#######0")
        ' Now is read once, so every page shows the moment DataInitialize ran, not the time that
        ' page was formatted. The kanji and spaces are literal text in the pattern; yyyy, MM, dd,
        ' HH, mm and ss are replaced. HH gives the hour on a 24-hour clock, so 3 PM prints as 15.
        Fields("DATE").Value = Format(Now, "印字日時 : yyyy年MM月dd日 HH:mm:ss")

        ' The progress bar maximum is the row count captured at construction. FetchData sets the
        ' current value.
        gcntFP.mcntFPintPbar(0) = mintDitailMax                 '進捗バー

    End Sub

    ''' <summary>
    ''' This is called once per detail row until it sets EOF. Each call reads the row at mintI,
    ''' fills every field as text and advances mintI.
    ''' </summary>
    Private Sub RptMT2162_Out_FetchData(ByVal sender As Object, _
                        ByVal eArgs As DataDynamics.ActiveReports.ActiveReport.FetchEventArgs) _
                        Handles MyBase.FetchData

        ' Rows are read by position, from 0 to the row count captured at construction minus 1.
        ' With an empty table the first call already sets EOF, so no detail is printed.
        If mintI > mintDitailMax - 1 Then   ''配列最大値
            ' Setting EOF and leaving at once keeps mintI at its past-the-end value and skips the
            ' progress update, so any later call ends the same way.
            eArgs.EOF = True
            Exit Sub
        End If

        ' The bound was taken at construction, so the table must still hold at least mintDitailMax
        ' rows at this point. mRow_Main keeps the current row in a field, but only this method
        ' reads it.
        mRow_Main = gdtbMain.Rows(mintI)

        '帳票タイトル
        Select Case ModMT2162_Main.gintRbnFlag2 'フォームのラジオボタン選択後のフラグ
            ' TITLE is rebuilt for each row from gHeaderTitle and the period suffix chosen by
            ' gintRbnFlag2. A value outside 1 to 6 leaves TITLE unassigned for this row. The same
            ' flag picks the period caption in sub検索条件設定処理 and turns on the weather in
            ' PageHeader_Format.
            Case 1
                Fields("TITLE").Value = gHeaderTitle & "（日次）"

            Case 2
                Fields("TITLE").Value = gHeaderTitle & "（週）"

            Case 3
                Fields("TITLE").Value = gHeaderTitle & "（月次）"

            Case 4
                Fields("TITLE").Value = gHeaderTitle & "（4半期）"

            Case 5
                Fields("TITLE").Value = gHeaderTitle & "（年次）"

            Case 6
                Fields("TITLE").Value = gHeaderTitle & "（期間）"

        End Select

        ' The discount, tender, receipt and issue captions do not depend on the row, but they are
        ' written again on every row along with the amounts.
        Fields("URI_NEBIK_1_NM").Value = gstrUri_Nebik_1_Nm
        ' These module strings are the same for every row, so each detail shows the same discount
        ' captions. The order here is NEBIK 1 to 4 and S, then SNEBIK 1 to 4 and S, the same order
        ' used by the amounts and the subtotals below.
        Fields("URI_NEBIK_2_NM").Value = gstrUri_Nebik_2_Nm
        Fields("URI_NEBIK_3_NM").Value = gstrUri_Nebik_3_Nm
        Fields("URI_NEBIK_4_NM").Value = gstrUri_Nebik_4_Nm
        Fields("URI_NEBIK_S_NM").Value = gstrUri_Nebik_S_Nm
        Fields("URI_SNEBIK_1_NM").Value = gstrUri_Snebik_1_Nm
        Fields("URI_SNEBIK_2_NM").Value = gstrUri_Snebik_2_Nm
        Fields("URI_SNEBIK_3_NM").Value = gstrUri_Snebik_3_Nm
        Fields("URI_SNEBIK_4_NM").Value = gstrUri_Snebik_4_Nm
        Fields("URI_SNEBIK_S_NM").Value = gstrUri_Snebik_S_Nm

        ' Tender captions 1 to 10 are copied in the same way. There are exactly ten slots to match
        ' the ten count and amount pairs formatted further down.
        Fields("TEN_1_NM").Value = gstrTen_1_Nm
        Fields("TEN_2_NM").Value = gstrTen_2_Nm
        Fields("TEN_3_NM").Value = gstrTen_3_Nm
        Fields("TEN_4_NM").Value = gstrTen_4_Nm
        Fields("TEN_5_NM").Value = gstrTen_5_Nm
        Fields("TEN_6_NM").Value = gstrTen_6_Nm
        Fields("TEN_7_NM").Value = gstrTen_7_Nm
        Fields("TEN_8_NM").Value = gstrTen_8_Nm
        Fields("TEN_9_NM").Value = gstrTen_9_Nm
        Fields("TEN_10_NM").Value = gstrTen_10_Nm

        ' Receipt (NYK) captions, and the issue (SYK) captions after them, follow the tender
        ' pattern with ten slots each.
        Fields("NYK_1_NM").Value = gstrNyk_1_Nm
        Fields("NYK_2_NM").Value = gstrNyk_2_Nm
        Fields("NYK_3_NM").Value = gstrNyk_3_Nm
        Fields("NYK_4_NM").Value = gstrNyk_4_Nm
        Fields("NYK_5_NM").Value = gstrNyk_5_Nm
        Fields("NYK_6_NM").Value = gstrNyk_6_Nm
        Fields("NYK_7_NM").Value = gstrNyk_7_Nm
        Fields("NYK_8_NM").Value = gstrNyk_8_Nm
        Fields("NYK_9_NM").Value = gstrNyk_9_Nm
        Fields("NYK_10_NM").Value = gstrNyk_10_Nm

        Fields("SYK_1_NM").Value = gstrSyk_1_Nm
        Fields("SYK_2_NM").Value = gstrSyk_2_Nm
        Fields("SYK_3_NM").Value = gstrSyk_3_Nm
        Fields("SYK_4_NM").Value = gstrSyk_4_Nm
        Fields("SYK_5_NM").Value = gstrSyk_5_Nm
        Fields("SYK_6_NM").Value = gstrSyk_6_Nm
        Fields("SYK_7_NM").Value = gstrSyk_7_Nm
        Fields("SYK_8_NM").Value = gstrSyk_8_Nm
        Fields("SYK_9_NM").Value = gstrSyk_9_Nm
        Fields("SYK_10_NM").Value = gstrSyk_10_Nm

        '項目タイトルの設定
        Fields("HEAD_KEY").Value = Format(mRow_Main.Item("TENPO"), "00000") & Format(mRow_Main.Item("REGNO"), "0000")  'キー
        ' The store-code label is made visible again on every row, because the 99999 branch hides
        ' it and that setting would otherwise carry over to every later row.
        Me.lblH_TENPO_CD.Visible = True

        ' Store 99999 marks the accumulated total row. On this row the store code and register
        ' code labels are hidden and the register name is blank. H_REGNO_CD is not assigned here;
        ' its label is hidden instead.
        If CInt(mRow_Main.Item("TENPO")) = 99999 Then     '改訂№0228 Add 2016/04/14  前締までの累計データの場合、店舗合計の表示は空白とする.
            ' The literal "99999" is the same text that Format with "####0" would produce for this
            ' store. The name is the fixed text "店舗合計", with no lookup.
            Fields("H_TENPO_CD").Value = "99999"
            Fields("H_TENPO_NM").Value = "店舗合計"
            Me.lblH_TENPO_CD.Visible = False            '改訂№0234 Add 2016/05/20 
            Me.lblH_REGNO_CD.Visible = False            '改訂№0234 Add 2016/05/16
            Fields("H_REGNO_NM").Value = ""             '改訂№0234 Add 2016/05/16
        Else
            ' "####0" prints at least one digit and no leading zeros, so store 12 prints as "12"
            ' and store 0 as "0". This differs from the zero-padded HEAD_KEY built above.
            Fields("H_TENPO_CD").Value = Format(mRow_Main.Item("TENPO"), "####0")
            ' blnRegmf records whether the register lookup found a record. It is read only right
            ' after that lookup below.
            Dim blnRegmf As Boolean
            '改訂№0234 Add Strat 2016/05/16
            If gFrmプリント範囲.fncTenpo_Nm_Get(CInt(mRow_Main.Item("TENPO"))) = "" Then
                ' An empty store name from fncTenpo_Nm_Get is replaced by the first text of
                ' message (87, 87). When that message lookup returns False, H_TENPO_NM is not
                ' assigned for this row.
                With gobjCommDB
                    If .FncGET_MSG(87, 87) = True Then
                        Fields("H_TENPO_NM").Value = .mstrMsg_1
                    End If
                End With
            Else
                ' The same name lookup runs a second time here to fetch the text that was just
                ' tested as non-empty. Both calls must return the same text for that test to hold.
                Fields("H_TENPO_NM").Value = gFrmプリント範囲.fncTenpo_Nm_Get(CInt(mRow_Main.Item("TENPO")))
            End If
            ' "###0" drops leading zeros, so register 3 prints as "3" and register 0 as "0". This
            ' runs before the 9999 test, so the store-total register also gets a code value even
            ' though its label is hidden.
            Fields("H_REGNO_CD").Value = Format(mRow_Main.Item("REGNO"), "###0")
            ' The register-code label is reset to visible on every row for the same reason as the
            ' store-code label, because both totals branches hide it.
            Me.lblH_REGNO_CD.Visible = True
            ' Register 9999 is the store total for this store. Its code is hidden and its name is
            ' printed as "店舗合計" instead of being looked up.
            If CInt(mRow_Main.Item("REGNO")) = 9999 Then
                '店舗計(9999)の時、レジが店舗計の場合は、レジコード、レジ名称を空欄とする。
                Me.lblH_REGNO_CD.Visible = False
                ' Only the name is changed here. The code written above stays in H_REGNO_CD while
                ' the label that shows it is hidden.
                Fields("H_REGNO_NM").Value = "店舗合計"
            Else
                Fields("H_REGNO_CD").Value = Format(mRow_Main.Item("REGNO"), "###0")
                ' ReDim without Preserve recreates the single lookup element on each row, so
                ' nothing from the previous row's register lookup remains in it. The lookup key is
                ' company, store and register.
                ReDim gobjRegmf.mudtREGMF(0)
                ' The With block works on element 0 of mudtREGMF. The key fields set here and the
                ' name read back after the call are on the same element, because fncレジ集配信_get
                ' takes its input through this shared object rather than through arguments.
                With gobjRegmf.mudtREGMF(0)
                    .mintKAISYA = gintIni会社
                    .mintTENPO = CInt(mRow_Main.Item("TENPO"))
                    .mintCD = CInt(mRow_Main.Item("REGNO"))
                    ' Only a True result makes mstrNM worth reading. On False, the element's name
                    ' is not used and the message fallback below applies.
                    blnRegmf = gobjRegmf.fncレジ集配信_get()
                    If blnRegmf Then      'データが取得出来た時
                        'レジ名称の取得
                        Fields("H_REGNO_NM").Value = .mstrNM
                    Else
                        ' When the register is not found, the name falls back to the first text of
                        ' message (87, 87). If that lookup also returns False, H_REGNO_NM is not
                        ' assigned for this row.
                        With gobjCommDB
                            If .FncGET_MSG(87, 87) = True Then
                                ' This is the same message text that replaces a missing store
                                ' name, so a missing store and a missing register print the same
                                ' wording.
                                Fields("H_REGNO_NM").Value = .mstrMsg_1
                            End If
                        End With
                    End If
                End With
            End If
            '改訂№0234 Add End 2016/05/16
        End If
        ' Counts use the "###,##0" format and amounts use "###,###,##0". For example, 1234567
        ' prints as "1,234,567" and 0 prints as "0". The fields hold formatted text, not numbers.
        Fields("URI_TOTAL_URI_KAI").Value = Format(mRow_Main.Item("URI_TOTAL_URI_KAI"), "###,##0")
        ' URI_TOTAL_URI_KIN and URI_HENPIN_KIN are formatted here and read again below for net
        ' sales and for the total after tax. The printed figures and the derived ones therefore
        ' come from the same two columns.
        Fields("URI_TOTAL_URI_KIN").Value = Format(mRow_Main.Item("URI_TOTAL_URI_KIN"), "###,###,##0")
        Fields("URI_HENPIN_KAI").Value = Format(mRow_Main.Item("URI_HENPIN_KAI"), "###,##0")
        Fields("URI_HENPIN_KIN").Value = Format(mRow_Main.Item("URI_HENPIN_KIN"), "###,###,##0")
        ' Each discount slot is copied as one count and one amount. These ten count columns and
        ' ten amount columns are exactly the inputs of the two subtotals further down.
        Fields("URI_NEBIK_1_KAI").Value = Format(mRow_Main.Item("URI_NEBIK_1_KAI"), "###,##0")
        Fields("URI_NEBIK_1_KIN").Value = Format(mRow_Main.Item("URI_NEBIK_1_KIN"), "###,###,##0")
        Fields("URI_NEBIK_2_KAI").Value = Format(mRow_Main.Item("URI_NEBIK_2_KAI"), "###,##0")
        Fields("URI_NEBIK_2_KIN").Value = Format(mRow_Main.Item("URI_NEBIK_2_KIN"), "###,###,##0")
        Fields("URI_NEBIK_3_KAI").Value = Format(mRow_Main.Item("URI_NEBIK_3_KAI"), "###,##0")
        Fields("URI_NEBIK_3_KIN").Value = Format(mRow_Main.Item("URI_NEBIK_3_KIN"), "###,###,##0")
        Fields("URI_NEBIK_4_KAI").Value = Format(mRow_Main.Item("URI_NEBIK_4_KAI"), "###,##0")
        Fields("URI_NEBIK_4_KIN").Value = Format(mRow_Main.Item("URI_NEBIK_4_KIN"), "###,###,##0")
        Fields("URI_NEBIK_S_KAI").Value = Format(mRow_Main.Item("URI_NEBIK_S_KAI"), "###,##0")
        Fields("URI_NEBIK_S_KIN").Value = Format(mRow_Main.Item("URI_NEBIK_S_KIN"), "###,###,##0")
        Fields("URI_SNEBIK_1_KAI").Value = Format(mRow_Main.Item("URI_SNEBIK_1_KAI"), "###,##0")
        Fields("URI_SNEBIK_1_KIN").Value = Format(mRow_Main.Item("URI_SNEBIK_1_KIN"), "###,###,##0")
        Fields("URI_SNEBIK_2_KAI").Value = Format(mRow_Main.Item("URI_SNEBIK_2_KAI"), "###,##0")
        Fields("URI_SNEBIK_2_KIN").Value = Format(mRow_Main.Item("URI_SNEBIK_2_KIN"), "###,###,##0")
        Fields("URI_SNEBIK_3_KAI").Value = Format(mRow_Main.Item("URI_SNEBIK_3_KAI"), "###,##0")
        Fields("URI_SNEBIK_3_KIN").Value = Format(mRow_Main.Item("URI_SNEBIK_3_KIN"), "###,###,##0")
        Fields("URI_SNEBIK_4_KAI").Value = Format(mRow_Main.Item("URI_SNEBIK_4_KAI"), "###,##0")
        Fields("URI_SNEBIK_4_KIN").Value = Format(mRow_Main.Item("URI_SNEBIK_4_KIN"), "###,###,##0")
        Fields("URI_SNEBIK_S_KAI").Value = Format(mRow_Main.Item("URI_SNEBIK_S_KAI"), "###,##0")
        Fields("URI_SNEBIK_S_KIN").Value = Format(mRow_Main.Item("URI_SNEBIK_S_KIN"), "###,###,##0")

        ' Both subtotals start at 0. CDec fails on a DBNull value, so every summed column in the
        ' row must hold a number or this row throws.
        Dim decURI_NEBIK_KAI As Decimal = 0 'データがない場合の小計値
        Dim decURI_NEBIK_KIN As Decimal = 0
        ' The count subtotal adds all ten discount counts: the five NEBIK columns (1 to 4 and S)
        ' and the five SNEBIK columns. For example, 3 + 0 + 1 + 0 + 0 + 2 + 0 + 0 + 0 + 0 = 6.
        decURI_NEBIK_KAI = CDec(mRow_Main.Item("URI_NEBIK_1_KAI")) _
                                        + CDec(mRow_Main.Item("URI_NEBIK_2_KAI")) + CDec(mRow_Main.Item("URI_NEBIK_3_KAI")) _
                                        + CDec(mRow_Main.Item("URI_NEBIK_4_KAI")) + CDec(mRow_Main.Item("URI_NEBIK_S_KAI")) _
                                        + CDec(mRow_Main.Item("URI_SNEBIK_1_KAI")) + CDec(mRow_Main.Item("URI_SNEBIK_2_KAI")) _
                                        + CDec(mRow_Main.Item("URI_SNEBIK_3_KAI")) + CDec(mRow_Main.Item("URI_SNEBIK_4_KAI")) _
                                        + CDec(mRow_Main.Item("URI_SNEBIK_S_KAI"))

        ' The amount subtotal adds the same ten columns using their amounts. It is computed here
        ' rather than read from the row, so it always equals the ten printed amounts.
        decURI_NEBIK_KIN = CDec(mRow_Main.Item("URI_NEBIK_1_KIN")) _
                                        + CDec(mRow_Main.Item("URI_NEBIK_2_KIN")) + CDec(mRow_Main.Item("URI_NEBIK_3_KIN")) _
                                        + CDec(mRow_Main.Item("URI_NEBIK_4_KIN")) + CDec(mRow_Main.Item("URI_NEBIK_S_KIN")) _
                                        + CDec(mRow_Main.Item("URI_SNEBIK_1_KIN")) + CDec(mRow_Main.Item("URI_SNEBIK_2_KIN")) _
                                        + CDec(mRow_Main.Item("URI_SNEBIK_3_KIN")) + CDec(mRow_Main.Item("URI_SNEBIK_4_KIN")) _
                                        + CDec(mRow_Main.Item("URI_SNEBIK_S_KIN"))

        ' The subtotals use the same patterns as the slots they add up, so a count of 6 prints as
        ' "6" and an amount of 12345 as "12,345".
        Fields("URI_NEBIK_SUM_KAI").Value = Format(decURI_NEBIK_KAI, "###,##0")
        Fields("URI_NEBIK_SUM_KIN").Value = Format(decURI_NEBIK_KIN, "###,###,##0")

        ' The returns amount is added, not subtracted, so this nets sales only when returns are
        ' held as negative values. For example, 100,000 and -5,000 print as 95,000.
        Fields("URI_J_URI_KIN").Value = Format(CDec(mRow_Main.Item("URI_TOTAL_URI_KIN")) + CDec(mRow_Main.Item("URI_HENPIN_KIN")), "###,###,##0")
        ' The tax amount is copied as it is. The next lines subtract the same column, so
        ' URI_SUM_KIN stays consistent with the printed tax.
        Fields("URI_VAT_KIN").Value = Format(mRow_Main.Item("URI_VAT_KIN"), "###,###,##0")                          '改訂№0324 ADD 2019/04/22
        Dim decURI_SUM_KIN As Decimal = 0       '改訂№0324 ADD 2019/04/22
        ' The total is sales plus returns, minus the tax amount. For example, 110,000 + (-11,000)
        ' - 9,000 = 90,000.
        decURI_SUM_KIN = CDec(mRow_Main.Item("URI_TOTAL_URI_KIN")) + CDec(mRow_Main.Item("URI_HENPIN_KIN")) _
                                            - CDec(mRow_Main.Item("URI_VAT_KIN"))
        ' Decimal arithmetic keeps the sum exact before formatting. A negative result prints with
        ' a leading minus, so -1500 prints as "-1,500".
        Fields("URI_SUM_KIN").Value = Format(decURI_SUM_KIN, "###,###,##0")                      '改訂№0324 ADD 2019/04/22

        ' Tender count and amount pairs 1 to 10 are printed from the row and then added up below.
        ' The printed slots and the subtotals read the same twenty columns.
        Fields("TEN_1_KAI").Value = Format(mRow_Main.Item("TEN_1_KAI"), "###,##0")
        Fields("TEN_1_KIN").Value = Format(mRow_Main.Item("TEN_1_KIN"), "###,###,##0")
        Fields("TEN_2_KAI").Value = Format(mRow_Main.Item("TEN_2_KAI"), "###,##0")
        Fields("TEN_2_KIN").Value = Format(mRow_Main.Item("TEN_2_KIN"), "###,###,##0")
        Fields("TEN_3_KAI").Value = Format(mRow_Main.Item("TEN_3_KAI"), "###,##0")
        Fields("TEN_3_KIN").Value = Format(mRow_Main.Item("TEN_3_KIN"), "###,###,##0")
        Fields("TEN_4_KAI").Value = Format(mRow_Main.Item("TEN_4_KAI"), "###,##0")
        Fields("TEN_4_KIN").Value = Format(mRow_Main.Item("TEN_4_KIN"), "###,###,##0")
        Fields("TEN_5_KAI").Value = Format(mRow_Main.Item("TEN_5_KAI"), "###,##0")
        Fields("TEN_5_KIN").Value = Format(mRow_Main.Item("TEN_5_KIN"), "###,###,##0")
        Fields("TEN_6_KAI").Value = Format(mRow_Main.Item("TEN_6_KAI"), "###,##0")
        Fields("TEN_6_KIN").Value = Format(mRow_Main.Item("TEN_6_KIN"), "###,###,##0")
        Fields("TEN_7_KAI").Value = Format(mRow_Main.Item("TEN_7_KAI"), "###,##0")
        Fields("TEN_7_KIN").Value = Format(mRow_Main.Item("TEN_7_KIN"), "###,###,##0")
        Fields("TEN_8_KAI").Value = Format(mRow_Main.Item("TEN_8_KAI"), "###,##0")
        Fields("TEN_8_KIN").Value = Format(mRow_Main.Item("TEN_8_KIN"), "###,###,##0")
        Fields("TEN_9_KAI").Value = Format(mRow_Main.Item("TEN_9_KAI"), "###,##0")
        Fields("TEN_9_KIN").Value = Format(mRow_Main.Item("TEN_9_KIN"), "###,###,##0")
        Fields("TEN_10_KAI").Value = Format(mRow_Main.Item("TEN_10_KAI"), "###,##0")
        Fields("TEN_10_KIN").Value = Format(mRow_Main.Item("TEN_10_KIN"), "###,###,##0")            '改訂№0242 Add 2016/08/19
        Dim decTEN_SUM_KAI As Decimal = 0
        Dim decTEN_SUM_KIN As Decimal = 0
        ' The tender subtotals add tenders 1 to 10 for the row. For example, 5 + 2 + 0 + 1 + 0 + 0
        ' + 0 + 0 + 0 + 0 = 8 counts. The same non-null requirement applies.
        decTEN_SUM_KAI = CDec(mRow_Main.Item("TEN_1_KAI")) _
                                        + CDec(mRow_Main.Item("TEN_2_KAI")) + CDec(mRow_Main.Item("TEN_3_KAI")) _
                                        + CDec(mRow_Main.Item("TEN_4_KAI")) + CDec(mRow_Main.Item("TEN_5_KAI")) _
                                        + CDec(mRow_Main.Item("TEN_6_KAI")) + CDec(mRow_Main.Item("TEN_7_KAI")) _
                                        + CDec(mRow_Main.Item("TEN_8_KAI")) + CDec(mRow_Main.Item("TEN_9_KAI")) _
                                        + CDec(mRow_Main.Item("TEN_10_KAI"))
        ' The amount subtotal repeats the count subtotal over the ten _KIN columns. For example,
        ' tender amounts of 3,000 and 2,000, with the other eight at 0, give 5,000.
        decTEN_SUM_KIN = CDec(mRow_Main.Item("TEN_1_KIN")) _
                                        + CDec(mRow_Main.Item("TEN_2_KIN")) + CDec(mRow_Main.Item("TEN_3_KIN")) _
                                        + CDec(mRow_Main.Item("TEN_4_KIN")) + CDec(mRow_Main.Item("TEN_5_KIN")) _
                                        + CDec(mRow_Main.Item("TEN_6_KIN")) + CDec(mRow_Main.Item("TEN_7_KIN")) _
                                        + CDec(mRow_Main.Item("TEN_8_KIN")) + CDec(mRow_Main.Item("TEN_9_KIN")) _
                                        + CDec(mRow_Main.Item("TEN_10_KIN"))
        Fields("TEN_SUM_KAI").Value = Format(decTEN_SUM_KAI, "###,##0")
        Fields("TEN_SUM_KIN").Value = Format(decTEN_SUM_KIN, "###,###,##0")

        ' The ZAI values are formatted with the nine-digit amount pattern and are not added into
        ' any subtotal.
        Fields("ZAI_S_KAI").Value = Format(mRow_Main.Item("ZAI_S_KAI"), "###,###,##0")
        Fields("ZAI_G_KIN").Value = Format(mRow_Main.Item("TEN_1_KIN"), "###,###,##0")
        Fields("ZAI_J_KIN").Value = Format(mRow_Main.Item("ZAI_J_KIN"), "###,###,##0")                 '改訂№0298 Mod 2018/04/09  Str→ZAI_J_KIN
        Fields("ZAI_K_KIN").Value = Format(mRow_Main.Item("ZAI_K_KIN"), "###,###,##0")
        Fields("ZAI_KF_KIN").Value = Format(mRow_Main.Item("ZAI_KF_KIN"), "###,###,##0")
        ' "#,##0" groups digits the same way as the longer patterns, so 1234567 still prints as
        ' "1,234,567" and 0 prints as "0".
        Fields("ZAI_30_KIN").Value = Format(mRow_Main.Item("ZAI_30_KIN"), "#,##0")        '改訂№0145 Add 2014/12/11

        ' Receipt pairs 1 to 10 are printed here and summed below from the same columns, so
        ' NYK_SUM always matches the ten printed figures.
        Fields("NYK_1_KAI").Value = Format(mRow_Main.Item("NYK_1_KAI"), "###,##0")
        Fields("NYK_1_KIN").Value = Format(mRow_Main.Item("NYK_1_KIN"), "###,###,##0")
        Fields("NYK_2_KAI").Value = Format(mRow_Main.Item("NYK_2_KAI"), "###,##0")
        Fields("NYK_2_KIN").Value = Format(mRow_Main.Item("NYK_2_KIN"), "###,###,##0")
        Fields("NYK_3_KAI").Value = Format(mRow_Main.Item("NYK_3_KAI"), "###,##0")
        Fields("NYK_3_KIN").Value = Format(mRow_Main.Item("NYK_3_KIN"), "###,###,##0")
        Fields("NYK_4_KAI").Value = Format(mRow_Main.Item("NYK_4_KAI"), "###,##0")
        Fields("NYK_4_KIN").Value = Format(mRow_Main.Item("NYK_4_KIN"), "###,###,##0")
        Fields("NYK_5_KAI").Value = Format(mRow_Main.Item("NYK_5_KAI"), "###,##0")
        Fields("NYK_5_KIN").Value = Format(mRow_Main.Item("NYK_5_KIN"), "###,###,##0")
        Fields("NYK_6_KAI").Value = Format(mRow_Main.Item("NYK_6_KAI"), "###,##0")
        Fields("NYK_6_KIN").Value = Format(mRow_Main.Item("NYK_6_KIN"), "###,###,##0")
        Fields("NYK_7_KAI").Value = Format(mRow_Main.Item("NYK_7_KAI"), "###,##0")
        Fields("NYK_7_KIN").Value = Format(mRow_Main.Item("NYK_7_KIN"), "###,###,##0")
        Fields("NYK_8_KAI").Value = Format(mRow_Main.Item("NYK_8_KAI"), "###,##0")
        Fields("NYK_8_KIN").Value = Format(mRow_Main.Item("NYK_8_KIN"), "###,###,##0")
        Fields("NYK_9_KAI").Value = Format(mRow_Main.Item("NYK_9_KAI"), "###,##0")
        Fields("NYK_9_KIN").Value = Format(mRow_Main.Item("NYK_9_KIN"), "###,###,##0")
        Fields("NYK_10_KAI").Value = Format(mRow_Main.Item("NYK_10_KAI"), "###,##0")
        Fields("NYK_10_KIN").Value = Format(mRow_Main.Item("NYK_10_KIN"), "###,###,##0")
        Dim decNYK_SUM_KAI As Decimal = 0
        Dim decNYK_SUM_KIN As Decimal = 0
        ' The receipt subtotals add receipt kinds 1 to 10, in the same way as the tender
        ' subtotals.
        decNYK_SUM_KAI = CDec(mRow_Main.Item("NYK_1_KAI")) _
                                        + CDec(mRow_Main.Item("NYK_2_KAI")) + CDec(mRow_Main.Item("NYK_3_KAI")) _
                                        + CDec(mRow_Main.Item("NYK_4_KAI")) + CDec(mRow_Main.Item("NYK_5_KAI")) _
                                        + CDec(mRow_Main.Item("NYK_6_KAI")) + CDec(mRow_Main.Item("NYK_7_KAI")) _
                                        + CDec(mRow_Main.Item("NYK_8_KAI")) + CDec(mRow_Main.Item("NYK_9_KAI")) _
                                        + CDec(mRow_Main.Item("NYK_10_KAI"))
        ' For example, receipt amounts of 10,000 and 500, with the rest at 0, total 10,500. A
        ' negative amount in any slot lowers the sum.
        decNYK_SUM_KIN = CDec(mRow_Main.Item("NYK_1_KIN")) _
                                        + CDec(mRow_Main.Item("NYK_2_KIN")) + CDec(mRow_Main.Item("NYK_3_KIN")) _
                                        + CDec(mRow_Main.Item("NYK_4_KIN")) + CDec(mRow_Main.Item("NYK_5_KIN")) _
                                        + CDec(mRow_Main.Item("NYK_6_KIN")) + CDec(mRow_Main.Item("NYK_7_KIN")) _
                                        + CDec(mRow_Main.Item("NYK_8_KIN")) + CDec(mRow_Main.Item("NYK_9_KIN")) _
                                        + CDec(mRow_Main.Item("NYK_10_KIN"))
        Fields("NYK_SUM_KAI").Value = Format(decNYK_SUM_KAI, "###,##0")
        Fields("NYK_SUM_KIN").Value = Format(decNYK_SUM_KIN, "###,###,##0")

        ' Issue pairs 1 to 10 are printed here and summed below from the same twenty columns.
        Fields("SYK_1_KAI").Value = Format(mRow_Main.Item("SYK_1_KAI"), "###,##0")
        Fields("SYK_1_KIN").Value = Format(mRow_Main.Item("SYK_1_KIN"), "###,###,##0")
        Fields("SYK_2_KAI").Value = Format(mRow_Main.Item("SYK_2_KAI"), "###,##0")
        Fields("SYK_2_KIN").Value = Format(mRow_Main.Item("SYK_2_KIN"), "###,###,##0")
        Fields("SYK_3_KAI").Value = Format(mRow_Main.Item("SYK_3_KAI"), "###,##0")
        Fields("SYK_3_KIN").Value = Format(mRow_Main.Item("SYK_3_KIN"), "###,###,##0")
        Fields("SYK_4_KAI").Value = Format(mRow_Main.Item("SYK_4_KAI"), "###,##0")
        Fields("SYK_4_KIN").Value = Format(mRow_Main.Item("SYK_4_KIN"), "###,###,##0")
        Fields("SYK_5_KAI").Value = Format(mRow_Main.Item("SYK_5_KAI"), "###,##0")
        Fields("SYK_5_KIN").Value = Format(mRow_Main.Item("SYK_5_KIN"), "###,###,##0")
        Fields("SYK_6_KAI").Value = Format(mRow_Main.Item("SYK_6_KAI"), "###,##0")
        Fields("SYK_6_KIN").Value = Format(mRow_Main.Item("SYK_6_KIN"), "###,###,##0")
        Fields("SYK_7_KAI").Value = Format(mRow_Main.Item("SYK_7_KAI"), "###,##0")
        Fields("SYK_7_KIN").Value = Format(mRow_Main.Item("SYK_7_KIN"), "###,###,##0")
        Fields("SYK_8_KAI").Value = Format(mRow_Main.Item("SYK_8_KAI"), "###,##0")
        Fields("SYK_8_KIN").Value = Format(mRow_Main.Item("SYK_8_KIN"), "###,###,##0")
        Fields("SYK_9_KAI").Value = Format(mRow_Main.Item("SYK_9_KAI"), "###,##0")
        Fields("SYK_9_KIN").Value = Format(mRow_Main.Item("SYK_9_KIN"), "###,###,##0")
        Fields("SYK_10_KAI").Value = Format(mRow_Main.Item("SYK_10_KAI"), "###,##0")
        Fields("SYK_10_KIN").Value = Format(mRow_Main.Item("SYK_10_KIN"), "###,###,##0")
        Dim decSYK_SUM_KAI As Decimal = 0
        Dim decSYK_SUM_KIN As Decimal = 0
        ' The issue subtotals add issue kinds 1 to 10, in the same way as the tender subtotals.
        decSYK_SUM_KAI = CDec(mRow_Main.Item("SYK_1_KAI")) _
                                        + CDec(mRow_Main.Item("SYK_2_KAI")) + CDec(mRow_Main.Item("SYK_3_KAI")) _
                                        + CDec(mRow_Main.Item("SYK_4_KAI")) + CDec(mRow_Main.Item("SYK_5_KAI")) _
                                        + CDec(mRow_Main.Item("SYK_6_KAI")) + CDec(mRow_Main.Item("SYK_7_KAI")) _
                                        + CDec(mRow_Main.Item("SYK_8_KAI")) + CDec(mRow_Main.Item("SYK_9_KAI")) _
                                        + CDec(mRow_Main.Item("SYK_10_KAI"))
        ' For example, issue amounts of 2,000, 1,000 and 250, with the rest at 0, total 3,250.
        decSYK_SUM_KIN = CDec(mRow_Main.Item("SYK_1_KIN")) _
                                        + CDec(mRow_Main.Item("SYK_2_KIN")) + CDec(mRow_Main.Item("SYK_3_KIN")) _
                                        + CDec(mRow_Main.Item("SYK_4_KIN")) + CDec(mRow_Main.Item("SYK_5_KIN")) _
                                        + CDec(mRow_Main.Item("SYK_6_KIN")) + CDec(mRow_Main.Item("SYK_7_KIN")) _
                                        + CDec(mRow_Main.Item("SYK_8_KIN")) + CDec(mRow_Main.Item("SYK_9_KIN")) _
                                        + CDec(mRow_Main.Item("SYK_10_KIN"))
        Fields("SYK_SUM_KAI").Value = Format(decSYK_SUM_KAI, "###,##0")
        Fields("SYK_SUM_KIN").Value = Format(decSYK_SUM_KIN, "###,###,##0")

        ' The six T and N tax values are printed from the row. The three sums below read the same
        ' six columns, so each SUM equals its two printed parts.
        Fields("VAT_T_TAXABLE_URI").Value = Format(mRow_Main.Item("VAT_T_TAXABLE_URI"), "###,###,##0")
        Fields("VAT_T_TAXABLE_TAX").Value = Format(mRow_Main.Item("VAT_T_TAXABLE_TAX"), "###,###,##0")
        Fields("VAT_T_TAXABLE_URIS").Value = Format(mRow_Main.Item("VAT_T_TAXABLE_URIS"), "###,###,##0")
        Fields("VAT_N_TAXABLE_URI").Value = Format(mRow_Main.Item("VAT_N_TAXABLE_URI"), "###,###,##0")
        Fields("VAT_N_TAXABLE_TAX").Value = Format(mRow_Main.Item("VAT_N_TAXABLE_TAX"), "###,###,##0")
        Fields("VAT_N_TAXABLE_URIS").Value = Format(mRow_Main.Item("VAT_N_TAXABLE_URIS"), "###,###,##0")

        Dim decVat_Sum_Urikin As Decimal = 0
        Dim decVat_Sum_Tax As Decimal = 0
        Dim decVat_Sum_Uriswk As Decimal = 0
        ' Each tax total is the T value plus the N value. For example, taxable sales of 80,000 and
        ' 20,000 print as 100,000.
        decVat_Sum_Urikin = CDec(mRow_Main.Item("VAT_T_TAXABLE_URI")) + CDec(mRow_Main.Item("VAT_N_TAXABLE_URI"))
        decVat_Sum_Tax = CDec(mRow_Main.Item("VAT_T_TAXABLE_TAX")) + CDec(mRow_Main.Item("VAT_N_TAXABLE_TAX"))
        decVat_Sum_Uriswk = CDec(mRow_Main.Item("VAT_T_TAXABLE_URIS")) + CDec(mRow_Main.Item("VAT_N_TAXABLE_URIS"))

        Fields("VAT_SUM_TAXABLE_URI").Value = Format(decVat_Sum_Urikin, "###,###,##0")
        Fields("VAT_SUM_TAXABLE_TAX").Value = Format(decVat_Sum_Tax, "###,###,##0")
        Fields("VAT_SUM_TAXABLE_URIS").Value = Format(decVat_Sum_Uriswk, "###,###,##0")

        ' Plain, 0 and 1 sales, item and customer figures all use the nine-digit amount pattern,
        ' counts included, so 1234 customers print as "1,234".
        Fields("PDC_URI").Value = Format(mRow_Main.Item("PDC_URI"), "###,###,##0")
        Fields("PDC_URI0").Value = Format(mRow_Main.Item("PDC_URI0"), "###,###,##0")        '改訂№0130(画像印刷対応)Add Str 
        Fields("PDC_URI1").Value = Format(mRow_Main.Item("PDC_URI1"), "###,###,##0")        '改訂№0130(画像印刷対応)Add End 
        Fields("PDC_KOSU").Value = Format(mRow_Main.Item("PDC_KOSU"), "###,###,##0")
        Fields("PDC_KOSU0").Value = Format(mRow_Main.Item("PDC_KOSU0"), "###,###,##0")      '改訂№0130(画像印刷対応)Add Str 
        Fields("PDC_KOSU1").Value = Format(mRow_Main.Item("PDC_KOSU1"), "###,###,##0")      '改訂№0130(画像印刷対応)Add End 
        Fields("PDC_KYAKU").Value = Format(mRow_Main.Item("PDC_KYAKU"), "###,###,##0")
        Fields("PDC_KYAKU0").Value = Format(mRow_Main.Item("PDC_KYAKU0"), "###,###,##0")    '改訂№0130(画像印刷対応)Add Str 
        Fields("PDC_KYAKU1").Value = Format(mRow_Main.Item("PDC_KYAKU1"), "###,###,##0")    '改訂№0130(画像印刷対応)Add End 

        ' This is sales per customer. The zero check prevents division by zero when the customer
        ' count is 0, and also prints 0 when sales are 0. Fix truncates toward zero, so 10,000 / 3
        ' prints 3,333 and -10,000 / 3 prints -3,333.
        If CDec(mRow_Main.Item("PDC_URI")) = 0 _
            Or CDec(mRow_Main.Item("PDC_KYAKU")) = 0 Then
            ' Format(0, ...) gives "0", the same text that a zero quotient would produce, so a
            ' zero case looks like any other low result.
            Fields("PDC_K_TANKA").Value = Format(0, "##,###,##0")
        Else
            ' CDec keeps the division in Decimal, so the quotient is exact before Fix drops its
            ' fraction. For example, 10,000 / 4 gives 2,500 with nothing to drop, and 10,000 / 6
            ' gives 1,666.
            Fields("PDC_K_TANKA").Value = _
                Format(Fix(CDec(mRow_Main.Item("PDC_URI")) / CDec(mRow_Main.Item("PDC_KYAKU"))), "##,###,##0")
        End If
        ' The same per-customer rule applies to the 0 variant columns, with its own zero check.
        If CDec(mRow_Main.Item("PDC_URI0")) = 0 _
            Or CDec(mRow_Main.Item("PDC_KYAKU0")) = 0 Then
            ' The 0 set reads only columns ending in 0. A zero customer count in the plain set
            ' does not affect this result.
            Fields("PDC_K_TANKA0").Value = Format(0, "##,###,##0")      '改訂№0130(画像印刷対応)Add Str 
        Else
            Fields("PDC_K_TANKA0").Value = _
                Format(Fix(CDec(mRow_Main.Item("PDC_URI0")) / CDec(mRow_Main.Item("PDC_KYAKU0"))), "##,###,##0")      '改訂№0130(画像印刷対応)Add End 
        End If
        ' The same per-customer rule applies to the 1 variant columns, with its own zero check.
        If CDec(mRow_Main.Item("PDC_URI1")) = 0 _
            Or CDec(mRow_Main.Item("PDC_KYAKU1")) = 0 Then
            ' The 1 set reads only columns ending in 1, with the same zero rule and the same
            ' truncation.
            Fields("PDC_K_TANKA1").Value = Format(0, "##,###,##0")      '改訂№0130(画像印刷対応)Add Str 
        Else
            Fields("PDC_K_TANKA1").Value = _
                Format(Fix(CDec(mRow_Main.Item("PDC_URI1")) / CDec(mRow_Main.Item("PDC_KYAKU1"))), "##,###,##0")      '改訂№0130(画像印刷対応)Add End 
        End If


        ' This is sales per item, using the same rules: 0 is printed when either sales or the item
        ' count is 0, and the result is truncated toward zero. For example, 10,000 / 7 prints
        ' 1,428.
        If CDec(mRow_Main.Item("PDC_URI")) = 0 _
            Or CDec(mRow_Main.Item("PDC_KOSU")) = 0 Then
            Fields("PDC_A_TANKA").Value = Format(0, "##,###,##0")
        Else
            ' A zero item count is caught by the test above, so the divisor here is not zero. A
            ' negative sales figure gives a negative price truncated toward zero.
            Fields("PDC_A_TANKA").Value = _
                Format(Fix(CDec(mRow_Main.Item("PDC_URI")) / CDec(mRow_Main.Item("PDC_KOSU"))), "##,###,##0")
        End If
        ' The same per-item rule applies to the 0 variant columns.
        If CDec(mRow_Main.Item("PDC_URI0")) = 0 _
            Or CDec(mRow_Main.Item("PDC_KOSU0")) = 0 Then
            ' For the 0 set, a zero item count prints "0" even when the customer-based price above
            ' was computed.
            Fields("PDC_A_TANKA0").Value = Format(0, "##,###,##0")      '改訂№0130(画像印刷対応)Add Str 
        Else
            Fields("PDC_A_TANKA0").Value = _
                Format(Fix(CDec(mRow_Main.Item("PDC_URI0")) / CDec(mRow_Main.Item("PDC_KOSU0"))), "##,###,##0")     '改訂№0130(画像印刷対応)Add End 
        End If
        ' The same per-item rule applies to the 1 variant columns.
        If CDec(mRow_Main.Item("PDC_URI1")) = 0 _
            Or CDec(mRow_Main.Item("PDC_KOSU1")) = 0 Then
            ' For the 1 set, the item-based price follows the same zero rule and truncation as the
            ' plain set.
            Fields("PDC_A_TANKA1").Value = Format(0, "##,###,##0")      '改訂№0130(画像印刷対応)Add Str 
        Else
            Fields("PDC_A_TANKA1").Value = _
                Format(Fix(CDec(mRow_Main.Item("PDC_URI1")) / CDec(mRow_Main.Item("PDC_KOSU1"))), "##,###,##0")     '改訂№0130(画像印刷対応)Add End 
        End If

        ' The point figures are copied with the amount pattern and no derived value.
        Fields("PNT_RETURN").Value = Format(mRow_Main.Item("PNT_RETURN"), "###,###,##0")
        Fields("PNT_ADD").Value = Format(mRow_Main.Item("PNT_ADD"), "###,###,##0")
        Fields("PNT_ADJUSTMENT").Value = Format(mRow_Main.Item("PNT_ADJUSTMENT"), "###,###,##0")

        '改訂№0234 Add Start 2016/05/16
        '取消中止を印刷する場合
        If ModMT2162_Main.gintIni取消中止 = 1 Then
            ' The cancellation and void fields are filled only when the flag is 1, which is the
            ' same flag that shows their controls during initialization. Otherwise the fields stay
            ' empty and the controls keep their layout setting.
            Fields("CANCEL1_KAI").Value = Format(mRow_Main.Item("CANCEL1_KAI"), "#,##0")
            ' The "#,##0" pattern gives the same text as the longer patterns, so 1234 prints as
            ' "1,234" and 0 as "0".
            Fields("CANCEL1_KIN").Value = Format(mRow_Main.Item("CANCEL1_KIN"), "#,##0")
            Fields("CANCEL2_KAI").Value = Format(mRow_Main.Item("CANCEL2_KAI"), "#,##0")
            Fields("CANCEL2_KIN").Value = Format(mRow_Main.Item("CANCEL2_KIN"), "#,##0")
            Fields("VOID1_KAI").Value = Format(mRow_Main.Item("VOID1_KAI"), "#,##0")
            Fields("VOID1_KIN").Value = Format(mRow_Main.Item("VOID1_KIN"), "#,##0")
            Fields("VOID2_KAI").Value = Format(mRow_Main.Item("VOID2_KAI"), "#,##0")
            Fields("VOID2_KIN").Value = Format(mRow_Main.Item("VOID2_KIN"), "#,##0")
        End If
        '改訂№0234 Add End 2016/05/16

        mintI = mintI + 1
        ' mintI has already moved past the row just read, so the progress bar shows the number of
        ' rows finished against the maximum set during initialization.
        gcntFP.mcntFPintPbar(1) = mintI                                         '進捗バー
        ' Called once per fetched row, after the current value is stored. For a table of 3 rows,
        ' the value moves through 1, 2 and 3 against a maximum of 3.
        gcntFP.cntsubFP_Disp(6)                                                 '進捗バー

        ' Setting EOF to False tells the engine that this call supplied a row. The next call reads
        ' the following index.
        eArgs.EOF = False
    End Sub

    ''' <summary>
    ''' Runs for each detail after its fetch. The four labels are read as they stand, so a hidden
    ''' code label still adds its Text to the bookmark.
    ''' </summary>
    Private Sub Detail_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles Detail.Format
        ' The bookmark is built from the header labels as "(店舗：code)name\(レジ：code)name". The
        ' backslash makes the register a child node under the store in the bookmark tree.
        Detail.AddBookmark("(店舗：" & Me.lblH_TENPO_CD.Text & ")" & Me.lblH_TENPO_NM.Text & "\" & "(レジ：" & Me.lblH_REGNO_CD.Text & ")" & Me.lblH_REGNO_NM.Text)
        ' Color.Empty clears the detail back color each time the detail is formatted.
        Me.Detail.BackColor = Drawing.Color.Empty
    End Sub

    ''' <summary>
    ''' This copies report captions from gudt帳票ヘッダー項目Data into the detail labels. Row 1 fills lblH1
    ''' to lblH30, row 2 fills the left grid labels, and row 4 fills the cancellation and void
    ''' captions.
    ''' </summary>
    Private Sub subヘッダー項目設定処理()
        ' Rows 1, 2 and 4 of gudt帳票ヘッダー項目Data are read here; rows 0 and 3 are not.
        Dim RowCntH As Integer = 1    'ヘッダーレイアウトのヘッダーグリッドの行

        With Me
            ' Row 1 maps one to one: mstrHeaderNmN goes to lblHN for N from 1 to 30. A new caption
            ' in this row therefore needs both a layout label and an assignment here.
            lblH1.Text = gudt帳票ヘッダー項目Data(RowCntH).mstrHeaderNm1
            lblH2.Text = gudt帳票ヘッダー項目Data(RowCntH).mstrHeaderNm2
            lblH3.Text = gudt帳票ヘッダー項目Data(RowCntH).mstrHeaderNm3
            lblH4.Text = gudt帳票ヘッダー項目Data(RowCntH).mstrHeaderNm4
            lblH5.Text = gudt帳票ヘッダー項目Data(RowCntH).mstrHeaderNm5
            lblH6.Text = gudt帳票ヘッダー項目Data(RowCntH).mstrHeaderNm6
            lblH7.Text = gudt帳票ヘッダー項目Data(RowCntH).mstrHeaderNm7
            lblH8.Text = gudt帳票ヘッダー項目Data(RowCntH).mstrHeaderNm8
            lblH9.Text = gudt帳票ヘッダー項目Data(RowCntH).mstrHeaderNm9
            lblH10.Text = gudt帳票ヘッダー項目Data(RowCntH).mstrHeaderNm10
            lblH11.Text = gudt帳票ヘッダー項目Data(RowCntH).mstrHeaderNm11
            lblH12.Text = gudt帳票ヘッダー項目Data(RowCntH).mstrHeaderNm12
            lblH13.Text = gudt帳票ヘッダー項目Data(RowCntH).mstrHeaderNm13
            lblH14.Text = gudt帳票ヘッダー項目Data(RowCntH).mstrHeaderNm14
            lblH15.Text = gudt帳票ヘッダー項目Data(RowCntH).mstrHeaderNm15
            lblH16.Text = gudt帳票ヘッダー項目Data(RowCntH).mstrHeaderNm16             '改訂№0208 2014/11/27
            lblH17.Text = gudt帳票ヘッダー項目Data(RowCntH).mstrHeaderNm17             '改訂№0208 2014/11/27
            lblH18.Text = gudt帳票ヘッダー項目Data(RowCntH).mstrHeaderNm18             '改訂№0208 2014/11/27
            lblH19.Text = gudt帳票ヘッダー項目Data(RowCntH).mstrHeaderNm19             '改訂№0208 2014/11/27
            lblH20.Text = gudt帳票ヘッダー項目Data(RowCntH).mstrHeaderNm20             '改訂№0208 2014/11/27
            lblH21.Text = gudt帳票ヘッダー項目Data(RowCntH).mstrHeaderNm21
            lblH22.Text = gudt帳票ヘッダー項目Data(RowCntH).mstrHeaderNm22
            lblH23.Text = gudt帳票ヘッダー項目Data(RowCntH).mstrHeaderNm23
            lblH24.Text = gudt帳票ヘッダー項目Data(RowCntH).mstrHeaderNm24
            lblH25.Text = gudt帳票ヘッダー項目Data(RowCntH).mstrHeaderNm25
            lblH26.Text = gudt帳票ヘッダー項目Data(RowCntH).mstrHeaderNm26             '改訂№0208 2014/11/27
            lblH27.Text = gudt帳票ヘッダー項目Data(RowCntH).mstrHeaderNm27             '改訂№0208 2014/11/27
            lblH28.Text = gudt帳票ヘッダー項目Data(RowCntH).mstrHeaderNm28             '改訂№0208 2014/11/27
            lblH29.Text = gudt帳票ヘッダー項目Data(RowCntH).mstrHeaderNm29             '改訂№0208 2014/11/27
            lblH30.Text = gudt帳票ヘッダー項目Data(RowCntH).mstrHeaderNm30             '改訂№0208 2014/11/27
            ' Row 2 fills lblH31 to lblH45, then lblH60 to lblH62 using defaults, then lblH49 to
            ' lblH51.
            Dim RowCnt1 As Integer = 2    'ヘッダーレイアウトの左グリッドの行
            ' Row 2 maps mstrHeaderNm1 to 15 onto lblH31 to lblH45, an offset of 30. lblH46 to
            ' lblH48 are bound in InitializeReport but not set here.
            lblH31.Text = gudt帳票ヘッダー項目Data(RowCnt1).mstrHeaderNm1
            lblH32.Text = gudt帳票ヘッダー項目Data(RowCnt1).mstrHeaderNm2
            lblH33.Text = gudt帳票ヘッダー項目Data(RowCnt1).mstrHeaderNm3
            lblH34.Text = gudt帳票ヘッダー項目Data(RowCnt1).mstrHeaderNm4
            lblH35.Text = gudt帳票ヘッダー項目Data(RowCnt1).mstrHeaderNm5
            lblH36.Text = gudt帳票ヘッダー項目Data(RowCnt1).mstrHeaderNm6
            lblH37.Text = gudt帳票ヘッダー項目Data(RowCnt1).mstrHeaderNm7
            lblH38.Text = gudt帳票ヘッダー項目Data(RowCnt1).mstrHeaderNm8
            lblH39.Text = gudt帳票ヘッダー項目Data(RowCnt1).mstrHeaderNm9
            lblH40.Text = gudt帳票ヘッダー項目Data(RowCnt1).mstrHeaderNm10
            lblH41.Text = gudt帳票ヘッダー項目Data(RowCnt1).mstrHeaderNm11
            lblH42.Text = gudt帳票ヘッダー項目Data(RowCnt1).mstrHeaderNm12
            lblH43.Text = gudt帳票ヘッダー項目Data(RowCnt1).mstrHeaderNm13
            lblH44.Text = gudt帳票ヘッダー項目Data(RowCnt1).mstrHeaderNm14            '改訂№0145 Add 2014/12/02
            lblH45.Text = gudt帳票ヘッダー項目Data(RowCnt1).mstrHeaderNm15            '改訂№0145 Add 2014/12/02

            '改訂№0182 Add 2014/04/30  Start  左グリッド16行目は、16項目の頃上様に決まっているため表示内容はDBは持たない。
            If gudt帳票ヘッダー項目Data(RowCnt1).mstrHeaderNm16 = Nothing Then
                lblH60.Text = "上様"
            Else
                lblH60.Text = gudt帳票ヘッダー項目Data(RowCnt1).mstrHeaderNm16
            End If

            ' The customer caption follows the same rule, so an empty or unset entry 17 prints the
            ' fixed default.
            If gudt帳票ヘッダー項目Data(RowCnt1).mstrHeaderNm17 = Nothing Then
                lblH61.Text = "顧客"
            Else
                lblH61.Text = gudt帳票ヘッダー項目Data(RowCnt1).mstrHeaderNm17
            End If
            ' The total caption follows the same rule, with entry 18 and its own default text.
            If gudt帳票ヘッダー項目Data(RowCnt1).mstrHeaderNm18 = Nothing Then
                lblH62.Text = "合計"
            Else
                lblH62.Text = gudt帳票ヘッダー項目Data(RowCnt1).mstrHeaderNm18
            End If
            '改訂№0182 Add 2014/04/30   End

            lblH49.Text = gudt帳票ヘッダー項目Data(RowCnt1).mstrHeaderNm19
            lblH50.Text = gudt帳票ヘッダー項目Data(RowCnt1).mstrHeaderNm20
            lblH51.Text = gudt帳票ヘッダー項目Data(RowCnt1).mstrHeaderNm21

            '改訂№0234 Add Start 2016/05/18
            '左グリッド
            '第5段目中止取消項目　※txt91_kai等の項目サイズは
            '1：12            100%　----【12】----
            '2：ﾌｫｰﾑ_0131  　 80%　--【9.5】--
            '3：左グリッド71 　91.1%　--【10.75】--
            'のいずれかを想定
            Dim RowCntItem As Integer = 4   '固定左グリッド４行目
            ' Row 4 is tested with = "", which VB also treats as true for Nothing. These four
            ' captions therefore fall back to their defaults in the same cases as lblH60 to
            ' lblH62.
            If gudt帳票ヘッダー項目Data(RowCntItem).mstrHeaderNm1 = "" Then
                lbl91.Text = "中止(売上)："
            Else
                lbl91.Text = gudt帳票ヘッダー項目Data(RowCntItem).mstrHeaderNm1
            End If
            If gudt帳票ヘッダー項目Data(RowCntItem).mstrHeaderNm2 = "" Then
                lbl92.Text = "中止(返品)："
            Else
                lbl92.Text = gudt帳票ヘッダー項目Data(RowCntItem).mstrHeaderNm2
            End If
            If gudt帳票ヘッダー項目Data(RowCntItem).mstrHeaderNm3 = "" Then
                lbl93.Text = "取消(売上)："
            Else
                lbl93.Text = gudt帳票ヘッダー項目Data(RowCntItem).mstrHeaderNm3
            End If
            If gudt帳票ヘッダー項目Data(RowCntItem).mstrHeaderNm4 = "" Then
                lbl94.Text = "取消(返品)："
            Else
                lbl94.Text = gudt帳票ヘッダー項目Data(RowCntItem).mstrHeaderNm4
            End If
            '改訂№0234 Add End 2016/05/18

        End With

    End Sub

    ''' <summary>
    ''' This prints the search conditions in the group header. Each condition is shown only when its
    ''' item flag is 1, and its upper bound is shown only when its To flag is 1.
    ''' </summary>
    Private Sub sub検索条件設定処理()
        '帳票ヘッダー項目の検索条件設定
        Dim j As Integer
        ' Item 1 holds the store condition, item 3 the date and item 15 the register.
        With gFrmプリント範囲.gudt項目Data(1)
            ' A mintFlag of 1 makes the store condition appear at all, and a mintToTxtFlag of 1
            ' also shows its upper bound. With any other flag, every label of this condition keeps
            ' its layout state.
            If .mintFlag = 1 Then        '店舗
                If .mintToTxtFlag = 1 Then
                    Me.lbl1Kara.Visible = True
                    Me.lbl1To.Visible = True
                    ' lbl1To is filled here only when the upper bound is shown, but the 99999 case
                    ' below writes "99999" into it in either case. With the To flag off, that text
                    ' stays invisible.
                    lbl1To.Text = gFrmプリント範囲.txt店舗To.Text
                End If
                Me.lbl1.Visible = True
                Me.lbl1From.Visible = True
                ' Asterisks in the item name are dropped from the printed caption.
                lbl1.Text = Replace(.mstrName, "*", "")
                lbl1From.Text = gFrmプリント範囲.txt店舗From.Text
                '小売共通起動元画面のパラメータに９９９９９ﾊﾟﾗﾒｰﾀが
                '渡されてきて、既定（０～９９９９９）で起動された場合（検索条件を何も指定せず開始された場合）
                If gintIni処理店舗 = 99999 AndAlso (gFrmプリント範囲.txt店舗From.Text = 0 And gFrmプリント範囲.txt店舗To.Text = 0) Then
                    ' AndAlso checks gintIni処理店舗 first, so the two text boxes are converted to
                    ' numbers only when it is 99999. The inner And evaluates both sides, so both
                    ' boxes must then hold numeric text.
                    lbl1From.Text = "0"
                    lbl1To.Text = "99999"
                End If
            End If
        End With


        With gFrmプリント範囲.gudt項目Data(3)
            ' Item 3's name goes into lbl2 and the From date into lbl2From. The date text is
            ' printed exactly as typed, with no reformatting.
            If .mintFlag = 1 Then        '日付
                If .mintToTxtFlag = 1 Then
                    Me.lbl2Kara.Visible = True
                    Me.lbl2To.Visible = True
                    lbl2To.Text = gFrmプリント範囲.txt日付To.Text
                End If
                Me.lbl2.Visible = True
                Me.lbl2From.Visible = True
                lbl2.Text = Replace(.mstrName, "*", "")
                lbl2From.Text = gFrmプリント範囲.txt日付From.Text
                ' In range mode (flag 6) the upper date is always printed, even when the To flag
                ' is not 1.
                If ModMT2162_Main.gintRbnFlag2 = 6 Then
                    ' This repeats the To-flag step for range mode, so in that mode lbl2To holds
                    ' the upper date whether or not the To flag is 1.
                    Me.lbl2Kara.Visible = True
                    Me.lbl2To.Visible = True
                    lbl2To.Text = gFrmプリント範囲.txt日付To.Text
                End If
            End If
        End With

        With gFrmプリント範囲.gudt項目Data(15)
            ' The register condition follows the store pattern: the name goes into lbl3 and the
            ' From text into lbl3From, and the To text goes into lbl3To only when the To flag is
            ' 1.
            If .mintFlag = 1 Then        'レジ
                If .mintToTxtFlag = 1 Then
                    Me.lbl3Kara.Visible = True
                    Me.lbl3To.Visible = True
                    lbl3To.Text = gFrmプリント範囲.txtレジTo.Text
                End If
                Me.lbl3.Visible = True
                Me.lbl3From.Visible = True
                lbl3.Text = Replace(.mstrName, "*", "")
                lbl3From.Text = gFrmプリント範囲.txtレジFrom.Text
                ' This check has no guard in front of it, so both register text boxes are
                ' converted whenever the register condition is shown, and both must hold numeric
                ' text. A 0 to 0 entry is printed as 0 to 9999.
                If gFrmプリント範囲.txtレジFrom.Text = 0 And gFrmプリント範囲.txtレジTo.Text = 0 Then
                    ' lbl3To receives "9999" even when the To flag is 0. In that case it stays
                    ' hidden and only the From text "0" shows.
                    lbl3From.Text = "0"
                    lbl3To.Text = "9999"            '改訂№0234 Mod 2016/05/16 Str→9999
                End If
            End If
        End With

        ' Only radio group 2 is printed. Its caption is the group name, two spaces, and then the
        ' caption of the option matching gintRbnFlag2.
        For j = 1 To 2
            Select Case j
                Case 1
                Case 2
                    ' mintFlag on radio group 2 decides whether lbl12 is shown at all. Its option
                    ' captions mstrchkNm1 to mstrchkNm6 match gintRbnFlag2 values 1 to 6.
                    If gudtラジオボックス項目Data(j).mintFlag = 1 Then   '（期間分け）
                        Me.lbl12.Visible = True
                        ' A gintRbnFlag2 outside 1 to 6 leaves lbl12 visible with its layout text.
                        ' The same flag chooses the title suffix in FetchData, so the caption here
                        ' and the suffix there come from one value.
                        Select Case ModMT2162_Main.gintRbnFlag2
                            Case 1
                                lbl12.Text = gudtラジオボックス項目Data(j).mstrGbxNm _
                                    & Space(2) & gudtラジオボックス項目Data(j).mstrchkNm1

                            Case 2
                                lbl12.Text = gudtラジオボックス項目Data(j).mstrGbxNm _
                                    & Space(2) & gudtラジオボックス項目Data(j).mstrchkNm2

                            Case 3
                                lbl12.Text = gudtラジオボックス項目Data(j).mstrGbxNm _
                                    & Space(2) & gudtラジオボックス項目Data(j).mstrchkNm3

                            Case 4
                                lbl12.Text = gudtラジオボックス項目Data(j).mstrGbxNm _
                                    & Space(2) & gudtラジオボックス項目Data(j).mstrchkNm4

                            Case 5
                                lbl12.Text = gudtラジオボックス項目Data(j).mstrGbxNm _
                                    & Space(2) & gudtラジオボックス項目Data(j).mstrchkNm5

                            Case 6
                                lbl12.Text = gudtラジオボックス項目Data(j).mstrGbxNm _
                                    & Space(2) & gudtラジオボックス項目Data(j).mstrchkNm6

                        End Select
                    End If
            End Select
        Next
    End Sub

    ''' <summary>
    ''' The weather is printed only in daily mode (flag 1). The label is cleared on every page
    ''' first, so a failed lookup or a blank store prints nothing instead of the previous page's
    ''' weather.
    ''' </summary>
    Private Sub PageHeader_Format(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PageHeader.Format
        ' Runs for each page header. In modes other than daily, this handler does nothing and
        ' lblTENKI keeps its layout state, visible or not.
        If ModMT2162_Main.gintRbnFlag2 = 1 Then
            Me.lblTENKI.Visible = True
            lblTENKI.Text = ""
            ' A blank store code skips the lookup and leaves the label visible but empty.
            If lblH_TENPO_CD.Text.Trim = Nothing Then Exit Sub

            With gobjEigyo
                ' The lookup key is the company, the store from the label, and the From date with
                ' its slashes removed, so a date typed as YYYY/MM/DD becomes YYYYMMDD. Both store
                ' and date are text converted into properties of gobjEigyo, which relies on Option
                ' Strict Off. The To date is not used in this lookup.
                .mintKAISYA = gintIni会社               'パラメータクラスに値の設定
                ' The store code text is converted on assignment because Option Strict is Off, so
                ' it must hold a number.
                .mintTENPO = lblH_TENPO_CD.Text         '（テキストに設定されたデータを数値変換しているので
                '営業マスタアクセス用クラスに直接任せる）
                .mintYMD = Replace(gFrmプリント範囲.txt日付From.Text, "/", "")   '営業マスタ検索キーの年月日に値の設定

                '営業マスタより天気の取得
                If .Fnc日付_３天気名称() Then
                    ' Only mstrTENKINM1 is printed, after the "天候 : " prefix. On a False result
                    ' the label stays empty from the clearing at the start of the handler.
                    Me.lblTENKI.Text = "天候 : " & .mstrTENKINM1
                End If

            End With

        End If

    End Sub

End Class
