Imports System.IO
Imports Xunit

''' <summary>
''' Each batch mode as the CAD program runs it: LuminaCAD.exe started with the mode as its argument
''' in a copy of its folder, with the input files written beside it.
''' </summary>
Public Class ModosTests

    ''' <summary>
    ''' Each instance gets its own temporary folder, apart from the bin folder that the dialog tests
    ''' write to.
    ''' </summary>
    Private ReadOnly pasta As String = PastaTemporaria()

    Public Sub New()
        ' The copied exe runs beside the database and IES folder that PreparaPasta writes into the
        ' same folder.
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "LuminaCAD.exe"), Path.Combine(pasta, "LuminaCAD.exe"))
        PreparaPasta(pasta)
    End Sub

    Private Sub Executa(modo As String)
        ' pause.cfg is removed first, so finding it afterwards shows this run wrote it.
        File.Delete(Path.Combine(pasta, "pause.cfg"))
        Dim inicio As New ProcessStartInfo("mono", "LuminaCAD.exe " & modo) With {.WorkingDirectory = pasta, .UseShellExecute = False}
        ' MONO_IOMAP=all makes Mono ignore case and backslash differences in paths, so
        ' Windows-style paths resolve on Unix.
        inicio.EnvironmentVariables("MONO_IOMAP") = "all"
        Using processo = Process.Start(inicio)
            ' A mode that hangs fails the test after 60 seconds instead of blocking the run.
            Assert.True(processo.WaitForExit(60000))
        End Using
        Assert.Equal({"0"}, Le("cancel.cfg"))
        Assert.Equal({"1"}, Le("pause.cfg"))
    End Sub

    Private Function Le(arquivo As String) As String()
        Return File.ReadAllLines(Path.Combine(pasta, arquivo))
    End Function

    ' 2 across at a height of 3 - 1 is 45 degrees, midway between 30 and 60: 600 cd, so
    ' E = 0.5 * Inten 1 * FP 0.8 * 600 * cos³45 / 2² = 21.2132.
    <Fact>
    Public Sub CalcPontoDaAIluminanciaNoPonto()
        ' These are the values traced in the comment above: 2 across, height 3 less 1, intensity 1
        ' and FP 0.8, with the IES file first.
        File.WriteAllLines(Path.Combine(pasta, "CalcPonto.txt"), {"teste.ies", "2", "0", "3", "1", "1", "0.8"})
        Executa("CalcPonto")
        Assert.Equal(21.2132, Double.Parse(Le("RespostaCalcPonto.txt").Single()), 4)
    End Sub

    <Fact>
    Public Sub CalcPontoLoteDaNomeXEIluminancia()
        ' The batch line puts a name and 3.5 before the same values, with the IES file last.
        ' pontosI.cfg echoes those two and appends the illuminance.
        File.WriteAllLines(Path.Combine(pasta, "CalcPontoLote.txt"), {"P1;3.5;2;0;3;1;1;0.8;teste.ies"})
        Executa("CalcPontoLote")
        Dim campos = Le("pontosI.cfg").Single().Split(";"c)
        Assert.Equal({"P1", "3.5"}, campos.Take(2).ToArray())
        Assert.Equal(21.2132, Double.Parse(campos(2)), 4)
    End Sub

    <Fact>
    Public Sub BuscaDescDaADescricaoDoNome()
        File.WriteAllLines(Path.Combine(pasta, "BuscaDesc.txt"), {"L1"})
        Executa("BUSCADESC")
        Assert.Equal({"L1;Luminária de embutir"}, Le("RespostaBuscaDesc.txt"))
        ' An unknown name must still write RespostaBuscaDesc.txt, only empty, since Le throws on a
        ' missing file.
        File.WriteAllLines(Path.Combine(pasta, "BuscaDesc.txt"), {"L9"})
        Executa("BUSCADESC")
        Assert.Empty(Le("RespostaBuscaDesc.txt"))
    End Sub

    <Fact>
    Public Sub BuscaFotoDaAFotoDoNome()
        File.WriteAllLines(Path.Combine(pasta, "BuscaFoto.txt"), {"L2"})
        Executa("BUSCAFOTO")
        Assert.Equal({"l2.jpg"}, Le("RespostaBuscaFoto.txt"))
    End Sub

    <Fact>
    Public Sub BuscaTudoDaNomeEIesDeCadaLinha()
        Executa("BUSCATUDO")
        ' Each row gives two lines, its name and then its IES file, in insertion order.
        Assert.Equal({"L1", "teste", "L2", "teste"}, Le("RespostaBuscaTudo.txt"))
    End Sub

End Class
