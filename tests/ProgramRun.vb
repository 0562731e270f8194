Imports System.IO
Imports System.Reflection
Imports System.Text
Imports System.Threading
Imports MySqlConnector
Imports MT2162

''' <summary>
''' テスト用の起動: mFrmMT2162.Main と同じくプログラムを UI スレッドで動かし、
''' プリント範囲画面が出たところでテストの手順を流す。設定ファイルとDBの準備もここ。
''' </summary>
Friend Module ProgramRun

    Friend ReadOnly AplPath As String = AppDomain.CurrentDomain.BaseDirectory.TrimEnd("/"c, "\"c)
    Friend ReadOnly WorkDir As String = Path.Combine(Path.GetTempPath(), "mt2162-tests")
    Friend Const ConnStr As String = "Server=127.0.0.1;Port=3307;Database=mt2162;User ID=mt2162;Password=mt2162"
    ''' <summary>
    ''' The settings file and the CSV files are read and written as Shift_JIS.
    ''' </summary>
    Private ReadOnly Sjis As Encoding = Encoding.GetEncoding("Shift_JIS")

    ''' <summary>テスト用の初期設定ファイルを INI\初期設定.xml に書く。</summary>
    Friend Sub WriteSettings(Optional ByVal password As String = "1357", Optional ByVal printer As String = "", Optional ByVal staff As String = "00042", Optional ByVal weekStart As String = "1")
        Directory.CreateDirectory(WorkDir)
        Dim ini As New cls共通処理.Xml初期設定Data With {
            .Xml会社 = "1", .Xml店舗 = "1", .Xml名称 = "テスト店", .Xml端末 = "7", .Xml担当者 = staff,
            .Xmlオラクル = ConnStr, .XmlCSV_WRITE_PATH = WorkDir, .XmlCSV_WRITE_PATHLast = WorkDir,
            .XmlCSV_WRITE_Last = "1", .XmlPDF_PATH = WorkDir, .XmlLOG_PATH = WorkDir,
            .XmlSuperPassWord = password, .Xml処理店舗 = "99999", .Xmlプリンター = printer,
            .Xml週開始曜日 = weekStart, .XmlTotalPage = "1"}
        Dim serializer As New Xml.Serialization.XmlSerializer(GetType(cls共通処理.Xml初期設定Data))
        ' False overwrites the file. The INI folder must already exist, or StreamWriter throws.
        Using sw As New StreamWriter(Path.Combine(AplPath, "INI", "初期設定.xml"), False, Sjis)
            serializer.Serialize(sw, ini)
        End Using
    End Sub

    Friend Function ReadSettings() As cls共通処理.Xml初期設定Data
        Dim serializer As New Xml.Serialization.XmlSerializer(GetType(cls共通処理.Xml初期設定Data))
        Using sr As New StreamReader(Path.Combine(AplPath, "INI", "初期設定.xml"), Sjis)
            Return CType(serializer.Deserialize(sr), cls共通処理.Xml初期設定Data)
        End Using
    End Function

    ''' <summary>
    ''' Every call opens a new connection; callers pass several semicolon-separated statements in
    ''' one text.
    ''' </summary>
    Friend Sub Sql(ByVal text As String)
        Using cnn As New MySqlConnection(ConnStr)
            cnn.Open()
            Using cmd As New MySqlCommand(text, cnn)
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' プログラムを最初から動かす (共通変数を作り直し、Main を呼ぶ)。画面が出ると scenario が
    ''' 画面のスレッドで動く。scenario の例外はテストへ返す。
    ''' </summary>
    Friend Sub Run(ByVal scenario As Action(Of Frmプリント範囲.Frmプリント範囲), Optional ByVal command As String = Nothing)
        ' This is written on the UI thread and read only after Join, so the test thread sees the
        ' value.
        Dim failure As Exception = Nothing
        Dim t As New Thread(
            Sub()
                Try
                    '共通変数を初期値に戻す (最初の呼出しは実行環境の初期化を済ませてから)
                    Runtime.CompilerServices.RuntimeHelpers.RunClassConstructor(GetType(ModMT2162_Main).TypeHandle)
                    GetType(ModMT2162_Main).TypeInitializer.Invoke(Nothing, Nothing)
                    Dim dlg As Frmプリント範囲.Frmプリント範囲 = gFrmプリント範囲
                    ' The handler is attached before Main so the first showing is not missed.
                    ' BeginInvoke queues the scenario to run on the form's message loop after the
                    ' shown handler has returned.
                    AddHandler dlg.Frmプリント範囲_ShownGo,
                        Sub() dlg.BeginInvoke(New MethodInvoker(
                            Sub()
                                Try
                                    scenario(dlg)
                                Catch ex As Exception
                                    failure = ex
                                End Try
                                ' F1 is pressed only if the scenario left the form open, so the
                                ' program can finish and Join can return.
                                If dlg.Visible Then Press(dlg, Keys.F1)
                            End Sub))
                    If command Is Nothing Then
                        mFrmMT2162.Main()
                    Else
                        '引数 command で起動した時と同じく、Load が読んだ直後にコマンド行を置く
                        Dim frm As New mFrmMT2162()
                        AddHandler frm.Load, Sub() gudtCommandData(1).mstrConnand = command
                        Application.Run(frm)
                    End If
                Catch ex As Exception
                    failure = ex
                End Try
            End Sub)
        ' Windows Forms dialogs need a single-threaded apartment thread.
        t.SetApartmentState(ApartmentState.STA)
        t.Start()
        ' After 120 seconds the UI thread is aborted and the test fails with a timeout instead of
        ' hanging.
        If Not t.Join(TimeSpan.FromSeconds(120)) Then
            t.Abort()
            Throw New TimeoutException("the program did not finish")
        End If
        ' The scenario's exception becomes the inner exception, so the test report still shows it.
        If failure IsNot Nothing Then Throw New Exception("scenario failed", failure)
    End Sub

    ''' <summary>キーを押す (画面の KeyDown 処理を通す)。</summary>
    Friend Sub Press(ByVal frm As Control, ByVal key As Keys)
        ' OnKeyDown is protected, so it is called by reflection. It runs the form's key handling
        ' synchronously and must be called on the UI thread; if the key opens a modal window,
        ' Press returns only after that window closes.
        GetType(Control).GetMethod("OnKeyDown", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(frm, {New KeyEventArgs(key)})
    End Sub

    ''' <summary>
    ''' 次に開くモーダル画面 (メッセージボックス、保存ダイアログ等) に answer で答える。
    ''' answer は開いた画面を受け取り、答えたら True を返す。
    ''' </summary>
    Friend Sub Answer(ByVal answer As Func(Of Form, Boolean))
        ' Forms already open are remembered, so only a window that appears afterwards is offered
        ' to answer.
        Dim known As New List(Of Form)(Application.OpenForms.Cast(Of Form)())
        ' A Windows Forms timer ticks on the UI thread through the message loop, so it keeps
        ' firing while a modal window's own loop runs. It polls every 200 ms until answer returns
        ' True.
        Dim tmr As New Windows.Forms.Timer With {.Interval = 200}
        AddHandler tmr.Tick,
            Sub()
                ' The list is copied because answer may close a form while the loop is running.
                For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
                    If Not known.Contains(f) AndAlso f.Visible AndAlso answer(f) Then
                        tmr.Stop()
                        Exit For
                    End If
                Next
            End Sub
        tmr.Start()
    End Sub

    ''' <summary>メッセージボックスを閉じ、その文を messages に足す。</summary>
    Friend Function CloseMessageBox(ByVal messages As List(Of String)) As Func(Of Form, Boolean)
        Return Function(f As Form)
                   ' Any window without this private field returns False, so the timer keeps
                   ' waiting for a message box.
                   Dim fld As FieldInfo = f.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic)
                   If fld Is Nothing Then Return False
                   messages.Add(CStr(fld.GetValue(f)))
                   f.Close()
                   Return True
               End Function
    End Function

    ''' <summary>保存ダイアログにファイル名 file を入れて保存する (Nothing ならキャンセル)。</summary>
    Friend Function SaveAs(ByVal file As String) As Func(Of Form, Boolean)
        Return Function(f As Form)
                   ' A window counts as the save dialog when one of its combo boxes holds text
                   ' containing MT2162. Its buttons are then found by their Cancel and Save
                   ' captions, and First throws if one is missing.
                   Dim boxes As List(Of Control) = AllControls(f).Where(Function(c) TypeOf c Is ComboBox AndAlso c.Text.Contains("MT2162")).ToList()
                   If boxes.Count = 0 Then Return False
                   Dim buttons As List(Of Control) = AllControls(f).Where(Function(c) TypeOf c Is Button).ToList()
                   If file Is Nothing Then
                       CType(buttons.First(Function(b) b.Text.Contains("Cancel")), Button).PerformClick()
                   Else
                       boxes(0).Text = file
                       CType(buttons.First(Function(b) b.Text.Contains("Save")), Button).PerformClick()
                   End If
                   Return True
               End Function
    End Function

    Friend Function AllControls(ByVal parent As Control) As IEnumerable(Of Control)
        ' Depth first: each control is followed by all of its descendants.
        Return parent.Controls.Cast(Of Control)().SelectMany(Function(c) {c}.Concat(AllControls(c)))
    End Function

    Friend Function ReadCsv(ByVal file As String) As String()
        Return IO.File.ReadAllLines(file, Sjis)
    End Function

End Module
