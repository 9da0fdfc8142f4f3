Imports NUnit.Framework
Imports LanviLor

' The jobs of the list window, each through PL.Exibe as a host calls it.
<TestFixture> Public Class PListTests
    ''' <summary>
    ''' Opened once per fixture. Every test reads and sometimes writes the same database, so a test
    ''' that changes data must put it back.
    ''' </summary>
    Private cn As ADODB.Connection
    ''' <summary>
    ''' Each Change event is stored as "Indice|Status", so the 7 set in NovoPL shows up as "7|True"
    ''' or "7|False".
    ''' </summary>
    Private mudancas As List(Of String)
    Private erros As List(Of String)

    <OneTimeSetUp> Public Sub Abre()
        cn = New ADODB.Connection
        cn.Open()
    End Sub

    ''' <summary>
    ''' This runs before every test, so each test sees only the events its own PL raised.
    ''' </summary>
    <SetUp> Public Sub Limpa()
        mudancas = New List(Of String)
        erros = New List(Of String)
    End Sub

    ''' <summary>
    ''' colunas holds field/title pairs. Pair k fills Campo(k+1) and TituloCol(k+1) by name.
    ''' </summary>
    Private Function NovoPL(ByVal sql As String, ByVal ParamArray colunas() As String) As PL
        Dim pl As New PL
        pl.DBConexao = cn
        pl.Indice = 7
        pl.Titulo = "Teste"
        pl.Sql = sql
        For i As Integer = 0 To colunas.Length - 1 Step 2
            ' i steps by 2, so i\2+1 gives 1, 2, 3 for i = 0, 2, 4. For example, six strings fill
            ' Campo1 to Campo3.
            CallByName(pl, "Campo" & (i \ 2 + 1), CallType.Let, colunas(i))
            CallByName(pl, "TituloCol" & (i \ 2 + 1), CallType.Let, colunas(i + 1))
        Next
        ' The handlers are attached before Exibe runs, so events raised while the window is open
        ' or as it closes are captured.
        AddHandler pl.Change, Sub(Indice, Status) mudancas.Add(Indice & "|" & Status)
        AddHandler pl.TrapError, Sub(Tipo, CodErro, Descricao, OndeOcorreu) erros.Add(Descricao)
        Return pl
    End Function

    Private Function Linhas() As PL
        Dim pl As PL = NovoPL("SELECT linCodLinha, linDenominacao, lprValorPassagem FROM LINHA", "linCodLinha", "Código", "linDenominacao", "Denominação", "lprValorPassagem", "Valor")
        pl.SqlOrdCod = " ORDER BY linCodLinha"
        pl.SqlOrdAlfa = " ORDER BY linDenominacao"
        Return pl
    End Function

    Private Function Matriculas() As PL
        ' This is the list used by the search, next-block and situation-option tests. Its Sql
        ' already ends in an always-true WHERE 1=1.
        Dim pl As PL = NovoPL("SELECT mteNroMatrExterno, mteNomeExtenso, mteUltSituacao FROM MATRICULA_EXTERNA WHERE 1=1", "mteNroMatrExterno", "Matrícula", "mteNomeExtenso", "Nome", "mteUltSituacao", "Sit")
        pl.Tipo = crEnumTipoPickList.crPLTabelaMatrExterna
        pl.PermiteSelecao = True
        pl.SqlOrdCod = " ORDER BY mteNroMatrExterno"
        pl.SqlOrdAlfa = " ORDER BY mteNomeExtenso"
        Return pl
    End Function

    Private Function EstadoCivil() As PL
        ' This Tipo with CarAux "ESTCIVIL" is the list the include tests use. Only the code
        ' ordering is given here.
        Dim pl As PL = NovoPL("SELECT cadCodigo, cadDenominacao FROM CARACTERISTICA_DETALHE WHERE cadCodAssunto = 'ESTCIVIL'", "cadCodigo", "Código", "cadDenominacao", "Descrição")
        pl.Tipo = crEnumTipoPickList.crPLTabelaCaracteristica
        pl.CarAux = "ESTCIVIL"
        pl.SqlOrdCod = " ORDER BY cadCodigo"
        Return pl
    End Function

    ''' <summary>
    ''' The count is read through a plain ADO command with a ? parameter rather than through PL, so
    ''' it checks what was really stored.
    ''' </summary>
    Private Function Detalhes(ByVal codigo As String) As Integer
        Dim cmd As New ADODB.Command With {.ActiveConnection = cn, .CommandText = "SELECT COUNT(*) FROM CARACTERISTICA_DETALHE WHERE cadCodAssunto = 'ESTCIVIL' AND cadCodigo = ?"}
        Return CInt(cmd.Execute(, New Object() {codigo}).Fields(0).Value)
    End Function

    <Test> Public Sub LinhaEscolhida_PreencheRetornosELevantaChange()
        Dim pl As PL = Linhas()
        ExibeCom(pl, Sub(f) Clica(f.Grid1, 2, 1))
        Assert.AreEqual(New Object() {"115", "RODOVIARIA - CENTRO", "5.25", ""}, New Object() {pl.Retorno1, pl.Retorno2, pl.Retorno3, pl.Retorno4})
        Assert.AreEqual({"7|True"}, mudancas)
    End Sub

    <Test> Public Sub MatriculaEscolhida_CodigoNumericoPreencheRetornos()
        Dim pl As PL = Matriculas()
        ExibeCom(pl, Sub(f) Clica(f.Grid1, 2, 1))
        ' Retorno1 is joined with "" so the comparison holds whatever type the numeric code comes
        ' back as.
        Assert.AreEqual({"3", "OLIVEIRA ANA 3", "Atv"}, New String() {pl.Retorno1 & "", pl.Retorno2, pl.Retorno3})
        Assert.AreEqual({"7|True"}, mudancas)
    End Sub

    <Test> Public Sub SairEFecharAJanela_LevantamChangeFalso()
        ' Leaving through the first file-menu option and closing the window each raise exactly one
        ' Change with False.
        ExibeCom(Linhas(), Sub(f) f.mnuArqOpc(0).PerformClick())
        ExibeCom(Linhas(), Sub(f) f.Close())
        Assert.AreEqual({"7|False", "7|False"}, mudancas)
    End Sub

    <Test> Public Sub Ordem_ReordenaSemAcrescentarColunas()
        ExibeCom(Linhas(), Sub(f)
                               ' Code order comes first. mnuOrdOpc(1) sorts by name, which moves
                               ' 210 ahead of 115, and mnuOrdOpc(0) restores code order. The
                               ' column count staying at 3 shows that re-sorting rebuilds the rows
                               ' without adding grid columns.
                               Assert.AreEqual({"101", "102", "115", "210", "305"}, Coluna(f.Grid1, 0))
                               f.mnuOrdOpc(1).PerformClick()
                               Assert.AreEqual({"101", "102", "210", "115", "305"}, Coluna(f.Grid1, 0))
                               f.mnuOrdOpc(0).PerformClick()
                               Assert.AreEqual({"101", "102", "115", "210", "305"}, Coluna(f.Grid1, 0))
                               Assert.AreEqual(3, f.Grid1.Columns.Count)
                           End Sub)
    End Sub

    <Test> Public Sub OrdemInicial_SegueParametroGlobal48()
        ' Global parameter 48 set to '2' must make the list open in name order. The Finally puts
        ' back '1' even when the assert fails, because other tests expect code order.
        cn.Execute("UPDATE PARAMETRO_GLOBAL SET parGloConteudoParam = '2' WHERE parGloNroSequencial = 48")
        Try
            ExibeCom(Linhas(), Sub(f) Assert.AreEqual({"101", "102", "210", "115", "305"}, Coluna(f.Grid1, 0)))
        Finally
            cn.Execute("UPDATE PARAMETRO_GLOBAL SET parGloConteudoParam = '1' WHERE parGloNroSequencial = 48")
        End Try
    End Sub

    <Test> Public Sub BuscaPorCodigo_AchaCodigosQueComecamPeloTexto()
        ' Every shown code must start with "12", and more than one must match, so an
        ' exact-match-only search would fail.
        ExibeCom(Matriculas(), Sub(f)
                                   f.mnuFiltros.PerformClick()
                                   f.txArgumentoCodigo.Text = "12"
                                   f.cmdBuscaCodigo.PerformClick()
                                   Assert.That(Coluna(f.Grid1, 0), Has.Count.GreaterThan(1).And.All.StartsWith("12"))
                               End Sub)
    End Sub

    ''' <summary>
    ''' The default option matches names that start with the text. After optArgum(1) is set, every
    ''' name only has to contain it, and at least one row starting with a different surname proves
    ''' middle matches are found.
    ''' </summary>
    <Test> Public Sub BuscaPorNome_IniciandoOuEmQualquerPosicao()
        ExibeCom(Matriculas(), Sub(f)
                                   f.mnuFiltros.PerformClick()
                                   f.txArgumentoNome.Text = "SIL"
                                   f.cmdBuscaNome.PerformClick()
                                   Assert.That(Coluna(f.Grid1, 1), Has.Count.GreaterThan(1).And.All.StartsWith("SIL"))
                                   f.mnuFiltros.PerformClick()
                                   f.optArgum(1).Value = True
                                   f.cmdBuscaNome.PerformClick()
                                   Assert.That(Coluna(f.Grid1, 1), Has.All.Contains("SIL").And.Some.StartsWith("SOUZA"))
                               End Sub)
    End Sub

    <Test> Public Sub BuscaNumaListaDeValores_NaoDeixaLinhasAntigas()
        ExibeCom(Linhas(), Sub(f)
                               f.mnuFiltros.PerformClick()
                               f.txArgumentoCodigo.Text = "1"
                               f.cmdBuscaCodigo.PerformClick()
                               Assert.AreEqual({"101", "102", "115"}, Coluna(f.Grid1, 0))
                               f.mnuFiltros.PerformClick()
                               f.txArgumentoCodigo.Text = "210"
                               f.cmdBuscaCodigo.PerformClick()
                               Assert.AreEqual({"JARDIM AMERICA - AEROPORTO"}, Coluna(f.Grid1, 1))
                           End Sub)
    End Sub

    ''' <summary>
    ''' The first block holds CT_TAMBLOCO rows starting at code 1. The next block starts at the
    ''' previous block's last code, so that code repeats, and it ends at 260. mnuRestaura must bring
    ''' back the first block unchanged.
    ''' </summary>
    <Test> Public Sub ProximoBloco_SegueDoUltimoCodigoERestauraVolta()
        ExibeCom(Matriculas(), Sub(f)
                                   Dim bloco As List(Of String) = Coluna(f.Grid1, 0)
                                   Assert.AreEqual(PListLib.CT_TAMBLOCO, bloco.Count)
                                   Assert.AreEqual("1", bloco(0))
                                   f.mnuProxBloco.PerformClick()
                                   Assert.AreEqual(bloco.Last(), Coluna(f.Grid1, 0)(0))
                                   Assert.AreEqual("260", Coluna(f.Grid1, 0).Last())
                                   f.mnuRestaura.PerformClick()
                                   Assert.AreEqual(bloco, Coluna(f.Grid1, 0))
                               End Sub)
    End Sub

    ''' <summary>
    ''' Option 0 shows only "Atv" rows. Option 1 shows the 37 "Dem" rows, whose codes are all
    ''' multiples of 7 in this data. Changing the order must keep the filter and leave only option 1
    ''' checked. Option 2 mixes both situations.
    ''' </summary>
    <Test> Public Sub Opcoes_FiltramPelaSituacao()
        ExibeCom(Matriculas(), Sub(f)
                                   Assert.That(Coluna(f.Grid1, 2), Has.All.EqualTo("Atv"))
                                   f.mnuOpcOpc(1).PerformClick()
                                   Assert.That(Coluna(f.Grid1, 2), Has.Count.EqualTo(37).And.All.EqualTo("Dem"))
                                   Assert.That(Coluna(f.Grid1, 0).Select(Function(c) CInt(c) Mod 7), Has.All.EqualTo(0))
                                   f.mnuOrdOpc(1).PerformClick()
                                   Assert.That(Coluna(f.Grid1, 2), Has.Count.EqualTo(37).And.All.EqualTo("Dem"))
                                   Assert.AreEqual({False, True, False}, {f.mnuOpcOpc(0).Checked, f.mnuOpcOpc(1).Checked, f.mnuOpcOpc(2).Checked})
                                   f.mnuOpcOpc(2).PerformClick()
                                   Assert.That(Coluna(f.Grid1, 2), Has.Some.EqualTo("Dem").And.Some.EqualTo("Atv"))
                                   f.mnuOpcOpc(0).PerformClick()
                                   Assert.That(Coluna(f.Grid1, 2), Has.All.EqualTo("Atv"))
                               End Sub)
    End Sub

    ''' <summary>
    ''' T9 is deleted before and after the test, so a leftover row from an earlier run cannot make
    ''' it pass or fail.
    ''' </summary>
    <Test> Public Sub Incluir_GravaODetalheEOMostraNaLista()
        cn.Execute("DELETE FROM CARACTERISTICA_DETALHE WHERE cadCodAssunto = 'ESTCIVIL' AND cadCodigo = 'T9'")
        Try
            ExibeCom(EstadoCivil(), Sub(f)
                                        Assert.IsTrue(f.mnuIncluir.Enabled)
                                        ' The include dialog is modal and blocks at the menu
                                        ' click, so the timer that fills it must be armed before
                                        ' mnuIncluir is clicked.
                                        Quando(Function(d) TypeOf d Is fIncCarac, Sub(d)
                                                                                       Dim inc As fIncCarac = DirectCast(d, fIncCarac)
                                                                                       Assert.AreEqual("Assunto: Estado Civil", inc.Label3.Caption)
                                                                                       inc.txCod.Text = "T9"
                                                                                       inc.txDesc.Text = "Teste"
                                                                                       inc.cmdOK.PerformClick()
                                                                                   End Sub)
                                        f.mnuIncluir.PerformClick()
                                        ' The new code must appear in the grid right after OK, and
                                        ' Detalhes then confirms exactly one stored row once Exibe
                                        ' has returned.
                                        Assert.Contains("T9", Coluna(f.Grid1, 0))
                                    End Sub)
            Assert.AreEqual(1, Detalhes("T9"))
        Finally
            cn.Execute("DELETE FROM CARACTERISTICA_DETALHE WHERE cadCodAssunto = 'ESTCIVIL' AND cadCodigo = 'T9'")
        End Try
    End Sub

    <Test> Public Sub Incluir_SemCodigo_MostraErro352ENaoGrava()
        Dim mensagem As String = Nothing
        ExibeCom(EstadoCivil(), Sub(f)
                                    ' The dialog gets a description but no code.
                                    Quando(Function(d) TypeOf d Is fIncCarac, Sub(d)
                                                                                   Dim inc As fIncCarac = DirectCast(d, fIncCarac)
                                                                                   inc.txDesc.Text = "Sem código"
                                                                                   ' The message box also opens modally from cmdOK, so
                                                                                   ' its watcher is armed first. It records the text
                                                                                   ' and closes the box so the click can return.
                                                                                   Quando(Function(m) m.Text = "Crítica", Sub(m)
                                                                                                                               mensagem = CStr(m.GetType().GetField("msgbox_text", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(m)) ' Mono's message box draws its text
                                                                                                                               m.Close()
                                                                                                                           End Sub)
                                                                                   inc.cmdOK.PerformClick()
                                                                                   ' A failed check must leave the dialog open, and
                                                                                   ' Cancel then closes it without storing anything,
                                                                                   ' which Detalhes("") confirms with 0.
                                                                                   Assert.IsTrue(inc.Visible)
                                                                                   inc.cmdCancela.PerformClick()
                                                                               End Sub)
                                    f.mnuIncluir.PerformClick()
                                End Sub)
        StringAssert.Contains("352", mensagem)
        Assert.AreEqual(0, Detalhes(""))
    End Sub

    <Test> Public Sub QuartaColunaSemTerceira_VaiParaATerceiraCelula()
        ' The query's third column is NULL and Campo3 is never set, yet clicking the first row
        ' must still give Retorno4 the first line's fare, 4.5 as a Decimal.
        Dim pl As PL = NovoPL("SELECT linCodLinha, linDenominacao, NULL, lprValorPassagem FROM LINHA", "linCodLinha", "Código", "linDenominacao", "Denominação")
        pl.Campo4 = "lprValorPassagem"
        pl.TituloCol4 = "Valor"
        ExibeCom(pl, Sub(f) Clica(f.Grid1, 0, 0))
        Assert.AreEqual(4.5D, pl.Retorno4)
    End Sub

    <Test> Public Sub ListaVazia_CliqueNoAvisoNaoEscolhe()
        ' WHERE 1=0 returns no rows. Clicking cell (0, 1) must not count as a choice, so Retorno2
        ' stays Nothing and only Change False is raised.
        Dim pl As PL = NovoPL("SELECT linCodLinha, linDenominacao FROM LINHA WHERE 1=0", "linCodLinha", "Código", "linDenominacao", "Denominação")
        ExibeCom(pl, Sub(f) Clica(f.Grid1, 0, 1))
        Assert.IsNull(pl.Retorno2)
        Assert.AreEqual({"7|False"}, mudancas)
    End Sub

    <Test> Public Sub SqlRecusada_LevantaTrapErrorComAMensagemDoBanco()
        ' While the window is showing no error has been recorded. After Exibe returns there must
        ' be exactly one, carrying the database's message that names the table, plus a single
        ' Change with False.
        ExibeCom(NovoPL("SELECT x FROM TABELA_QUE_NAO_EXISTE", "x", "X"), Sub(f) Assert.IsEmpty(erros))
        Assert.That(erros, Has.Count.EqualTo(1).And.All.Contains("TABELA_QUE_NAO_EXISTE"))
        Assert.AreEqual({"7|False"}, mudancas)
    End Sub
End Class
