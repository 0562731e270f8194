' 代替: 共通ライブラリのマスタアクセスクラスと画面 (手元にないライブラリの代わり)。
' このプログラムが接続と gobjCommDB を渡すだけのもの。
Imports System.Data.OracleClient

Namespace clsMaster
    ''' <summary>店舗・分類・部門・担当者・仕入先・メーカー・商品・クラス等のマスタ (接続を受け取るだけ)</summary>
    Public Class clsMaster
        Public mcnnMate As OracleConnection
        Public mobjcommDB As cls共通処理.cls共通処理
    End Class
End Namespace

Namespace FrmMs_Get
    ''' <summary>マスタ検索画面 (接続を受け取るだけ)</summary>
    Public Class FrmMs_Get
        Inherits Form
        Public mcnnMate As OracleConnection
    End Class
End Namespace

Namespace Frm集計明細
    ''' <summary>集計明細画面 (接続を受け取るだけ)</summary>
    Public Class Frm集計明細
        Inherits Form
        Public gcnnMate As OracleConnection
    End Class
End Namespace
