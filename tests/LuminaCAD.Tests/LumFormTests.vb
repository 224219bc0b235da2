Imports System.IO
Imports System.Reflection
Imports Xunit

''' <summary>
''' The luminaire dialog in this process, on a database, lums.cfg, IES file and curve picture
''' written to the program's folder: the tests' bin folder, as xunit.runner.json turns shadow
''' copying off.
''' </summary>
Public Class LumFormTests
    Implements IDisposable

    ''' <summary>
    ''' The dialog reads from the program's folder, so every test rewrites the same files in the bin
    ''' folder rather than using a fresh temporary folder.
    ''' </summary>
    Private ReadOnly pasta As String = AppDomain.CurrentDomain.BaseDirectory
    Private ReadOnly janela As LumForm

    ''' <summary>
    ''' xUnit builds a new instance for each test, so each test starts from the two-luminaire
    ''' database and the lums.cfg written here.
    ''' </summary>
    Public Sub New()
        PreparaPasta(pasta)
        ' Each line pairs a luminaire name with its code: L1 gets A01 and L2 gets B02, the values
        ' later expected in CbCod.
        File.WriteAllLines(Path.Combine(pasta, "lums.cfg"), {"L1;A01", "L2;B02"})
        Directory.CreateDirectory(Path.Combine(pasta, "curvas"))
        ' Only c1.png is written, so L1's curve picture loads while L2's c2.png is absent, which
        ' is why the click test expects a null image for the second row.
        Using curva As New Bitmap(40, 20)
            curva.Save(Path.Combine(pasta, "curvas", "c1.png"), Imaging.ImageFormat.Png)
        End Using
        ' Deleting the output files lets the tests tell whether the dialog wrote them; the refusal
        ' test relies on their absence.
        For Each arquivo In {"inserir.cfg", "inserirPerfil.cfg", "resposta.cfg", "cancel.cfg", "pause.cfg"}
            File.Delete(Path.Combine(pasta, arquivo))
        Next
        janela = New LumForm()
        ' The dialog is shown so that Visible can be checked after the insert and cancel buttons
        ' hide it.
        janela.Show()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        janela.Dispose()
    End Sub

    ''' <summary>
    ''' A click on the NOME cell of a row.
    ''' </summary>
    Private Sub Seleciona(linha As Integer)
        ' Setting CurrentCell as well as raising the event reproduces both effects of a real
        ' click, whichever of them the dialog reads; column 1 is NOME.
        janela.DgLumResult.CurrentCell = janela.DgLumResult.Rows(linha).Cells(1)
        ' OnCellContentClick is protected, so reflection raises CellContentClick the way a mouse
        ' click on the cell's content would.
        GetType(DataGridView).GetMethod("OnCellContentClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(janela.DgLumResult, {New DataGridViewCellEventArgs(1, linha)})
    End Sub

    Private Function Nomes() As String()
        ' Column 1 holds the NOME values, so this returns the listed names in grid order.
        Return janela.DgLumResult.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(1).Value)).ToArray()
    End Function

    Private Function Le(arquivo As String) As String()
        Return File.ReadAllLines(Path.Combine(pasta, arquivo))
    End Function

    <Fact>
    Public Sub AbrirListaAsLuminarias()
        ' The grid is filled when the dialog opens, with both database rows in insertion order.
        Assert.Equal({"L1", "L2"}, Nomes())
    End Sub

    <Fact>
    Public Sub FiltrarPorTextoEPorLinear()
        ' Only L1's fields contain "embutir", so the text filter keeps L1 alone.
        janela.TbFiltro.Text = "embutir"
        janela.Button5.PerformClick()
        Assert.Equal({"L1"}, Nomes())
        janela.TbFiltro.Text = ""
        ' With the text cleared and ChbLinear checked, only L2, whose type is LINEAR, remains.
        janela.ChbLinear.Checked = True
        janela.Button5.PerformClick()
        Assert.Equal({"L2"}, Nomes())
    End Sub

    <Fact>
    Public Sub CliqueNaLinhaCarregaCodigoOpcoesECurva()
        ' L1 is PONTUAL with options "COR A;IP B", so the colour box and Button1 are enabled. L2
        ' is LINEAR with "TENSÃO A;GARANTIA B", which reverses both.
        Seleciona(0)
        Assert.Equal("A01", janela.CbCod.Text)
        Assert.True(janela.CbCor.Enabled)
        Assert.False(janela.CbTensao.Enabled)
        Assert.True(janela.Button1.Enabled)
        Assert.False(janela.Button3.Enabled)
        Assert.NotNull(janela.PictureBox1.Image)
        Seleciona(1)
        Assert.Equal("B02", janela.CbCod.Text)
        Assert.False(janela.CbCor.Enabled)
        Assert.True(janela.CbTensao.Enabled)
        Assert.True(janela.CbGarantia.Enabled)
        Assert.False(janela.Button1.Enabled)
        Assert.True(janela.Button3.Enabled)
        Assert.Null(janela.PictureBox1.Image)
    End Sub

    ' A 10 x 5 room, luminaires 3 - 0.8 - 0.2 = 2 above the work plane, factor 0.8 * 1, for 300 lx:
    ' of the layouts tried that meet it (4 x 7, 3 x 5, 2 x 6 and others) the one with fewest
    ' luminaires is found, and its Em, worked out again through Iluminancia, is the one shown.
    <Fact>
    Public Sub CalcularQuantidadeParaAIluminancia()
        Seleciona(0)
        janela.TxComp.Text = "10"
        janela.TxLarg.Text = "5"
        janela.TxPd.Text = "3"
        ' The work plane is typed with a comma and the other fields with a point. The expected
        ' height of 2 above the plane means both are read as 0.8.
        janela.TxPlanoTrab.Text = "0,8"
        janela.TxAltSusp.Text = "0.2"
        janela.TbLlf.Text = "0.8"
        janela.TbReflCoef.Text = "1"
        janela.TbIluminancia.Text = "300"
        ' The 10 by 10 values are starting values that the calculation overwrites with the layout
        ' it picks.
        janela.TbLin.Text = "10"
        janela.TbCol.Text = "10"
        janela.BtCalcQt.PerformClick()
        Dim linhas = CInt(janela.TbLin.Text), colunas = CInt(janela.TbCol.Text)
        ' 2 x 6 gives 12 luminaires, fewer than 3 x 5 = 15 or 4 x 7 = 28.
        Assert.Equal({2, 6}, {linhas, colunas})
        ' Passes the same room, the height of 2 and the factor 0.8 that the dialog works from.
        Dim em = New Iluminancia(10, 5, 2, linhas, colunas, Path.Combine(pasta, "IES", "teste.ies"), 0.8, False).CalcE()
        Assert.True(em > 300)
        Assert.Equal("Em=" & Math.Round(em), janela.LbEm.Text)
        janela.TbLin.Text = "10"
        janela.TbCol.Text = "10"
        ' After the values are reset, Button4 must reach the same layout from the same fields.
        janela.Button4.PerformClick()
        Assert.Equal({linhas, colunas}, {CInt(janela.TbLin.Text), CInt(janela.TbCol.Text)})
    End Sub

    <Fact>
    Public Sub InserirPontualGravaOsArquivos()
        Seleciona(0)
        janela.TxPd.Text = "3"
        janela.TbLin.Text = "2"
        janela.TbCol.Text = "4"
        ' For length and width, inserir.cfg takes 1.2 and 0.6 from the IES header, which gives
        ' width then length, and for the height it takes the 3 typed in TxPd.
        janela.Button1.PerformClick()
        Dim inserir = Le("inserir.cfg")
        Assert.Equal({"OK", "L1", "teste.ies", "1.2", "0.6", "3"}, inserir.Take(6).ToArray())
        Assert.Equal("A01", inserir(9))
        ' The second and third lines of resposta.cfg carry the 2 rows and 4 columns typed above.
        Assert.Equal({"CANCEL", "2", "4"}, Le("resposta.cfg").Take(3).ToArray())
        ' An insert leaves cancel.cfg at 0, while Button6 writes 1; pause.cfg is 1 in both cases.
        Assert.Equal({"0"}, Le("cancel.cfg"))
        Assert.Equal({"1"}, Le("pause.cfg"))
        Assert.False(janela.Visible)
    End Sub

    <Fact>
    Public Sub InserirPerfilGravaOsArquivos()
        Seleciona(1)
        janela.Button3.PerformClick()
        Dim inserir = Le("inserirPerfil.cfg")
        Assert.Equal({"OK", "L2", "teste.ies"}, inserir.Take(3).ToArray())
        Assert.Equal("B02", inserir(9))
        Assert.Equal({"1"}, Le("pause.cfg"))
        Assert.False(janela.Visible)
    End Sub

    <Fact>
    Public Sub CancelarGravaCancelEPause()
        ' Cancelling needs no selected row.
        janela.Button6.PerformClick()
        Assert.Equal({"1"}, Le("cancel.cfg"))
        Assert.Equal({"1"}, Le("pause.cfg"))
        Assert.False(janela.Visible)
    End Sub

    ' A code that lums.cfg gives to another luminaire, or none, is refused with a message, which
    ' the timer closes, and nothing is written.
    <Fact>
    Public Sub CodigoDeOutraLuminariaOuEmBrancoERecusado()
        Dim mensagens = 0
        ' A message box is modal, so PerformClick waits until the box closes. The timer keeps
        ' ticking inside the box's message loop and closes every form except the dialog.
        Using relogio As New Timer With {.Interval = 300}
            AddHandler relogio.Tick, Sub()
                                         ' ToArray copies the list first, because closing a form
                                         ' changes Application.OpenForms during the loop.
                                         For Each aberta In Application.OpenForms.Cast(Of Form).Where(Function(f) f IsNot janela).ToArray()
                                             mensagens += 1
                                             aberta.Close()
                                         Next
                                     End Sub
            relogio.Start()
            Seleciona(0)
            ' B02 belongs to L2 in lums.cfg, so it is refused for L1. An empty code is refused
            ' next, then A01 for L2's profile insert, giving three refusals.
            janela.CbCod.Text = "B02"
            janela.Button2.PerformClick()
            janela.CbCod.Text = ""
            janela.Button2.PerformClick()
            Seleciona(1)
            janela.CbCod.Text = "A01"
            janela.Button3.PerformClick()
        End Using
        Assert.Equal(3, mensagens)
        Assert.False(File.Exists(Path.Combine(pasta, "inserir.cfg")))
        Assert.False(File.Exists(Path.Combine(pasta, "inserirPerfil.cfg")))
        Assert.False(File.Exists(Path.Combine(pasta, "pause.cfg")))
        Assert.True(janela.Visible)
    End Sub

End Class
