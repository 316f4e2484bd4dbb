' Stand-in for the OLE DB data classes of System.Data.OleDb (OleDbConnection, OleDbCommand,
' OleDbDataAdapter, OleDbCommandBuilder) as used with the Access (Jet OLE DB) engine.
' This is a stand-in written from the SRNS callers (frmAddFeeds.vb and
' frmSheep.FeedLibraryAndTools.vb); it has only the members they use, and it hands the work to
' SQLite through Mono.Data.Sqlite.
'
' The classes stand in the global namespace, which Visual Basic searches before a file's
' "Imports System.Data.OleDb", so the callers bind to them unchanged.
' The file named by "Data Source=" in the connection string is a SQLite database file; its
' backslashes are turned into slashes for this machine. Provider= and the Jet password are not
' used. SQL is passed to SQLite as given, except that a quoted literal that reads as a number
' in the current culture ('44,5' under es-ES) is written as that number, as Jet stores it; other
' quoted literals stay. "?" placeholders are bound in the order the values were added with
' AddWithValue (the parameter names are labels only, as in OLE DB).
Imports System.Data
Imports System.Data.Common
Imports System.Globalization
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

''' <summary>
''' A connection to a library file, opened and closed by the caller or by a data adapter.
''' </summary>
Public Class OleDbConnection
    Private JetString As String = ""
    Friend ReadOnly Db As New SqliteConnection()

    Public Sub New()
    End Sub

    Public Sub New(ByVal ConnectionString As String)
        Me.ConnectionString = ConnectionString
    End Sub

    ''' <summary>
    ''' The Jet connection string as given. Setting it points SQLite at the Data Source file;
    ''' a missing file fails on Open, as it does with Jet.
    ''' </summary>
    Public Property ConnectionString() As String
        Get
            Return JetString
        End Get
        Set(ByVal value As String)
            JetString = value
            Dim Jet As New DbConnectionStringBuilder()
            Jet.ConnectionString = value
            Dim Sqlite As New SqliteConnectionStringBuilder()
            Sqlite.DataSource = CStr(Jet("Data Source")).Replace("\", "/")
            Sqlite.FailIfMissing = True
            Db.ConnectionString = Sqlite.ConnectionString
        End Set
    End Property

    Public Sub Open()
        Db.Open()
    End Sub

    Public Sub Close()
        Db.Close()
    End Sub
End Class

''' <summary>
''' The values for a command's "?" placeholders, in the order they are added.
''' </summary>
Public Class OleDbParameterCollection
    Private ReadOnly Target As SqliteParameterCollection

    Friend Sub New(ByVal Target As SqliteParameterCollection)
        Me.Target = Target
    End Sub

    ''' <summary>
    ''' Adds the next positional value. The name is not used for binding.
    ''' </summary>
    Public Sub AddWithValue(ByVal ParameterName As String, ByVal Value As Object)
        Dim Param As New SqliteParameter()
        Param.Value = Value
        Target.Add(Param)
    End Sub
End Class

''' <summary>
''' An SQL statement run on a connection.
''' </summary>
Public Class OleDbCommand
    Friend ReadOnly Cmd As SqliteCommand
    Private ReadOnly Params As OleDbParameterCollection

    Public Sub New(ByVal CommandText As String, ByVal Connection As OleDbConnection)
        Dim Number As Double
        CommandText = Regex.Replace(CommandText, "'([^']*)'", Function(Literal) If(Double.TryParse(Literal.Groups(1).Value, NumberStyles.Float, CultureInfo.CurrentCulture, Number), Number.ToString("R", CultureInfo.InvariantCulture), Literal.Value))
        Cmd = New SqliteCommand(CommandText, Connection.Db)
        Params = New OleDbParameterCollection(Cmd.Parameters)
    End Sub

    Public ReadOnly Property Parameters() As OleDbParameterCollection
        Get
            Return Params
        End Get
    End Property

    Public Function ExecuteReader() As IDataReader
        Return Cmd.ExecuteReader()
    End Function

    Public Function ExecuteNonQuery() As Integer
        Return Cmd.ExecuteNonQuery()
    End Function
End Class

''' <summary>
''' Fills a DataSet from a select command. It opens and closes the connection itself when the
''' connection is closed.
''' </summary>
Public Class OleDbDataAdapter
    Friend ReadOnly Adapter As SqliteDataAdapter
    Private ReadOnly SelectCmd As OleDbCommand

    Public Sub New(ByVal SelectCommandText As String, ByVal SelectConnection As OleDbConnection)
        SelectCmd = New OleDbCommand(SelectCommandText, SelectConnection)
        Adapter = New SqliteDataAdapter(SelectCmd.Cmd)
    End Sub

    Public ReadOnly Property SelectCommand() As OleDbCommand
        Get
            Return SelectCmd
        End Get
    End Property

    Public Function FillSchema(ByVal DataSet As DataSet, ByVal SchemaType As SchemaType, ByVal SrcTable As String) As DataTable()
        Return Adapter.FillSchema(DataSet, SchemaType, SrcTable)
    End Function

    Public Function Fill(ByVal DataSet As DataSet, ByVal SrcTable As String) As Integer
        Return Adapter.Fill(DataSet, SrcTable)
    End Function
End Class

''' <summary>
''' Builds the insert, update and delete commands of a data adapter from its select command.
''' </summary>
Public Class OleDbCommandBuilder
    Private ReadOnly Builder As SqliteCommandBuilder

    Public Sub New(ByVal Adapter As OleDbDataAdapter)
        Builder = New SqliteCommandBuilder(Adapter.Adapter)
    End Sub
End Class
