' Stand-in for System.Data.OracleClient (the Oracle server and its client can't be had here): the few
' members the SK0550 screen and its libraries call, handed on to MariaDB (sql_mode=ORACLE) through
' MySqlConnector. Oracle :name binds become @name.
Imports System.Data.Common
Imports System.Text.RegularExpressions
Imports MySqlConnector

Namespace System.Data.OracleClient

    Public Class OracleConnection
        Friend Cnn As New MySqlConnection
        Private mstrCnn As String = ""

        Public Sub New()
        End Sub
        Public Sub New(ByVal connectionString As String)
            Me.ConnectionString = connectionString
        End Sub

        ' Oracle style (Data Source, User Id, Password); the user's name is the database when none is given.
        Public Property ConnectionString As String
            Get
                Return mstrCnn
            End Get
            Set(ByVal value As String)
                Dim b As New MySqlConnectionStringBuilder(value)
                If b.Database = "" Then b.Database = b.UserID
                b.IgnoreCommandTransaction = True
                b.CharacterSet = "utf8mb4"
                Cnn.ConnectionString = b.ConnectionString
                mstrCnn = value
            End Set
        End Property

        Public ReadOnly Property State As ConnectionState
            Get
                Return Cnn.State
            End Get
        End Property

        Public Sub Open()
            Cnn.Open()
            ' Opening here also switches the session to MariaDB's Oracle mode with strict tables,
            ' whereas the library's Open only opens the connection.
            Using c As New MySqlCommand("set sql_mode='ORACLE,STRICT_ALL_TABLES'", Cnn)
                c.ExecuteNonQuery()
            End Using
        End Sub

        Public Sub Close()
            Cnn.Close()
        End Sub

        Public Function BeginTransaction() As OracleTransaction
            Return New OracleTransaction(Cnn.BeginTransaction())
        End Function
    End Class

    Public Class OracleTransaction
        Friend Tx As MySqlTransaction

        Friend Sub New(ByVal tx As MySqlTransaction)
            Me.Tx = tx
        End Sub
        Public Sub Commit()
            Tx.Commit()
        End Sub
        Public Sub Rollback()
            Tx.Rollback()
        End Sub
    End Class

    ''' <summary>
    ''' Only ExecuteReader and ExecuteNonQuery exist in this stub, while the library's OracleCommand
    ''' also has ExecuteScalar.
    ''' </summary>
    Public Class OracleCommand
        Private ReadOnly mCmd As New MySqlCommand
        Public Property CommandText As String = ""
        Public Property CommandType As CommandType = CommandType.Text
        Public Property Connection As OracleConnection
        Public Property Transaction As OracleTransaction
        Public ReadOnly Property Parameters As New OracleParameterCollection(mCmd.Parameters)

        Public Sub New()
        End Sub
        Public Sub New(ByVal commandText As String, ByVal connection As OracleConnection)
            Me.CommandText = commandText
            Me.Connection = connection
        End Sub

        ' :name outside '...' literals becomes @name. As on Oracle (ORA-01036), a parameter that the statement
        ' does not name is refused. A transaction already ended is left out, as on Oracle.
        Private Function Cmd() As MySqlCommand
            Dim named As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
            mCmd.CommandText = Regex.Replace(CommandText, "'[^']*'|:(\w+)",
                Function(m)
                    If Not m.Groups(1).Success Then Return m.Value
                    named.Add("@" & m.Groups(1).Value)
                    Return "@" & m.Groups(1).Value
                End Function)
            For Each p As MySqlParameter In mCmd.Parameters
                ' An unnamed parameter throws InvalidOperationException here before anything is
                ' sent, whereas the library reports ORA-01036 as an OracleException from the
                ' server.
                If Not named.Contains(p.ParameterName) Then Throw New InvalidOperationException("ORA-01036: illegal variable name/number " & p.ParameterName)
            Next
            mCmd.CommandType = CommandType
            mCmd.Connection = Connection.Cnn
            mCmd.Transaction = Nothing
            If Transaction IsNot Nothing AndAlso Transaction.Tx.Connection IsNot Nothing Then mCmd.Transaction = Transaction.Tx
            Return mCmd
        End Function

        Public Function ExecuteReader() As OracleDataReader
            Return New OracleDataReader(Cmd().ExecuteReader())
        End Function
        Public Function ExecuteNonQuery() As Integer
            Return Cmd().ExecuteNonQuery()
        End Function
    End Class

    Public Class OracleParameter
        ''' <summary>
        ''' Only a holder for the MySqlParameter: none of the library class's public properties,
        ''' such as Value, ParameterName or Direction, exist in this stub.
        ''' </summary>
        Friend P As MySqlParameter
    End Class

    Public Class OracleParameterCollection
        Private ReadOnly mPrm As MySqlParameterCollection

        Friend Sub New(ByVal prm As MySqlParameterCollection)
            mPrm = prm
        End Sub

        ' "name" or ":name"; a name given again takes the new value.
        Public Function AddWithValue(ByVal parameterName As String, ByVal value As Object) As OracleParameter
            Dim strName As String = "@" & parameterName.TrimStart(":"c)
            If mPrm.Contains(strName) Then mPrm.Remove(mPrm(strName))
            Return New OracleParameter With {.P = mPrm.AddWithValue(strName, value)}
        End Function
        Public Sub Clear()
            mPrm.Clear()
        End Sub
    End Class

    ' Hands every call on to the MySqlDataReader, so DataTable.Load works.
    Public Class OracleDataReader
        Inherits DbDataReader
        Private ReadOnly mDr As MySqlDataReader

        Friend Sub New(ByVal dr As MySqlDataReader)
            mDr = dr
        End Sub

        Public Overrides ReadOnly Property Depth As Integer
            Get
                Return mDr.Depth
            End Get
        End Property
        Public Overrides ReadOnly Property FieldCount As Integer
            Get
                Return mDr.FieldCount
            End Get
        End Property
        Public Overrides ReadOnly Property HasRows As Boolean
            Get
                Return mDr.HasRows
            End Get
        End Property
        Public Overrides ReadOnly Property IsClosed As Boolean
            Get
                Return mDr.IsClosed
            End Get
        End Property
        Public Overrides ReadOnly Property RecordsAffected As Integer
            Get
                Return mDr.RecordsAffected
            End Get
        End Property
        Default Public Overrides ReadOnly Property Item(ByVal ordinal As Integer) As Object
            Get
                Return mDr(ordinal)
            End Get
        End Property
        Default Public Overrides ReadOnly Property Item(ByVal name As String) As Object
            Get
                Return mDr(name)
            End Get
        End Property

        Public Overrides Sub Close()
            mDr.Close()
        End Sub
        Public Overrides Function Read() As Boolean
            Return mDr.Read()
        End Function
        Public Overrides Function NextResult() As Boolean
            Return mDr.NextResult()
        End Function
        Public Overrides Function GetSchemaTable() As DataTable
            Return mDr.GetSchemaTable()
        End Function
        Public Overrides Function GetEnumerator() As IEnumerator
            Return New DbEnumerator(Me)
        End Function
        Public Overrides Function GetName(ByVal ordinal As Integer) As String
            Return mDr.GetName(ordinal)
        End Function
        Public Overrides Function GetOrdinal(ByVal name As String) As Integer
            Return mDr.GetOrdinal(name)
        End Function
        Public Overrides Function GetDataTypeName(ByVal ordinal As Integer) As String
            Return mDr.GetDataTypeName(ordinal)
        End Function
        Public Overrides Function GetFieldType(ByVal ordinal As Integer) As Type
            Return mDr.GetFieldType(ordinal)
        End Function
        Public Overrides Function GetValue(ByVal ordinal As Integer) As Object
            Return mDr.GetValue(ordinal)
        End Function
        Public Overrides Function GetValues(ByVal values() As Object) As Integer
            Return mDr.GetValues(values)
        End Function
        Public Overrides Function IsDBNull(ByVal ordinal As Integer) As Boolean
            Return mDr.IsDBNull(ordinal)
        End Function
        Public Overrides Function GetBoolean(ByVal ordinal As Integer) As Boolean
            Return mDr.GetBoolean(ordinal)
        End Function
        Public Overrides Function GetByte(ByVal ordinal As Integer) As Byte
            Return mDr.GetByte(ordinal)
        End Function
        Public Overrides Function GetBytes(ByVal ordinal As Integer, ByVal dataOffset As Long, ByVal buffer() As Byte, ByVal bufferOffset As Integer, ByVal length As Integer) As Long
            Return mDr.GetBytes(ordinal, dataOffset, buffer, bufferOffset, length)
        End Function
        Public Overrides Function GetChar(ByVal ordinal As Integer) As Char
            Return mDr.GetChar(ordinal)
        End Function
        Public Overrides Function GetChars(ByVal ordinal As Integer, ByVal dataOffset As Long, ByVal buffer() As Char, ByVal bufferOffset As Integer, ByVal length As Integer) As Long
            Return mDr.GetChars(ordinal, dataOffset, buffer, bufferOffset, length)
        End Function
        Public Overrides Function GetDateTime(ByVal ordinal As Integer) As Date
            Return mDr.GetDateTime(ordinal)
        End Function
        Public Overrides Function GetDecimal(ByVal ordinal As Integer) As Decimal
            Return mDr.GetDecimal(ordinal)
        End Function
        Public Overrides Function GetDouble(ByVal ordinal As Integer) As Double
            Return mDr.GetDouble(ordinal)
        End Function
        Public Overrides Function GetFloat(ByVal ordinal As Integer) As Single
            Return mDr.GetFloat(ordinal)
        End Function
        Public Overrides Function GetGuid(ByVal ordinal As Integer) As Guid
            Return mDr.GetGuid(ordinal)
        End Function
        Public Overrides Function GetInt16(ByVal ordinal As Integer) As Short
            Return mDr.GetInt16(ordinal)
        End Function
        Public Overrides Function GetInt32(ByVal ordinal As Integer) As Integer
            Return mDr.GetInt32(ordinal)
        End Function
        Public Overrides Function GetInt64(ByVal ordinal As Integer) As Long
            Return mDr.GetInt64(ordinal)
        End Function
        Public Overrides Function GetString(ByVal ordinal As Integer) As String
            Return mDr.GetString(ordinal)
        End Function
    End Class

End Namespace
