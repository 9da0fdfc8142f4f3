' The host's part, and no more: a form with one PL on a connection opened from the setting
' LANVILOR_DB, and a button for each of three lists. What comes back is shown and written out.
Imports LanviLor

Public Class fExemplo
    Inherits Form

    ''' <summary>
    ''' WithEvents lets PL1_Change and PL1_TrapError below use Handles; one PL serves all three
    ''' buttons, and each click sets its properties again before calling Exibe.
    ''' </summary>
    Private WithEvents PL1 As New PL
    Private ReadOnly cn As New ADODB.Connection
    Private ReadOnly txSaida As New TextBox With {.Multiline = True, .ReadOnly = True, .ScrollBars = ScrollBars.Vertical, .Dock = DockStyle.Fill}

    ''' <summary>
    ''' Windows Forms needs a single-threaded apartment on the UI thread, hence STAThread.
    ''' </summary>
    <STAThread> Public Shared Sub Main()
        Application.Run(New fExemplo)
    End Sub

    Public Sub New()
        Dim painel As New FlowLayoutPanel With {.Dock = DockStyle.Top, .Height = 32}
        Text = "Exemplo do PL"
        Size = New Size(520, 320)
        painel.Controls.Add(Botao("Linhas", AddressOf cmdLinhas_Click))
        painel.Controls.Add(Botao("Matrículas", AddressOf cmdMatriculas_Click))
        painel.Controls.Add(Botao("Estado Civil", AddressOf cmdEstCivil_Click))
        ' txSaida is added before painel because Windows Forms docks the controls added later
        ' first; in the other order the Fill box would take the whole client area and lie under
        ' the Top panel.
        Controls.Add(txSaida)
        Controls.Add(painel)
        Controls.Add(PL1)
        ' The connection is opened once, while the form is built, and handed to PL1 on each click;
        ' if it cannot open, New throws and the form never shows.
        cn.Open()
    End Sub

    ''' <summary>
    ''' Botao builds an auto-sized button and wires acao to its Click, so the three buttons differ
    ''' only in caption and handler.
    ''' </summary>
    Private Function Botao(ByVal texto As String, ByVal acao As EventHandler) As Button
        Dim cmd As New Button With {.Text = texto, .AutoSize = True}
        AddHandler cmd.Click, acao
        Return cmd
    End Function

    Private Sub cmdLinhas_Click(ByVal sender As Object, ByVal e As EventArgs)
        PL1.DBConexao = cn
        ' Each button sets its own Indice (1, 2 or 3); Change reports an Indice, and Escreve
        ' writes it out with the results.
        PL1.Indice = 1
        PL1.Tipo = 0
        PL1.Titulo = "Linhas"
        PL1.Sql = "SELECT linCodLinha, linDenominacao, lprValorPassagem FROM LINHA"
        PL1.SqlOrdCod = " ORDER BY linCodLinha"
        PL1.SqlOrdAlfa = " ORDER BY linDenominacao"
        PL1.TituloCol1 = "Código"
        PL1.TituloCol2 = "Denominação"
        PL1.TituloCol3 = "Valor"
        PL1.Campo1 = "linCodLinha"
        PL1.Campo2 = "linDenominacao"
        PL1.Campo3 = "lprValorPassagem"
        PL1.Exibe()
    End Sub

    Private Sub cmdMatriculas_Click(ByVal sender As Object, ByVal e As EventArgs)
        PL1.DBConexao = cn
        PL1.Indice = 2
        PL1.Tipo = crEnumTipoPickList.crPLTabelaMatrExterna
        PL1.PermiteSelecao = True
        PL1.Titulo = "Matrículas"
        PL1.Sql = "SELECT mteNroMatrExterno, mteNomeExtenso, mteUltSituacao FROM MATRICULA_EXTERNA WHERE 1=1"
        PL1.SqlOrdCod = " ORDER BY mteNroMatrExterno"
        PL1.SqlOrdAlfa = " ORDER BY mteNomeExtenso"
        PL1.TituloCol1 = "Matrícula"
        PL1.TituloCol2 = "Nome"
        PL1.TituloCol3 = "Sit"
        PL1.Campo1 = "mteNroMatrExterno"
        PL1.Campo2 = "mteNomeExtenso"
        PL1.Campo3 = "mteUltSituacao"
        PL1.Exibe()
    End Sub

    Private Sub cmdEstCivil_Click(ByVal sender As Object, ByVal e As EventArgs)
        PL1.DBConexao = cn
        PL1.Indice = 3
        PL1.Tipo = crEnumTipoPickList.crPLTabelaCaracteristica
        ' CarAux holds the same subject code, ESTCIVIL, that the WHERE clause filters on.
        PL1.CarAux = "ESTCIVIL"
        PL1.Titulo = "Características"
        PL1.Sql = "SELECT cadCodigo, cadDenominacao FROM CARACTERISTICA_DETALHE WHERE cadCodAssunto = 'ESTCIVIL'"
        PL1.SqlOrdCod = " ORDER BY cadCodigo"
        PL1.SqlOrdAlfa = " ORDER BY cadDenominacao"
        PL1.TituloCol1 = "Código"
        PL1.TituloCol2 = "Descrição"
        PL1.Campo1 = "cadCodigo"
        PL1.Campo2 = "cadDenominacao"
        PL1.Exibe()
    End Sub

    Private Sub PL1_Change(ByVal Indice As Short, ByVal Status As Boolean) Handles PL1.Change
        Escreve(String.Format("Change({0}, {1})  Retorno1-4: {2} | {3} | {4} | {5}", Indice, Status, PL1.Retorno1, PL1.Retorno2, PL1.Retorno3, PL1.Retorno4))
    End Sub

    Private Sub PL1_TrapError(ByVal Tipo As Short, ByVal CodErro As Integer, ByVal Descricao As String, ByVal OndeOcorreu As String) Handles PL1.TrapError
        Escreve(String.Format("TrapError({0}, {1}, {2}, {3})", Tipo, CodErro, Descricao, OndeOcorreu))
    End Sub

    Private Sub Escreve(ByVal texto As String)
        Console.WriteLine(texto)
        ' Each line goes both to the console and to the text box, so the same record of events can
        ' be seen in either place.
        txSaida.AppendText(texto & Environment.NewLine)
    End Sub
End Class
