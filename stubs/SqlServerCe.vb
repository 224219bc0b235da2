' Stand-in for SQL Server Compact (System.Data.SqlServerCe), which is not served here and needs
' Windows DLLs: only the members LuminaCAD calls, doing the work on the same file (LuminaCAD.sdf,
' made from src/LuminaCAD.sql) through SQLite with Mono.Data.Sqlite.
Imports Mono.Data.Sqlite

Namespace Global.System.Data.SqlServerCe

    Public Class SqlCeConnection
        Friend ReadOnly conexao As New SqliteConnection

        Public Property ConnectionString As String
            Get
                Return conexao.ConnectionString
            End Get
            Set(valor As String)
                conexao.ConnectionString = valor
            End Set
        End Property

        Public ReadOnly Property State As ConnectionState
            Get
                Return conexao.State
            End Get
        End Property

        Public Sub Open()
            conexao.Open()
        End Sub

        Public Sub Close()
            conexao.Close()
        End Sub
    End Class

    Public Class SqlCeCommand
        Friend ReadOnly comando As SqliteCommand

        Public Sub New(query As String, conexao As SqlCeConnection)
            comando = New SqliteCommand(query, conexao.conexao)
        End Sub

        ''' <summary>
        ''' Parameters gives a SqliteParameterCollection in this stub, unlike SQL Server Compact,
        ''' whose command gives a SqlCeParameterCollection.
        ''' </summary>
        Public ReadOnly Property Parameters As SqliteParameterCollection
            Get
                Return comando.Parameters
            End Get
        End Property

        Public Function ExecuteReader() As SqlCeDataReader
            Return New SqlCeDataReader(comando.ExecuteReader())
        End Function
    End Class

    Public Class SqlCeDataReader
        Private ReadOnly leitor As SqliteDataReader

        Friend Sub New(leitor As SqliteDataReader)
            Me.leitor = leitor
        End Sub

        ''' <summary>
        ''' This stub only takes a column index, unlike SqlCeDataReader, which also takes a column
        ''' name.
        ''' </summary>
        Default Public ReadOnly Property Item(indice As Integer) As Object
            Get
                Return leitor(indice)
            End Get
        End Property

        Public Function Read() As Boolean
            Return leitor.Read()
        End Function

        Public Sub Close()
            leitor.Close()
        End Sub
    End Class

    Public Class SqlCeDataAdapter
        Private ReadOnly adaptador As SqliteDataAdapter

        Public Sub New(comando As SqlCeCommand)
            adaptador = New SqliteDataAdapter(comando.comando)
        End Sub

        Public Function Fill(tabela As DataTable) As Integer
            Return adaptador.Fill(tabela)
        End Function
    End Class

End Namespace
