' Declares, inside a partial form class deriving from Form, a value-type record of 26 string
' fields for the screen's saved XML settings.
Option Explicit On 

Imports System.Windows.Forms

Partial Public Class mFrmMT2162
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' As a Structure, assigning it copies every field, and each string field starts as Nothing
    ''' until set.
    ''' </summary>
    Public Structure XmlData

        Dim Xml名称 As String
        Dim Xmlタイトル As String
        Dim Xml店舗 As String
        Dim Xml年月 As String
        Dim Xml日付 As String
        Dim Xml大分類 As String
        Dim Xml分類 As String
        Dim Xml部門 As String
        Dim Xml仕入先 As String
        Dim Xmlメーカー As String
        Dim Xml商品 As String
        Dim Xml得意先 As String
        Dim Xml担当者 As String
        Dim Xmlクラス As String
        Dim Xml委託 As String
        Dim Xmlレポート As String
        Dim Xmlレジ As String
        Dim Xmlチェック1 As String
        Dim Xmlチェック2 As String
        Dim Xmlラジオ1 As String
        Dim Xmlラジオ2 As String
        Dim Xml帳票ヘッダーA As String
        Dim Xml帳票ヘッダーB As String
        Dim Xml帳票ヘッダーC As String
        Dim Xml帳票ヘッダーD As String
        Dim Xmlプリンター As String

    End Structure

End Class
