' ActiveReports 帳票エンジン (DataDynamics 版) の代替 (stand-in for the ActiveReports report engine): プレビュー画面。
' Viewer は WinForms の Control。ツールバー (22 個のツール)、目次、現在ページの描画 (ReportViewer.Zoom)、
' ページ送り (PageUp/PageDown, ツールバーの前頁/次頁)。キー入力は Viewer.KeyDown に上げる。
Option Strict On
Option Explicit On

Imports System.Collections.ObjectModel
Imports DataDynamics.ActiveReports.Toolbar
Imports Doc = DataDynamics.ActiveReports.Document
Imports TB = DataDynamics.ActiveReports.Toolbar

Namespace DataDynamics.ActiveReports.Toolbar

    Public Enum ButtonStyle
        Text = 0
        Icon = 1
        TextAndIcon = 2
    End Enum

    Public MustInherit Class Tool
        Private mCaption As String = ""
        Private mToolTip As String = ""
        Public Property Id As Integer
        Public Property ImageIndex As Integer = -1
        Friend Command As String = ""
        Friend Item As ToolStripItem

        Public Property Caption As String
            Get
                Return mCaption
            End Get
            Set(ByVal value As String)
                mCaption = value
                If Item IsNot Nothing Then Item.Text = value
            End Set
        End Property

        Public Property ToolTip As String
            Get
                Return mToolTip
            End Get
            Set(ByVal value As String)
                mToolTip = value
                If Item IsNot Nothing Then Item.ToolTipText = value
            End Set
        End Property
    End Class

    Public Class Button
        Inherits Tool
        Public Property ButtonStyle As ButtonStyle = ButtonStyle.TextAndIcon
    End Class

    Public Class Separator
        Inherits Tool
    End Class

    Public Class ToolClickEventArgs
        Inherits EventArgs
        Public ReadOnly Property Tool As Tool

        Public Sub New(ByVal tool As Tool)
            Me.Tool = tool
        End Sub
    End Class

    ''' <summary>ツールの並び。変わるたびにツールバーを作り直す</summary>
    Public Class ToolsCollection
        Inherits Collection(Of Tool)
        Friend Changed As Action

        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As Tool)
            MyBase.InsertItem(index, item)
            Changed?.Invoke()
        End Sub

        Protected Overrides Sub RemoveItem(ByVal index As Integer)
            MyBase.RemoveItem(index)
            Changed?.Invoke()
        End Sub

        Protected Overrides Sub SetItem(ByVal index As Integer, ByVal item As Tool)
            MyBase.SetItem(index, item)
            Changed?.Invoke()
        End Sub

        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            Changed?.Invoke()
        End Sub
    End Class

    Public Class ViewerToolbar
        Inherits ToolStrip
        Public ReadOnly Property Tools As New ToolsCollection
        Friend Event ToolClicked(ByVal tool As Tool)

        Public Sub New()
            MyBase.New(New ToolStripItem() {})
            GripStyle = ToolStripGripStyle.Hidden
            Tools.Changed = AddressOf Rebuild
        End Sub

        Private Sub Rebuild()
            Items.Clear()
            For Each t As Tool In Tools
                If TypeOf t Is Separator Then
                    t.Item = New ToolStripSeparator
                Else
                    ' ButtonStyle and ImageIndex are kept on the tool but never read here, so
                    ' every button shows text only, unlike the ActiveReports toolbar, which can
                    ' show a tool's icon.
                    Dim b As New ToolStripButton(t.Caption) With {.ToolTipText = t.ToolTip, .Tag = t,
                                                                  .DisplayStyle = ToolStripItemDisplayStyle.Text}
                    AddHandler b.Click, Sub(s, e) RaiseEvent ToolClicked(DirectCast(DirectCast(s, ToolStripItem).Tag, Tool))
                    t.Item = b
                End If
                Items.Add(t.Item)
            Next
        End Sub
    End Class

End Namespace

Namespace DataDynamics.ActiveReports.Viewer

    Public Enum ViewType
        Normal = 0
        Multipage = 1
    End Enum

    ''' <summary>表示の設定 (CurrentPage は 0 から)</summary>
    Public Class ReportViewer
        Private ReadOnly mOwner As Viewer
        Private mZoom As Single = 1
        Private mPage As Integer

        Friend Sub New(ByVal owner As Viewer)
            mOwner = owner
        End Sub

        ''' <summary>
        ''' MultiplePageCols, MultiplePageRows and ViewType are stored but nothing reads them, so
        ''' the viewer always shows one page at a time, unlike ActiveReports, whose Multipage view
        ''' lays out several pages side by side.
        ''' </summary>
        Public Property MultiplePageCols As Integer = 1
        Public Property MultiplePageRows As Integer = 1
        Public Property ViewType As ViewType = ViewType.Normal

        Public Property Zoom As Single
            Get
                Return mZoom
            End Get
            Set(ByVal value As Single)
                mZoom = Math.Max(0.1F, Math.Min(4.0F, value))
                mOwner.RefreshPage()
            End Set
        End Property

        Public Property CurrentPage As Integer
            Get
                Return mPage
            End Get
            Set(ByVal value As Integer)
                Dim n As Integer = If(mOwner.Document Is Nothing, 0, mOwner.Document.Pages.Count)
                mPage = Math.Max(0, Math.Min(n - 1, value))
                mOwner.RefreshPage()
            End Set
        End Property
    End Class

    ''' <summary>目次 (ブックマーク)。左側の一覧</summary>
    Public Class TableOfContents
        Friend ReadOnly Tree As New TreeView With {.Dock = DockStyle.Left, .Width = 200, .Visible = False, .HideSelection = False}

        Public Property Text As String = "Table Of Contents"

        Public Property Width As Integer
            Get
                Return Tree.Width
            End Get
            Set(ByVal value As Integer)
                Tree.Width = value
            End Set
        End Property
    End Class

    ''' <summary>現在ページを描く面</summary>
    Friend Class PageCanvas
        Inherits Control
        Friend Page As Doc.Page
        Friend Upi As Single = 96

        Public Sub New()
            DoubleBuffered = True
            SetStyle(ControlStyles.Selectable, True)
            BackColor = Color.White
        End Sub

        Protected Overrides Function IsInputKey(ByVal keyData As Keys) As Boolean
            Return True
        End Function

        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            Focus()
            MyBase.OnMouseDown(e)
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            If Page Is Nothing Then Return
            e.Graphics.PageUnit = GraphicsUnit.Pixel
            Doc.PageRenderer.Draw(e.Graphics, Page, 0, 0, Upi)
        End Sub
    End Class

    Public Class Viewer
        Inherits Control

        Public ReadOnly Property ReportViewer As ReportViewer
        Public ReadOnly Property TableOfContents As New TableOfContents
        Public ReadOnly Property Toolbar As New ViewerToolbar
        Public Event ToolClick(ByVal sender As Object, ByVal e As ToolClickEventArgs)

        Private ReadOnly mArea As New Panel With {.Dock = DockStyle.Fill, .AutoScroll = True, .BackColor = Color.DimGray}
        Private ReadOnly mCanvas As New PageCanvas
        Private mDocument As Doc.Document
        Private mPageTool As Tool
        Private mZoomTool As Tool

        Public Sub New()
            ReportViewer = New ReportViewer(Me)
            mArea.Controls.Add(mCanvas)
            Controls.Add(mArea)
            Controls.Add(TableOfContents.Tree)
            Controls.Add(Toolbar)
            AddHandler Toolbar.ToolClicked, AddressOf OnToolClicked
            AddHandler TableOfContents.Tree.AfterSelect, Sub(s, e) If e.Node.Tag IsNot Nothing Then ReportViewer.CurrentPage = CInt(e.Node.Tag)
            For Each c As Control In New Control() {mCanvas, mArea, TableOfContents.Tree, Toolbar}
                AddHandler c.KeyDown, AddressOf ChildKeyDown
            Next
            ' 標準のツール (2 = 保存, 4 = 印刷)
            Dim defs As String() = {"toc:目次", "", "save:保存", "", "print:印刷", "", "copy:コピー", "",
                                    "first:先頭", "prev:前頁", "next:次頁", "last:最終", "page:", "",
                                    "zoomout:縮小", "zoomin:拡大", "zoom:", "", "fitwidth:幅に合わせる", "fitpage:全体", "",
                                    "zoom100:100%"}
            For i As Integer = 0 To defs.Length - 1
                Dim t As Tool
                If defs(i) = "" Then
                    t = New Separator
                Else
                    Dim p As String() = defs(i).Split(":"c)
                    t = New TB.Button With {.Caption = p(1), .ToolTip = p(1), .ButtonStyle = ButtonStyle.Text}
                    t.Command = p(0)
                End If
                t.Id = i + 1
                Toolbar.Tools.Add(t)
                If t.Command = "page" Then mPageTool = t
                If t.Command = "zoom" Then mZoomTool = t
            Next
        End Sub

        Public Property Document As Doc.Document
            Get
                Return mDocument
            End Get
            Set(ByVal value As Doc.Document)
                If mDocument IsNot Nothing Then RemoveHandler mDocument.PagesChanged, AddressOf DocumentChanged
                mDocument = value
                If mDocument IsNot Nothing Then AddHandler mDocument.PagesChanged, AddressOf DocumentChanged
                DocumentChanged(Me, EventArgs.Empty)
            End Set
        End Property

        Private Sub DocumentChanged(ByVal sender As Object, ByVal e As EventArgs)
            If InvokeRequired Then
                BeginInvoke(New EventHandler(AddressOf DocumentChanged), sender, e)
                Return
            End If
            ' 目次: "店舗\レジ" を 2 段の木に
            Dim tree As TreeView = TableOfContents.Tree
            tree.BeginUpdate()
            tree.Nodes.Clear()
            If mDocument IsNot Nothing Then
                For i As Integer = 0 To mDocument.Pages.Count - 1
                    Dim bm As String = mDocument.Pages(i).Bookmark
                    If String.IsNullOrEmpty(bm) Then Continue For
                    Dim nodes As TreeNodeCollection = tree.Nodes
                    For Each part As String In bm.Split("\"c)
                        Dim nd As TreeNode = If(nodes.Count > 0 AndAlso nodes(nodes.Count - 1).Text = part, nodes(nodes.Count - 1), Nothing)
                        If nd Is Nothing Then nd = nodes.Add(part) : nd.Tag = i
                        nodes = nd.Nodes
                    Next
                Next
                tree.ExpandAll()
            End If
            tree.EndUpdate()
            ReportViewer.CurrentPage = 0
            If mCanvas.IsHandleCreated Then mCanvas.Focus()
        End Sub

        ''' <summary>現在ページと倍率を反映する</summary>
        Friend Sub RefreshPage()
            Dim n As Integer = If(mDocument Is Nothing, 0, mDocument.Pages.Count)
            Dim p As Doc.Page = If(n > 0, mDocument.Pages(ReportViewer.CurrentPage), Nothing)
            mCanvas.Page = p
            mCanvas.Upi = 96.0F * ReportViewer.Zoom
            If p IsNot Nothing Then
                mCanvas.Size = New Size(CInt(p.Width * mCanvas.Upi), CInt(p.Height * mCanvas.Upi))
                mCanvas.Location = New Point(Math.Max(0, (mArea.ClientSize.Width - mCanvas.Width) \ 2) + mArea.AutoScrollPosition.X,
                                             10 + mArea.AutoScrollPosition.Y)
            End If
            If mPageTool IsNot Nothing Then mPageTool.Caption = If(n = 0, "0 / 0", (ReportViewer.CurrentPage + 1) & " / " & n)
            If mZoomTool IsNot Nothing Then mZoomTool.Caption = CInt(ReportViewer.Zoom * 100) & "%"
            mCanvas.Invalidate()
        End Sub

        Protected Overrides Sub OnResize(ByVal e As EventArgs)
            MyBase.OnResize(e)
            RefreshPage()
        End Sub

        Private Sub ChildKeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
            OnKeyDown(e)
        End Sub

        Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
            Select Case e.KeyCode
                Case Keys.PageDown : ReportViewer.CurrentPage += 1
                Case Keys.PageUp : ReportViewer.CurrentPage -= 1
                Case Keys.Home : If e.Control Then ReportViewer.CurrentPage = 0
                Case Keys.End : If e.Control Then ReportViewer.CurrentPage = Integer.MaxValue
            End Select
            MyBase.OnKeyDown(e)
        End Sub

        Private Sub OnToolClicked(ByVal tool As Tool)
            Dim rv As ReportViewer = ReportViewer
            Select Case tool.Command
                Case "toc" : TableOfContents.Tree.Visible = Not TableOfContents.Tree.Visible
                Case "first" : rv.CurrentPage = 0
                Case "prev" : rv.CurrentPage -= 1
                Case "next" : rv.CurrentPage += 1
                Case "last" : rv.CurrentPage = Integer.MaxValue
                Case "zoomin" : rv.Zoom *= 1.25F
                Case "zoomout" : rv.Zoom /= 1.25F
                Case "zoom100" : rv.Zoom = 1
                Case "fitwidth", "fitpage"
                    If mCanvas.Page IsNot Nothing Then
                        Dim zw As Single = (mArea.ClientSize.Width - 30) / (mCanvas.Page.Width * 96.0F)
                        Dim zh As Single = (mArea.ClientSize.Height - 20) / (mCanvas.Page.Height * 96.0F)
                        rv.Zoom = If(tool.Command = "fitwidth", zw, Math.Min(zw, zh))
                    End If
                Case "print"
                    If mDocument IsNot Nothing Then mDocument.Print(True, True, False)
                Case "save"
                    If mDocument IsNot Nothing Then
                        Using dlg As New SaveFileDialog With {.Filter = "PDF (*.pdf)|*.pdf", .DefaultExt = "pdf"}
                            If dlg.ShowDialog() = DialogResult.OK Then
                                Call New Global.DataDynamics.ActiveReports.Export.Pdf.PdfExport().Export(mDocument, dlg.FileName)
                            End If
                        End Using
                    End If
                Case "copy"
                    If mCanvas.Page IsNot Nothing Then Clipboard.SetText(mCanvas.Page.ToString())
            End Select
            RaiseEvent ToolClick(Me, New ToolClickEventArgs(tool))
            mCanvas.Focus()
        End Sub
    End Class

End Namespace
