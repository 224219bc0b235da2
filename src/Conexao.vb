Imports System.Data.SqlServerCe

''' <summary>
''' The connection to the luminaire database LuminaCAD.sdf beside the executable. The path is
''' joined with Path.Combine, since SQLite does not take the "\" separator.
''' </summary>
Public Class Conexao
    Public conn As New SqlCeConnection With {.ConnectionString = "Data Source=" & IO.Path.Combine(My.Application.Info.DirectoryPath, "LuminaCAD.sdf")}
End Class
