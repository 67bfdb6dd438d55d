' Stand-in for the Jet OLE DB provider, which Mono does not implement. Compiled into the program in
' place of System.Data.OleDb, it keeps only the members the program calls and hands the work to
' SQLite (Mono.Data.Sqlite): the "ORDERS.mdb" file is an SQLite database, made from ORDERS.sql
' beside the program when it does not exist yet.
Imports System.IO
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Public Enum OleDbType
        VarWChar = 202
    End Enum

    Public Class OleDbConnection
        Implements IDisposable

        Friend ReadOnly Connection As SqliteConnection
        Private ReadOnly path As String

        Public Sub New(connectionString As String)
            ' |DataDirectory| is the program's folder.
            Dim source = connectionString.Split(";"c).First(Function(part) part.StartsWith("Data Source=")).Substring("Data Source=".Length)
            path = source.Replace("|DataDirectory|", AppDomain.CurrentDomain.BaseDirectory).Replace("\"c, IO.Path.DirectorySeparatorChar)
            Connection = New SqliteConnection("Data Source=" & path)
        End Sub

        Public Sub Open()
            Dim isNew = Not File.Exists(path)
            Connection.Open()
            If isNew Then
                Using create As New SqliteCommand(File.ReadAllText(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ORDERS.sql")), Connection)
                    create.ExecuteNonQuery()
                End Using
            End If
        End Sub

        Public Sub Close()
            Connection.Close()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Connection.Dispose()
        End Sub
    End Class

    Public Class OleDbCommand
        Implements IDisposable

        Private ReadOnly command As SqliteCommand
        Public ReadOnly Property Parameters As OleDbParameterCollection

        Public Sub New(sql As String, conn As OleDbConnection)
            command = New SqliteCommand(sql, conn.Connection)
            Parameters = New OleDbParameterCollection(command)
        End Sub

        Public Function ExecuteNonQuery() As Integer
            Return command.ExecuteNonQuery()
        End Function

        Public Function ExecuteReader() As IDataReader
            Return command.ExecuteReader()
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            command.Dispose()
        End Sub
    End Class

    Public Class OleDbParameterCollection
        Private ReadOnly command As SqliteCommand

        Friend Sub New(command As SqliteCommand)
            Me.command = command
        End Sub

        Public Function Add(name As String, type As OleDbType) As IDbDataParameter
            ' VarWChar is Jet's text type.
            Return command.Parameters.Add(name, DbType.String)
        End Function
    End Class

End Namespace
