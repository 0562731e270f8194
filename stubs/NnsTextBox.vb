' 代替: 共通ライブラリ NnsTextBox (入力用テキストボックス) の代わり。
' 手元にないメーカー共通ライブラリの、呼出し元が使う型だけを持つ。
Namespace NnsTextBox

    ''' <summary>プリント範囲ダイアログの From/To 入力欄に使うテキストボックス</summary>
    Public Class NnsTextBox
        Inherits TextBox
    End Class

End Namespace
