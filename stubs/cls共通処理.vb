' 代替: 共通ライブラリ cls共通処理.dll (手元にないライブラリの代わり)。
' 初期設定ファイル、DB接続、システム日付、文書管理連番、メッセージ、ログ、CSV/PDF 保存ダイアログと書込み。
Imports System.IO
Imports System.Text
Imports System.Xml.Serialization
Imports System.Data.OracleClient

Namespace cls共通処理

    ''' <summary>初期設定ファイル (INI\初期設定.xml) の内容。すべて文字列で持つ。</summary>
    Public Class Xml初期設定Data
        Public Xml会社 As String = "1"
        Public Xml店舗 As String = "0"
        Public Xml名称 As String = ""
        Public Xml端末 As String = "0"
        Public Xml端末名称 As String = ""
        Public Xml担当者 As String = "0"
        Public Xml複数起動 As String = "0"
        Public Xmlオラクル As String = ""
        Public XmlCSV_READ_PATH As String = ""
        Public XmlCSV_READ_PATHLast As String = ""
        Public XmlCSV_READ_Last As String = "0"
        Public XmlCSV_WRITE_PATH As String = ""
        Public XmlCSV_WRITE_PATHLast As String = ""
        Public XmlCSV_WRITE_Last As String = "0"
        Public XmlEXCEL_PATH As String = ""
        Public XmlPDF_PATH As String = ""
        Public XmlLOG_PATH As String = ""
        Public XmlLOG As String = "0"
        Public Xml端末Level As String = "0"
        Public Xml担当Level As String = "0"
        Public XmlメンテMode As String = "0"
        Public Xml実行チェック As String = "False"
        Public XmlSuperPassWord As String = "0"
        Public XmlPrintNo As String = "0"
        Public Xml検索 As String = "0"
        Public Xml処理店舗 As String = "99999"
        Public Xmlプリンター As String = ""
        Public Xml週開始曜日 As String = "0"
        Public XmlTotalPage As String = "0"
    End Class

    Public Class cls共通処理

        Private Shared ReadOnly Shift_JIS As Encoding = Encoding.GetEncoding("Shift_JIS")
        Private Const C_初期設定_File As String = "\INI\初期設定.xml"

        Public mcnnMate As New OracleConnection
        Public mstrPATH As String
        Public Xml初期設定 As New Xml初期設定Data

        Public mintSYSDATE As Integer
        Public mintSYSDATE_Time As Integer
        Public mintPrintSEQ_999 As Integer
        Public mstrMsg_1 As String

        '<<<CSV・PDF 保存ダイアログ>>>
        Public mstrCSV_Write_Title As String
        Public mstrCSV_Write_Path As String
        Public mstrCSV_Write_Name As String
        Public mstrCSV_Write_Filter As String
        Public mstrCSV_Write_Filter_Chk As String
        Public mstrCSV_Write_File_Name As String
        Public mintCSV_Write_Status As Integer

        Private mstr初期設定_File As String

        ''' <summary>初期設定ファイルを Xml初期設定 に読む。読めない時は False。</summary>
        Public Function pfc共通開始(ByVal strFile As String) As Boolean
            mstr初期設定_File = If(strFile, mstrPATH & C_初期設定_File)
            Try
                Dim serializer As New XmlSerializer(GetType(Xml初期設定Data))
                Using sr As New StreamReader(mstr初期設定_File, Shift_JIS)
                    Xml初期設定 = CType(serializer.Deserialize(sr), Xml初期設定Data)
                End Using
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function

        ''' <summary>Xml初期設定 を初期設定ファイルへ書き戻す。</summary>
        Public Sub psb共通終了()
            Dim serializer As New XmlSerializer(GetType(Xml初期設定Data))
            Using sw As New StreamWriter(mstr初期設定_File, False, Shift_JIS)
                serializer.Serialize(sw, Xml初期設定)
            End Using
        End Sub

        ''' <summary>Xmlオラクル の接続文字列で mcnnMate を開く。開けない時は False。</summary>
        Public Function pfcDBOpen() As Boolean
            Try
                mcnnMate.ConnectionString = Xml初期設定.Xmlオラクル
                mcnnMate.Open()
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function

        ''' <summary>DB のシステム日付 (yyyymmdd) と時刻 (hhmmss)。</summary>
        Public Sub pfcGetSysdate()
            Using cmd As New OracleCommand("SELECT TO_CHAR(SYSDATE, 'YYYYMMDD'), TO_CHAR(SYSDATE, 'HH24MISS') FROM DUAL", mcnnMate)
                Using drw As OracleDataReader = cmd.ExecuteReader()
                    drw.Read()
                    mintSYSDATE = CInt(drw(0))
                    mintSYSDATE_Time = CInt(drw(1))
                End Using
            End Using
        End Sub

        ''' <summary>文書管理連番を1つ進めて mintPrintSEQ_999 に取る。</summary>
        Public Sub pfcGetRrinrSEQ_999()
            Using cmd As New OracleCommand("UPDATE RRINRSEQ SET SEQ = SEQ + 1 WHERE ID = :ID", mcnnMate)
                cmd.Parameters.AddWithValue("ID", 999)
                cmd.ExecuteNonQuery()
            End Using
            Using cmd As New OracleCommand("SELECT SEQ FROM RRINRSEQ WHERE ID = :ID", mcnnMate)
                cmd.Parameters.AddWithValue("ID", 999)
                mintPrintSEQ_999 = CInt(cmd.ExecuteScalar())
            End Using
        End Sub

        ''' <summary>メッセージマスタの intMsgNo1 番を mstrMsg_1 に取る。無い時は False。</summary>
        Public Function FncGET_MSG(ByVal intMsgNo1 As Integer, ByVal intMsgNo2 As Integer) As Boolean
            Try
                Using cmd As New OracleCommand("SELECT MSG FROM MSGMF WHERE MSGNO = :MSGNO", mcnnMate)
                    cmd.Parameters.AddWithValue("MSGNO", intMsgNo1)
                    Dim objMsg As Object = cmd.ExecuteScalar()
                    If objMsg Is Nothing OrElse IsDBNull(objMsg) Then Return False
                    mstrMsg_1 = CStr(objMsg)
                    Return True
                End Using
            Catch ex As Exception
                Return False
            End Try
        End Function

        ''' <summary>ログ (XmlLOG_PATH\yyyyMMdd.log) へ日時付きで1行追加する。</summary>
        Public Sub psbログ出力(ByVal strLog As String)
            Dim strPath As String = Path.Combine(Xml初期設定.XmlLOG_PATH, Format(Now, "yyyyMMdd") & ".log")
            File.AppendAllText(strPath, Format(Now, "yyyy/MM/dd HH:mm:ss") & "," & strLog & vbCrLf, Shift_JIS)
        End Sub

        ''' <summary>エラーログ: 場所と内容 (SQL 等)、例外があればその内容も。</summary>
        Public Sub psbログ出力ERR(ByVal strPlace As String, ByVal strText As String, ByVal ex As Exception)
            psbログ出力("ERR" & strPlace & "," & strText & If(ex Is Nothing, "", "," & ex.Message))
        End Sub

        ''' <summary>
        ''' 保存ダイアログを出し、mstrCSV_Write_File_Name, mstrCSV_Write_Path と
        ''' mintCSV_Write_Status (0 保存, 1 キャンセル, 2 フォルダなし, 9 エラー) を返す。
        ''' </summary>
        Public Sub pfcCSV_Write_Main()
            Try
                Using dlg As New SaveFileDialog
                    dlg.Title = mstrCSV_Write_Title
                    dlg.InitialDirectory = mstrCSV_Write_Path
                    dlg.FileName = mstrCSV_Write_Name
                    dlg.Filter = mstrCSV_Write_Filter
                    dlg.CheckPathExists = False
                    If dlg.ShowDialog() <> DialogResult.OK Then
                        mintCSV_Write_Status = 1
                        Exit Sub
                    End If
                    Dim strFile As String = dlg.FileName
                    If Not strFile.EndsWith(mstrCSV_Write_Filter_Chk, StringComparison.OrdinalIgnoreCase) Then
                        strFile = strFile & mstrCSV_Write_Filter_Chk
                    End If
                    If Not Directory.Exists(Path.GetDirectoryName(strFile)) Then
                        mintCSV_Write_Status = 2
                        Exit Sub
                    End If
                    mstrCSV_Write_File_Name = strFile
                    mstrCSV_Write_Path = Path.GetDirectoryName(strFile)
                    mintCSV_Write_Status = 0
                End Using
            Catch ex As Exception
                mintCSV_Write_Status = 9
            End Try
        End Sub

        ''' <summary>
        ''' mstrCSV_Write_File_Name へ書く (Shift_JIS)。blnAppend = False は新規作成して strText をそのまま、
        ''' True は strText を1行として追加する。
        ''' </summary>
        Public Function pfcCSV_Write_Item(ByVal strPGMID As String, ByVal blnAppend As Boolean, ByVal strText As String) As Boolean
            Try
                Using sw As New StreamWriter(mstrCSV_Write_File_Name, blnAppend, Shift_JIS)
                    If blnAppend Then
                        sw.WriteLine(strText)
                    Else
                        sw.Write(strText)
                    End If
                End Using
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function

    End Class

End Namespace
