' Handles the confirm button of a luminaire form. It checks that the code typed in CbCod is not
' already paired with a different luminaire in lums.cfg, reads the numeric fields, and builds an
' IES object from the file named by the selected grid row. It then writes the results into a set
' of cfg files beside the executable and closes the form. If validation fails, it shows a message
' and jumps to the label cod at the end, so no file is written and the form stays open. The cfg
' files are written in a fixed order, with pause.cfg last.
Partial Public Class LumForm
    Inherits System.Windows.Forms.Form

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim arq As Object
        Dim fArq As Object
        Dim fs As Object, file As Object, fileOpen As Object
        Dim Obj As IES
        Dim arquivo As String
        Dim Pd As Double
        Dim AlturaMtd As Double
        Dim AlturaSusp As Double
        Dim llf As Double
        Dim reflCoef As Double
        Dim x As String, codbase As String
        Dim baseLum(1000) As String
        Dim codLum(1000) As String
        'le o cod das luminarias
        fs = CreateObject("Scripting.FileSystemObject")
        file = fs.GetFile(My.Application.Info.DirectoryPath & "\lums.cfg")
        fileOpen = file.OpenAsTextStream
        Dim icodbase As Integer = 1 'posição do cód na text box
        baseLum(0) = ""
        codLum(0) = ""
        'le o codigo no arquivo e faz o split, armazenando o cod da lum e o cod do base
        Try
            ' Reads at most 1000 lines into slots 1 to 1000, splitting each at ';' into base code
            ' and luminaire code. Slots past the end of the file become empty, and lines beyond
            ' 1000 are ignored. A line without ';' throws after Finally closes the stream.
            For icodbase = 1 To 1000
                If Not fileOpen.atendofstream Then
                    x = fileOpen.readLine()
                    baseLum(icodbase) = x.Split(";")(0)
                    codLum(icodbase) = x.Split(";")(1)
                Else
                    baseLum(icodbase) = ""
                    codLum(icodbase) = ""
                End If
            Next
        Finally
            fileOpen.Close()
        End Try
        ' verifica se o cod já foi utilizado, ou seja, o cod já está no arquivo...
        codbase = CbCod.Text
        If codbase <> "" Then
            ' Contains and IndexOf find the first slot holding this luminaire code. If that slot's
            ' base code matches cell 1 of the selected row, the code is accepted, so saving the
            ' same luminaire again is allowed.
            If codLum.Contains(codbase) Then
                Dim x1 As Integer = Array.IndexOf(codLum, codbase) 'retorna o indice
                Dim xCodBase As String = baseLum(x1)
                'se o codBase já está gravado e está diferente do cod da lum da dataGrid...
                'o cód utilizado está em outra luminária.
                If xCodBase <> DgLumResult.CurrentRow.Cells.Item(1).Value Then
                    MsgBox("Código utilizado em outra luminária. Digite um outro código.")
                    GoTo cod
                End If
            End If
        Else
            MsgBox("o código não pode ficar em branco.")
            GoTo cod
        End If
        ' Val ignores the locale and stops at the first character it cannot parse, so the decimal
        ' comma is turned into a dot first. For example, "2,5" gives 2.5, whereas Val("2,5") alone
        ' would give 2. Empty text gives 0.
        Pd = Val(TxPd.Text.Replace(",", "."))
        AlturaMtd = Val(TxPlanoTrab.Text.Replace(",", "."))
        AlturaSusp = Val(TxAltSusp.Text.Replace(",", "."))
        llf = Val(TbLlf.Text.Replace(",", "."))
        reflCoef = Val(TbReflCoef.Text.Replace(",", "."))
        ' Cell 0 of the selected row holds the file name without its extension, which is looked up
        ' in the IES folder.
        arquivo = My.Application.Info.DirectoryPath & "\IES\" & DgLumResult.CurrentRow.Cells.Item(0).Value & ".ies"
        Obj = New IES(arquivo, 0, 0)
        Obj.CalcIntensidade()

        ''grava os valores no arquivo inserirPerfil.cfg
        fArq = My.Application.Info.DirectoryPath & "\inserirPerfil.cfg"
        fs = CreateObject("Scripting.FileSystemObject")
        ' CreateTextFile with True overwrites any earlier file. Each value sits on a fixed line,
        ' so reordering, adding or removing a WriteLine shifts every later value for whatever
        ' reads this file.
        arq = fs.CreateTextFile(fArq, True)
        arq.WriteLine("OK")
        arq.WriteLine(DgLumResult.CurrentRow.Cells.Item(1).Value)
        arq.WriteLine(DgLumResult.CurrentRow.Cells.Item(0).Value & ".ies")
        arq.WriteLine(Obj.Comprimento)
        arq.WriteLine(Obj.Largura)
        arq.WriteLine(Pd)
        arq.WriteLine(AlturaMtd)
        arq.WriteLine(llf)
        arq.WriteLine(reflCoef)
        arq.WriteLine(CbCod.Text)
        arq.WriteLine(AlturaSusp)
        arq.WriteLine(CbCor.Text)
        arq.WriteLine(CbIP.Text)
        arq.WriteLine(CbDimer.Text)
        arq.WriteLine(CbTensao.Text)
        arq.WriteLine(CbCabo.Text)
        arq.WriteLine(CbComprCabo.Text)
        arq.WriteLine("")
        arq.WriteLine(CbGarantia.Text)
        arq.WriteLine(TbObs.Text)
        arq.WriteLine(TbCoresp.Text)
        arq.Close()
        ''grava informações no arquivo pontos.cfg
        fArq = My.Application.Info.DirectoryPath & "\pontos.cfg"
        fs = CreateObject("Scripting.FileSystemObject")
        arq = fs.CreateTextFile(fArq, True)
        ' pontos.cfg is reset to a single empty line.
        arq.WriteLine("")
        arq.Close()
        ''grava 0 no arquivo cancel.cfg
        fArq = My.Application.Info.DirectoryPath & "\cancel.cfg"
        fs = CreateObject("Scripting.FileSystemObject")
        arq = fs.CreateTextFile(fArq, True)
        arq.WriteLine("0")
        arq.Close()

        'grava 0 no arquivo preview.cfg
        fArq = My.Application.Info.DirectoryPath & "\preview.cfg"
        fs = CreateObject("Scripting.FileSystemObject")
        arq = fs.CreateTextFile(fArq, True)
        arq.WriteLine("0")
        arq.Close()
        'grava resposta.cfg
        fArq = My.Application.Info.DirectoryPath & "\resposta.cfg"
        fs = CreateObject("Scripting.FileSystemObject")
        arq = fs.CreateTextFile(fArq, True)
        ' Uses the same overwrite pattern. The form's compAmb and largAmb and grid cell 12 are
        ' written alongside values shared with inserirPerfil.cfg, in a different line order.
        arq.WriteLine("CANCEL")
        arq.WriteLine(TbLin.Text)
        arq.WriteLine(TbCol.Text)
        arq.WriteLine(0)
        arq.WriteLine(0)
        arq.WriteLine(TxComp.Text)
        arq.WriteLine(TxLarg.Text)
        arq.WriteLine(compAmb)
        arq.WriteLine(largAmb)
        arq.WriteLine(DgLumResult.CurrentRow.Cells.Item(1).Value)
        arq.WriteLine("-")
        arq.WriteLine(Pd)
        arq.WriteLine(AlturaMtd)
        arq.WriteLine(llf)
        arq.WriteLine(reflCoef)
        arq.WriteLine(DgLumResult.CurrentRow.Cells.Item(0).Value & ".ies")
        arq.WriteLine(DgLumResult.CurrentRow.Cells.Item(12).Value)
        arq.WriteLine(CbCod.Text)
        arq.WriteLine(AlturaSusp)
        arq.WriteLine(CbCor.Text)
        arq.WriteLine(CbIP.Text)
        arq.WriteLine(CbDimer.Text)
        arq.WriteLine(CbTensao.Text)
        arq.WriteLine(CbCabo.Text)
        arq.WriteLine(CbComprCabo.Text)
        arq.WriteLine("")
        arq.WriteLine(CbGarantia.Text)
        arq.WriteLine(TbObs.Text)
        arq.WriteLine(TbCoresp.Text)
        arq.Close()


        'grava 1 no final do codigo
        fArq = My.Application.Info.DirectoryPath & "\pause.cfg"
        fs = CreateObject("Scripting.FileSystemObject")
        arq = fs.CreateTextFile(fArq, True)
        arq.WriteLine("1")
        arq.Close()

        ' Reached only when validation passed; the cod label below is the exit taken when
        ' validation fails.
        Me.Close()
cod:

    End Sub

End Class
