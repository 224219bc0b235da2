' Stand-in for Scripting.FileSystemObject (Windows Script Runtime, a COM class that is not to be
' had here): CreateObject finds it in LuminaCAD.exe by its ProgId. Only the members LuminaCAD
' calls, reading and writing the files for real.
Imports System.IO

<Runtime.InteropServices.ProgId("Scripting.FileSystemObject")>
Public Class FileSystemObject

    Public Function CreateTextFile(caminho As String, sobrescrever As Boolean) As StreamWriter
        Return New StreamWriter(New FileStream(caminho, If(sobrescrever, FileMode.Create, FileMode.CreateNew)))
    End Function

    Public Function GetFile(caminho As String) As ArquivoTexto
        Return New ArquivoTexto(caminho)
    End Function

End Class

Public Class ArquivoTexto
    Private ReadOnly caminho As String

    Public Sub New(caminho As String)
        Me.caminho = caminho
    End Sub

    Public Function OpenAsTextStream() As LeitorTexto
        Return New LeitorTexto(caminho)
    End Function
End Class

Public Class LeitorTexto
    Inherits StreamReader

    Public Sub New(caminho As String)
        MyBase.New(caminho)
    End Sub

    Public ReadOnly Property AtEndOfStream As Boolean
        Get
            Return EndOfStream
        End Get
    End Property
End Class
