Imports Microsoft.VisualBasic
'Classe que faz o calculo dos efeitos da luminescencia de acordo com o arquivo IES
Public Class Iluminancia
    ''' <summary>
    ''' Computes horizontal illuminance on a grid of points spaced 1 apart for a rectangular room
    ''' lit by a regular grid of identical luminaires that share one IES file. Room sides and
    ''' AltMont must be in the same unit.
    ''' </summary>
    Public Property CompAmb() As Double 'comprimento do ambiente
    Public Property LargAmb() As Double 'largura do ambiente
    Public Property AltMont() As Double 'altura de montagem
    Public Property Linhas() As Integer 'Número de linhas
    Public Property NomeArqIES() As String 'Nome do arquivo IES usado
    Public Property Colunas() As Integer 'Número das colunas
    Public Property Emedio() As Double 'iluminancia media
    Public Property Etotal() As Double 'iluminancia total
    Public Property Emin() As Double 'iluminancia mínima
    Public Property Emax() As Double 'iluminancia máxima
    Public Property Fator() As Double 'fator controle
    Public Property FazTexto() As Boolean 'opcao para gravar os resultados de iluminancia em um arquivo texto
    Public Sub New(ByVal _compAmb As Double, ByVal _largAmb As Double, ByVal _altMont As Double, ByVal _linhas As Integer, ByVal _colunas As Integer, ByVal _nomeArqIES As String, ByVal _fator As Double, ByVal _fazTexto As Boolean) 'construtor da classe com os argumentos "_compAmb As Double", "_largAmb As Double", "_altMont As Double", "_linhas As Integer", "_colunas As Integer", "_nomeArqIES As String", "_fator As Double", "_fazTexto As Boolean"
        Me.compAmb = _compAmb 'como igual ao argumento _compAmb
        Me.largAmb = _largAmb 'como igual ao argumento _largAmb
        Me.altMont = _altMont 'como igual ao argumento _altMont
        Me.linhas = _linhas 'como igual ao argumento _linhas
        Me.colunas = _colunas 'como igual ao argumento _colunas
        Me.nomeArqIES = _nomeArqIES 'como igual ao argumento _nomeArqIES
        Me.fator = _fator 'como igual ao argumento _fator
        Me.fazTexto = _fazTexto  'como igual ao argumento _fazTexto
    End Sub 'fechamento do construtor da classe
    ''' <summary>
    ''' Sums every luminaire's contribution at each grid point, sets Emin, Emax, Etotal and Emedio,
    ''' and returns Emedio. A new IES object is built and the file reread for each luminaire at each
    ''' point, so the cost is points × Linhas × Colunas file reads.
    ''' </summary>
    Public Function CalcE() As Double 'declaração do Método CalcE
        Dim C As Double 'declaração da variável C (tipo Double)
        Dim conta1 As Integer 'declaração da variável conta1 (tipo integer)
        Dim diaG As Double 'declaração da variável diaG (tipo double)
        Dim nlinhas As Integer = Linhas 'criação do objeto nlinhas e atribuição do conteúdo do campo Linhas
        Dim ncolunas As Integer = Colunas 'criação do objeto ncolunas e atribuição do conteúdo do campo Colunas
        ' calculo do dia, deslocamento  e das inclinacoes na posicao de interesse
        diaG = CompAmb / (2 * ncolunas) 'atribuição do resultado da divisão de CompAmb com o dobro de ncolunas ao objeto diaG
        ' Half the spacing along each axis, so luminaires sit centred in equal cells. Example:
        ' CompAmb 12 with 3 columns gives diaG 2 and luminaires at U = 2, 6 and 10.
        C = largAmb / (2 * nlinhas) 'atribuição do resultado da divisão de lagrAmb com o dobro de nlinhas ao objeto C
        Etotal = 0 'atribuição de zero ao campo Etotal
        conta1 = 0 'atribuição de zero ao objeto conta1
        ' Starting value for the minimum. If no point is counted, for example when a side is
        ' shorter than 0.5, Emin stays 999999 and Emedio comes out 0.
        Emin = 999999
        Emax = 0
        Dim arqTexto As Object = Nothing 'declaração do objeto arqTexto que receberá o arquivo texto
        ' grava em arquivo texto se a opção FazTexto estiver ativa
        If FazTexto Then 'se a opção fazTexto for igual a True entao executar os comandos abaixo
            Dim fs As Object
            ' pontosI.cfg in the application folder is overwritten on each run, because the second
            ' argument of CreateTextFile is True.
            Dim path1 As Object = My.Application.Info.DirectoryPath & "\pontosI.cfg"
            ' Late-bound COM call; it needs Option Strict Off and fails if the
            ' Scripting.FileSystemObject class is not registered on the machine.
            fs = CreateObject("Scripting.FileSystemObject")
            arqTexto = fs.CreateTextFile(path1, True)
        End If
        ' Points lie at the centres of unit cells: a width of 4 gives x = 0.5, 1.5, 2.5 and 3.5.
        ' These steps are exact in Double, which the equality tests with 0.5 below rely on.
        For x = 0.5 To largAmb Step 1 'para cada "x" no intervalo de 0,5 até largamb com degrau (step) de um
            For y = 0.5 To compAmb Step 1 'para cada "y" no intervalo de 0,5 até compamb com degrau (step) de um
                Dim E As Double = 0 'criação e definição do objeto E do tipo Double com o conteúdo 0
                'acumulo da iluminância em um ponto (y x)
                For lin = 1 To nlinhas Step 1 'para cada "lin" de 1 até nlinhas execute na condição ter um degrau (step) de um
                    For col = 1 To ncolunas Step 1 'para cada "col" de 1 até ncolunas execute na condição ter um degrau (step) de um
                        ' calculo do dia e deslocamento na posicao do luminaria
                        Dim U = diaG + (col - 1) * 2 * diaG 'criação e definição do objeto U que receberá o resultado da equação "diaG + (col - 1) * 2 * diaG"
                        Dim V = C + (lin - 1) * 2 * C 'criação e definição do objeto V que receberá o resultado da equação "C + (lin - 1) * 2 * C"
                        Dim r = Math.Sqrt((V - x) ^ 2 + (U - y) ^ 2) 'criação e definição do objeto r que recebera o resultado da equação "Math.Sqrt((V - x) ^ 2 + (U - y) ^ 2)"
                        ' beta is the angle from the vertical between luminaire and point, from
                        ' horizontal distance r and mounting height AltMont.
                        Dim beta = Math.Atan(r / AltMont) 'criação e atribuição da equação "Math.Atan(r / AltMont)" ao objeto beta
                        Dim AngTrans = Math.Abs(beta * 180 / Math.PI) 'criação e atribuição da equação "Math.Abs(beta * 180 / Math.PI) ao objeto "AngTrans"
                        Dim AngLong = Math.Abs(Math.Atan((U - y) / AltMont) * 180 / Math.PI) 'criação e atribuição da equação "Math.Abs(Math.Atan((U - y) / AltMont) * 180 / Math.PI)" ao objeto AngLong
                        ' AngTrans goes into the constructor's anguloLongitudinal position, the
                        ' only angle CalcIntensidade looks up; AngLong is stored but does not
                        ' enter the lookup.
                        Dim IES1 As New IES(NomeArqIES, AngTrans, AngLong) 'criação do objeto "IES1" a partir do IES com os argumentos NomeArqIES, AngTrans e AngLong, passados por referência
                        Dim Intensidade = IES1.CalcIntensidade() 'criação e atribuição de um valor derivado da CalcIntensidade de IES1 ao objeto Intensidade
                        ' Point-by-point horizontal illuminance, I × cos³β / h², scaled by Fator.
                        ' Example: I 1000, h 2, beta 0 and Fator 1 give 250.
                        Dim E1 = Fator * Intensidade * Math.Cos(beta) * Math.Cos(beta) * Math.Cos(beta) / (AltMont * AltMont) 'criação e atribuição do resultado da equação "Fator * Intensidade * Math.Cos(beta) * Math.Cos(beta) * Math.Cos(beta) / (AltMont * AltMont)" ao objeto E1
                        E = E + E1 'atribuição da equação "E + E1" ao objeto E
                    Next 'parada da execução do laço de comando for da variável col
                Next 'parada da execução do for para variável lin
                ' verifica maior e menor valor de iluminancia e a media geral
                If (y <= compAmb - 0.5 And x <= largAmb - 0.5) Or y = 0.5 Or x = 0.5 Then 'se o "y <= compAmb - 0.5" and "x <= largAmb - 0.5" ou o "y = 0.5" ou x = 0.5 execute os comandos abaixo
                    ' A point enters the statistics when both coordinates are within 0.5 of the
                    ' far sides, or when it lies in the first row or column. Example: with a width
                    ' of 4.8, the points at x = 4.5 are computed and written to the file but count
                    ' only where y = 0.5.
                    conta1 = conta1 + 1 'incremente uma unidade ao conta1
                    If E < Emin Then Emin = E 'se o valor de E for menor que o campo Emin, como resultado, o próximo comando é executado
                    If E > Emax Then Emax = E 'se o valor de E for maior que o campo Emax, como resultado, o próximo comando é executado
                    Etotal = Etotal + E 'incrementação do campo Etotal com o valor obtido com a equação "Etotal + E" 
                End If 'parada da execução de bloco
                ' grava em arquivo texto
                If FazTexto Then arqTexto.WriteLine(y.ToString + ";" + x.ToString + ";" + E.ToString) 'se o campo fazTexto for igual a True executar os comandos abaixo
            Next 'parada da execução do laço de comando na escala de y
        Next 'parada da execução do laço de comando na escala de x
        'calcula E médio
        If conta1 > 0 Then 'se o valor de conta1 for maior que zero, como resultado, o próximo comando é executado
            Emedio = Etotal / conta1    'o resultado da equação "Etotal / conta1" é atribuída ao campo Emedio
        Else 'se não executar os comandos abaixo
            Emedio = Etotal 'o valor de Etotal é atribuida ao campo Emedio
        End If 'parada de bloco
        ' grava em arquivo texto
        If FazTexto Then arqTexto.Close() 'se o fazTexto for igual a True, o seguinte comando é executado
        Return Emedio 'retorna o valor da variável Emedio
    End Function 'fechamento do método CalcE
End Class
