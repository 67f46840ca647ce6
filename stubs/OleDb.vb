' Stand-in for the Jet OLE DB provider (System.Data.OleDb), which Mono does not implement.
' Only the types and members SYVOTRO calls. Each one hands the work to its Mono.Data.Sqlite
' counterpart on an SQLite file: the "Data Source" of the Jet connection string.
' SQL passes through as written, except Jet date literals #M/d/yyyy[ H:mm[:ss]]#, which become
' the text 'yyyy-MM-dd HH:mm:ss', the form in which Mono.Data.Sqlite stores a DateTime.
Imports System.Data.Common
Imports System.Globalization
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Public Class OleDbConnection
        Friend ReadOnly Sqlite As New SqliteConnection()
        Private str_ConnectionString As String = ""

        Public Property ConnectionString As String
            Get
                Return str_ConnectionString
            End Get
            Set(value As String)
                Dim csb As New DbConnectionStringBuilder()
                csb.ConnectionString = value
                Dim sqb As New SqliteConnectionStringBuilder()
                sqb.DataSource = CStr(csb("Data Source"))
                Sqlite.ConnectionString = sqb.ConnectionString
                str_ConnectionString = value
            End Set
        End Property

        Public ReadOnly Property State As ConnectionState
            Get
                Return Sqlite.State
            End Get
        End Property

        Public Sub Open()
            Sqlite.Open()
        End Sub

        Public Sub Close()
            Sqlite.Close()
        End Sub

        ' Jet date literal -> SQLite date text.
        Friend Shared Function Jet_To_Sqlite(str_Sql As String) As String
            Return Regex.Replace(str_Sql, "#(\d{1,2})\D(\d{1,2})\D(\d{4})(?:\s+(\d{1,2}):(\d{1,2})(?::(\d{1,2}))?)?#",
                Function(m As Match)
                    Dim dat As New Date(CInt(m.Groups(3).Value), CInt(m.Groups(1).Value), CInt(m.Groups(2).Value))
                    If m.Groups(4).Success Then
                        dat = dat.AddHours(CInt(m.Groups(4).Value)).AddMinutes(CInt(m.Groups(5).Value))
                        If m.Groups(6).Success Then dat = dat.AddSeconds(CInt(m.Groups(6).Value))
                    End If
                    Return "'" & dat.ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture) & "'"
                End Function)
        End Function
    End Class

    Public Class OleDbCommand
        Public Property Connection As OleDbConnection
        Public Property CommandText As String

        ' Like Jet, this needs the connection already open.
        Public Function ExecuteNonQuery() As Integer
            Using cmd As New SqliteCommand(OleDbConnection.Jet_To_Sqlite(CommandText), Connection.Sqlite)
                Return cmd.ExecuteNonQuery()
            End Using
        End Function
    End Class

    Public Class OleDbDataAdapter
        Friend ReadOnly Sqlite As New SqliteDataAdapter()

        Public Sub New()
        End Sub

        Public Sub New(str_SelectCommandText As String, obj_Connection As OleDbConnection)
            Sqlite.SelectCommand = New SqliteCommand(OleDbConnection.Jet_To_Sqlite(str_SelectCommandText), obj_Connection.Sqlite)
        End Sub

        ' Fill and Update open and close a closed connection themselves.
        Public Function Fill(obj_DataSet As DataSet, str_SrcTable As String) As Integer
            Return Sqlite.Fill(obj_DataSet, str_SrcTable)
        End Function

        Public Function Update(obj_DataSet As DataSet, str_SrcTable As String) As Integer
            Return Sqlite.Update(obj_DataSet, str_SrcTable)
        End Function
    End Class

    ' Generates INSERT (without the AutoNumber SID), UPDATE and DELETE keyed on the primary key.
    Public Class OleDbCommandBuilder
        Private ReadOnly Sqlite As New SqliteCommandBuilder() With {.ConflictOption = ConflictOption.OverwriteChanges}

        Public WriteOnly Property DataAdapter As OleDbDataAdapter
            Set(value As OleDbDataAdapter)
                Sqlite.DataAdapter = value.Sqlite
            End Set
        End Property
    End Class

End Namespace
