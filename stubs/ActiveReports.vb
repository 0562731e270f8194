' ActiveReports 帳票エンジン (DataDynamics 版) の代替 (stand-in for the ActiveReports report engine).
' 呼び出し側 (RptMT2162_Out.vb, mFrmRptPrint*.vb) が使うメンバーだけを持つ。
' レイアウト (.rpx) は単純な XML:
'   <Report PageWidth PageHeight MarginLeft MarginTop MarginRight MarginBottom FontName FontSize>
'     <Section Type="PageHeader|GroupHeader|Detail|GroupFooter|PageFooter" Name Height [DataField]>
'       <TextBox|Label Name Left Top Width Height [DataField] [Text] [Visible] [Alignment] [FontSize] [Bold]
'                      [SummaryType="PageCount"] [SummaryRunning="None|Group|All"]/>
'       <Line Name X1 Y1 X2 Y2 [Visible] [LineWeight]/>
' 位置・大きさはインチ。1 レコード = 1 ページ (ページヘッダー, グループヘッダー, 明細, グループフッター, ページフッター)。
Option Strict On
Option Explicit On

Imports System.Collections.ObjectModel
Imports System.Globalization
Imports System.Xml
Imports Doc = DataDynamics.ActiveReports.Document

Namespace DataDynamics.ActiveReports

    ''' <summary>SummaryRunning: None = 総ページ数, Group = グループ内のページ番号, All = 通しのページ番号 (SummaryType=PageCount の場合)</summary>
    Public Enum SummaryRunning
        None = 0
        Group = 1
        All = 2
    End Enum

    Public Enum SummaryType
        None = 0
        PageCount = 4
    End Enum

    '--------------------------------------------------------------------------------------
    ' コントロール
    '--------------------------------------------------------------------------------------
    Public MustInherit Class ARControl
        Public Property Name As String = ""
        Public Property Left As Single
        Public Property Top As Single
        Public Property Width As Single
        Public Property Height As Single
        Public Property Visible As Boolean = True
        Public Property DataField As String = ""
        ' 描画用 (レイアウトから読む)
        Friend FontSize As Single = 0
        Friend Bold As Boolean
        Friend Alignment As StringAlignment = StringAlignment.Near
    End Class

    Public Class TextBox
        Inherits ARControl
        Public Property Text As String = ""
        Public Property SummaryType As SummaryType = SummaryType.None
        Public Property SummaryRunning As SummaryRunning = SummaryRunning.None
    End Class

    Public Class Label
        Inherits ARControl
        Public Property Text As String = ""
    End Class

    ''' <summary>線: (Left, Top) から (Left+Width, Top+Height) まで</summary>
    Public Class Line
        Inherits ARControl
        Friend LineWeight As Single = 1
    End Class

    Public Class ControlCollection
        Inherits Collection(Of ARControl)
    End Class

    '--------------------------------------------------------------------------------------
    ' セクション
    '--------------------------------------------------------------------------------------
    Public Class Section
        Public Property Name As String = ""
        Public Property Height As Single
        Public Property BackColor As Color = Color.Empty
        Public ReadOnly Property Controls As New ControlCollection
        Public Event Format As EventHandler
        Friend Bookmark As String

        ''' <summary>
        ''' Each call replaces the section's label, and a page keeps only the label of the last
        ''' section that set one, so a page gives at most one table-of-contents entry, unlike
        ''' ActiveReports, which adds an entry for every call.
        ''' </summary>
        Public Sub AddBookmark(ByVal label As String)
            Bookmark = label
        End Sub

        Friend Sub RaiseFormat()
            RaiseEvent Format(Me, EventArgs.Empty)
        End Sub
    End Class

    Public Class PageHeader
        Inherits Section
    End Class

    Public Class GroupHeader
        Inherits Section
        ''' <summary>この項目の値が変わったときにグループヘッダーを出す</summary>
        Public Property DataField As String = ""
    End Class

    Public Class Detail
        Inherits Section
    End Class

    Public Class GroupFooter
        Inherits Section
    End Class

    Public Class PageFooter
        Inherits Section
    End Class

    Public Class SectionCollection
        Inherits Collection(Of Section)

        Default Public Overloads ReadOnly Property Item(ByVal name As String) As Section
            Get
                For Each s As Section In Me
                    If s.Name = name Then Return s
                Next
                Return Nothing
            End Get
        End Property
    End Class

    '--------------------------------------------------------------------------------------
    ' 非連結フィールド
    '--------------------------------------------------------------------------------------
    Public Class Field
        Public ReadOnly Property Name As String
        Public Property Value As Object

        Friend Sub New(ByVal name As String)
            Me.Name = name
        End Sub
    End Class

    Public Class FieldCollection
        Inherits KeyedCollection(Of String, Field)

        Public Sub New()
            MyBase.New(StringComparer.Ordinal)
        End Sub

        Public Overloads Function Add(ByVal name As String) As Field
            Dim f As New Field(name)
            MyBase.Add(f)
            Return f
        End Function

        ''' <summary>宣言されていない名前は例外 (大文字小文字を区別する)</summary>
        Default Public Overloads ReadOnly Property Item(ByVal name As String) As Field
            Get
                If Not Contains(name) Then
                    Throw New ArgumentException("Field '" & name & "' is not declared (Fields.Add) in this report.", "name")
                End If
                Return MyBase.Item(name)
            End Get
        End Property

        Protected Overrides Function GetKeyForItem(ByVal item As Field) As String
            Return item.Name
        End Function
    End Class

    '--------------------------------------------------------------------------------------
    ' 帳票
    '--------------------------------------------------------------------------------------
    Public Class ActiveReport

        Public Class FetchEventArgs
            Inherits EventArgs
            Public Property EOF As Boolean = True
        End Class

        Public Delegate Sub FetchEventHandler(ByVal sender As Object, ByVal eArgs As FetchEventArgs)

        Public Event DataInitialize As EventHandler
        Public Event FetchData As FetchEventHandler

        Public ReadOnly Property Sections As New SectionCollection
        Public ReadOnly Property Fields As New FieldCollection
        Public ReadOnly Property Document As New Doc.Document

        Private mPageWidth As Single = 11.69F
        Private mPageHeight As Single = 8.27F
        Private mMarginLeft As Single = 0.4F
        Private mMarginTop As Single = 0.3F
        Private mMarginBottom As Single = 0.3F
        Private mFontSize As Single = 9

        Public Sub New()
        End Sub

        ''' <summary>型のアセンブリに埋め込まれた .rpx を読み込む</summary>
        Public Sub LoadLayout(ByVal type As Type, ByVal resourceName As String)
            Using st As IO.Stream = type.Assembly.GetManifestResourceStream(resourceName)
                If st Is Nothing Then
                    Throw New IO.FileNotFoundException("Layout resource '" & resourceName & "' is not embedded in " & type.Assembly.GetName().Name)
                End If
                Dim xml As New XmlDocument
                xml.Load(st)
                LoadLayout(xml)
            End Using
        End Sub

        Private Sub LoadLayout(ByVal xml As XmlDocument)
            Dim root As XmlElement = xml.DocumentElement
            mPageWidth = Num(root, "PageWidth", mPageWidth)
            mPageHeight = Num(root, "PageHeight", mPageHeight)
            mMarginLeft = Num(root, "MarginLeft", mMarginLeft)
            mMarginTop = Num(root, "MarginTop", mMarginTop)
            mMarginBottom = Num(root, "MarginBottom", mMarginBottom)
            mFontSize = Num(root, "FontSize", mFontSize)
            Sections.Clear()
            For Each se As XmlElement In root.SelectNodes("Section")
                Dim sec As Section
                Select Case se.GetAttribute("Type")
                    Case "PageHeader" : sec = New PageHeader
                    Case "GroupHeader" : sec = New GroupHeader With {.DataField = se.GetAttribute("DataField")}
                    Case "GroupFooter" : sec = New GroupFooter
                    Case "PageFooter" : sec = New PageFooter
                    Case Else : sec = New Detail
                End Select
                sec.Name = se.GetAttribute("Name")
                sec.Height = Num(se, "Height", 0)
                For Each ce As XmlElement In se.ChildNodes.OfType(Of XmlElement)()
                    sec.Controls.Add(ReadControl(ce))
                Next
                Sections.Add(sec)
            Next
        End Sub

        Private Function ReadControl(ByVal ce As XmlElement) As ARControl
            Dim c As ARControl
            Select Case ce.Name
                Case "TextBox"
                    Dim t As New TextBox With {.Text = ce.GetAttribute("Text")}
                    If ce.GetAttribute("SummaryType") = "PageCount" Then t.SummaryType = SummaryType.PageCount
                    If ce.HasAttribute("SummaryRunning") Then
                        t.SummaryRunning = CType([Enum].Parse(GetType(SummaryRunning), ce.GetAttribute("SummaryRunning")), SummaryRunning)
                    End If
                    c = t
                Case "Label"
                    c = New Label With {.Text = ce.GetAttribute("Text")}
                Case "Line"
                    Dim x1 As Single = Num(ce, "X1", 0), y1 As Single = Num(ce, "Y1", 0)
                    Dim ln As New Line With {.Left = x1, .Top = y1, .Width = Num(ce, "X2", x1) - x1, .Height = Num(ce, "Y2", y1) - y1}
                    ln.LineWeight = Num(ce, "LineWeight", 1)
                    c = ln
                Case Else
                    ' Only TextBox, Label and Line are known here, so any other element, such as a
                    ' picture or shape that ActiveReports supports, stops the load with this
                    ' exception.
                    Throw New FormatException("Unknown control type '" & ce.Name & "' in the layout.")
            End Select
            c.Name = ce.GetAttribute("Name")
            If Not TypeOf c Is Line Then
                c.Left = Num(ce, "Left", 0) : c.Top = Num(ce, "Top", 0)
                c.Width = Num(ce, "Width", 1) : c.Height = Num(ce, "Height", 0.2F)
            End If
            c.DataField = ce.GetAttribute("DataField")
            c.Visible = Not ce.GetAttribute("Visible").Equals("False", StringComparison.OrdinalIgnoreCase)
            c.FontSize = Num(ce, "FontSize", 0)
            c.Bold = ce.GetAttribute("Bold").Equals("True", StringComparison.OrdinalIgnoreCase)
            Select Case ce.GetAttribute("Alignment")
                Case "Right" : c.Alignment = StringAlignment.Far
                Case "Center" : c.Alignment = StringAlignment.Center
            End Select
            Return c
        End Function

        Private Shared Function Num(ByVal e As XmlElement, ByVal name As String, ByVal def As Single) As Single
            If Not e.HasAttribute(name) Then Return def
            Return Single.Parse(e.GetAttribute(name), CultureInfo.InvariantCulture)
        End Function

        Public Sub Run()
            Run(False)
        End Sub

        ''' <summary>DataInitialize → FetchData (EOF まで)。1 レコードを 1 ページに組む</summary>
        Public Sub Run(ByVal syncDocument As Boolean)
            Document.Pages.Clear()
            RaiseEvent DataInitialize(Me, EventArgs.Empty)
            Dim lastKey As String = Nothing
            Dim pageInGroup As Integer = 0
            Dim totalMarks As New List(Of Doc.PageItem)
            ' Each fetched record becomes a page of its own, however short Detail is, unlike
            ' ActiveReports, which stacks detail rows down a page and starts a new page only when
            ' one is full.
            Do
                Dim ea As New FetchEventArgs
                RaiseEvent FetchData(Me, ea)
                If ea.EOF Then Exit Do

                ' 連結コントロールに値を入れてから Format イベントを起こす
                For Each sec As Section In Sections
                    For Each c As ARControl In sec.Controls
                        If c.DataField <> "" AndAlso Fields.Contains(c.DataField) Then
                            Dim v As Object = Fields(c.DataField).Value
                            Dim s As String = If(v Is Nothing OrElse IsDBNull(v), "", Convert.ToString(v, CultureInfo.CurrentCulture))
                            If TypeOf c Is TextBox Then DirectCast(c, TextBox).Text = s
                            If TypeOf c Is Label Then DirectCast(c, Label).Text = s
                        End If
                    Next
                Next

                ' グループの切れ目
                Dim groupBreak As Boolean = False
                For Each gh As GroupHeader In Sections.OfType(Of GroupHeader)()
                    Dim key As String = ""
                    If gh.DataField <> "" AndAlso Fields.Contains(gh.DataField) Then key = Convert.ToString(Fields(gh.DataField).Value)
                    If lastKey Is Nothing OrElse key <> lastKey Then groupBreak = True
                    lastKey = key
                Next
                If groupBreak Then pageInGroup = 0
                pageInGroup += 1

                Dim page As New Doc.Page(mPageWidth, mPageHeight)
                Dim y As Single = mMarginTop
                ' GroupFooter is laid out on every page, not only where a group ends as in
                ' ActiveReports, while GroupHeader is skipped unless the group key changed on this
                ' record.
                For Each sec As Section In Sections
                    If TypeOf sec Is GroupHeader AndAlso Not groupBreak Then Continue For
                    sec.Bookmark = Nothing
                    sec.RaiseFormat()
                    If sec.Bookmark IsNot Nothing Then page.Bookmark = sec.Bookmark
                    Dim top As Single = y
                    If TypeOf sec Is PageFooter Then top = mPageHeight - mMarginBottom - sec.Height
                    If Not sec.BackColor.IsEmpty Then
                        ' The fill is as wide as the page less twice the left margin, because
                        ' MarginRight is never read, whereas ActiveReports takes the right edge
                        ' from the report's own right margin.
                        page.Items.Add(New Doc.PageItem With {.IsFill = True, .X = mMarginLeft, .Y = top,
                                       .W = mPageWidth - 2 * mMarginLeft, .H = sec.Height, .Color = sec.BackColor})
                    End If
                    For Each c As ARControl In sec.Controls
                        If Not c.Visible Then Continue For
                        Dim it As New Doc.PageItem With {.X = mMarginLeft + c.Left, .Y = top + c.Top, .W = c.Width, .H = c.Height,
                            .FontSize = If(c.FontSize > 0, c.FontSize, mFontSize), .Bold = c.Bold, .Alignment = c.Alignment}
                        If TypeOf c Is Line Then
                            it.IsLine = True
                            it.LineWeight = DirectCast(c, Line).LineWeight
                        ElseIf TypeOf c Is Label Then
                            it.Text = DirectCast(c, Label).Text
                        Else
                            Dim t As TextBox = DirectCast(c, TextBox)
                            it.Text = t.Text
                            If t.SummaryType = SummaryType.PageCount Then
                                Select Case t.SummaryRunning
                                    Case SummaryRunning.All : it.Text = CStr(Document.Pages.Count + 1)
                                    Case SummaryRunning.Group : it.Text = CStr(pageInGroup)
                                    Case Else : totalMarks.Add(it)   ' 総ページ数は最後に入れる
                                End Select
                            End If
                        End If
                        page.Items.Add(it)
                    Next
                    If Not TypeOf sec Is PageFooter Then y += sec.Height
                Next
                Document.Pages.Add(page)
            Loop
            For Each it As Doc.PageItem In totalMarks
                it.Text = CStr(Document.Pages.Count)
            Next
            Document.OnPagesChanged()
        End Sub
    End Class

End Namespace
