' Checks the luminaire code typed by the user against the code table in lums.cfg, computes the
' selected IES photometry, then writes a series of .cfg files in the application folder and closes
' the form. The flow is: read lums.cfg into two parallel arrays, stop on a blank or already-used
' code, parse the numeric fields, and compute the IES data. It then writes inserir.cfg with the
' luminaire description, resets pontos.cfg, cancel.cfg and preview.cfg, writes resposta.cfg with
' the room and calculation data, and writes pause.cfg last.
Imports System.Drawing.Imaging

Partial Public Class LumForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Button1 and Button2 both run this same handler.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click, Button1.Click
        ' Slot 0 stays empty and slots 1 to 1000 hold one lums.cfg line each, so any line after
        ' the 1000th is never read.
        Dim baseLum(1000) As String 'Ler Todos os arquivos já inseridos
        Dim codLum(1000) As String
        Dim fs As Object, f1 As Object, ts As Object
        Dim i As Integer
        Dim tmp As String
        Dim A As Object
        Dim Pd, planotrab, AltSusp, Llfparc, reflcoef As Double 'dados ./lums.cfg"

        Dim iIES As IES
        Dim arquivo As String
        Dim codbase As String
        Dim Cod2 As String

        'Carrega dados do banco de dados para o arquivo ".\inserir.cfg"
        'Verificando se já existe código inserido com este código

        fs = CreateObject("Scripting.FileSystemObject")
        f1 = fs.GetFile(My.Application.Info.DirectoryPath & "\lums.cfg")
        ts = f1.OpenAsTextStream
        i = 1
        baseLum(0) = ""
        codLum(0) = ""

        Try
            ' Each line is split on ';' into the base id (field 0) and the code (field 1). Slots
            ' past the end of the file are set to "". The Finally block closes the stream even if
            ' a read or split throws.
            For i = 1 To 1000
                If (Not ts.atendofstream) Then
                    tmp = ts.readLine
                    baseLum(i) = tmp.Split(";")(0)
                    codLum(i) = tmp.Split(";")(1)
                Else
                    baseLum(i) = ""
                    codLum(i) = ""
                End If
            Next
        Finally
            ts.Close()
        End Try

        codbase = CbCod.Text

        If (codbase <> "") Then
            ' Example: if CbCod holds "L10" and lums.cfg has the line "123;L10", ww points to that
            ' slot and Cod2 is "123". Insertion goes on only if column 1 of the selected row is
            ' also "123". IndexOf takes the first match.
            If (codLum.Contains(codbase)) Then
                Dim ww As Integer = Array.IndexOf(codLum, codbase)
                Cod2 = baseLum(ww)
                If (Cod2 <> DgLumResult.CurrentRow.Cells(1).Value) Then
                    MsgBox("Código utilizado em outra luminária. Digite um outro código.")
                    Exit Sub
                End If
            End If
        Else
            MsgBox("o código não pode ficar em branco.")
            Exit Sub
        End If

        ' Commas become dots because Val only reads '.' as a decimal point, so "2,5" gives 2.5
        ' instead of stopping at the comma and giving 2.
        Pd = Val(TxPd.Text.Replace(",", "."))
        planotrab = Val(TxPlanoTrab.Text.Replace(",", "."))
        AltSusp = Val(TxAltSusp.Text.Replace(",", "."))
        Llfparc = Val(TbLlf.Text.Replace(",", "."))
        reflcoef = Val(TbReflCoef.Text.Replace(",", "."))

        'Calcula a luminaria

        arquivo = (My.Application.Info.DirectoryPath & "\IES\" & DgLumResult.CurrentRow.Cells(0).Value & ".ies")
        ' The IES path is built from column 0 of the selected row. CalcIntensidade runs before
        ' Comprimento and Largura are written below.
        iIES = New IES(arquivo, 0, 0)

        iIES.CalcIntensidade()

        'Coloca linha com descricao do arquivo a ser inserido
        A = (My.Application.Info.DirectoryPath & "\inserir.cfg")
        fs = CreateObject("Scripting.FileSystemObject")
        ' Passing True to CreateTextFile overwrites any existing file.
        f1 = fs.CreateTextFile(A, True)

        ' The fields carry no labels and are identified only by position, so adding or moving a
        ' line shifts every field after it.
        f1.WriteLine("OK")
        f1.WriteLine(DgLumResult.CurrentRow.Cells(1).Value)
        f1.WriteLine(DgLumResult.CurrentRow.Cells(0).Value & ".ies")
        f1.WriteLine(iIES.Comprimento)
        f1.WriteLine(iIES.Largura)
        f1.WriteLine(Pd)
        f1.WriteLine(planotrab)
        f1.WriteLine(Llfparc)
        f1.WriteLine(reflcoef)
        f1.WriteLine(CbCod.Text)
        f1.WriteLine(AltSusp)
        f1.WriteLine(CbCor.Text)
        f1.WriteLine(CbIP.Text)
        f1.WriteLine(CbDimer.Text)
        f1.WriteLine(CbTensao.Text)
        f1.WriteLine(CbCabo.Text)
        f1.WriteLine(CbComprCabo.Text)
        ' This blank line takes up a position of its own in the sequence, ahead of the guarantee
        ' text.
        f1.WriteLine("")

        f1.WriteLine(CbGarantia.Text)
        f1.WriteLine(TbObs.Text)
        f1.WriteLine(TbCoresp.Text)

        f1.Close()
        'colocar linha para fornecer o numero de pontos do lado curto do recinto

        A = (My.Application.Info.DirectoryPath & "\pontos.cfg")
        fs = CreateObject("Scripting.FileSystemObject")
        f1 = fs.CreateTextFile(A, True)
        f1.WriteLine("")
        f1.Close()

        'colocar linha com reset do programa
        A = (My.Application.Info.DirectoryPath & "\cancel.cfg")
        fs = CreateObject("Scripting.FileSystemObject")
        f1 = fs.CreateTextFile(A, True)
        f1.WriteLine("0")
        f1.Close()

        A = (My.Application.Info.DirectoryPath & "\preview.cfg")
        fs = CreateObject("Scripting.FileSystemObject")
        f1 = fs.CreateTextFile(A, True)
        f1.WriteLine("0")
        f1.Close()

        A = (My.Application.Info.DirectoryPath & "\resposta.cfg")
        fs = CreateObject("Scripting.FileSystemObject")
        f1 = fs.CreateTextFile(A, True)
        f1.WriteLine("CANCEL")
        f1.WriteLine(TbLin.Text)
        f1.WriteLine(TbCol.Text)
        f1.WriteLine(0) 'tipo do pto
        f1.WriteLine(0) 'retangular
        f1.WriteLine(TxComp.Text)
        f1.WriteLine(TxLarg.Text)
        f1.WriteLine(compAmb)
        f1.WriteLine(largAmb)
        'pegar do banco de dados
        f1.WriteLine(DgLumResult.CurrentRow.Cells(1).Value)  'id_banco de dados
        f1.WriteLine("-")
        f1.WriteLine(Pd)
        f1.WriteLine(planotrab)
        f1.WriteLine(Llfparc)

        f1.WriteLine(reflcoef)

        'Coloca linha com ies do arquivo a ser calculado
        f1.WriteLine(DgLumResult.CurrentRow.Cells(0).Value & ".ies")

        ' Column 12 of the selected row goes between the IES file name and the code.
        f1.WriteLine(DgLumResult.CurrentRow.Cells(12).Value)
        f1.WriteLine(CbCod.Text)
        f1.WriteLine(AltSusp)
        f1.Close()

        'colocar linha com reset do programa
        A = (My.Application.Info.DirectoryPath & "\pause.cfg")
        fs = CreateObject("Scripting.FileSystemObject")
        f1 = fs.CreateTextFile(A, True)
        ' pause.cfg is written only after every other file has been closed.
        f1.WriteLine("1")
        f1.Close()


        ' The form closes only when all the files are written; an earlier Exit Sub leaves it open
        ' for a new code.
        Close()
    End Sub
End Class
