' When a row of the luminaire results grid is clicked, the form looks up a code for that row in
' the semicolon-separated lums.cfg file. It then enables the option controls named in the row's
' parameter list and loads the row's curve image into the picture box. A separate button handler
' searches for a rows-by-columns layout. It starts from a first guess sized from room area,
' required illuminance and the flux read from the row's IES file, then repeatedly asks
' CalcIluminancias for average, minimum and maximum illuminance and keeps the smallest grid whose
' average exceeds the requirement. Both handlers read the grid's current row, so a row must be
' selected first.
Imports System.Drawing.Drawing2D
Imports System.IO

Partial Public Class LumForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Any content click reloads the panel for the grid's current row, which is read inside
    ''' carregaConteudo rather than taken from the event arguments.
    ''' </summary>
    Private Sub DgLumResult_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DgLumResult.CellContentClick

        carregaConteudo()

    End Sub

    Sub carregaConteudo()
        ' Index 0 stays empty. Lines of lums.cfg fill indices 1 to 1000, and slots past the end of
        ' the file are set to empty strings.
        Dim baseLum(1000) As String
        Dim codLum(1000) As String

        Dim cod As String
        Dim txtCfg As Object
        Dim fso As Object
        Dim lin As String
        Dim i As Integer
        Dim txtF As Object

        Dim strImagem As String
        Dim strCurva As String
        Dim valor As Integer
        Dim strTipo As String

        ' The file is read through the COM FileSystemObject with late binding, so readLine and
        ' atendofstream are resolved at run time.
        fso = CreateObject("Scripting.FileSystemObject")
        txtCfg = fso.GetFile(My.Application.Info.DirectoryPath & "\lums.cfg")
        txtF = txtCfg.OpenAsTextStream
        i = 1
        baseLum(0) = ""
        codLum(0) = ""
        Try
            For i = 1 To 1000
                If Not txtF.atendofstream Then
                    lin = txtF.readLine
                    ' The first field of each line is the key matched against grid column 1, and
                    ' the second is the code shown in CbCod. A line without a semicolon throws
                    ' here, and Finally still closes the stream.
                    baseLum(i) = lin.Split(";")(0)
                    codLum(i) = lin.Split(";")(1)
                Else
                    baseLum(i) = ""
                    codLum(i) = ""
                End If
            Next
        Finally
            txtF.Close()
        End Try
        cod = DgLumResult.CurrentRow.Cells(1).Value

        ' Contains and IndexOf find the first matching slot. An empty cod matches index 0, which
        ' holds an empty code, so CbCod ends up empty.
        If baseLum.Contains(cod) Then
            valor = Array.IndexOf(baseLum, cod)
            lin = codLum(valor)
            CbCod.Text = lin
        Else
            CbCod.Text = ""
            CbDescr.Text = ""
        End If

        Dim cor As Boolean = False
        Dim tensao As Boolean = False


        strImagem = DgLumResult.CurrentRow.Cells(12).Value

        strCurva = DgLumResult.CurrentRow.Cells(15).Value

        strTipo = DgLumResult.CurrentRow.Cells(13).Value

        ' Linear luminaires enable Button3 and disable Button1, and every other type does the
        ' reverse.
        If strTipo.ToUpper = "LINEAR" Then
            Button3.Enabled = True
            Button1.Enabled = False
        Else
            Button3.Enabled = False
            Button1.Enabled = True
        End If

        ' strFileName is not declared in this method, so the curve path is kept in form state
        ' after the call returns.
        strFileName = IO.Path.Combine(My.Application.Info.DirectoryPath, "curvas", strCurva)

        ' Option controls are disabled first and re-enabled only for tokens found in column 14, so
        ' options from a previously selected row do not carry over.
        LbCor.Enabled = False
        CbCor.Enabled = False

        LbTensao.Enabled = False
        CbTensao.Enabled = False

        LbCabo.Enabled = False
        CbCabo.Enabled = False

        LbComprCabo.Enabled = False
        CbComprCabo.Enabled = False

        LbGarantia.Enabled = False
        CbGarantia.Enabled = False


        Dim parmsLuminaria As String()
        ' Column 14 holds a semicolon-separated token list, and each token must match exactly; for
        ' example "COR A;GARANTIA B" enables colour and warranty only.
        parmsLuminaria = DgLumResult.CurrentRow.Cells(14).Value.Split(";")

        If parmsLuminaria.Contains("COR A") Then
            LbCor.Enabled = True
            CbCor.Enabled = True
        End If

        If parmsLuminaria.Contains("IP B") Then
            LbIP.Enabled = True
            CbIP.Enabled = True
        End If

        If parmsLuminaria.Contains("TENSÃO A") Then
            LbTensao.Enabled = True
            CbTensao.Enabled = True
        End If

        ' Cable type also enables cable length, while "COMPRIMENTO CABO B" can enable length on
        ' its own even when cable type is absent.
        If (parmsLuminaria.Contains("TIPO DE CABO A")) Then
            LbCabo.Enabled = True
            CbCabo.Enabled = True
            LbComprCabo.Enabled = True
            CbComprCabo.Enabled = True
        Else
            LbComprCabo.Enabled = False
            CbComprCabo.Enabled = False
        End If

        If (parmsLuminaria.Contains("COMPRIMENTO CABO B")) Then
            LbComprCabo.Enabled = True
            CbComprCabo.Enabled = True
        End If

        If parmsLuminaria.Contains("GARANTIA B") Then
            LbGarantia.Enabled = True
            CbGarantia.Enabled = True
        End If

        ' The previous image is disposed before being replaced, which releases the file it was
        ' loaded from.
        If PictureBox1.Image IsNot Nothing Then PictureBox1.Image.Dispose()
        PictureBox1.Image = Nothing

        If File.Exists(strFileName) Then
            Dim map As Bitmap = Image.FromFile(strFileName)
            Dim thumbBitmap As Bitmap
            Dim thumbGraph As Graphics
            Dim xRatio As Double
            Dim yRatio As Double
            Dim ratioToCompare As Double

            PictureBox1.Image = Image.FromFile(strFileName)

            ' The ratios compare the image with the box. For example, an 800x400 image in a
            ' 200x200 box gives ratios of 4 and 2, so the larger ratio 4 scales the image to
            ' 200x100 and both sides fit.
            xRatio = map.Width / PictureBox1.Width
            yRatio = map.Height / PictureBox1.Height

            If xRatio > 1 Or yRatio > 1 Then
                If xRatio > yRatio Then
                    ratioToCompare = xRatio
                Else
                    ratioToCompare = yRatio
                End If
                thumbBitmap = New Bitmap(CInt(map.Width / ratioToCompare), CInt(map.Height / ratioToCompare))
                thumbBitmap.SetResolution(map.HorizontalResolution, map.VerticalResolution)
                thumbGraph = Graphics.FromImage(thumbBitmap)
                thumbGraph.InterpolationMode = InterpolationMode.HighQualityBicubic
                thumbGraph.DrawImage(map, New Rectangle(0, 0, CInt(map.Width / ratioToCompare), CInt(map.Height / ratioToCompare)), 0, 0, map.Width, map.Height, GraphicsUnit.Pixel)
                thumbGraph.Dispose()
            Else
                thumbBitmap = New Bitmap(map.Width, map.Height)
                thumbBitmap.SetResolution(map.HorizontalResolution, map.VerticalResolution)
                thumbGraph = Graphics.FromImage(thumbBitmap)
                thumbGraph.InterpolationMode = InterpolationMode.HighQualityBicubic
                thumbGraph.DrawImage(map, New Rectangle(0, 0, map.Width, map.Height), 0, 0, map.Width, map.Height, GraphicsUnit.Pixel)
                thumbGraph.Dispose()
            End If

            map.Dispose()
        End If

    End Sub


    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles BtCalcQt.Click, Button4.Click
        LbEm.Text = "Aguarde..."

        Dim objIes As IES
        Dim arquivo As String

        Dim compr As Double
        Dim larg As Double
        Dim pd As Double
        Dim hCol As Double
        Dim alt As Double

        Dim libEsp As Double
        Dim pdEficiencia As Double
        Dim lumFluxo As Double

        Dim estado As Double
        Dim iE1 As Double
        Dim iE11 As Double

        Dim Iinferior As Double
        Dim iD1 As Double
        Dim Il1 As Double

        Dim qtEsp As Integer
        Dim qtCom As Integer
        Dim qtLum As Integer

        Dim parts As List(Of Double)
        Dim grupos As List(Of List(Of Double))

        Dim IluminanciaReq As Double
        Dim alpha As Double

        Dim qtEsp1 As Integer
        Dim qtCom1 As Integer
        Dim qtEsp2 As Integer
        Dim qtCom2 As Integer

        Dim incEsp As Integer
        Dim incCom As Integer
        Dim cont As Integer
        Dim totLums As Integer

        ' Commas become dots because Val only reads a period as the decimal separator, and Val
        ' yields 0 for text it cannot parse.
        compr = Val(TxComp.Text.Replace(",", "."))
        larg = Val(TxLarg.Text.Replace(",", "."))
        pd = Val(TxPd.Text.Replace(",", "."))
        hCol = Val(TxPlanoTrab.Text.Replace(",", "."))
        alt = Val(TxAltSusp.Text.Replace(",", "."))

        ' The IES file is named after the value in grid column 0 and sits in the IES folder of the
        ' application directory.
        arquivo = My.Application.Info.DirectoryPath & "\IES\" & DgLumResult.CurrentRow.Cells(0).Value & ".ies"

        objIes = New IES(arquivo, 0, 0)

        ' The value from CalcIntensidade is used as the flux per luminaire in the first estimate
        ' below.
        lumFluxo = objIes.CalcIntensidade()

        qtEsp = CInt(Val(TbLin.Text))
        qtCom = CInt(Val(TbCol.Text))

        libEsp = Val(TbLlf.Text.Replace(",", "."))
        pdEficiencia = Val(TbReflCoef.Text.Replace(",", "."))

        parts = New List(Of Double)
        grupos = New List(Of List(Of Double))

        alpha = compr / larg
        IluminanciaReq = Val(TbIluminancia.Text.Replace(",", "."))

        ' The first estimate is area times required illuminance divided by flux. For example, a 10
        ' x 5 room at 500 with a flux of 5000 gives 10*5*500/5000 = 5 luminaires.
        qtLum = CInt(compr * larg * IluminanciaReq / lumFluxo)

        ' Rows are ceil(sqrt(qtLum/alpha)) and columns are ceil(rows*alpha), so the grid follows
        ' the room's proportions. Continuing the example, alpha 2 gives ceil(1.58) = 2 rows and
        ' ceil(4) = 4 columns, a starting base of 8.
        qtEsp1 = CInt(Math.Ceiling(Math.Sqrt(qtLum / alpha)))
        qtCom1 = CInt(Math.Ceiling(qtEsp1 * alpha))

        incEsp = 1
        incCom = 1

        cont = 0

        ' Setting estado to twice the requirement only ensures the loop body runs at least once.
        estado = IluminanciaReq * 2

        ' A candidate is taken when it exceeds the requirement with fewer luminaires than the
        ' layout taken last, or than this first guess.
        totLums = qtEsp1 * qtCom1

        ' Each pass tries four grids around the current base: both counts plus one, columns plus
        ' one, rows plus one, and the base itself. The loop ends when the base, tried last, no
        ' longer exceeds the requirement, or when a base dimension reaches zero.
        Do While estado > IluminanciaReq And qtCom1 >= 1 And qtEsp1 >= 1

            'calcula para valores de qtEsp2 e qtCom2

            qtCom2 = qtCom1 + incCom
            qtEsp2 = qtEsp1 + incEsp

            parts = CalcIluminancias(arquivo, pd, hCol, qtEsp2, qtCom2, libEsp, pdEficiencia, compr, larg, alt)

            estado = parts(0)
            iE1 = parts(1)
            iE11 = parts(2)

            ' If no candidate is ever taken, qtEsp and qtCom keep the values read from TbLin and
            ' TbCol, and Iinferior stays 0.
            If estado > IluminanciaReq And qtEsp2 * qtCom2 < totLums Then

                Iinferior = estado
                iD1 = iE1
                Il1 = iE11

                qtEsp = qtEsp2
                qtCom = qtCom2

                totLums = qtEsp * qtCom

            End If

            'calcula para valores de qtEsp e qtCom2

            qtCom2 = qtCom1 + incCom
            qtEsp2 = qtEsp1

            parts = CalcIluminancias(arquivo, pd, hCol, qtEsp2, qtCom2, libEsp, pdEficiencia, compr, larg, alt)

            estado = parts(0)
            iE1 = parts(1)
            iE11 = parts(2)

            If estado > IluminanciaReq And qtEsp2 * qtCom2 < totLums Then

                Iinferior = estado
                iD1 = iE1
                Il1 = iE11

                qtEsp = qtEsp2
                qtCom = qtCom2

                totLums = qtEsp * qtCom

            End If

            'calcula para valores de qtEsp2 e qtCom

            qtCom2 = qtCom1
            qtEsp2 = qtEsp1 + incEsp

            parts = CalcIluminancias(arquivo, pd, hCol, qtEsp2, qtCom2, libEsp, pdEficiencia, compr, larg, alt)

            estado = parts(0)
            iE1 = parts(1)
            iE11 = parts(2)

            If estado > IluminanciaReq And qtEsp2 * qtCom2 < totLums Then

                Iinferior = estado
                iD1 = iE1
                Il1 = iE11

                qtEsp = qtEsp2
                qtCom = qtCom2

                totLums = qtEsp * qtCom

            End If

            'calcula para valores de qtEsp e qtCom

            qtCom2 = qtCom1
            qtEsp2 = qtEsp1

            parts = CalcIluminancias(arquivo, pd, hCol, qtEsp2, qtCom2, libEsp, pdEficiencia, compr, larg, alt)

            estado = parts(0)
            iE1 = parts(1)
            iE11 = parts(2)

            If estado > IluminanciaReq And qtEsp2 * qtCom2 < totLums Then

                Iinferior = estado
                iD1 = iE1
                Il1 = iE11

                qtEsp = qtEsp2
                qtCom = qtCom2

                totLums = qtEsp * qtCom

            End If

            ' The base shrinks by one along alternating dimensions, starting with columns when
            ' length is at least width and with rows otherwise. For example, a 2x4 base in a long
            ' room goes to 2x3, then 1x3, then 1x2.
            If compr >= larg Then
                If (cont Mod 2) = 0 Then
                    qtCom1 = qtCom1 - 1
                Else
                    qtEsp1 = qtEsp1 - 1
                End If
            Else
                If (cont Mod 2) = 0 Then
                    qtEsp1 = qtEsp1 - 1
                Else
                    qtCom1 = qtCom1 - 1
                End If
            End If

            cont = cont + 1


        Loop

        ' The chosen counts are written back to the row and column boxes, and the label shows the
        ' rounded average of the layout taken.
        TbLin.Text = qtEsp
        TbCol.Text = qtCom

        LbEm.Text = "Em=" & Math.Round(Iinferior, 0)

    End Sub

    ' Emedio, Emin and Emax of a layout of qtEsp rows by qtCom columns in the room compr x larg,
    ' mounted at pd - hCol - alt above the work plane.
    Private Function CalcIluminancias(arquivo As String, pd As Double, hCol As Double, qtEsp As Integer, qtCom As Integer, libEsp As Double, pdEficiencia As Double, compr As Double, larg As Double, alt As Double) As List(Of Double)
        ' The height passed is pd - hCol - alt, and libEsp and pdEficiencia are passed as a single
        ' product; for example, 0.8 and 0.9 give 0.72.
        Dim ilum As New Iluminancia(compr, larg, pd - hCol - alt, qtEsp, qtCom, arquivo, libEsp * pdEficiencia, False)
        ilum.CalcE()
        ' The caller reads this order as parts(0), parts(1) and parts(2), so the order must not
        ' change.
        Return New List(Of Double) From {ilum.Emedio, ilum.Emin, ilum.Emax}
    End Function

End Class
