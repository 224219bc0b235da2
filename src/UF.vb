''' <summary>
''' Gives a luminaire's utilization factor from its photometric file, the room index Kr and the
''' ceiling, wall and floor reflectances. CalcCoefUF returns the result, and the FatorUtilizacao and
''' FluxoLuminoso properties are never set here.
''' </summary>
Public Class UF
    'DADOS ENTRADA

    Private _FatorUtilizacao As Double, _FluxoLuminoso As Double, _Kr As Double
    Private _RefletanciaTeto As Double, _RefletanciaParede As Double, _RefletanciaPiso As Double, _Arquivo As String

    Public ReadOnly Property Arquivo As String
        Get
            Arquivo = _Arquivo
        End Get
    End Property

    Public ReadOnly Property FatorUtilizacao As Double
        Get
            FatorUtilizacao = _FatorUtilizacao
        End Get
    End Property

    Public ReadOnly Property FluxoLuminoso As Double
        Get
            FluxoLuminoso = _FluxoLuminoso
        End Get
    End Property

    Public ReadOnly Property Kr As Double
        Get
            Kr = _Kr
        End Get
    End Property

    Public ReadOnly Property RefletanciaTeto As Double
        Get
            RefletanciaTeto = _RefletanciaTeto
        End Get
    End Property

    Public ReadOnly Property RefletanciaParede As Double
        Get
            RefletanciaParede = _RefletanciaParede
        End Get
    End Property

    Public ReadOnly Property RefletanciaPiso As Double
        Get
            RefletanciaPiso = _RefletanciaPiso
        End Get
    End Property
    'DADOS ENTRADA

    Sub New(ByRef arquivo As String, ByRef kr As Double, ByRef refletanciaTeto As Double, ByRef refletanciaParede As Double, ByRef refletanciaPiso As Double)
        ' The ByRef arguments are only read, so the caller's variables are left unchanged.
        Me._Arquivo = arquivo
        Me._Kr = kr
        Me._RefletanciaTeto = refletanciaTeto
        Me._RefletanciaParede = refletanciaParede
        Me._RefletanciaPiso = refletanciaPiso
    End Sub

    ''' <summary>
    ''' Returns zero when the reflectances are not ceiling 70 and wall 50, because a2 and a3 then
    ''' stay zero.
    ''' </summary>
    Function CalcCoefUF() As Double
        'CONSTANTES DA FORMULA DE KULLER
        Dim psi1 As Double, psi2 As Double, psi3 As Double, psi4 As Double
        Dim a1 As Double, a2 As Double, a3 As Double
        'CONSTANTES DA FORMULA DE KULLER

        'VALORES COM BASE NO ARQUIVO
        Dim altRef As Double
        'VALORES COM BASE NO ARQUIVO

        'OUTRAS VARIAVEIS DA FORMULA 
        Dim uc As Integer = 0
        Dim kk As Integer
        Dim linhaAltRef As String, linhaFluxo As String

        Dim carregaArquivo As New List(Of String)
        Dim listaAltRef As New List(Of Double)
        Dim listaFluxoRef As New List(Of Double)

        'OUTRAS VARIAVEIS DA FORMULA

        'VALORES SOMENTE PARA TESTE
        Dim resposta As Double
        Dim area As Double, wm2 As Double
        Dim cmp As Double, fluxoArte As Double
        'VALORES SOMENTE PARA TESTE

        'COEFICIENTE PARA CÁLCULO DO FLUXO
        Dim cp As Double
        'COEFICIENTE PARA CÁLCULO DO FLUXO

        'BUSCANDO CONSTANTES DA FORMULA DE KULLER
        If (Kr >= 0 And Kr <= 0.7) Then
            ' Where two ranges share a bound, such as 0.7, the earlier branch wins because ElseIf
            ' stops at the first match. A negative Kr matches no branch and leaves every psi at
            ' zero.
            psi1 = 943
            psi2 = -317
            psi3 = 145
            psi4 = -27
        ElseIf (Kr >= 0.7 And Kr <= 0.9) Then
            psi1 = 752
            psi2 = -33
            psi3 = 81
            psi4 = -16
        ElseIf (Kr >= 0.9 And Kr <= 1.12) Then
            psi1 = 636
            psi2 = 121
            psi3 = 88
            psi4 = -15
        ElseIf (Kr >= 1.12 And Kr <= 1.37) Then
            psi1 = 510
            psi2 = 238
            psi3 = 131
            psi4 = -16
        ElseIf (Kr >= 1.37 And Kr <= 1.75) Then
            psi1 = 429
            psi2 = 275
            psi3 = 202
            psi4 = -18
        ElseIf (Kr >= 1.75 And Kr <= 2.25) Then
            psi1 = 354
            psi2 = 248
            psi3 = 350
            psi4 = -15
        ElseIf (Kr >= 2.25 And Kr <= 2.75) Then
            psi1 = 286
            psi2 = 190
            psi3 = 470
            psi4 = -3
        ElseIf (Kr >= 2.75 And Kr <= 3.5) Then
            psi1 = 258
            psi2 = 118
            psi3 = 563
            psi4 = 16
        ElseIf (Kr >= 3.5 And Kr <= 4.5) Then
            psi1 = 236
            psi2 = -6
            psi3 = 684
            psi4 = 60
        ElseIf (Kr > 4.5) Then
            psi1 = 231
            psi2 = -99
            psi3 = 748
            psi4 = 107
        End If
        'BUSCANDO CONSTANTES DA FORMULA DE KULLER

        'ENCONTRANDo VALORE A1,A2,A3 E A4
        If (Kr >= 0 And Kr <= 0.7) Then
            ' The comparison needs an exact match, so only ceiling 70 with wall 50 sets any
            ' coefficient. The floor reflectance is never read in this calculation.
            If (RefletanciaTeto = 70 And RefletanciaParede = 50) Then
                a1 = 0.293
                a2 = 0.207
                a3 = 1.046
            End If


        ElseIf (Kr >= 0.7 And Kr <= 0.9) Then
            If (RefletanciaTeto = 70 And RefletanciaParede = 50) Then
                a1 = 0.366
                a2 = 0.245
                a3 = 1.057
            End If


        ElseIf (Kr >= 0.9 And Kr <= 1.12) Then
            If (RefletanciaTeto = 70 And RefletanciaParede = 50) Then
                a1 = 0.423
                a2 = 0.274
                a3 = 1.067
            End If


        ElseIf (Kr >= 1.12 And Kr <= 1.37) Then
            If (RefletanciaTeto = 70 And RefletanciaParede = 50) Then
                a1 = 0.477
                a2 = 0.302
                a3 = 1.078
            End If


        ElseIf (Kr >= 1.37 And Kr <= 1.75) Then
            If (RefletanciaTeto = 70 And RefletanciaParede = 50) Then
                a1 = 0.519
                a2 = 0.324
                a3 = 1.086
            End If


        ElseIf (Kr >= 1.75 And Kr <= 2.25) Then
            If (RefletanciaTeto = 70 And RefletanciaParede = 50) Then
                a1 = 0.578
                a2 = 0.355
                a3 = 1.099
            End If


        ElseIf (Kr >= 2.25 And Kr <= 2.75) Then
            If (RefletanciaTeto = 70 And RefletanciaParede = 50) Then
                a1 = 0.617
                a2 = 0.376
                a3 = 1.108
            End If


        ElseIf (Kr >= 2.75 And Kr <= 3.5) Then
            If (RefletanciaTeto = 70 And RefletanciaParede = 50) Then
                a1 = 0.645
                a2 = 0.392
                a3 = 1.115
            End If


        ElseIf (Kr >= 3.5 And Kr <= 4.5) Then
            If (RefletanciaTeto = 70 And RefletanciaParede = 50) Then
                a1 = 0.683
                a2 = 0.413
                a3 = 1.125
            End If


        ElseIf (Kr > 4.5) Then
            If (RefletanciaTeto = 70 And RefletanciaParede = 50) Then
                a1 = 0.707
                a2 = 0.426
                a3 = 1.132

            End If
        End If
        'ENCONTRANDo VALORE A1,A2,A3 E A4

        Dim a As Double, b As Double, c As Double, d As Double

        'BUSCANDO AS ALTURAS NO ARQUIVO EXTERNO
        Try
            ' Reading stops at the first empty line, so the line indexes below count only the
            ' lines above that point.
            Using arquivoExterno As IO.FileStream = IO.File.OpenRead(Me._Arquivo)
                Using leitor As New IO.StreamReader(arquivoExterno, System.Text.Encoding.Default)
                    Dim leitorAtual As String = leitor.ReadLine()
                    While Not String.IsNullOrEmpty(leitorAtual)
                        carregaArquivo.Add(leitorAtual)
                        leitorAtual = leitor.ReadLine()
                    End While
                End Using
            End Using
            'BUSCA EM QUAL CELULA SE ALTURAS DISPONIVEIS PARA LUMINARIA
            linhaAltRef = carregaArquivo.Item(11)
            ' Longer runs are replaced first so that each run of up to four spaces becomes a
            ' single tab. For example, "5   100" becomes "5<tab>100". A run of five or more spaces
            ' leaves an empty field, which the Split drops.
            linhaAltRef = linhaAltRef.Replace("    ", vbTab)
            linhaAltRef = linhaAltRef.Replace("   ", vbTab)
            linhaAltRef = linhaAltRef.Replace("  ", vbTab)
            linhaAltRef = linhaAltRef.Replace(" ", vbTab)
            ' Val reads only a period as the decimal point and stops at the first character it
            ' cannot parse. That is why commas are turned into periods first.
            altRef = Val(linhaAltRef.Split({vbTab}, StringSplitOptions.RemoveEmptyEntries)(1).Replace(",", "."))
            'BUSCA EM QUAL CELULA SE ALTURAS DISPONIVEIS PARA LUMINARIA


            'CARREGA AS ALTURAS NUMA VARIAVEL
            linhaAltRef = carregaArquivo.Item(13)
            linhaAltRef = linhaAltRef.Replace("    ", vbTab)
            linhaAltRef = linhaAltRef.Replace("   ", vbTab)
            linhaAltRef = linhaAltRef.Replace("  ", vbTab)
            linhaAltRef = linhaAltRef.Replace(" ", vbTab)

            kk = 0

            For Each item In linhaAltRef.Split({vbTab}, StringSplitOptions.RemoveEmptyEntries)
                ' Heights and fluxes are matched by position, so both lines must keep the same
                ' field order.
                listaAltRef.Add(Val(item.Replace(",", ".")))
                kk = kk + 1
            Next
            'CARREGA AS ALTURAS NUMA VARIAVEL

            'CARREGA AS FLUXOS NUMA VARIAVEL
            linhaFluxo = carregaArquivo.Item(15)
            linhaFluxo = linhaFluxo.Replace("    ", vbTab)
            linhaFluxo = linhaFluxo.Replace("   ", vbTab)
            linhaFluxo = linhaFluxo.Replace("  ", vbTab)
            linhaFluxo = linhaFluxo.Replace(" ", vbTab)

            kk = 0

            For Each item In linhaFluxo.Split({vbTab}, StringSplitOptions.RemoveEmptyEntries)
                listaFluxoRef.Add(Val(item.Replace(",", ".")))
                kk = kk + 1
            Next
            'CARREGA AS FLUXOS NUMA VARIAVEL

            'CONFIRMANDO QUE O ARQUIVO FOI CARREGADO 
            Dim status As Boolean = True
            'CONFIRMANDO QUE O ARQUIVO FOI CARREGADO 

            'PASSANDO AS CRS ENCONTRADAS PARA UMA VARIAVEL

            'BUSCA OS VALORES PARA O CALCULO DO FLUXO

            'PASSANDO AS CRS ENCONTRADAS PARA UMA VARIAVEL

            a = 0
            b = 0
            c = 0
            d = 0


            ' Each height must equal one of 5, 15 up to 85 exactly. Any other value adds nothing.
            ' a takes the zones up to 35, b up to 55, c up to 75, and d all nine.
            For kk = 0 To (listaAltRef.Count - 1)


                If (listaAltRef(kk) = 5) Then
                    ' For example, a flux of 100 at height 5 adds 9.5 to each of a, b, c and d.
                    a = a + (listaFluxoRef(kk) * 0.095)
                    b = b + (listaFluxoRef(kk) * 0.095)
                    c = c + (listaFluxoRef(kk) * 0.095)
                    d = d + (listaFluxoRef(kk) * 0.095)
                End If
                If (listaAltRef(kk) = 15) Then
                    a = a + (listaFluxoRef(kk) * 0.283)
                    b = b + (listaFluxoRef(kk) * 0.283)
                    c = c + (listaFluxoRef(kk) * 0.283)
                    d = d + (listaFluxoRef(kk) * 0.283)
                End If
                If (listaAltRef(kk) = 25) Then
                    a = a + (listaFluxoRef(kk) * 0.463)
                    b = b + (listaFluxoRef(kk) * 0.463)
                    c = c + (listaFluxoRef(kk) * 0.463)
                    d = d + (listaFluxoRef(kk) * 0.463)
                End If
                If (listaAltRef(kk) = 35) Then
                    a = a + (listaFluxoRef(kk) * 0.628)
                    b = b + (listaFluxoRef(kk) * 0.628)
                    c = c + (listaFluxoRef(kk) * 0.628)
                    d = d + (listaFluxoRef(kk) * 0.628)
                End If
                If (listaAltRef(kk) = 45) Then
                    b = b + (listaFluxoRef(kk) * 0.774)
                    c = c + (listaFluxoRef(kk) * 0.774)
                    d = d + (listaFluxoRef(kk) * 0.774)
                End If
                If (listaAltRef(kk) = 55) Then
                    b = b + (listaFluxoRef(kk) * 0.897)
                    c = c + (listaFluxoRef(kk) * 0.897)
                    d = d + (listaFluxoRef(kk) * 0.897)
                End If
                If (listaAltRef(kk) = 65) Then
                    c = c + (listaFluxoRef(kk) * 0.993)
                    d = d + (listaFluxoRef(kk) * 0.993)
                End If
                If (listaAltRef(kk) = 75) Then
                    c = c + (listaFluxoRef(kk) * 1.058)
                    d = d + (listaFluxoRef(kk) * 1.058)
                End If
                If (listaAltRef(kk) = 85) Then
                    d = d + (listaFluxoRef(kk) * 1.091)

                End If
            Next
        Catch
            Throw
        End Try


        ' A file that could not be opened or had too few lines ends in the Catch, which passes the
        ' exception on. Double division by a zero altRef gives Infinity or NaN, not an exception.
        cp = d / altRef
        ' When d is not zero, this reduces to 1000 / altRef. With altRef = 1000, cmp is 1 and area
        ' equals d / 1000.
        cmp = (cp * 1000) / d


        'DADO DA FORMULA ( AREA USADA)

        area = d * cmp / 1000
        'DADO DA FORMULA ( AREA USADA)

        'CALCULA DE A ALTURAS MM.
        a = a * cmp
        ' All four sums are multiplied by the same cmp, so their ratios to one another stay as
        ' read from the file.
        b = b * cmp
        c = c * cmp
        d = d * cmp

        'CALCULO DE A ALTURAS MM.

        'TESTES
        resposta = (a * psi1 / 1000) + (b * psi2 / 1000) + (c * psi3 / 1000) + (d * psi4 / 1000)
        'TESTES

        'CALCULO DO FATOR UTILIZACAO

        wm2 = resposta / 1000
        'CALCULO DO FATOR UTILIZACAO

        'CALCULO DO FLUXO EMISSAO DIRETA REFLETIDA

        fluxoArte = area - wm2

        'CALCULO DO FLUXO EMISSAO DIRETA REFLETIDA

        'CALCULO DOS FLUXOS UP DOWN

        CalcCoefUF = (wm2 * a3) + (fluxoArte * a2)
        'CALCULO DOS FLUXOS UP DOWN

    End Function

End Class
