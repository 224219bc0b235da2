Imports System.IO 'importação da biblioteca System para uso do operador File
''' <summary>
''' Loads one luminaire's IES photometric file and looks up its candela value at a single angle. The
''' file is opened and parsed again on every CalcIntensidade call, and nothing is cached between
''' calls.
''' </summary>
Public Class IES
    Private _Intensidade As Double                'declaração do campo intensidade do tipo Double
    Private _Arquivo As String                    'declaração do campo arquivo do tipo String
    Private _AnguloTransversal As Double          'declaração do campo angulotransversal do tipo Double
    Private _AnguloLongitudinal As Double         'declaração do campo angulolongitudinal do tipo Double
    Private _FluxoLuminoso As Double              'declaração do campo fluxoluminoso do tipo Double
    Private _Comprimento As Double                'declaração do campo comprimento do tipo Double
    Private _Largura As Double                    'declaração do campo largura do tipo Double
    Public ReadOnly Property Intensidade() As Double  'declaração da propriedade intensidade como somente leitura
        Get
            Intensidade = _Intensidade
        End Get
    End Property
    Public ReadOnly Property Arquivo() As String  'declaração da propriedade arquivo como somente leitura
        Get
            Arquivo = _Arquivo
        End Get
    End Property
    ''' <summary>
    ''' The numeric fields are exposed as text through CStr, which formats with the current culture,
    ''' so 1.5 may read back as "1,5".
    ''' </summary>
    Public ReadOnly Property AnguloTransversal() As String    'declaração da propriedade angulotransversal como somente leitura
        Get
            AnguloTransversal = CStr(_AnguloTransversal)
        End Get
    End Property
    Public ReadOnly Property AnguloLongitudinal() As String    'declaração da propriedade angulolongitudinal como somente leitura
        Get
            AnguloLongitudinal = CStr(_AnguloLongitudinal)
        End Get
    End Property
    ''' <summary>
    ''' FluxoLuminoso, Comprimento and Largura stay 0 until CalcIntensidade has parsed the file at
    ''' least once.
    ''' </summary>
    Public ReadOnly Property FluxoLuminoso() As String         'declaração da propriedade fluxoluminoso como somente leitura
        Get
            FluxoLuminoso = CStr(_FluxoLuminoso)
        End Get
    End Property
    Public ReadOnly Property Comprimento() As String           'declaração da propriedade comprimento como somente leitura
        Get
            Comprimento = CStr(_Comprimento)
        End Get
    End Property
    Public ReadOnly Property Largura() As String               'declaração da propriedade largura como somente leitura
        Get
            Largura = CStr(_Largura)
        End Get
    End Property
    ''' <summary>
    ''' Only stores the path and the angles; the file is not touched here, so a missing or
    ''' unreadable file shows up later as an exception from CalcIntensidade.
    ''' </summary>
    Public Sub New(ByRef arquivo As String, _
                   ByRef anguloLongitudinal As Double, _
                   ByRef anguloTransversal As Double) 'declaração do construtor da classe com os argumentos arquivo, angulolongitudinal, angulotransversal
        _Arquivo = arquivo                         'atribuição do argumento arquivo ao campo arquivo
        _AnguloLongitudinal = anguloLongitudinal   'atribuição do argumento anguloLongitudinal ao campo anguloLongitudinal
        _AnguloTransversal = anguloTransversal     'atribuição do argumento anguloTransversal ao campo anguloTransversal
    End Sub
    Public Function CalcIntensidade() As Double    'declaração do método CalcIntensidade
        Dim I As Double                            'declaração da variável I (double)
        Dim F As Double                            'declaração da variável F (double)
        Dim L As Double                            'declaração da variável L (double)
        Dim C As Double                            'declaração da variável C (double)
        Dim M As Double                            'declaração da variável M (double)
        Dim Di As Integer                          'declaração da variável Di (integer)
        Dim Dj As Integer                          'declaração da variável Dj (integer)
        Dim j As Integer                            'declaração da variável J (integer)
        Dim Lin As Integer                          'declaração da variável Lin (integer)
        Dim l1 As New List(Of Double)               'declaração da variável l1 (lista de double)
        Dim lj1 As New List(Of Double)             'declaração da variável lj1 (lista de double)
        Dim li1 As New List(Of Double)               'declaração da variável li1 (lista de double)
        Dim lj2 As New List(Of Double)               'declaração da variável lj2 (lista de double)
        Dim l3 As New List(Of String)               'declaração da variável l3 (lista de string)
        Dim nr As Integer                          'declaração da variável nr (numero de linhas)
        ' Fallback index of the TILT line when none is found; every later line is addressed
        ' relative to it.
        Dim linhatilt As Integer = 11              'declaração da variável linhatilt e atribuição padrão
        nr = 0                                     'atribuição zero para a variável nr
        Try                                        'início das linhas que serão executadas se não houver erro
            ' The Using blocks dispose both streams even when a read throws, before control
            ' reaches the Catch.
            Using objReader As FileStream = _
                File.OpenRead(_Arquivo)            'declaração da variável objReader (FileStream) e atribuição da leitura do arquivo especificado no método para essa variável
                Using objReaderS As New StreamReader(objReader, _
                    System.Text.Encoding.Default)  'início do bloco de código que em teoria irá ler a string em formato Default
                    Dim linha As String            'declaração da variável linha
                    linha = objReaderS.ReadLine()  'atribuição da primeira linha do arquivo à variável linha
                    ' Reading stops at the first empty line as well as at end of file, so nothing
                    ' after a blank line is loaded into l3.
                    While Not String.IsNullOrEmpty(linha) 'enquanto a variavel linha conter uma linha executar os seguintes comandos
                        ' Guards Substring(0, 4), which throws on lines shorter than four
                        ' characters.
                        If linha.Length >= 4 Then  'se a linha possuir quatro ou mais caracteres executar os comandos abaixo
                            If linha.Substring(0, 4) = "TILT" Then 'se os quatro primeiros caracteres da linha corresponder a string "TILT" executar os comandos abaixo
                                ' nr is zero-based, so linhatilt is the index of the TILT line
                                ' within l3; a later TILT line overwrites an earlier one.
                                linhatilt = nr     'atribuição do valor da linha em que está a string "TILT"
                            End If
                        End If
                        l3.Add(linha)              'adição da linha lida à lista l3
                        linha = objReaderS.ReadLine() 'atribuição da próxima linha à variável linha
                        nr = nr + 1                'incremento de unidade na variável nr
                    End While                      'parada da execução do bloco while
                End Using                          'fim do bloco using
            End Using                               'fim do bloco using
            'Leitura 2ª linha
            Dim lk As String                       'declaração da variável lk (tipo string)
            ' Fields on this line are taken by position; empty fields, left by leading spaces or
            ' long runs of spaces, are dropped by the Split.
            lk = l3(linhatilt + 1)                 'atribuição do conteúdo da variável lk com a linha tilt +1 do arquivo ies
            ' Longer runs are replaced first so that a gap of two to four spaces becomes a single
            ' tab. A gap of five or more spaces yields two tabs, whose empty field the Split drops.
            lk = lk.Replace("    ", chr(9))          'substituição dos 4 espaços por um caracter de tabulação na string dentro da variável lk
            lk = lk.Replace("   ", chr(9))           'substituição dos 3 espaços por um caracter de tabulação na string dentro da variável lk
            lk = lk.Replace("  ", chr(9))            'substituição dos 2 espaços por um caracter de tabulação na string dentro da variável lk
            lk = lk.Replace(" ", chr(9))           'substituição de espaços simples por um caracter de tabulação na string dentro da variável lk
            ' Val accepts only a period as decimal separator, whatever the culture, hence the
            ' comma replacement: "1,5" becomes 1.5 instead of 1.
            C = Val(lk.Split({chr(9)}, StringSplitOptions.RemoveEmptyEntries)(1).Replace(",", ".")) 'atribuição do valor do fluxo luminoso
            M = Val(lk.Split({chr(9)}, StringSplitOptions.RemoveEmptyEntries)(2).Replace(",", ".")) 'atribuição do valor do multiplicador de candela
            ' Di and Dj give the number of values expected in the angle and intensity lists below;
            ' they decide whether continuation lines are read.
            Di = Val(lk.Split({chr(9)}, StringSplitOptions.RemoveEmptyEntries)(3))          'atribuição do valor inicial DI
            Dj = Val(lk.Split({chr(9)}, StringSplitOptions.RemoveEmptyEntries)(4))          'atribuição do valor inicial DJ
            ' Field 7 is the width, stored as _Largura, and field 8 the length, stored as
            ' _Comprimento.
            L = Val(lk.Split({chr(9)}, StringSplitOptions.RemoveEmptyEntries)(8).Replace(",", ".")) 'atribuição do valor L
            F = Val(lk.Split({chr(9)}, StringSplitOptions.RemoveEmptyEntries)(7).Replace(",", ".")) 'atribuição do valor F
            _FluxoLuminoso = C                     'atribuição do valor C ao campo _FluxoLuminoso
            _Comprimento = L                       'atribuição do valor L ao campo _Comprimento
            _Largura = F                           'atribuição do valor F ao campo _Largura
            Dim lj As String                       'declaração da variável lj (tipo String)
            ' The line at linhatilt + 2 is skipped; the first list starts at linhatilt + 3.
            lj = l3(linhatilt + 3)                 'atribuição do conteúdo da string linhatilt + 3 à variável LJ
            lj = lj.Replace("    ", chr(9))          'substituição dos 4 espaços por um caracter de tabulação na string dentro da variável lj
            lj = lj.Replace("   ", chr(9))           'substituição dos 3 espaços por um caracter de tabulação na string dentro da variável lj
            lj = lj.Replace("  ", chr(9))            'substituição dos 2 espaços por um caracter de tabulação na string dentro da variável lj
            lj = lj.Replace(" ", chr(9))             'substituição de espaços simples por um caracter de tabulação na string dentro da variável lj
            Lin = 0                                'atribuição de zero à variável lin
            ' Leading and trailing spaces on this line leave empty fields, which the Split drops.
            For Each Item As String In lj.Split({chr(9)}, StringSplitOptions.RemoveEmptyEntries) 'laço de comando para cada item na string lj separando a partir de tabulação execute os comandos abaixo:
                li1.Add(Val(Item.Replace(",", ".")))       'adição do item à lista li1
                Lin = Lin + 1                      'incremento de unidade na variável lin
            Next                                   'parada da execução do bloco
            Dim ql As Integer                       'declaração da variável ql (tipo Integer)
            ' ql is the offset from the TILT line of the next unread line, and each consumed
            ' continuation line advances it by one.
            ql = 4                                 'atribuição do valor 4 à variável ql
            ' A list may wrap onto further lines. At most two continuation lines are read for each
            ' list, so a list spread over more than three lines is left short and its remaining
            ' lines are read as the next list.
            If li1.Count < Di Then                 'se a quantidade de itens de li1 for menor que di execute os comandos abaixo
                lj = l3(linhatilt + ql)            'atribuição do conteúdo do arquivo à variável lj
                ' Throws on an empty line, and the Catch passes the exception on.
                If lj.Substring(0, 1) = Chr(32) Then 'se o primeiro caracter da string lj for = a "Chr(32)" executar o comando abaixo
                    lj = lj.Substring(1)           'substituição do valor de lj pelo valor atual (sem o primeiro caracter)
                End If
                lj = lj.Replace("    ", chr(9))      'substituição de quatro espaços na string na lj por tabulação
                lj = lj.Replace("   ", chr(9))       'substituição de três espaços na string na lj por tabulação
                lj = lj.Replace("  ", chr(9))       'substituição de dois espaços na string na lj por tabulação
                lj = lj.Replace(" ", chr(9))       'substituição de um espaço na string na lj por tabulação
                Lin = 0                            'atribuição de zero á variável lin
                For Each Item As String In lj.Split({chr(9)}, StringSplitOptions.RemoveEmptyEntries) 'laço de comando para cada item na string lj separando a partir de tabulação execute os comandos abaixo:
                    li1.Add(Val(Item.Replace(",", "."))) 'adição do item à lista li1
                    Lin = Lin + 1                  'incremento de unidade na variável lin
                Next                               'parada da execução do comando for each
                ql = ql + 1                        'incremento de unidade na variável ql
            End If 'fim do bloco
            If li1.Count < Di Then                 'se a quantidade de itens de li1 for menor que di execute os comandos abaixo
                lj = l3(linhatilt + ql)            'atribuição do conteúdo do arquivo à variável lj
                If lj.Substring(0, 1) = Chr(32) Then 'se o primeiro caracter da string lj for = a "Chr(32)" executar o comando abaixo
                    lj = lj.Substring(1)           'substituição do valor de lj pelo valor atual (sem o primeiro caracter)
                End If
                lj = lj.Replace("    ", chr(9))      'substituição de quatro espaços na string na lj por tabulação
                lj = lj.Replace("   ", chr(9))       'substituição de três espaços na string na lj por tabulação
                lj = lj.Replace("  ", chr(9))       'substituição de dois espaços na string na lj por tabulação
                lj = lj.Replace(" ", chr(9))       'substituição de um espaço na string na lj por tabulação
                Lin = 0                            'atribuição de zero á variável lin
                For Each Item As String In lj.Split({chr(9)}, StringSplitOptions.RemoveEmptyEntries) 'laço de comando para cada item na string lj separando a partir de tabulação execute os comandos abaixo:
                    li1.Add(Val(Item.Replace(",", "."))) 'adição do item à lista li1
                    Lin = Lin + 1                  'incremento de unidade na variável lin
                Next                               'parada da execução do comando for each
                ql = ql + 1                        'incremento de unidade na variável ql
            End If 'fim do bloco
            ' The lj1 list begins on the first line after li1 ends, so these blocks must stay in
            ' file order.
            lj = l3(linhatilt + ql)                'atribuição do conteúdo da linha "linhatilt + ql" do arquivo ies à variável lj
            'Leitura das strings de intensidade
            If lj.Substring(0, 1) = Chr(32) Then   'se o primeiro caracter da string lj for = a "Chr(32)" executar o comando abaixo
                lj = lj.Substring(1)               'substituição do valor de lj pelo valor atual (sem o primeiro caracter)
            End If 'fim do bloco
            lj = lj.Replace("    ", chr(9))          'substituição de quatro espaços na string na lj por tabulação
            lj = lj.Replace("   ", chr(9))           'substituição de três espaços na string na lj por tabulação
            lj = lj.Replace("  ", chr(9))           'substituição de dois espaços na string na lj por tabulação
            lj = lj.Replace(" ", chr(9))           'substituição de um espaço na string na lj por tabulação
            ' Removes the empty last field that a trailing space would otherwise produce; on an
            ' empty line Substring(-1) throws, and the Catch passes the exception on.
            If lj.Substring(lj.Length - 1) = chr(9) Then 'se o último caracter da string lj for = a "Chr(9)" executar o comando abaixo
                lj = lj.Substring(0, lj.Length - 1) 'substituição do conteúdo de lj pelo conteúdo atual sem o último caracter
            End If 'fim do bloco
            Lin = 0                                'atribuição de zero à variável lin
            For Each Item As String In lj.Split({chr(9)}, StringSplitOptions.RemoveEmptyEntries) 'laço de comando para cada item na string lj separando a partir de tabulação execute os comandos abaixo:
                lj1.Add(Val(Item.Replace(",", "."))) 'adição do item à lista lj1
                Lin = Lin + 1                      'incremento de unidade na variável lin
            Next                                   'parada da execução do comando for each
            ql = ql + 1                            'incremento de unidade na variável ql
            If lj1.Count < Dj Then                 'se a quantidade de itens de lj1 for menor que dj executar os comando abaixo
                lj = l3(linhatilt + ql)            'atribuição do conteúdo da linha linhatilt + ql de l3 à variável lj
                If lj.Substring(0, 1) = Chr(32) Then 'se o primeiro caracter de lj for = a "Chr(32)" executar os comandos abaixo
                    lj = lj.Substring(1)           'substituição do valor de lj pelo valor atual (sem o primeiro caracter)
                End If 'fim do bloco
                lj = lj.Replace("    ", chr(9))      'substituição de quatro espaços na string na lj por tabulação
                lj = lj.Replace("   ", chr(9))       'substituição de três espaços na string na lj por tabulação
                lj = lj.Replace("  ", chr(9))       'substituição de dois espaços na string na lj por tabulação
                lj = lj.Replace(" ", chr(9))          'substituição de um espaço na string na lj por tabulação
                If lj.Substring(lj.Length - 1) = chr(9) Then 'se o último caracter da string lj for = a "Chr(9)" executar o comando abaixo
                    lj = lj.Substring(0, lj.Length - 1) 'substituição do conteúdo de lj pelo conteúdo atual sem o último caracter
                End If 'fim do bloco
                Lin = 0                                'atribuição de zero à variável lin
                For Each Item As String In lj.Split({chr(9)}, StringSplitOptions.RemoveEmptyEntries) 'laço de comando para cada item na string lj separando a partir de tabulação execute os comandos abaixo:
                    lj1.Add(Val(Item.Replace(",", "."))) 'adição do item à lista lj1
                    Lin = Lin + 1                      'incremento de unidade na variável lin
                Next                                   'parada da execução do comando for each
                ql = ql + 1                        'incremento da variável ql
            End If 'fim do bloco
            If lj1.Count < Dj Then                 'se a quantidade de itens da lj1 for menor que dj executar os comandos abaixo
                lj = l3(linhatilt + ql)            'atribuição do conteúdo da linha linhatilt + ql à lj 
                If lj.Substring(0, 1) = Chr(32) Then 'se o primeiro caracter de lj for = a "Chr(32)" executar os comandos abaixo
                    lj = lj.Substring(1)           'substituição do valor de lj pelo valor atual (sem o primeiro caracter)
                End If 'fim do bloco
                lj = lj.Replace("    ", chr(9))     'substituição de quatro espaços na string na lj por tabulação
                lj = lj.Replace("   ", chr(9))       'substituição de três espaços na string na lj por tabulação
                lj = lj.Replace("  ", chr(9))       'substituição de dois espaços na string na lj por tabulação
                lj = lj.Replace(" ", chr(9))           'substituição de um espaço na string na lj por tabulação
                If lj.Substring(lj.Length - 1) = chr(9) Then 'se o último caracter da string lj for = a "Chr(9)" executar o comando abaixo
                    lj = lj.Substring(0, lj.Length - 1) 'substituição do conteúdo de lj pelo conteúdo atual sem o último caracter
                End If 'fim do bloco
                Lin = 0                            'atribuição de zero à variável lin
                For Each Item As String In lj.Split({chr(9)}, StringSplitOptions.RemoveEmptyEntries) 'laço de comando para cada item na string lj separando a partir de tabulação execute os comandos abaixo:
                    lj1.Add(Val(Item.Replace(",", "."))) 'adição do item à lista lj1
                    Lin = Lin + 1                  'incremento de unidade na variável lin
                Next                           'parada da execução do comando for each
                ql = ql + 1                    'incremento da variável ql
            End If 'fim do bloco
            ' lj2 receives only the first block of intensities, sized against Di; later blocks are
            ' never read, and lj1 takes no part in the lookup.
            lj = l3(linhatilt + ql)            'atribuição do conteúdo da linha linhatilt + ql do arquivo ies à variável lj
            'Leitura ultima linha
            If lj.Substring(0, 1) = Chr(32) Then 'se o primeiro caracter de lj for = a "Chr(32)" executar os comandos abaixo
                lj = lj.Substring(1)               'substituição do valor de lj pelo valor atual (sem o primeiro caracter)
            End If 'fim do bloco
            lj = lj.Replace("    ", chr(9))      'substituição de quatro espaços na string na lj por tabulação
            lj = lj.Replace("   ", chr(9))       'substituição de três espaços na string na lj por tabulação
            lj = lj.Replace("  ", chr(9))       'substituição de dois espaços na string na lj por tabulação
            lj = lj.Replace(" ", chr(9))       'substituição de um espaço na string na lj por tabulação
            If lj.Substring(lj.Length - 1) = chr(9) Then 'se o último caracter da string lj for = a "Chr(9)" executar o comando abaixo
                lj = lj.Substring(0, lj.Length - 1) 'substituição do conteúdo de lj pelo conteúdo atual sem o último caracter
            End If 'fim do bloco
            Lin = 0                                'atribuição de zero à variável lin
            For Each Item As String In lj.Split({chr(9)}, StringSplitOptions.RemoveEmptyEntries) 'laço de comando para cada item na string lj separando a partir de tabulação execute os comandos abaixo:
                lj2.Add(Val(Item.Replace(",", "."))) 'adição do item à lista lj2
                Lin = Lin + 1                      'incremento de unidade na variável lin
            Next                                   'parada da execução do comando for each
            ql = ql + 1                            'incremento da variável ql
            If lj2.Count < Di Then                 'se a quantidade de itens da lj2 for menor que di executar os comandos abaixo
                lj = l3(linhatilt + ql)            'atribuição do conteúdo da linha linhatilt + ql à lj 
                If lj.Substring(0, 1) = Chr(32) Then 'se o primeiro caracter de lj for = a "Chr(32)" executar os comandos abaixo
                    lj = lj.Substring(1)           'substituição do valor de lj pelo valor atual (sem o primeiro caracter)
                End If 'fim do bloco
                lj = lj.Replace("    ", chr(9))      'substituição de quatro espaços na string na lj por tabulação
                lj = lj.Replace("   ", chr(9))       'substituição de três espaços na string na lj por tabulação
                lj = lj.Replace("  ", chr(9))       'substituição de dois espaços na string na lj por tabulação
                lj = lj.Replace(" ", chr(9))                'substituição de um espaço na string na lj por tabulação
                If lj.Substring(lj.Length - 1) = chr(9) Then 'se o último caracter da string lj for = a "Chr(9)" executar o comando abaixo
                    lj = lj.Substring(0, lj.Length - 1) 'substituição do conteúdo de lj pelo conteúdo atual sem o último caracter
                End If 'fim do bloco
                Lin = 0                            'atribuição de zero à variável lin
                For Each Item As String In lj.Split({chr(9)}, StringSplitOptions.RemoveEmptyEntries) 'laço de comando para cada item na string lj separando a partir de tabulação execute os comandos abaixo:
                    lj2.Add(Val(Item.Replace(",", "."))) 'adição do item à lista lj2
                    Lin = Lin + 1                  'incremento de unidade na variável lin
                Next                               'parada da execução do comando for each
                ql = ql + 1                        'incremento de unidade na variável ql
            End If 'fim do bloco
            ' lj2 must end with at least as many values as li1, since both are indexed by the same
            ' j.
            If lj2.Count < Di Then                 'se a quantidade de itens da lj2 for menor que di executar os comandos abaixo
                lj = l3(linhatilt + ql)            'atribuição do conteúdo da linha linhatilt + ql de l3 à variável lj
                If lj.Substring(0, 1) = Chr(32) Then 'se o primeiro caracter de lj for = a "Chr(32)" executar os comandos abaixo
                    lj = lj.Substring(1)           'substituição do valor de lj pelo valor atual (sem o primeiro caracter)
                End If 'fim do bloco
                lj = lj.Replace("    ", chr(9))      'substituição de quatro espaços na string na lj por tabulação
                lj = lj.Replace("   ", chr(9))       'substituição de três espaços na string na lj por tabulação
                lj = lj.Replace("  ", chr(9))       'substituição de dois espaços na string na lj por tabulação
                lj = lj.Replace(" ", chr(9))       'substituição de um espaço na string na lj por tabulação
                If lj.Substring(lj.Length - 1) = chr(9) Then 'se o último caracter da string lj for = a "Chr(9)" executar o comando abaixo
                    lj = lj.Substring(0, lj.Length - 1) 'substituição do conteúdo de lj pelo conteúdo atual sem o último caracter
                End If 'fim do bloco
                Lin = 0                            'atribuição de zero à variável lin
                For Each Item As String In lj.Split({chr(9)}, StringSplitOptions.RemoveEmptyEntries) 'laço de comando para cada item na string lj separando a partir de tabulação execute os comandos abaixo:
                    lj2.Add(Val(Item.Replace(",", "."))) 'adição do item à lista lj2
                    Lin = Lin + 1                  'incremento de unidade na variável lin
                Next                               'parada da execução do comando for each
                ql = ql + 1                        'incremento de unidade na variável ql
            End If 'fim do bloco
            Dim teste As Boolean                   'declaração da variável teste (tipo boolean)
            teste = True 'atribuição do valor boolean True à variável teste
            'LOOPING para o calculo da intensidade conforme angulos informados
            For j = 0 To li1.Count - 1             'para j de zero até a quantidade de itens de li1 menos um executar os seguintes comandos
                If teste = True Then               'se a variável teste for = a verdadeiro executar os comandos abaixo
                    Select Case j                  'inicio da determinação de casos da variável j 
                        Case 0                         'caso j for igual a zero executar os seguintes comandos
                            ' An angle at or below the first listed angle takes the first
                            ' intensity, with no extrapolation.
                            If _AnguloLongitudinal <= li1(j) Then 'se o angulo longitudinal for menor ou igual ao plano angular longitudinal executar os comandos abaixo
                                I = lj2(j)           'atribuição do valor de lj2 de acordo com o plano angular de j à variável I
                                teste = False          'atribuição do valor boolean False para a variável teste
                            End If 'fim do bloco
                        ' An angle at or beyond the last listed angle takes the last intensity,
                        ' and one between the last two angles is interpolated. Select Case tests
                        ' Case 0 first, so with a single angle only that branch runs.
                        Case li1.Count - 1             'caso j for igual à contagem de itens de li1 -1 executar os seguintes comandos
                            If _AnguloLongitudinal >= li1(j) Then 'se o angulo longitudinal for maior ou igual ao plano angular longitudinal executar os comandos abaixo
                                I = lj2(j)             'atribuição do valor de lj2 de acordo com o plano angular de j à variável I
                                teste = False          'atribuição do valor boolean False para a variável teste
                            ElseIf _AnguloLongitudinal > li1(j - 1) Then 'senão, se o angulo longitudinal estiver entre os dois últimos planos angulares
                                I = lj2(j - 1) + (lj2(j) - lj2(j - 1)) * (_AnguloLongitudinal - li1(j - 1)) / (li1(j) - li1(j - 1)) 'atribuição do valor de lj2 interpolado entre os dois últimos planos angulares à variável I
                            End If 'fim do bloco
                        Case Else                      'para os demais casos executar os seguintes comandos
                            If _AnguloLongitudinal = li1(j) Then 'se o angulo longitudinal for igual ao plano angular longitudinal executar os comandos abaixo
                                I = lj2(j)             'atribuição do valor de lj2 de acordo com o plano angular de j à variável I
                            Else 'se não executar os seguintes comandos
                                ' The bounds are strict, so an angle equal to a listed value is
                                ' handled by the equality branch above.
                                If _AnguloLongitudinal > li1(j - 1) And _AnguloLongitudinal < li1(j) Then 'se o angulo longitudinal for maior que o plano angular longitudinal de j - 1 e menor que o plano angular longitudinal executar os comandos abaixo
                                    If li1(j) <> li1(j - 1) Then 'se o valor do plano angular longitudinal de j for diferente do plano angular longitudinal de j - 1 executar os comandos abaixo
                                        ' Linear interpolation between the two bracketing angles.
                                        ' Example: angles 10 and 20 with intensities 200 and 100,
                                        ' asked at 15, give 200 + (100 − 200) × 5 / 10 = 150.
                                        I = lj2(j - 1) + (lj2(j) - lj2(j - 1)) _
                                            * (_AnguloLongitudinal - li1(j - 1)) _
                                            / (li1(j) - li1(j - 1))   'atribuição do valor de lj2 interpolado de acordo com o plano angular de j à variável I
                                        teste = False  'atribuição do valor boolean False para a variável teste
                                    Else 'se não executar os seguintes comandos
                                        I = li1(j)     'atribuição do valor do plano angular longitudinal de j à variável I
                                        teste = False  'atribuição do valor boolean False para a variável teste
                                    End If 'fim do bloco
                                End If 'fim do bloco
                            End If 'fim do bloco 
                    End Select                         'fim da determinação de casos da variável j
                End If 'fim do bloco
            Next 'fim do bloco
            I = I * M                              'aplicação do multiplicador de candela à intensidade
        Catch 'início das linhas que serão executadas se existir algum erro no bloco
            Throw                                  'repasse do erro a quem chamou o método
        End Try 'parada da execução desse bloco quando executado
        _Intensidade = I                           'atribuição do valor da intensidade ao campo _Intensidade
        Return I                                   'função que retorna o valor da intensidade
    End Function 'indicação de conclusão da declaração desse método
End Class
