' 代替: System.Data.OracleClient (Oracle クライアント) の代わり。
' Oracle データベースの代わりに MariaDB (sql_mode=ORACLE) へ MySqlConnector で接続する。
' プログラムが呼ぶメンバーだけを持つ。
Imports System.Data.Common
Imports System.Text.RegularExpressions
Imports MySqlConnector

Namespace System.Data.OracleClient

    ''' <summary>接続。開くたびにセッションを sql_mode=ORACLE にする。</summary>
    Public NotInheritable Class OracleConnection
        Implements IDisposable

        Friend ReadOnly mcnn As New MySqlConnection()

        Public Sub New()
        End Sub

        Public Sub New(ByVal connectionString As String)
            Me.ConnectionString = connectionString
        End Sub

        Public Property ConnectionString As String
            Get
                Return mcnn.ConnectionString
            End Get
            Set(ByVal value As String)
                mcnn.ConnectionString = value
            End Set
        End Property

        Public ReadOnly Property State As ConnectionState
            Get
                Return mcnn.State
            End Get
        End Property

        ''' <summary>
        ''' Unlike System.Data.OracleClient, which opens a session on an Oracle server, this opens a
        ''' MySqlConnection and sets that session to sql_mode ORACLE before any command runs on it.
        ''' </summary>
        Public Sub Open()
            mcnn.Open()
            Using cmd As New MySqlCommand("SET SESSION sql_mode = 'ORACLE'", mcnn)
                cmd.ExecuteNonQuery()
            End Using
        End Sub

        Public Sub Close()
            mcnn.Close()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            mcnn.Dispose()
        End Sub
    End Class

    ''' <summary>SQL コマンド。:名前 のパラメータを使える。</summary>
    Public NotInheritable Class OracleCommand
        Implements IDisposable

        Private ReadOnly mcmd As New MySqlCommand()

        Public Sub New()
        End Sub

        Public Sub New(ByVal cmdText As String, ByVal connection As OracleConnection)
            Me.CommandText = cmdText
            Me.Connection = connection
        End Sub

        Public Property CommandText As String
        Public Property Connection As OracleConnection

        ''' <summary>
        ''' Returns MySqlConnector's MySqlParameterCollection, not the library's
        ''' OracleParameterCollection.
        ''' </summary>
        Public ReadOnly Property Parameters As MySqlParameterCollection
            Get
                Return mcmd.Parameters
            End Get
        End Property

        Public Function ExecuteReader() As OracleDataReader
            Return New OracleDataReader(Prepare().ExecuteReader())
        End Function

        Public Function ExecuteScalar() As Object
            Return Prepare().ExecuteScalar()
        End Function

        Public Function ExecuteNonQuery() As Integer
            Return Prepare().ExecuteNonQuery()
        End Function

        ''' <summary>
        ''' Oracle が受け付ける書き方を MariaDB へ渡せる形にする:
        ''' 数字に続けて書かれたキーワード (= 91AND) を切り離し、:名前 を @名前 にする。
        ''' </summary>
        Private Function Prepare() As MySqlCommand
            ' The library sends the text to Oracle unchanged, but here a standalone number joined
            ' to a keyword is split, so "X = 91ORDER BY" becomes "X = 91 ORDER BY"; digits after a
            ' letter, digit or dot, as in "A1OR" or "1.5OR", stay as they are.
            Dim strSQL As String = Regex.Replace(CommandText, "(?<![\w.])(\d+)(AND|OR|ORDER|GROUP|UNION|FROM|WHERE)\b", "$1 $2", RegexOptions.IgnoreCase)
            ' Each :name becomes @name only when parameters were added, e.g. :KAISYA becomes
            ' @KAISYA; text without parameters keeps its colons.
            If mcmd.Parameters.Count > 0 Then
                strSQL = Regex.Replace(strSQL, ":(\w+)", "@$1")
            End If
            mcmd.CommandText = strSQL
            mcmd.Connection = Connection.mcnn
            Return mcmd
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            mcmd.Dispose()
        End Sub
    End Class

    ''' <summary>MySqlDataReader へそのまま渡す読取り (DataTable.Load に使える)。</summary>
    Public NotInheritable Class OracleDataReader
        Inherits DbDataReader

        ''' <summary>
        ''' Each member forwards to this MySqlDataReader, so values and field types are
        ''' MySqlConnector's, and the library's Oracle-specific getters such as GetOracleString are
        ''' absent.
        ''' </summary>
        Private ReadOnly mdrw As MySqlDataReader

        Friend Sub New(ByVal reader As MySqlDataReader)
            mdrw = reader
        End Sub

        Public Overrides Sub Close()
            mdrw.Close()
        End Sub
        Public Overrides Function GetSchemaTable() As DataTable
            Return mdrw.GetSchemaTable()
        End Function
        Public Overrides Function Read() As Boolean
            Return mdrw.Read()
        End Function
        Public Overrides Function NextResult() As Boolean
            Return mdrw.NextResult()
        End Function
        Public Overrides ReadOnly Property Depth As Integer
            Get
                Return mdrw.Depth
            End Get
        End Property
        Public Overrides ReadOnly Property FieldCount As Integer
            Get
                Return mdrw.FieldCount
            End Get
        End Property
        Public Overrides ReadOnly Property HasRows As Boolean
            Get
                Return mdrw.HasRows
            End Get
        End Property
        Public Overrides ReadOnly Property IsClosed As Boolean
            Get
                Return mdrw.IsClosed
            End Get
        End Property
        Public Overrides ReadOnly Property RecordsAffected As Integer
            Get
                Return mdrw.RecordsAffected
            End Get
        End Property
        Default Public Overrides ReadOnly Property Item(ByVal ordinal As Integer) As Object
            Get
                Return mdrw(ordinal)
            End Get
        End Property
        Default Public Overrides ReadOnly Property Item(ByVal name As String) As Object
            Get
                Return mdrw(name)
            End Get
        End Property
        Public Overrides Function GetName(ByVal ordinal As Integer) As String
            Return mdrw.GetName(ordinal)
        End Function
        Public Overrides Function GetOrdinal(ByVal name As String) As Integer
            Return mdrw.GetOrdinal(name)
        End Function
        Public Overrides Function GetDataTypeName(ByVal ordinal As Integer) As String
            Return mdrw.GetDataTypeName(ordinal)
        End Function
        Public Overrides Function GetFieldType(ByVal ordinal As Integer) As Type
            Return mdrw.GetFieldType(ordinal)
        End Function
        Public Overrides Function GetValue(ByVal ordinal As Integer) As Object
            Return mdrw.GetValue(ordinal)
        End Function
        Public Overrides Function GetValues(ByVal values() As Object) As Integer
            Return mdrw.GetValues(values)
        End Function
        Public Overrides Function IsDBNull(ByVal ordinal As Integer) As Boolean
            Return mdrw.IsDBNull(ordinal)
        End Function
        Public Overrides Function GetBoolean(ByVal ordinal As Integer) As Boolean
            Return mdrw.GetBoolean(ordinal)
        End Function
        Public Overrides Function GetByte(ByVal ordinal As Integer) As Byte
            Return mdrw.GetByte(ordinal)
        End Function
        Public Overrides Function GetBytes(ByVal ordinal As Integer, ByVal dataOffset As Long, ByVal buffer() As Byte, ByVal bufferOffset As Integer, ByVal length As Integer) As Long
            Return mdrw.GetBytes(ordinal, dataOffset, buffer, bufferOffset, length)
        End Function
        Public Overrides Function GetChar(ByVal ordinal As Integer) As Char
            Return mdrw.GetChar(ordinal)
        End Function
        Public Overrides Function GetChars(ByVal ordinal As Integer, ByVal dataOffset As Long, ByVal buffer() As Char, ByVal bufferOffset As Integer, ByVal length As Integer) As Long
            Return mdrw.GetChars(ordinal, dataOffset, buffer, bufferOffset, length)
        End Function
        Public Overrides Function GetGuid(ByVal ordinal As Integer) As Guid
            Return mdrw.GetGuid(ordinal)
        End Function
        Public Overrides Function GetInt16(ByVal ordinal As Integer) As Short
            Return mdrw.GetInt16(ordinal)
        End Function
        Public Overrides Function GetInt32(ByVal ordinal As Integer) As Integer
            Return mdrw.GetInt32(ordinal)
        End Function
        Public Overrides Function GetInt64(ByVal ordinal As Integer) As Long
            Return mdrw.GetInt64(ordinal)
        End Function
        Public Overrides Function GetDateTime(ByVal ordinal As Integer) As Date
            Return mdrw.GetDateTime(ordinal)
        End Function
        Public Overrides Function GetString(ByVal ordinal As Integer) As String
            Return mdrw.GetString(ordinal)
        End Function
        Public Overrides Function GetDecimal(ByVal ordinal As Integer) As Decimal
            Return mdrw.GetDecimal(ordinal)
        End Function
        Public Overrides Function GetDouble(ByVal ordinal As Integer) As Double
            Return mdrw.GetDouble(ordinal)
        End Function
        Public Overrides Function GetFloat(ByVal ordinal As Integer) As Single
            Return mdrw.GetFloat(ordinal)
        End Function
        Public Overrides Function GetEnumerator() As IEnumerator
            Return CType(mdrw, IEnumerable).GetEnumerator()
        End Function
    End Class

End Namespace
