' Stand-in for OLE DB (System.Data.OleDb), whose provider works on Windows only: the connection string's
' Data Source is opened as a SQLite database through Microsoft.Data.Sqlite, and "?" parameters are bound
' by position as OLE DB binds them. Only the members the plug-in's adapters and DataLayer use.
Imports System.Text.RegularExpressions
Imports Microsoft.Data.Sqlite

Namespace Global.System.Data.OleDb
    ''' <summary>
    ''' Of these types only Double changes what OleDbCommand.ExecuteReader binds: it turns a Decimal
    ''' value into a Double. The other members are only carried on the parameter.
    ''' </summary>
    Public Enum OleDbType
        SmallInt
        [Integer]
        [Double]
        WChar
    End Enum

    Public Class OleDbTransaction
    End Class

    Public Class OleDbConnection
        Inherits ComponentModel.Component
        Public Property ConnectionString As String
        ''' <summary>
        ''' The open SQLite connection, or Nothing while closed. State is derived from it, and it is
        ''' Friend so that OleDbCommand.ExecuteReader can create its commands on it.
        ''' </summary>
        Friend Sqlite As SqliteConnection

        Public Sub New()
        End Sub
        Public Sub New(ConnectionString As String)
            Me.ConnectionString = ConnectionString
        End Sub
        Public ReadOnly Property State As ConnectionState
            Get
                Return If(Sqlite Is Nothing, ConnectionState.Closed, Sqlite.State)
            End Get
        End Property
        ''' <summary>Opens the data file read-only; a missing file throws. Opening an open connection throws.</summary>
        Public Sub Open()
            If State = ConnectionState.Open Then Throw New InvalidOperationException("The connection is already open.")
            ' Each Open builds a new SqliteConnection, and the builder quotes the resolved path.
            ' ReadOnly mode means the file must already exist and cannot be written through this
            ' connection.
            Sqlite = New SqliteConnection(New SqliteConnectionStringBuilder With {.DataSource = DataSource(), .Mode = SqliteOpenMode.ReadOnly}.ToString)
            Sqlite.Open()
        End Sub
        Public Sub Close()
            ' The null-conditional call makes closing a never-opened or already-closed connection
            ' do nothing. Resetting the field to Nothing makes State report Closed, so Open may
            ' run again.
            Sqlite?.Dispose()
            Sqlite = Nothing
        End Sub
        Protected Overrides Sub Dispose(disposing As Boolean)
            Close()
            MyBase.Dispose(disposing)
        End Sub
        ''' <summary>The Data Source, with |DataDirectory| (the application's folder unless the domain sets one) resolved and backslashes as separators.</summary>
        Private Function DataSource() As String
            Dim Builder As New Common.DbConnectionStringBuilder With {.ConnectionString = ConnectionString}
            ' TryCast yields Nothing when the domain holds no string under "DataDirectory", which
            ' falls back to the application's base folder.
            Dim DataDirectory As String = If(TryCast(AppDomain.CurrentDomain.GetData("DataDirectory"), String), AppContext.BaseDirectory)
            ' The trim and the appended backslash leave exactly one separator. For example, a base
            ' of "/app/bin/" and a source of "|DataDirectory|\Data\garverel.dat" give
            ' "/app/bin\Data\garverel.dat", which the next line turns into
            ' "/app/bin/Data/garverel.dat" on Linux.
            Dim Path As String = CStr(Builder("Data Source")).Replace("|DataDirectory|", DataDirectory.TrimEnd("\"c, "/"c) & "\")
            Return Path.Replace("\"c, IO.Path.DirectorySeparatorChar)
        End Function
    End Class

    Public Class OleDbParameter
        Public Property ParameterName As String
        Public Property OleDbType As OleDbType
        Public Property Value As Object
        ''' <summary>
        ''' This constructor leaves OleDbType at its default, SmallInt, so ExecuteReader applies no
        ''' Decimal conversion to the value.
        ''' </summary>
        Public Sub New(ParameterName As String, Value As Object)
            Me.ParameterName = ParameterName
            Me.Value = Value
        End Sub
        ''' <summary>
        ''' Of the ten arguments, only the name, the type and the value are kept; the rest are
        ''' accepted and dropped.
        ''' </summary>
        Public Sub New(ParameterName As String, OleDbType As OleDbType, Size As Integer, Direction As ParameterDirection, Precision As Byte, Scale As Byte, SourceColumn As String, SourceVersion As DataRowVersion, SourceColumnNullMapping As Boolean, Value As Object)
            Me.New(ParameterName, Value)
            Me.OleDbType = OleDbType
        End Sub
    End Class

    Public Class OleDbParameterCollection
        Inherits List(Of OleDbParameter)
    End Class

    Public Class OleDbCommand
        Inherits ComponentModel.Component
        Public Property Connection As OleDbConnection
        Public Property CommandText As String
        Public Property CommandType As CommandType
        Public Property Transaction As OleDbTransaction
        Public ReadOnly Property Parameters As New OleDbParameterCollection

        Public Sub New()
        End Sub
        Public Sub New(CommandText As String, Connection As OleDbConnection)
            Me.CommandText = CommandText
            Me.Connection = Connection
        End Sub
        ''' <summary>Runs the query on the open connection; the n-th "?" takes the n-th parameter.</summary>
        Public Function ExecuteReader() As IDataReader
            If Connection?.State <> ConnectionState.Open Then Throw New InvalidOperationException("ExecuteReader requires an open connection.")
            Dim Command As SqliteCommand = Connection.Sqlite.CreateCommand()
            Dim Number As Integer = 0
            ' The closure counts the markers, so "a = ? AND b = ?" becomes "a = ?1 AND b = ?2".
            ' Number is declared anew on each call, so every query starts again at 1.
            Command.CommandText = Regex.Replace(CommandText, "\?", Function(m)
                                                                    Number += 1
                                                                    Return "?" & Number
                                                                End Function)
            ' Parameter i is bound under "?" and i+1 whatever its ParameterName is, so parameters
            ' must be added in the order their markers appear.
            For i As Integer = 0 To Parameters.Count - 1
                ' A parameter with no value is bound as DBNull, which SQLite takes as NULL.
                Dim Value As Object = If(Parameters(i).Value, DBNull.Value)
                ' A Decimal on a Double-typed parameter is converted first, so it binds as a
                ' floating-point number.
                If Parameters(i).OleDbType = OleDbType.Double AndAlso TypeOf Value Is Decimal Then Value = CDbl(Value)
                Command.Parameters.AddWithValue("?" & (i + 1), Value)
            Next
            ' The caller owns the returned reader and must dispose of it before the connection
            ' closes.
            Return Command.ExecuteReader()
        End Function
    End Class

    Public Class OleDbDataAdapter
        Inherits Common.DataAdapter
        Public Property SelectCommand As OleDbCommand
        Public Property InsertCommand As OleDbCommand
        Public Property UpdateCommand As OleDbCommand
        Public Property DeleteCommand As OleDbCommand

        Public Sub New()
        End Sub
        Public Sub New(SelectCommand As OleDbCommand)
            Me.SelectCommand = SelectCommand
        End Sub
        ''' <summary>Fills the table through the table mappings, opening and closing the connection when it was closed.</summary>
        Public Overloads Function Fill(DataTable As DataTable) As Integer
            Dim Connection As OleDbConnection = SelectCommand.Connection
            ' Only a connection this method opened is closed again, so a caller that opened the
            ' connection itself keeps it open.
            Dim WasClosed As Boolean = Connection.State <> ConnectionState.Open
            If WasClosed Then Connection.Open()
            Try
                Using Reader As IDataReader = SelectCommand.ExecuteReader()
                    ' This is the protected DataAdapter overload. Start record 0 and maximum 0
                    ' read every row, and it returns the number of rows added.
                    Return Fill({DataTable}, Reader, 0, 0)
                End Using
            Finally
                ' Finally closes the connection even when the query or the fill throws.
                If WasClosed Then Connection.Close()
            End Try
        End Function
    End Class
End Namespace
