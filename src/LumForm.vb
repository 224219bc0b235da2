' Searches a SQL Server Compact table of luminaires and shows the matches in a grid. On load the
' form copies the connection string from Conexao, opens its shared connection, and runs the search
' once so the grid starts filled. The search builds a parameterized LIKE query from a text box and
' three combo boxes, optionally restricted to linear types. Another button writes cancel and pause
' flag files beside the executable and then closes the form.
Imports System.Data.SqlServerCe

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class LumForm
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Dim astrItems(100) As String
    Dim blocos(1000) As String
    Dim iesTxt As String
    Dim con As New SqlCeConnection
    Dim sqlinst As String
    Dim myCommand As SqlCeCommand
    Dim dr As SqlCeDataReader
    Dim dt, dt2 As DataTable
    Dim adapter, adapter2 As SqlCeDataAdapter
    Dim strFileName As String
    Dim codigo As String

    Dim distr1, distr2 As Distribuicao
    Dim compAmb, largAmb As Double

    Dim nomeArqIES As String
    Dim preview As String

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub LumForm_Load(sender As Object, e As EventArgs) Handles Me.Load
        con.ConnectionString = New Conexao().conn.ConnectionString
        ' The search reuses this open connection, so it has to be opened before the first search
        ' call.
        con.Open()
        Button5_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Lists the rows of LUMINACAD that match the filters; an empty filter matches every row.
    ''' </summary>
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        ' Each filter is wrapped in % wildcards, so typing "led" becomes "%led%", and the text box
        ' is tested against both name and description.
        sqlinst = "SELECT * FROM LUMINACAD WHERE (NOME LIKE @nome OR DESCRICAO LIKE @descricao) AND APLICACAO LIKE @aplicacao AND INSTALACAO LIKE @instalacao AND OPTICA LIKE @optica"
        If ChbLinear.Checked Then
            sqlinst = sqlinst & " AND TIPO = 'LINEAR'"
        End If
        myCommand = New SqlCeCommand(sqlinst, con)
        myCommand.Parameters.AddWithValue("@nome", "%" & TbFiltro.Text & "%")
        myCommand.Parameters.AddWithValue("@descricao", "%" & TbFiltro.Text & "%")
        myCommand.Parameters.AddWithValue("@aplicacao", "%" & CbApli.Text & "%")
        myCommand.Parameters.AddWithValue("@instalacao", "%" & CbInst.Text & "%")
        myCommand.Parameters.AddWithValue("@optica", "%" & CbOpt.Text & "%")
        adapter = New SqlCeDataAdapter(myCommand)
        ' A new table per search means the grid shows only the latest results.
        dt = New DataTable
        adapter.Fill(dt)
        DgLumResult.DataSource = dt
    End Sub

    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        Dim fs As Object, f1 As Object
        fs = CreateObject("Scripting.FileSystemObject")
        ' Passing True overwrites any existing file, so each click leaves the flag holding "1".
        f1 = fs.CreateTextFile(My.Application.Info.DirectoryPath & "\cancel.cfg", True)
        f1.WriteLine("1")
        f1.Close()
        f1 = fs.CreateTextFile(My.Application.Info.DirectoryPath & "\pause.cfg", True)
        f1.WriteLine("1")
        f1.Close()
        Close()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
