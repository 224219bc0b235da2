' At load, the form acts on the command-line text. Each recognised keyword except LuminaCad reads
' its request from a text file in the application folder, does its work and writes a response file
' next to it. The calculation keywords turn a point's geometry into a vertical angle, take an
' intensity for that angle from an IES object and scale it. The search keywords query the
' LUMINACAD table through a Conexao connection. Every branch except LuminaCad ends by rewriting
' cancel.cfg to "0" and pause.cfg to "1", and the form then closes without staying open.
Imports System.Data
Imports System.Data.SqlClient
Imports System.IO
Imports System.Data.SqlServerCe

Public Class FormIni

    Private Sub FormIni_Load(sender As Object, e As EventArgs) Handles Me.Load

        ' Command() returns the whole argument string, so the match is exact and case-sensitive.
        ' Extra arguments or different casing match no branch, and the form just closes.
        If Command() = "LuminaCad" Then
            LumForm.ShowDialog()
        End If
        If Command() = "CalcPonto" Then
            Dim arquivo As String
            Dim CoefAltura As Double
            Dim CoefLargura As Double
            Dim Altu As Double
            Dim ProfRet As Double
            Dim Inten As Double
            Dim FP As Double
            ' CalcPonto.txt must hold seven lines in this order: IES file name, CoefAltura,
            ' CoefLargura, Altu, ProfRet, Inten, FP. Val yields 0 for a blank or non-numeric line
            ' instead of throwing.
            Using fs As FileStream = File.OpenRead(My.Application.Info.DirectoryPath & "\CalcPonto.txt")
                Using sr As New System.IO.StreamReader(fs)
                    arquivo = sr.ReadLine()
                    CoefAltura = Val(sr.ReadLine())
                    CoefLargura = Val(sr.ReadLine())
                    Altu = Val(sr.ReadLine())
                    ProfRet = Val(sr.ReadLine())
                    Inten = Val(sr.ReadLine())
                    FP = Val(sr.ReadLine())
                End Using
            End Using
            ' The file name from the request is relative and is resolved under the IES subfolder
            ' of the application directory.
            arquivo = My.Application.Info.DirectoryPath & "\IES\" & arquivo
            Dim radD As Double
            ' The angle is the arctangent of CoefAltura over the height difference Altu - ProfRet;
            ' for example, 3 / (3 - 0) gives 0.785 rad. If Altu equals ProfRet, Double division
            ' does not throw, so a non-finite value flows through to the response.
            radD = Math.Atan(CoefAltura / (Altu - ProfRet))
            Dim degG As Double
            ' 0.785 rad becomes 45°. Abs folds a negative offset or a negative height difference
            ' onto the same positive angle.
            degG = Math.Abs(radD * 180 / Math.PI)

            Dim fotIES As IES
            Dim intensidadeMede As Double
            ' The IES object receives the full path, the vertical angle in degrees and 0 as its
            ' third argument, and CalcIntensidade supplies the intensity used in the formula
            ' below.
            fotIES = New IES(arquivo, degG, 0)
            intensidadeMede = fotIES.CalcIntensidade()

            Dim dirDIVIDEpeloNumeroPontos As Double

            ' The intensity is scaled by 0.5, Inten and FP, multiplied by cos³ of the angle and
            ' divided by the squared height. For example, with intensity 1000, Inten = FP = 1, 45°
            ' and a height of 3: 1000 × 0.3536 / 9 = 39.28, and half of that is 19.64.
            dirDIVIDEpeloNumeroPontos = (0.5) * Inten * FP * intensidadeMede * (Math.Cos(radD)) * (Math.Cos(radD)) * (Math.Cos(radD)) / ((Altu - ProfRet) * (Altu - ProfRet))

            ' Append is False, so each run overwrites the previous answer. The number is written
            ' with the current culture's formatting, so the decimal separator depends on the
            ' machine.
            Using RespostaCalcPonto As New StreamWriter(My.Application.Info.DirectoryPath & "\RespostaCalcPonto.txt", False, System.Text.Encoding.Default)
                RespostaCalcPonto.Write(dirDIVIDEpeloNumeroPontos)
                RespostaCalcPonto.WriteLine()
                RespostaCalcPonto.Close()
            End Using
            ' The same reset ends every completed branch. FileSystemObject is late-bound through
            ' COM, and CreateTextFile with True overwrites any existing file.
            Dim arquivoCancel As String
            arquivoCancel = My.Application.Info.DirectoryPath & "\cancel.cfg"
            Dim FSO As Object
            FSO = CreateObject("Scripting.FileSystemObject")
            Dim Fc1 = FSO.CreateTextFile(arquivoCancel, True)
            Fc1.WriteLine("0")
            Fc1.Close()

            Dim arquivoPause As String
            arquivoPause = My.Application.Info.DirectoryPath & "\pause.cfg"
            Dim Fc2 = FSO.CreateTextFile(arquivoPause, True)
            Fc2.WriteLine("1")
            Fc2.Close()
        End If


        If Command() = "CalcPontoLote" Then
            Dim arquivo As String
            Dim arquivoIES As String
            Dim arquivoQuebrado As String()
            Dim nomePonto As String
            Dim pontoX As String
            Dim CoefAltura As Double
            Dim CoefLargura As Double
            Dim Altu As Double
            Dim ProfRet As Double
            Dim Inten As Double
            Dim FP As Double
            ' pontosI.cfg is truncated before the input is read, so if CalcPontoLote.txt is
            ' missing or malformed the output is left empty.
            Using write As New System.IO.StreamWriter(My.Application.Info.DirectoryPath & "\pontosI.cfg", False, System.Text.Encoding.Default)
                Using fs As FileStream = File.OpenRead(My.Application.Info.DirectoryPath & "\CalcPontoLote.txt")
                    Using sr As New System.IO.StreamReader(fs)
                        ' Only the first line is read. It must hold nine semicolon-separated
                        ' fields (name;x;CoefAltura;CoefLargura;Altu;ProfRet;Inten;FP;IES file),
                        ' for example "P1;2.5;3;0;3;0;1;0.8;a.ies"; fewer fields throw when
                        ' indexed.
                        arquivo = sr.ReadLine()
                        arquivoQuebrado = arquivo.Split(";"c)
                        nomePonto = arquivoQuebrado(0)
                        pontoX = arquivoQuebrado(1)
                        CoefAltura = Val(arquivoQuebrado(2))
                        CoefLargura = Val(arquivoQuebrado(3))
                        Altu = Val(arquivoQuebrado(4))
                        ProfRet = Val(arquivoQuebrado(5))
                        Inten = Val(arquivoQuebrado(6))
                        FP = Val(arquivoQuebrado(7))
                        arquivoIES = arquivoQuebrado(8)
                        arquivoIES = My.Application.Info.DirectoryPath & "\IES\" & arquivoIES
                        ' The angle and the scaled value are computed exactly as in the CalcPonto
                        ' branch, using the fields split from the line.
                        Dim radD As Double
                        radD = Math.Atan(CoefAltura / (Altu - ProfRet))
                        Dim degG As Double
                        degG = Math.Abs(radD * 180 / Math.PI)
                        Dim fotIES As IES
                        Dim intensidadeMede As Double
                        fotIES = New IES(arquivoIES, degG, 0)
                        intensidadeMede = fotIES.CalcIntensidade()
                        Dim dirDIVIDEpeloNumeroPontos As Double

                        dirDIVIDEpeloNumeroPontos = (0.5) * Inten * FP * intensidadeMede * (Math.Cos(radD)) * (Math.Cos(radD)) * (Math.Cos(radD)) / ((Altu - ProfRet) * (Altu - ProfRet))

                        ' Output format is name;x;value, with the value formatted by ToString in
                        ' the current culture.
                        write.Write(nomePonto & ";" & pontoX & ";" & dirDIVIDEpeloNumeroPontos.ToString())
                        write.WriteLine()

                    End Using
                    write.Close()
                End Using
            End Using

            Dim arquivoCancel As String
            arquivoCancel = My.Application.Info.DirectoryPath & "\cancel.cfg"
            Dim FSO As Object
            FSO = CreateObject("Scripting.FileSystemObject")
            Dim Fc1 = FSO.CreateTextFile(arquivoCancel, True)
            Fc1.WriteLine("0")
            Fc1.Close()

            Dim arquivoPause As String
            arquivoPause = My.Application.Info.DirectoryPath & "\pause.cfg"
            Dim Fc2 = FSO.CreateTextFile(arquivoPause, True)
            Fc2.WriteLine("1")
            Fc2.Close()
        End If

        ' The name to look up is the first line of BuscaDesc.txt, read with the system default
        ' encoding. An empty file gives Nothing, which is sent to the query as an empty string.
        If Command() = "BUSCADESC" Then
            Dim arquivo As String
            arquivo = ""
            Using fs As FileStream = File.OpenRead(My.Application.Info.DirectoryPath & "\BuscaDesc.txt")
                Using sr As New System.IO.StreamReader(fs, System.Text.Encoding.Default)
                    arquivo = sr.ReadLine()
                End Using
            End Using

            ' The connection comes from Conexao and is opened only when it is closed, so an
            ' already-open connection is reused.
            Dim conexao As New Conexao
            If (conexao.conn.State = ConnectionState.Closed) Then
                conexao.conn.Open()

            End If

            Dim desc As String
            Dim def As Double

            desc = ""
            def = 0

            Dim comando2 As SqlCeCommand
            Dim query As String

            ' The name is bound as a parameter rather than concatenated into the SQL text.
            query = "Select DESCRICAO FROM LUMINACAD where NOME=@nome"


            Using RespostaBuscaDesc As New StreamWriter(My.Application.Info.DirectoryPath & "\RespostaBuscaDesc.txt", False, System.Text.Encoding.Default)

                comando2 = New SqlCeCommand(query, conexao.conn)
                comando2.Parameters.AddWithValue("@nome", If(arquivo, ""))

                Dim reader As SqlCeDataReader = comando2.ExecuteReader()


                ' Each matching row writes one "name;description" line, and no match leaves the
                ' response empty. desc is not reset per row, so a NULL description repeats the
                ' previous row's text, or is blank on the first row.
                While reader.Read()
                    If System.DBNull.Value.Equals(reader(0)) Then
                    Else
                        desc = reader(0)
                    End If
                    RespostaBuscaDesc.Write(arquivo & ";" & desc)
                    RespostaBuscaDesc.WriteLine()
                End While
                reader.Close()

                ' The reader is closed before the connection, and both close inside the Using so
                ' the response is complete before the flag files are written.
                conexao.conn.close()
                RespostaBuscaDesc.Close()
            End Using

            Dim arquivoCancel As String
            arquivoCancel = My.Application.Info.DirectoryPath & "\cancel.cfg"
            Dim FSO As Object
            FSO = CreateObject("Scripting.FileSystemObject")
            Dim Fc1 = FSO.CreateTextFile(arquivoCancel, True)
            Fc1.WriteLine("0")
            Fc1.Close()

            Dim arquivoPause As String
            arquivoPause = My.Application.Info.DirectoryPath & "\pause.cfg"
            Dim Fc2 = FSO.CreateTextFile(arquivoPause, True)
            Fc2.WriteLine("1")
            Fc2.Close()

        End If

        ' This branch mirrors BUSCADESC but reads from BuscaFoto.txt and writes only the FOTO
        ' value, one line per matching row.
        If Command() = "BUSCAFOTO" Then
            Dim arquivo As String
            arquivo = ""
            Using fs As FileStream = File.OpenRead(My.Application.Info.DirectoryPath & "\BuscaFoto.txt")
                Using sr As New System.IO.StreamReader(fs, System.Text.Encoding.Default)
                    arquivo = sr.ReadLine()
                End Using
            End Using

            Dim conexao As New Conexao
            If (conexao.conn.State = ConnectionState.Closed) Then
                conexao.conn.Open()

            End If

            Dim foto As String
            Dim def As Double

            foto = ""
            def = 0

            Dim comando2 As SqlCeCommand
            Dim query As String

            query = "Select FOTO FROM LUMINACAD where NOME=@nome"


            Using RespostaBuscaFoto As New StreamWriter(My.Application.Info.DirectoryPath & "\RespostaBuscaFoto.txt", False, System.Text.Encoding.Default)

                comando2 = New SqlCeCommand(query, conexao.conn)
                comando2.Parameters.AddWithValue("@nome", If(arquivo, ""))

                Dim reader As SqlCeDataReader = comando2.ExecuteReader()


                While reader.Read()
                    ' A NULL FOTO keeps the previous row's value, because foto is set only once
                    ' before the loop.
                    If Not System.DBNull.Value.Equals(reader(0)) Then
                        foto = reader(0)
                    End If

                    RespostaBuscaFoto.Write(foto)
                    RespostaBuscaFoto.WriteLine()
                End While
                reader.Close()

                conexao.conn.close()
                RespostaBuscaFoto.Close()
            End Using

            Dim arquivoCancel As String
            arquivoCancel = My.Application.Info.DirectoryPath & "\cancel.cfg"
            Dim FSO As Object
            FSO = CreateObject("Scripting.FileSystemObject")
            Dim Fc1 = FSO.CreateTextFile(arquivoCancel, True)
            Fc1.WriteLine("0")
            Fc1.Close()

            Dim arquivoPause As String
            arquivoPause = My.Application.Info.DirectoryPath & "\pause.cfg"
            Dim Fc2 = FSO.CreateTextFile(arquivoPause, True)
            Fc2.WriteLine("1")
            Fc2.Close()

        End If
        ' No request file is read here. Every row of LUMINACAD is listed.
        If Command() = "BUSCATUDO" Then


            Dim conexao As New Conexao
            If (conexao.conn.State = ConnectionState.Closed) Then
                conexao.conn.Open()

            End If

            Dim nome As String
            Dim desc As String
            Dim def As Double

            nome = ""
            desc = ""
            def = 0

            Dim comando2 As SqlCeCommand
            Dim query As String

            ' The IES column is read into desc; that variable only stages the second field.
            query = "Select NOME, IES FROM LUMINACAD"


            Using RespostaBuscaTudo As New StreamWriter(My.Application.Info.DirectoryPath & "\RespostaBuscaTudo.txt", False, System.Text.Encoding.Default)

                comando2 = New SqlCeCommand(query, conexao.conn)

                Dim reader As SqlCeDataReader = comando2.ExecuteReader()


                While reader.Read()
                    If Not System.DBNull.Value.Equals(reader(0)) Then
                        nome = reader(0)
                    End If
                    If Not System.DBNull.Value.Equals(reader(1)) Then
                        desc = reader(1)
                    End If


                    ' Each row produces two lines, first NOME and then IES, so a reader of the
                    ' response must consume them in pairs. A NULL in either column repeats the
                    ' value from the previous row.
                    RespostaBuscaTudo.Write(nome)
                    RespostaBuscaTudo.WriteLine()
                    RespostaBuscaTudo.Write(desc)
                    RespostaBuscaTudo.WriteLine()

                End While
                reader.Close()

                conexao.conn.close()
                RespostaBuscaTudo.Close()
            End Using

            Dim arquivoCancel As String
            arquivoCancel = My.Application.Info.DirectoryPath & "\cancel.cfg"
            Dim FSO As Object
            FSO = CreateObject("Scripting.FileSystemObject")
            Dim Fc1 = FSO.CreateTextFile(arquivoCancel, True)
            Fc1.WriteLine("0")
            Fc1.Close()

            Dim arquivoPause As String
            arquivoPause = My.Application.Info.DirectoryPath & "\pause.cfg"
            Dim Fc2 = FSO.CreateTextFile(arquivoPause, True)
            Fc2.WriteLine("1")
            Fc2.Close()

        End If

        ' Whichever branch ran, or none, the form hides and closes inside Load, so the run ends
        ' without leaving the window open.
        Me.Hide()
        Me.Close()

    End Sub

End Class
