Imports System.IO
Imports Xunit

''' <summary>
''' The calculations the batch modes and the dialog rest on: IES.CalcIntensidade, Iluminancia.CalcE and UF.CalcCoefUF.
''' </summary>
Public Class CalculoTests

    Private ReadOnly arquivo As String = Path.Combine(PastaTemporaria(), "teste.ies")

    Private Function Intensidade(conteudo As String, angulo As Double) As Double
        File.WriteAllText(arquivo, conteudo)
        Return New IES(arquivo, angulo, 0).CalcIntensidade()
    End Function

    <Fact>
    Public Sub IntensidadeInterpoladaEntreOsAngulos()
        Assert.Equal(900, Intensidade(IesTeste, 15), 6)
        Assert.Equal(800, Intensidade(IesTeste, 30), 6)
        ' Between the last two angles, 60 and 90.
        Assert.Equal(250, Intensidade(IesTeste, 75), 6)
    End Sub

    <Fact>
    Public Sub IntensidadeAbaixoDoPrimeiroEAlemDoUltimoAngulo()
        Assert.Equal(1000, Intensidade(IesTeste, -10))
        Assert.Equal(100, Intensidade(IesTeste, 95))
    End Sub

    ' Seven vertical angles, two horizontal ones and the intensities each over two lines.
    <Fact>
    Public Sub IntensidadeComListasEmVariasLinhas()
        Dim ies = String.Join(vbLf, "IESNA:LM-63-1995", "TILT=NONE", "1 1000 1 7 2 1 2 0.6 1.2 0", "1 1 100", "0 15 30 45", " 60 75 90", "0", " 90", "1000 900 800 600", " 400 200 100", "10 10 10 10", " 10 10 10")
        Assert.Equal(533.333, Intensidade(ies, 50), 3)
        Assert.Equal(166.667, Intensidade(ies, 80), 3)
    End Sub

    ' A candela multiplier of 2, fields five or more spaces apart and a vertical-angle line with
    ' spaces at both ends: the intensities of IesTeste, doubled.
    <Fact>
    Public Sub IntensidadeComMultiplicadorEEspacos()
        Dim ies = String.Join(vbLf, "IESNA:LM-63-1995", "TILT=NONE", "1     1000     2 4 1 1 2 0.6 1.2 0", "1 1 100", " 0 30     60 90 ", "0", "1000      800 400 100")
        Assert.Equal(1800, Intensidade(ies, 15), 6)
        Assert.Equal(200, Intensidade(ies, 95), 6)
    End Sub

    <Fact>
    Public Sub IntensidadeDeArquivoInexistenteLancaErro()
        Assert.Throws(Of FileNotFoundException)(Function() New IES(arquivo & ".nao", 10, 0).CalcIntensidade())
    End Sub

    ' One luminaire in the middle of a 2 x 1 room, 2 above the points (0.5; 0.5) and (1.5; 0.5):
    ' both lie 0.5 away, at atan(0.25) = 14.036 degrees, which gives 906.425 cd and
    ' E = 906.425 * cos³(14.036) / 2² = 206.909.
    <Fact>
    Public Sub CalcEDeUmaLuminaria()
        File.WriteAllText(arquivo, IesTeste)
        Dim ilum As New Iluminancia(2, 1, 2, 1, 1, arquivo, 1, True)
        Assert.Equal(206.909, ilum.CalcE(), 3)
        Assert.Equal(206.909, ilum.Emin, 3)
        Assert.Equal(206.909, ilum.Emax, 3)
        Dim pontos = File.ReadAllLines(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "pontosI.cfg"))
        Assert.Equal({"0.5;0.5", "1.5;0.5"}, pontos.Select(Function(p) p.Substring(0, 7)).ToArray())
        Assert.Equal(206.909, Double.Parse(pontos(1).Split(";"c)(2)), 3)
    End Sub

    ' 100 cd at 5, 15 ... 85 degrees and 1000 lm give the zone sums 146.9, 314, 519.1 and 628.2;
    ' Kr 1 takes psi 636, 121, 88, -15, a2 0.274 and a3 1.067, so
    ' w = (146.9 * 636 + 314 * 121 + 519.1 * 88 - 628.2 * 15) / 10^6 = 0.16768 and
    ' UF = 0.16768 * 1.067 + (0.6282 - 0.16768) * 0.274 = 0.30510, also with heights five spaces
    ' apart; a missing file is an error.
    <Fact>
    Public Sub CalcCoefUF()
        For Each alturas In {"5 15 25 35 45 55 65 75 85", "5     15 25 35 45 55 65 75 85"}
            File.WriteAllText(arquivo, String.Concat(Enumerable.Repeat("[TESTE]" & vbLf, 10)) & String.Join(vbLf, "TILT=NONE", "1 1000 1 9 1 1 2 0 0 0", "1 1 100", alturas, "0", "100 100 100 100 100 100 100 100 100"))
            Assert.Equal(0.3051, New UF(arquivo, 1, 70, 50, 20).CalcCoefUF(), 4)
        Next
        Assert.Equal(0, New UF(arquivo, 1, 80, 50, 20).CalcCoefUF())
        Assert.Throws(Of FileNotFoundException)(Function() New UF(arquivo & ".nao", 1, 70, 50, 20).CalcCoefUF())
    End Sub

End Class
