' Stand-in for Devart's MySQL provider: only the members src/MySQL.vb calls, handing on to MySqlConnector.

Namespace Devart.Data.MySql

    ''' <summary>
    ''' Parametertypen (nur die, die MySQL.vb nutzt)
    ''' </summary>
    Public Enum MySqlType
        ''' <summary>
        ''' This stub defines only five parameter types, while Devart's MySqlType enumeration has
        ''' many more, such as the blob and floating-point types.
        ''' </summary>
        VarChar
        Text
        Int
        [Date]
        DateTime
    End Enum

    ''' <summary>
    ''' Baut einen Verbindungsstring zusammen
    ''' </summary>
    Public Class MySqlConnectionStringBuilder
        Private ReadOnly _Inner As New MySqlConnector.MySqlConnectionStringBuilder

        Public Property Host As String
            Get
                Return _Inner.Server
            End Get
            Set(value As String)
                _Inner.Server = value
            End Set
        End Property

        Public Property Database As String
            Get
                Return _Inner.Database
            End Get
            Set(value As String)
                _Inner.Database = value
            End Set
        End Property

        Public Property UserId As String
            Get
                Return _Inner.UserID
            End Get
            Set(value As String)
                _Inner.UserID = value
            End Set
        End Property

        Public Property Password As String
            Get
                Return _Inner.Password
            End Get
            Set(value As String)
                _Inner.Password = value
            End Set
        End Property

        Public Property Charset As String
            Get
                Return _Inner.CharacterSet
            End Get
            Set(value As String)
                _Inner.CharacterSet = value
            End Set
        End Property

        Public ReadOnly Property ConnectionString As String
            Get
                Return _Inner.ConnectionString
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Eine Verbindung zur Datenbank
    ''' </summary>
    Public Class MySqlConnection
        Implements IDisposable

        Friend ReadOnly Inner As MySqlConnector.MySqlConnection

        Public Sub New(connectionString As String)
            Inner = New MySqlConnector.MySqlConnection(connectionString)
        End Sub

        Public Sub Open()
            Inner.Open()
        End Sub

        Public Sub Close()
            Inner.Close()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Inner.Dispose()
        End Sub
    End Class

    ''' <summary>
    ''' Ein Parameter eines Befehls
    ''' </summary>
    Public Class MySqlParameter
        Public ReadOnly Property ParameterName As String
        Friend ReadOnly Typ As MySqlConnector.MySqlDbType
        Public Property Value As Object

        Friend Sub New(name As String, typ As MySqlConnector.MySqlDbType)
            ParameterName = name
            Me.Typ = typ
        End Sub
    End Class

    ''' <summary>
    ''' Die Parameter eines Befehls
    ''' </summary>
    Public Class MySqlParameterCollection
        Friend ReadOnly Liste As New List(Of MySqlParameter)

        Public Function Add(name As String, typ As MySqlType) As MySqlParameter
            Dim ziel As MySqlConnector.MySqlDbType
            Select Case typ
                Case MySqlType.VarChar : ziel = MySqlConnector.MySqlDbType.VarChar
                Case MySqlType.Text : ziel = MySqlConnector.MySqlDbType.Text
                Case MySqlType.Int : ziel = MySqlConnector.MySqlDbType.Int32
                Case MySqlType.Date : ziel = MySqlConnector.MySqlDbType.Date
                Case Else : ziel = MySqlConnector.MySqlDbType.DateTime
            End Select
            Return Neu(name, ziel)
        End Function

        Private Function Neu(name As String, typ As MySqlConnector.MySqlDbType) As MySqlParameter
            Dim p As New MySqlParameter(name, typ)
            Liste.Add(p)
            Return p
        End Function
    End Class

    ''' <summary>
    ''' Ein SQL-Befehl
    ''' </summary>
    Public Class MySqlCommand
        Implements IDisposable

        Private ReadOnly _Sql As String
        Private ReadOnly _Verbindung As MySqlConnection
        Public ReadOnly Property Parameters As New MySqlParameterCollection

        Public Sub New(sql As String, connection As MySqlConnection)
            _Sql = sql
            _Verbindung = connection
        End Sub

        ''' <summary>
        ''' Baut den Befehl für MySqlConnector mit den aktuellen Parameterwerten
        ''' </summary>
        Friend Function BaueBefehl() As MySqlConnector.MySqlCommand
            Dim cmd As New MySqlConnector.MySqlCommand(_Sql, _Verbindung.Inner)
            For Each p In Parameters.Liste
                Dim wert As Object = If(p.Value, DBNull.Value)
                ' Ein Date-Parameter trägt nur den Tag
                If p.Typ = MySqlConnector.MySqlDbType.Date AndAlso TypeOf wert Is DateTime Then wert = CType(wert, DateTime).Date
                cmd.Parameters.Add(p.ParameterName, p.Typ).Value = wert
            Next
            Return cmd
        End Function

        Public Function ExecuteNonQuery() As Integer
            Using cmd = BaueBefehl()
                Return cmd.ExecuteNonQuery()
            End Using
        End Function

        ''' <summary>
        ''' Dispose has an empty body in this stub, because each ExecuteNonQuery call builds its own
        ''' MySqlConnector command and disposes it. In Devart's provider the command derives from
        ''' DbCommand, and its Dispose runs the usual component disposal.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    ''' <summary>
    ''' Füllt eine DataTable mit dem Ergebnis eines Befehls
    ''' </summary>
    Public Class MySqlDataAdapter
        Implements IDisposable

        Private ReadOnly _Befehl As MySqlCommand

        Public Sub New(command As MySqlCommand)
            _Befehl = command
        End Sub

        Public Sub New(sql As String, connection As MySqlConnection)
            _Befehl = New MySqlCommand(sql, connection)
        End Sub

        Public Function Fill(dataTable As DataTable) As Integer
            Using cmd = _Befehl.BaueBefehl()
                Using da As New MySqlConnector.MySqlDataAdapter(cmd)
                    Return da.Fill(dataTable)
                End Using
            End Using
        End Function

        ''' <summary>
        ''' Dispose is also empty here, because Fill creates and disposes its own MySqlConnector
        ''' command and adapter on each call. Devart's adapter derives from DbDataAdapter, and its
        ''' Dispose runs the usual component disposal.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

End Namespace
