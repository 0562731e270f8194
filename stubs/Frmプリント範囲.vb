' 代替: 共通ライブラリ Frmプリント範囲 (プリント範囲指定ダイアログ) の代わり。
' 手元にないメーカー共通ライブラリの、呼出し元が使うメンバーだけを持つ小さな作り直し。
' 受け取る構造体は Frmプリント範囲.Data.vb にある。
Imports System.Data.OracleClient

Namespace Frmプリント範囲

    ''' <summary>
    ''' 帳票プログラム共通のプリント範囲指定画面。渡された画面定義 (gudt 配列) から
    ''' From/To 入力欄・チェックボックス・ラジオボタンを組み立て、
    ''' ファンクションキーを Frmプリント範囲_Out(キー番号) で呼出し元へ知らせる。
    ''' </summary>
    Public Class Frmプリント範囲
        Inherits Form

        '項目の添字 (gudt項目Data の行)
        Private Const C_店舗 As Integer = 1
        Private Const C_年月 As Integer = 2
        Private Const C_日付 As Integer = 3
        Private Const C_レジ As Integer = 15
        Private Shared ReadOnly mint表示項目() As Integer = {C_店舗, C_年月, C_日付, C_レジ}

        Private Const C_全店舗 As Integer = 99999

        '--- 呼出し元とやり取りするフィールド ---
        Public mstr画面定義_File As String
        Public gudtCommandData() As CommandData
        Public gudtチェックボックス項目Data() As グループ項目Data
        Public gudtラジオボックス項目Data() As グループ項目Data
        Public gudt項目Data() As 項目Data

        Public CntHP As cntHaedPanel86.cntHeadPanel86
        Public CntFP As cntFkeyPanel86.cntFkeyPanel86

        Public Fkey(24) As Boolean
        Public mblnChk_Cancel As Boolean
        Public mblnERR_On As Boolean
        Public glngIni担当者 As Long

        Public mcnnMate As OracleConnection
        Public gobjCommDB As cls共通処理.cls共通処理

        '--- 入力欄 (常に存在し、画面定義で表示されたものだけが見える) ---
        Public txt店舗From As NnsTextBox.NnsTextBox
        Public txt店舗To As NnsTextBox.NnsTextBox
        Public txt年月From As NnsTextBox.NnsTextBox
        Public txt年月To As NnsTextBox.NnsTextBox
        Public txt日付From As NnsTextBox.NnsTextBox
        Public txt日付To As NnsTextBox.NnsTextBox
        Public txtレジFrom As NnsTextBox.NnsTextBox
        Public txtレジTo As NnsTextBox.NnsTextBox

        Public chk1_1 As CheckBox
        Public chk1_2 As CheckBox
        Public chk1_3 As CheckBox

        Public rbn2_1 As RadioButton
        Public rbn2_2 As RadioButton
        Public rbn2_3 As RadioButton
        Public rbn2_4 As RadioButton
        Public rbn2_5 As RadioButton
        Public rbn2_6 As RadioButton

        ''' <summary>使用可能なファンクションキー (1～24) が押された</summary>
        Public Event Frmプリント範囲_Out(ByVal e As Integer)
        ''' <summary>画面が表示された</summary>
        Public Event Frmプリント範囲_ShownGo()

        '--- 内部で使うコントロール ---
        Private ReadOnly mlbl項目 As New Dictionary(Of Integer, Label)
        Private ReadOnly mlblカラ As New Dictionary(Of Integer, Label)
        Private ReadOnly mgbxチェック1 As New GroupBox()
        Private ReadOnly mgbxラジオ2 As New GroupBox()
        Private mchk() As CheckBox
        Private mrbn() As RadioButton
        Private mblnOut中 As Boolean

        Public Sub New()
            Me.Text = "プリント範囲"
            Me.ClientSize = New Size(1016, 660)
            Me.StartPosition = FormStartPosition.CenterScreen
            Me.FormBorderStyle = FormBorderStyle.FixedSingle
            Me.MaximizeBox = False
            Me.KeyPreview = True

            CntHP = New cntHaedPanel86.cntHeadPanel86()
            CntHP.Name = "CntHP"
            CntHP.Dock = DockStyle.Top
            CntHP.Height = 80

            CntFP = New cntFkeyPanel86.cntFkeyPanel86()
            CntFP.Name = "CntFP"
            CntFP.Dock = DockStyle.Bottom
            CntFP.Height = 100
            AddHandler CntFP.cntFkey_Down, AddressOf subCntFP_cntFkey_Down

            txt店舗From = fnc入力欄作成(C_店舗, "txt店舗From")
            txt店舗To = fnc入力欄作成(C_店舗, "txt店舗To")
            txt年月From = fnc入力欄作成(C_年月, "txt年月From")
            txt年月To = fnc入力欄作成(C_年月, "txt年月To")
            txt日付From = fnc入力欄作成(C_日付, "txt日付From")
            txt日付To = fnc入力欄作成(C_日付, "txt日付To")
            txtレジFrom = fnc入力欄作成(C_レジ, "txtレジFrom")
            txtレジTo = fnc入力欄作成(C_レジ, "txtレジTo")
            For Each int項目 As Integer In mint表示項目
                mlbl項目(int項目) = New Label() With {.Visible = False, .TextAlign = ContentAlignment.MiddleLeft}
                mlblカラ(int項目) = New Label() With {.Visible = False, .Text = "～", .TextAlign = ContentAlignment.MiddleCenter}
                Me.Controls.Add(mlbl項目(int項目))
                Me.Controls.Add(mlblカラ(int項目))
            Next

            chk1_1 = New CheckBox() With {.Name = "chk1_1"}
            chk1_2 = New CheckBox() With {.Name = "chk1_2"}
            chk1_3 = New CheckBox() With {.Name = "chk1_3"}
            mchk = New CheckBox() {Nothing, chk1_1, chk1_2, chk1_3}
            mgbxチェック1.Visible = False
            mgbxチェック1.Controls.AddRange(New Control() {chk1_1, chk1_2, chk1_3})

            rbn2_1 = New RadioButton() With {.Name = "rbn2_1"}
            rbn2_2 = New RadioButton() With {.Name = "rbn2_2"}
            rbn2_3 = New RadioButton() With {.Name = "rbn2_3"}
            rbn2_4 = New RadioButton() With {.Name = "rbn2_4"}
            rbn2_5 = New RadioButton() With {.Name = "rbn2_5"}
            rbn2_6 = New RadioButton() With {.Name = "rbn2_6"}
            mrbn = New RadioButton() {Nothing, rbn2_1, rbn2_2, rbn2_3, rbn2_4, rbn2_5, rbn2_6}
            mgbxラジオ2.Visible = False
            mgbxラジオ2.Controls.AddRange(New Control() {rbn2_1, rbn2_2, rbn2_3, rbn2_4, rbn2_5, rbn2_6})
            '期間指定 (rbn2_6) のときだけ日付の To を使う
            AddHandler rbn2_6.CheckedChanged, Sub(s, ev) subTo欄表示()

            Me.Controls.Add(mgbxチェック1)
            Me.Controls.Add(mgbxラジオ2)
            Me.Controls.Add(CntHP)
            Me.Controls.Add(CntFP)
        End Sub

        Private Function fnc入力欄作成(ByVal int項目 As Integer, ByVal strName As String) As NnsTextBox.NnsTextBox
            Dim txt As New NnsTextBox.NnsTextBox()
            txt.Name = strName
            txt.Tag = int項目
            txt.Visible = False
            txt.ImeMode = ImeMode.Disable
            AddHandler txt.Leave, AddressOf subTxt_Leave
            AddHandler txt.Enter, Sub(s, ev) CType(s, TextBox).SelectAll()
            Me.Controls.Add(txt)
            Return txt
        End Function

        '==========================================================
        '  画面の組立て
        '==========================================================
        Protected Overrides Sub OnLoad(ByVal e As EventArgs)
            '担当者は設定ファイルの値から始める (F1 終了時に呼出し元が読み戻す)
            If gobjCommDB IsNot Nothing AndAlso IsNumeric(gobjCommDB.Xml初期設定.Xml担当者) Then
                glngIni担当者 = CLng(gobjCommDB.Xml初期設定.Xml担当者)
            End If
            sub入力欄組立()
            subグループ組立(mgbxチェック1, fncグループ(gudtチェックボックス項目Data, 1), mchk)
            subグループ組立(mgbxラジオ2, fncグループ(gudtラジオボックス項目Data, 2), mrbn)
            subTo欄表示()
            mblnERR_On = False
            MyBase.OnLoad(e)
        End Sub

        Protected Overrides Sub OnShown(ByVal e As EventArgs)
            MyBase.OnShown(e)
            If txt店舗From.Visible AndAlso txt店舗From.Enabled Then
                txt店舗From.Focus()
            ElseIf txt日付From.Visible Then
                txt日付From.Focus()
            End If
            RaiseEvent Frmプリント範囲_ShownGo()
            '呼出し元が ShownGo で To フラグを変えることがあるので表示し直す
            subTo欄表示()
        End Sub

        '閉じるとき、この画面を持ち主にした画面 (Mono の MsgBox など) を離す
        '(終了後にそれらが片付けられると、この画面を並べ直して GDI+ の例外で落ちるため)
        Protected Overrides Sub OnFormClosed(ByVal e As FormClosedEventArgs)
            For Each frm As Form In Me.OwnedForms
                frm.Owner = Nothing
            Next
            MyBase.OnFormClosed(e)
        End Sub

        'mintFlag = 1 の項目 (店舗・年月・日付・レジ) の見出しと From/To 欄を置く
        Private Sub sub入力欄組立()
            For Each int項目 As Integer In mint表示項目
                Dim txtFrom As NnsTextBox.NnsTextBox = fnc入力欄(int項目, False)
                Dim txtTo As NnsTextBox.NnsTextBox = fnc入力欄(int項目, True)
                Dim bln表示 As Boolean = fnc項目使用(int項目)
                mlbl項目(int項目).Visible = bln表示
                txtFrom.Visible = bln表示
                If Not bln表示 Then
                    txtTo.Visible = False
                    mlblカラ(int項目).Visible = False
                    Continue For
                End If

                With gudt項目Data(int項目)
                    Dim intLen As Integer = Math.Max(.mintNnsMaxByte, 1)
                    If int項目 = C_日付 Then intLen = 10 'yyyy/MM/dd
                    If int項目 = C_年月 Then intLen = 7  'yyyy/MM
                    Dim intW As Integer = Math.Max(4, intLen) * 9 + 14

                    mlbl項目(int項目).Text = If(.mstrName, "").Trim()
                    mlbl項目(int項目).SetBounds(.mintPosX, .mintPosY + 2, 126, 20)
                    txtFrom.SetBounds(.mintPosX + 130, .mintPosY, intW, 22)
                    mlblカラ(int項目).SetBounds(.mintPosX + 130 + intW, .mintPosY + 2, 26, 20)
                    txtTo.SetBounds(.mintPosX + 130 + intW + 26, .mintPosY, intW, 22)
                    '桁数は入力で縛らず、範囲チェックで知らせる (長すぎる値も誤りとして見せるため)
                    txtFrom.TabIndex = .mintIndex * 2
                    txtTo.TabIndex = .mintIndex * 2 + 1

                    txtFrom.Text = fnc初期値(int項目, .mlngInitFrom)
                    txtTo.Text = fnc初期値(int項目, .mlngInitTo)
                End With
            Next

            '店舗固定で起動されたとき (処理店舗が 99999 以外) は店舗欄をその店舗にして入力不可にする
            Dim lng店舗 As Long = fnc処理店舗()
            If fnc項目使用(C_店舗) AndAlso lng店舗 <> C_全店舗 Then
                txt店舗From.Text = CStr(lng店舗)
                txt店舗To.Text = CStr(lng店舗)
                txt店舗From.Enabled = False
                txt店舗To.Enabled = False
            End If
        End Sub

        '日付は今日 (yyyy/MM/dd)、年月は今月 (yyyy/MM)、その他は定義の初期値
        Private Function fnc初期値(ByVal int項目 As Integer, ByVal lng初期値 As Long) As String
            Select Case int項目
                Case C_日付
                    Return Today.ToString("yyyy/MM/dd")
                Case C_年月
                    Return Today.ToString("yyyy/MM")
                Case Else
                    Return CStr(lng初期値)
            End Select
        End Function

        'To 欄は mintToTxtFlag = 1 のとき表示。日付の To は期間指定 (rbn2_6) のときも表示
        Private Sub subTo欄表示()
            If gudt項目Data Is Nothing Then Exit Sub
            For Each int項目 As Integer In mint表示項目
                Dim blnTo As Boolean = False
                If fnc項目使用(int項目) Then
                    blnTo = (gudt項目Data(int項目).mintToTxtFlag = 1)
                    If int項目 = C_日付 AndAlso rbn2_6.Checked Then blnTo = True
                End If
                fnc入力欄(int項目, True).Visible = blnTo
                mlblカラ(int項目).Visible = blnTo
            Next
        End Sub

        'グループ (枠・見出し・各選択肢) を定義どおりに置く。mintFlag = 0 のグループは出さない
        Private Sub subグループ組立(ByVal gbx As GroupBox, ByVal udt As グループ項目Data?, ByVal ctl() As ButtonBase)
            If Not udt.HasValue OrElse udt.Value.mintFlag <> 1 Then
                gbx.Visible = False
                For i As Integer = 1 To UBound(ctl)
                    ctl(i).Visible = False
                Next
                Exit Sub
            End If

            With udt.Value
                gbx.Text = If(.mstrGbxNm, "").Trim()
                gbx.SetBounds(.mintLocationX, .mintLocationY, .mintSizeWidth, .mintSizeHeight)
                gbx.Visible = True
                subグループ選択肢(ctl, 1, .mblnchkNm1Flag, .mintchkNm1_X, .mintchkNm1_Y, .mstrchkNm1, .mblnchkNm1_Chk)
                subグループ選択肢(ctl, 2, .mblnchkNm2Flag, .mintchkNm2_X, .mintchkNm2_Y, .mstrchkNm2, .mblnchkNm2_Chk)
                subグループ選択肢(ctl, 3, .mblnchkNm3Flag, .mintchkNm3_X, .mintchkNm3_Y, .mstrchkNm3, .mblnchkNm3_Chk)
                subグループ選択肢(ctl, 4, .mblnchkNm4Flag, .mintchkNm4_X, .mintchkNm4_Y, .mstrchkNm4, .mblnchkNm4_Chk)
                subグループ選択肢(ctl, 5, .mblnchkNm5Flag, .mintchkNm5_X, .mintchkNm5_Y, .mstrchkNm5, .mblnchkNm5_Chk)
                subグループ選択肢(ctl, 6, .mblnchkNm6Flag, .mintchkNm6_X, .mintchkNm6_Y, .mstrchkNm6, .mblnchkNm6_Chk)
            End With
        End Sub

        Private Sub subグループ選択肢(ByVal ctl() As ButtonBase, ByVal i As Integer, ByVal blnFlag As Boolean,
                                  ByVal intX As Integer, ByVal intY As Integer, ByVal strNm As String, ByVal blnChk As Boolean)
            If i > UBound(ctl) Then Exit Sub
            Dim btn As ButtonBase = ctl(i)
            btn.Visible = blnFlag
            btn.Text = If(strNm, "").Trim()
            btn.SetBounds(intX, intY, 120, 24)
            If TypeOf btn Is CheckBox Then
                CType(btn, CheckBox).Checked = blnFlag AndAlso blnChk
            ElseIf blnFlag AndAlso blnChk Then
                CType(btn, RadioButton).Checked = True
            End If
        End Sub

        Private Shared Function fncグループ(ByVal udt() As グループ項目Data, ByVal i As Integer) As グループ項目Data?
            If udt Is Nothing OrElse i > UBound(udt) Then Return Nothing
            Return udt(i)
        End Function

        Private Function fnc項目使用(ByVal int項目 As Integer) As Boolean
            Return gudt項目Data IsNot Nothing AndAlso int項目 <= UBound(gudt項目Data) _
                AndAlso gudt項目Data(int項目).mintFlag = 1
        End Function

        Private Function fnc入力欄(ByVal int項目 As Integer, ByVal blnTo As Boolean) As NnsTextBox.NnsTextBox
            Select Case int項目
                Case C_店舗 : Return If(blnTo, txt店舗To, txt店舗From)
                Case C_年月 : Return If(blnTo, txt年月To, txt年月From)
                Case C_日付 : Return If(blnTo, txt日付To, txt日付From)
                Case Else : Return If(blnTo, txtレジTo, txtレジFrom)
            End Select
        End Function

        Private Function fnc処理店舗() As Long
            If gobjCommDB Is Nothing Then Return C_全店舗
            Dim str店舗 As String = gobjCommDB.Xml初期設定.Xml処理店舗
            If Not IsNumeric(str店舗) Then Return C_全店舗
            Return CLng(str店舗)
        End Function

        '==========================================================
        '  入力チェック
        '==========================================================
        '欄を離れたら、その欄と表示中の全欄を調べ直す
        Private Sub subTxt_Leave(ByVal sender As Object, ByVal e As EventArgs)
            Dim txt As NnsTextBox.NnsTextBox = CType(sender, NnsTextBox.NnsTextBox)
            sub日付整形(txt)
            subエラーチェック(txt)
        End Sub

        ''' <summary>
        ''' 表示中の From/To 欄を全部調べ、範囲外・数字でない欄があれば mblnERR_On を True にして
        ''' その項目の案内 (mstrMemo1) をメッセージ行に出す。全部正しければ False。
        ''' </summary>
        Private Sub subエラーチェック(Optional ByVal txt優先 As NnsTextBox.NnsTextBox = Nothing)
            Dim txtErr As NnsTextBox.NnsTextBox = Nothing
            If txt優先 IsNot Nothing AndAlso txt優先.Visible AndAlso Not fnc入力正常(txt優先) Then
                txtErr = txt優先
            Else
                For Each int項目 As Integer In mint表示項目
                    For Each txt As NnsTextBox.NnsTextBox In {fnc入力欄(int項目, False), fnc入力欄(int項目, True)}
                        If txtErr Is Nothing AndAlso txt.Visible AndAlso Not fnc入力正常(txt) Then txtErr = txt
                    Next
                Next
            End If

            Dim blnBefore As Boolean = mblnERR_On
            mblnERR_On = (txtErr IsNot Nothing)
            If mblnERR_On Then
                CntFP.mcntFPstrMsg = If(gudt項目Data(CInt(txtErr.Tag)).mstrMemo1, "").Trim()
                CntFP.cntsubFP_Disp(5)
            ElseIf blnBefore Then
                CntFP.mcntFPstrMsg = ""
                CntFP.cntsubFP_Disp(5)
            End If
        End Sub

        '数字 (年月・日付は / を除いて) で、項目の初期範囲 (mlngInitFrom～mlngInitTo) に入っていれば正しい
        Private Function fnc入力正常(ByVal txt As NnsTextBox.NnsTextBox) As Boolean
            Dim int項目 As Integer = CInt(txt.Tag)
            Dim str値 As String = txt.Text.Trim()
            If int項目 = C_日付 OrElse int項目 = C_年月 Then str値 = str値.Replace("/", "")
            If str値 = "" OrElse str値.Length > 18 Then Return False
            For Each c As Char In str値
                If c < "0"c OrElse c > "9"c Then Return False
            Next
            Dim lng値 As Long = CLng(str値)
            With gudt項目Data(int項目)
                If lng値 < .mlngInitFrom OrElse lng値 > .mlngInitTo Then Return False
            End With
            '日付・年月は暦として正しいことも見る
            Dim dtm As Date
            If int項目 = C_日付 Then
                Return Date.TryParseExact(str値, "yyyyMMdd", Nothing, Globalization.DateTimeStyles.None, dtm)
            ElseIf int項目 = C_年月 Then
                Return Date.TryParseExact(str値, "yyyyMM", Nothing, Globalization.DateTimeStyles.None, dtm)
            End If
            Return True
        End Function

        '数字だけで入力された日付・年月を yyyy/MM/dd・yyyy/MM に整える
        Private Sub sub日付整形(ByVal txt As NnsTextBox.NnsTextBox)
            Dim str値 As String = txt.Text.Trim()
            Dim dtm As Date
            Select Case CInt(txt.Tag)
                Case C_日付
                    If Date.TryParseExact(str値, "yyyyMMdd", Nothing, Globalization.DateTimeStyles.None, dtm) Then
                        txt.Text = dtm.ToString("yyyy/MM/dd")
                    End If
                Case C_年月
                    If Date.TryParseExact(str値, "yyyyMM", Nothing, Globalization.DateTimeStyles.None, dtm) Then
                        txt.Text = dtm.ToString("yyyy/MM")
                    End If
            End Select
        End Sub

        '==========================================================
        '  ファンクションキー
        '==========================================================
        ''' <summary>
        ''' Fkey をパネルへ反映する。Fkey(n) が False のキーはパネルでも使用不可にし、
        ''' True のキーはパネルの表示指定 (mcntFPintF_FUNC) のまま描き直す。
        ''' </summary>
        Public Sub subFkey_Function()
            For i As Integer = 1 To 24
                If Not Fkey(i) Then CntFP.mcntFPintF_FUNC(i) = False
            Next
            CntFP.cntsubFP_Disp(1)
        End Sub

        'F1～F12 → 1～12、Shift+F1～F12 → 13～24。Enter は次の欄へ
        Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
            MyBase.OnKeyDown(e)
            If e.KeyCode >= Keys.F1 AndAlso e.KeyCode <= Keys.F12 Then
                Dim intKey As Integer = e.KeyCode - Keys.F1 + 1
                If e.Shift Then intKey += 12
                e.Handled = True
                e.SuppressKeyPress = True
                subFkey実行(intKey)
            ElseIf e.KeyCode = Keys.Enter AndAlso TypeOf Me.ActiveControl Is TextBox Then
                e.Handled = True
                e.SuppressKeyPress = True
                Me.SelectNextControl(Me.ActiveControl, True, True, True, True)
            End If
        End Sub

        'パネルのキーがクリックされた
        Private Sub subCntFP_cntFkey_Down(ByVal e As Integer)
            subFkey実行(e)
        End Sub

        '使用可能なキーなら入力を調べ直してから Frmプリント範囲_Out(n) を起こす
        Private Sub subFkey実行(ByVal intKey As Integer)
            If intKey < 1 OrElse intKey > 24 OrElse Not Fkey(intKey) Then Exit Sub
            If mblnOut中 Then Exit Sub
            If TypeOf Me.ActiveControl Is NnsTextBox.NnsTextBox Then
                sub日付整形(CType(Me.ActiveControl, NnsTextBox.NnsTextBox))
            End If
            subエラーチェック(TryCast(Me.ActiveControl, NnsTextBox.NnsTextBox))
            Dim ctlActive As Control = Me.ActiveControl
            mblnOut中 = True
            Try
                RaiseEvent Frmプリント範囲_Out(intKey)
            Finally
                mblnOut中 = False
            End Try
            '呼出し元が開いた画面 (プレビュー・設定など) が閉じたあと、キー入力をこの画面へ戻す
            If Not Me.IsDisposed AndAlso Me.Visible Then
                Me.Activate()
                If ctlActive IsNot Nothing AndAlso ctlActive.CanFocus Then ctlActive.Focus()
            End If
        End Sub

        '==========================================================
        '  店舗名
        '==========================================================
        ''' <summary>店舗マスタ (TENMF) から店舗名を読む。無いときは ""。</summary>
        Public Function fncTenpo_Nm_Get(ByVal intTenpo As Integer) As String
            Using cmd As New OracleCommand("SELECT NM FROM TENMF WHERE KAISYA = :KAISYA AND CD = :CD", mcnnMate)
                cmd.Parameters.AddWithValue("KAISYA", CInt(gobjCommDB.Xml初期設定.Xml会社))
                cmd.Parameters.AddWithValue("CD", intTenpo)
                Dim objNm As Object = cmd.ExecuteScalar()
                If objNm Is Nothing OrElse IsDBNull(objNm) Then Return ""
                Return CStr(objNm).TrimEnd()
            End Using
        End Function

    End Class

End Namespace
