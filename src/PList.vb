' Shows a picklist: it runs a query built from the base SQL in PListLib.cPLb, fills Grid1 with up
' to four columns, and hands the clicked row back through cPLb.Campo1 to Campo4. Form_Load reads
' global parameter 48 to choose the default order and calls Exibe, which sizes the columns and the
' form, picks the table the search frame filters, composes SqlPkl and calls sMostraTela and then
' Form_Resize. The menu handlers for order, status options, next block and restore each rebuild
' SqlPkl from the shared fields SqlBloco, SqlOpc and SqlOrd and redisplay. The search buttons add
' a LIKE condition before the order part. A row click sets Retorno True and unloads; any other way
' of closing leaves Retorno False, and Form_Unload raises PL_Fechou.
Option Strict Off
Option Explicit On

Imports ADODB
Imports CRLib80

Friend Class PList
  Inherits VBLibrary.VB6Form
  ''' <summary>
  ''' Rebuilt by Exibe, the order and next-block handlers and both search buttons; sMostraTela only
  ''' executes it. The pieces always come in the order base, block, status, search, order, so the
  ''' ORDER part stays last.
  ''' </summary>
  Private SqlPkl As String = "" 'sql para listagem da picklist, sempre tem as variaveis abaixo concatenadas para montagem dela
  Private SqlMte As String = ""
  ''' <summary>
  ''' ORDER text copied from cPLb.SqlOrdCod when the code option of mnuOrdOpc is checked, or from
  ''' SqlOrdAlfa otherwise.
  ''' </summary>
  Private SqlOrd As String = ""
  ''' <summary>
  ''' Status filter on mteUltSituacao, set by mnuOpcOpc_Click or Exibe; it starts with " AND ", so
  ''' the base SQL must already have a WHERE clause.
  ''' </summary>
  Private SqlOpc As String = ""
  Dim lfOrd As Short 'flag de ordem
  ''' <summary>
  ''' Start key for the next query block; it comes from MatrInicial, from the first row read, from
  ''' lsArgFim when paging, or from 1 or "" on restore.
  ''' </summary>
  Private lsArgIni As String = "" 'argumento inicial do proximo bloco
  ''' <summary>
  ''' Rewritten for every row read of a matrícula type, so after a load it holds the last row's key;
  ''' mnuProxBloco_Click moves it into lsArgIni.
  ''' </summary>
  Dim lsArgFim As Object 'argumento final do bloco corrente
  ''' <summary>
  ''' " AND column &gt;= key" fragment that limits rows to those from lsArgIni onward; it is empty
  ''' when cPLb.BuscaAtivada is false.
  ''' </summary>
  Private SqlBloco As String = ""
  ''' <summary>
  ''' Computed in Exibe. A zero C3 or C4 means that column does not exist, and sMostraTela and
  ''' Grid1_Click test for non-zero values to decide which cells to write and read.
  ''' </summary>
  Dim C1, C2, C3, C4 As Short 'Largura das Colunas
  ''' <summary>
  ''' Form_Resize forces the form back to this width, so the user cannot resize it horizontally.
  ''' </summary>
  Dim liLargura As Short 'Largura da Janela
  ''' <summary>
  ''' liAlturaGrid is set by sMostraTela from the row count; Form_Resize caps the form height at
  ''' offSetTela plus this value.
  ''' </summary>
  Dim liAlturaGrid, liAlturaTela As Integer 'Altura da Janela e do Grid
  ''' <summary>
  ''' Difference between the outer and inner form height plus 220, measured once when Exibe runs
  ''' with pAtualiza 0.
  ''' </summary>
  Dim offSetTela As Integer
  ''' <summary>
  ''' -1 while Exibe is laying out the form, which makes Form_Resize do nothing; Exibe sets it to 0
  ''' just before the grid is filled.
  ''' </summary>
  Dim lfloading As Short 'indicador que a tela está sendo carregada
  ''' <summary>
  ''' Set by Exibe from the table name found in the base SQL; the search buttons choose the filter
  ''' column by it, and it is non-empty only when mnuFiltros is visible.
  ''' </summary>
  Dim sTabFiltrada As String = "" 'Tabela filtrada
  Private sArgumento As String = "" 'Variavel utilizada no argumento da pesquisa

  ''' <summary>
  ''' Index 0 holds optArgum_000 and index 1 holds optArgum_001.
  ''' </summary>
  Public optArgum As VBLibrary.VB6ControlArray(Of VBLibrary.VB6OptionButton)
  ''' <summary>
  ''' Only element 0 exists; mnuArqOpc_Click treats any choice as cancel.
  ''' </summary>
  Public mnuArqOpc As VBLibrary.VB6ControlArray(Of VBLibrary.VB6Menu)
  ''' <summary>
  ''' Index 0 orders by code and index 1 alphabetically; the handler keeps exactly one of them
  ''' checked.
  ''' </summary>
  Public mnuOrdOpc As VBLibrary.VB6ControlArray(Of VBLibrary.VB6Menu)
  ''' <summary>
  ''' Index 0 shows active records only, 1 dismissed records only, and 2 both.
  ''' </summary>
  Public mnuOpcOpc As VBLibrary.VB6ControlArray(Of VBLibrary.VB6Menu)

  <System.Diagnostics.DebuggerNonUserCode()> _
  Public Sub New()
    MyBase.New()
    InitializeComponents()
  End Sub

  <System.Diagnostics.DebuggerNonUserCode()> _
  Protected Overrides Sub InitializeComponents()
    MyBase.ObjectIsInitializing = True
    InitializeComponent()
    optArgum = New VBLibrary.VB6ControlArray(Of VBLibrary.VB6OptionButton)(New VBLibrary.VB6OptionButton() {optArgum_000, optArgum_001})
    mnuArqOpc = New VBLibrary.VB6ControlArray(Of VBLibrary.VB6Menu)(New VBLibrary.VB6Menu() {mnuArqOpc_000})
    mnuOrdOpc = New VBLibrary.VB6ControlArray(Of VBLibrary.VB6Menu)(New VBLibrary.VB6Menu() {mnuOrdOpc_000, mnuOrdOpc_001})
    mnuOpcOpc = New VBLibrary.VB6ControlArray(Of VBLibrary.VB6Menu)(New VBLibrary.VB6Menu() {mnuOpcOpc_000, mnuOpcOpc_001, mnuOpcOpc_002})
    MyBase.ObjectIsInitializing = False
  End Sub

  ''' <summary>
  ''' Executes SqlPkl through cPLb.MontaSet and walks the rows with LeProximo while RetornoSet is 0,
  ''' writing Dado1 to Dado4 into the cells. It then sets the form height from the row count. On an
  ''' error it stores the error number, description and place on cPLb, restores the pointer and
  ''' leaves the height unchanged.
  ''' </summary>
  Private Sub sMostraTela()
    Dim iCont As Short
    'o select sempre retorna Dado 1 (codigo) e Dado 2 (descrição) do set
    Dim fValor As Boolean 'Flag que indica valor (apresenta no formato #,##0.00)
    Dim fDoenca As Boolean 'Flag que indica Doença
    Dim fTuss As Boolean 'Flag que indica CODTUSS (procedimentos médicos)
    Dim cDef As New DataGridViewRow
    On Error GoTo GridErro
    Me.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbHourglass
    With PListLib.cPLb

      ' A non-zero RetornoSet right after MontaSet means the block has no rows, so paging further
      ' is switched off; only mnuRestaura_Click turns it back on.
      .MontaSet(SqlPkl, -1)
      If .RetornoSet <> 0 Then mnuProxBloco.Enabled = False

      iCont = 1
      ' For crPLTabelaMatrExterna only, the first row's key becomes the next start key: Dado1 in
      ' code order, otherwise the first 25 characters of Dado2, the same length that
      ' mnuProxBloco_Click compares with SUBSTR.
      If .Tipo = crEnumTipoPickList.crPLTabelaMatrExterna Then

        If mnuOrdOpc(0).Checked Then
          lsArgIni = .Dado1
        Else
          lsArgIni = Strings.Left(.Dado2, 25)
        End If
      End If
      fValor = False
      ' fValor needs all three column names to be present. fDoenca needs both of its names.
      ' CODTUSS is matched on the uppercased SQL, while the other names must match exactly in
      ' case.
      If InStr(SqlPkl, "linCodLinha") <> 0 AndAlso InStr(SqlPkl, "linDenominacao") <> 0 AndAlso InStr(SqlPkl, "lprValorPassagem") <> 0 Then fValor = True
      fDoenca = False
      If InStr(SqlPkl, "sdcCodDoenca") <> 0 AndAlso InStr(SqlPkl, "sdcDenomDoenca") <> 0 Then fDoenca = True
      fTuss = False
      If InStr(UCase(SqlPkl), "CODTUSS") <> 0 Then fTuss = True

      ' The layout branch is chosen by matching column names in the SQL text. fValor formats a
      ' value column, fDoenca is disease and fTuss is TUSS; renaming those columns changes which
      ' loop runs.
      If Not (fValor Or fDoenca Or fTuss) Then
        ' Builds a fresh row for each record. Rows.Clear first removes the previous block or the
        ' search results.
        Grid1.SuspendLayout()
        Grid1.Rows.Clear()
        Do While .RetornoSet = 0
          cDef = New DataGridViewRow
          cDef.CreateCells(Grid1)
          cDef.Cells(0).Value = .Dado1
          cDef.Cells(0).Style.Alignment = DataGridViewContentAlignment.MiddleLeft
          cDef.Cells(1).Value = .Dado2
          cDef.Cells(1).Style.Alignment = DataGridViewContentAlignment.MiddleLeft
          ' Both matrícula types use the third cell for status: a null Dado3, or any value other
          ' than "3" after Trim, shows "Atv". For example, " 3" trims to "3" and shows "Dem".
          If .Tipo = crEnumTipoPickList.crPLTabelaMatrExterna Or .Tipo = crEnumTipoPickList.crPLTabelaMatExtRestricao Then
            If mnuOrdOpc(0).Checked Then
              lsArgFim = .Dado1
            Else
              lsArgFim = Strings.Left(.Dado2, 25)
            End If
            cDef.Cells(2).Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            If VBLibrary.VB6VariantMethods.IsNull6(.Dado3) Then
              cDef.Cells(2).Value = "Atv"
            Else
              If Trim(.Dado3) = "3" Then
                cDef.Cells(2).Value = "Dem"
              Else
                cDef.Cells(2).Value = "Atv"
              End If
            End If
            ' In this branch the status always takes cell 2, so Dado4 goes to cell 3 whether or
            ' not C3 is set.
            If C4 <> 0 Then cDef.Cells(3).Value = .Dado4

          Else

            ' When C3 is zero, Dado4 moves into cell 2; Grid1_Click reads Campo4 back by the same
            ' rule.
            If C3 <> 0 Then
              cDef.Cells(2).Style.Alignment = DataGridViewContentAlignment.MiddleLeft
              cDef.Cells(2).Value = .Dado3
            End If
            If C4 <> 0 Then
              If C3 <> 0 Then
                cDef.Cells(3).Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                cDef.Cells(3).Value = .Dado4
              Else
                cDef.Cells(2).Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                cDef.Cells(2).Value = .Dado4
              End If
            End If
          End If
          Grid1.Rows.Add(cDef)
          ' iCont starts at 1, so after the loop it is one more than the number of rows read.
          .LeProximo()
          iCont = iCont + 1
        Loop
        Grid1.ResumeLayout()

      Else
        ' Reads the whole set once just to count it, adds that many rows plus 10 blank ones, then
        ' runs the query again and fills the rows by index. For example, 40 records give 50 grid
        ' rows, with the last 10 empty.
        iCont = 0
        Do While .RetornoSet = 0
          iCont = iCont + 1
          .LeProximo()
        Loop
        Grid1.Rows.Clear()
        Grid1.Rows.Add(iCont + 10)
        iCont = 0
        ' Running MontaSet again restarts the cursor at the first row, because the counting loop
        ' left it at the end.
        .MontaSet(SqlPkl, -1)
        Grid1.SuspendLayout()
        Do While .RetornoSet = 0
          Grid1.Rows(iCont).Cells(0).Style.Alignment = DataGridViewContentAlignment.MiddleLeft
          Grid1.Rows(iCont).Cells(0).Value = .Dado1
          Grid1.Rows(iCont).Cells(1).Style.Alignment = DataGridViewContentAlignment.MiddleLeft
          Grid1.Rows(iCont).Cells(1).Value = .Dado2
          If .Tipo = crEnumTipoPickList.crPLTabelaMatrExterna Or .Tipo = crEnumTipoPickList.crPLTabelaMatExtRestricao Then
            If mnuOrdOpc(0).Checked Then
              lsArgFim = .Dado1
            Else
              lsArgFim = Strings.Left(.Dado2, 25)
            End If
            Grid1.Rows(iCont).Cells(2).Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            If VBLibrary.VB6VariantMethods.IsNull6(.Dado3) Then
              Grid1.Rows(iCont).Cells(2).Value = "Atv"
            Else
              If Trim(.Dado3) = "3" Then
                Grid1.Rows(iCont).Cells(2).Value = "Dem"
              Else
                Grid1.Rows(iCont).Cells(2).Value = "Atv"
              End If
            End If
            If C4 <> 0 Then
              Grid1.Rows(iCont).Cells(3).Style.Alignment = DataGridViewContentAlignment.MiddleLeft
              Grid1.Rows(iCont).Cells(3).Value = .Dado4
            End If
          Else
            If C3 <> 0 Then
              ' For the value layout, Dado3 is right-aligned and formatted with the pattern
              ' #,##0.00; otherwise it is written as it comes.
              If fValor Then
                Grid1.Rows(iCont).Cells(2).Style.Alignment = DataGridViewContentAlignment.MiddleRight
                Grid1.Rows(iCont).Cells(2).Value = VBLibrary.VB6Methods.Format6(.Dado3, "#,##0.00", 0, 0)
              Else
                Grid1.Rows(iCont).Cells(2).Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                Grid1.Rows(iCont).Cells(2).Value = .Dado3
              End If
            End If
          End If
          ' Runs for every Tipo after the type-specific part: Dado4 goes to cell 3 when C3 is
          ' non-zero and to cell 2 otherwise.
          If C4 <> 0 Then
            If C3 <> 0 Then
              Grid1.Rows(iCont).Cells(3).Style.Alignment = DataGridViewContentAlignment.MiddleLeft
              Grid1.Rows(iCont).Cells(3).Value = .Dado4
            Else
              Grid1.Rows(iCont).Cells(2).Style.Alignment = DataGridViewContentAlignment.MiddleLeft
              Grid1.Rows(iCont).Cells(2).Value = .Dado4
            End If
          End If
          .LeProximo()
          iCont = iCont + 1
        Loop
        ' With no records the count is 0, so this gives 1 and the placeholder is added after the
        ' 10 spare blank rows.
        iCont = iCont + 1
        Grid1.ResumeLayout()
      End If

    End With

SMostraOK:
    ' Both branches end with iCont one past the rows read, so 1 means the set gave no row and a
    ' placeholder row is shown.
    If iCont = 1 Then
      cDef = New DataGridViewRow
      cDef.CreateCells(Grid1)
      cDef.Cells(1).Value = "<tabela vazia>"
      cDef.Cells(1).Style.Alignment = DataGridViewContentAlignment.MiddleLeft
      Grid1.Rows.Add(cDef)
      ' The empty-set height is fixed at 15 row heights. A row height of 22, for example, gives
      ' 22*15*15+800 = 5750.
      liAlturaGrid = (Grid1.Rows(0).Height * 15 * 15) + 800
    Else
      ' With a row height of 22 and 20 rows: 22*15*20 + 450 + 20 = 7070.
      liAlturaGrid = (Grid1.Rows(0).Height * 15 * Grid1.Rows.Count) + 450 + Grid1.Rows.Count
    End If
    liAlturaTela = offSetTela + liAlturaGrid
    ' Keeps 1100 below the screen height. On a screen 11520 high, a computed 12000 becomes 10420.
    If liAlturaTela + 1100 > VisualBasic6_Support.Screen6.Height Then
      liAlturaTela = VisualBasic6_Support.Screen6.Height - 1100.0!
    End If
    ' Setting Height raises Form_Resize; once lfloading is 0, that handler clamps the height and
    ' sizes Grid1 to match.
    Me.Height = liAlturaTela

    Me.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
    Exit Sub
' TipoErro is left as crtNenhum even though CodErro holds the error number; the form stays open.
GridErro:
    PListLib.cPLb.CodErro = Err.Number
    PListLib.cPLb.DescrErro = Err.Description
    PListLib.cPLb.TipoErro = CRLib80.crEnumTipoErro.crtNenhum
    PListLib.cPLb.OndeOcorreu = "Exibição da Tela"
    Me.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
  End Sub

  ''' <summary>
  ''' Returns cahIdManutencao of the CARACTERISTICA_HEADER row for the subject, or 0 when there is
  ''' no row or any step fails. Exibe enables Incluir only for a non-zero result.
  ''' </summary>
  Private Function fCaracManut(ByVal pNomArg1 As Object) As Short
    Dim sSql As String = ""
    On Error GoTo SErro
    fCaracManut = 0
    sSql = "SELECT * FROM "
    sSql = sSql & PListLib.cPLb.DBEsquema & "CARACTERISTICA_HEADER"
    ' Appending "" turns a Nothing argument into an empty string; single quotes are doubled inside
    ' the literal.
    sSql = sSql & " WHERE cahCodAssunto='" & Replace(pNomArg1 & "", "'", "''") & "'"
    Dim rs As Recordset = PListLib.cPLb.CNX.Execute(sSql, , 0)
    If Not rs.EOF Then
      fCaracManut = rs.Fields("cahIdManutencao").Value
    End If
SFim:
    ' If Execute failed, control arrives here through SErro with rs still Nothing, which is why it
    ' is tested before Close.
    If Not rs Is Nothing Then rs.Close()
    rs = Nothing
    Exit Function
SErro:
    fCaracManut = 0
    Resume SFim
  End Function

  ''' <summary>
  ''' Returns the trimmed parGloConteudoParam of the PARAMETRO_GLOBAL row with that sequence number,
  ''' or "" when the row is missing or the query fails. Form_Load uses number 48 for the default
  ''' order.
  ''' </summary>
  Public Function fGetParamGlobal(ByVal pNroParam As Short) As String
    On Error GoTo SErro
    Dim sSql As String = "SELECT * FROM PARAMETRO_GLOBAL WHERE parGloNroSequencial=" & pNroParam
    Dim sRetorno As String = ""
    Dim rsRet As Recordset = PListLib.cPLb.CNX.Execute(sSql, , 0)
    If rsRet.EOF Then
      sRetorno = ""
    Else
      sRetorno = Trim(rsRet.Fields("parGloConteudoParam").Value)
    End If
    fGetParamGlobal = sRetorno
SFim:
    If Not rsRet Is Nothing Then rsRet.Close()
    rsRet = Nothing
    Exit Function
SErro:
    fGetParamGlobal = ""
    Resume SFim
  End Function

  ''' <summary>
  ''' Adds a case-insensitive prefix LIKE on the code column to the current query and shows the
  ''' result. The condition exists only in SqlPkl, so any later rebuild by paging, an order change
  ''' or Exibe drops it.
  ''' </summary>
  Private Sub cmdBuscaCodigo_Click() Handles cmdBuscaCodigo.Click
    Dim sCondicao As String = ""
    Dim sConector As String = ""
    On Error Resume Next

    ' SqlBloco and SqlOpc already begin with " AND ". Without them, the base SQL is searched for
    ' WHERE in any case, so "SELECT ... FROM LINHA" gets " WHERE " and a query that already
    ' filters gets " AND ".
    If Trim(SqlBloco) <> "" Or Trim(SqlOpc) <> "" Then
      sConector = " AND "
    Else
      If InStr(UCase(PListLib.cPLb.Sql), "WHERE") = 0 Then
        sConector = " WHERE "
      Else
        sConector = " AND "
      End If
    End If

    ' Doubling the quotes keeps the literal intact; for example, O'B becomes O''B%, which matches
    ' codes starting with O'B.
    sArgumento = Replace(txArgumentoCodigo.Text, "'", "''") & "%"

    ' Most tables search cPLb.Campo1. MATRICULA_EXTERNA and RUBRICA use fixed column names, and
    ' SAU_DOENCA uses Campo3.
    Select Case sTabFiltrada
      Case "BANCO_AGENCIA", "BENEFICIO", "BNF_BENEFICIO_PLANO", "CAD_AREA", "CENTRO_CUSTO", "CES_CARGO", "GRUPO", "LINHA"
        ' TipoAcesso 0 selects the UCASE function and any other value selects UPPER; both the
        ' column and the argument are uppercased, so case does not matter.
        If PListLib.cPLb.TipoAcesso = 0 Then
          sCondicao = " UCASE(" & PListLib.cPLb.Campo1 & ") "
        Else
          sCondicao = " UPPER(" & PListLib.cPLb.Campo1 & ") "
        End If
        sCondicao = (sCondicao & " like '" & UCase(sArgumento) & "'")
      Case "FILIAL", "LOTACAO", "PRESTADOR_BENEFICIO", "SAU_CAD_RISCO"
        If PListLib.cPLb.TipoAcesso = 0 Then
          sCondicao = " UCASE(" & PListLib.cPLb.Campo1 & ") "
        Else
          sCondicao = " UPPER(" & PListLib.cPLb.Campo1 & ") "
        End If
        sCondicao = (sCondicao & " like '" & UCase(sArgumento) & "'")
      Case "MATRICULA_EXTERNA"
        If PListLib.cPLb.TipoAcesso = 0 Then
          sCondicao = " UCASE(mteNroMatrExterno ) "
        Else
          sCondicao = " UPPER(mteNroMatrExterno) "
        End If
        sCondicao = (sCondicao & " like '" & UCase(sArgumento) & "'")
      Case "RELDOC_DETAL", "RELDOC_HEADER", "RGL_HORARIO"
        If PListLib.cPLb.TipoAcesso = 0 Then
          sCondicao = " UCASE(" & PListLib.cPLb.Campo1 & ") "
        Else
          sCondicao = " UPPER(" & PListLib.cPLb.Campo1 & ") "
        End If
        sCondicao = (sCondicao & " like '" & UCase(sArgumento) & "'")
      Case "RUBRICA"
        If PListLib.cPLb.TipoAcesso = 0 Then
          sCondicao = " UCASE(rubCodigoRubrica) "
        Else
          sCondicao = " UPPER(rubCodigoRubrica) "
        End If
        sCondicao = (sCondicao & " like '" & UCase(sArgumento) & "'")
      Case "SINDICATO"
        If PListLib.cPLb.TipoAcesso = 0 Then
          sCondicao = " UCASE(" & PListLib.cPLb.Campo1 & ") "
        Else
          sCondicao = " UPPER(" & PListLib.cPLb.Campo1 & ") "
        End If
        sCondicao = (sCondicao & " like '" & UCase(sArgumento) & "'")
      Case "GPRS"
        If PListLib.cPLb.TipoAcesso = 0 Then
          sCondicao = " UCASE(" & PListLib.cPLb.Campo1 & ") "
        Else
          sCondicao = " UPPER(" & PListLib.cPLb.Campo1 & ") "
        End If
        sCondicao = (sCondicao & " like '" & UCase(sArgumento) & "'")
      Case "PROJETO_TIME"
        If PListLib.cPLb.TipoAcesso = 0 Then
          sCondicao = " UCASE(" & PListLib.cPLb.Campo1 & ") "
        Else
          sCondicao = " UPPER(" & PListLib.cPLb.Campo1 & ") "
        End If
        sCondicao = (sCondicao & " like '" & UCase(sArgumento) & "'")
      Case "CARACTERISTICAS"
        If PListLib.cPLb.TipoAcesso = 0 Then
          sCondicao = " UCASE(" & PListLib.cPLb.Campo1 & ") "
        Else
          sCondicao = " UPPER(" & PListLib.cPLb.Campo1 & ") "
        End If
        sCondicao = (sCondicao & " like '" & UCase(sArgumento) & "'")
      Case "SAU_DOENCA"
        If PListLib.cPLb.TipoAcesso = 0 Then
          sCondicao = " UCASE(" & PListLib.cPLb.Campo3 & ") "
        Else
          sCondicao = " UPPER(" & PListLib.cPLb.Campo3 & ") "
        End If
        sCondicao = (sCondicao & " like '" & UCase(sArgumento) & "'")
      Case "FTRSMATR"
        If PListLib.cPLb.TipoAcesso = 0 Then
          sCondicao = " UCASE(" & PListLib.cPLb.Campo1 & ") "
        Else
          sCondicao = " UPPER(" & PListLib.cPLb.Campo1 & ") "
        End If
        sCondicao = (sCondicao & " like '" & UCase(sArgumento) & "'")
      Case "SAU_TUSS"
        If PListLib.cPLb.TipoAcesso = 0 Then
          sCondicao = " UCASE(" & PListLib.cPLb.Campo1 & ") "
        Else
          sCondicao = " UPPER(" & PListLib.cPLb.Campo1 & ") "
        End If
        sCondicao = (sCondicao & " like '" & UCase(sArgumento) & "'")
      Case "MULTI_CONTRATO"
        If PListLib.cPLb.TipoAcesso = 0 Then
          sCondicao = " UCASE(" & PListLib.cPLb.Campo1 & ") "
        Else
          sCondicao = " UPPER(" & PListLib.cPLb.Campo1 & ") "
        End If
        sCondicao = (sCondicao & " like '" & UCase(sArgumento) & "'")
      Case "TRN_CURSO", "TRN_EVENTO"
        If PListLib.cPLb.TipoAcesso = 0 Then
          sCondicao = " UCASE(" & PListLib.cPLb.Campo1 & ") "
        Else
          sCondicao = " UPPER(" & PListLib.cPLb.Campo1 & ") "
        End If
        sCondicao = (sCondicao & " like '" & UCase(sArgumento) & "'")

    End Select


    ' On Error Resume Next means a failing step is skipped, and the frame is still hidden
    ' afterwards.
    SqlPkl = PListLib.cPLb.Sql & " " & SqlBloco & " " & SqlOpc & " " & sConector & sCondicao & " " & SqlOrd
    sMostraTela()
    frBusca.Visible = False
    Grid1.BringToFront()
  End Sub

  ''' <summary>
  ''' Same flow as the code search, but on the name column: Campo2 for most tables, or a fixed
  ''' column for MATRICULA_EXTERNA and RUBRICA.
  ''' </summary>
  Private Sub cmdBuscaNome_Click() Handles cmdBuscaNome.Click
    Dim sCondicao As String = ""
    Dim sConector As String = ""
    On Error Resume Next

    If Trim(SqlBloco) <> "" Or Trim(SqlOpc) <> "" Then
      sConector = " AND "
    Else
      If InStr(UCase(PListLib.cPLb.Sql), "WHERE") = 0 Then
        sConector = " WHERE "
      Else
        sConector = " AND "
      End If
    End If
    ' optArgum(0) gives a prefix match and the other option a contains match: SILVA becomes SILVA%
    ' or %SILVA%.
    If optArgum(0).Value Then
      sArgumento = Replace(txArgumentoNome.Text, "'", "''") & "%"
    Else
      sArgumento = "%" & Replace(txArgumentoNome.Text, "'", "''") & "%"
    End If

    Select Case sTabFiltrada
      Case "BANCO_AGENCIA", "CAD_AREA"
        If PListLib.cPLb.TipoAcesso = 0 Then
          sCondicao = " UCASE(" & PListLib.cPLb.Campo2 & ") "
        Else
          sCondicao = " UPPER(" & PListLib.cPLb.Campo2 & ") "
        End If
        sCondicao = (sCondicao & " like '" & UCase(sArgumento) & "'")
      Case "BENEFICIO", "BNF_BENEFICIO_PLANO", "CENTRO_CUSTO", "CES_CARGO", "GRUPO", "LINHA"
        If PListLib.cPLb.TipoAcesso = 0 Then
          sCondicao = " UCASE(" & PListLib.cPLb.Campo2 & ") "
        Else
          sCondicao = " UPPER(" & PListLib.cPLb.Campo2 & ") "
        End If
        sCondicao = (sCondicao & " like '" & UCase(sArgumento) & "'")
      Case "FILIAL", "LOTACAO", "PRESTADOR_BENEFICIO", "SAU_CAD_RISCO"
        If PListLib.cPLb.TipoAcesso = 0 Then
          sCondicao = " UCASE(" & PListLib.cPLb.Campo2 & ") "
        Else
          sCondicao = " UPPER(" & PListLib.cPLb.Campo2 & ") "
        End If
        sCondicao = (sCondicao & " like '" & UCase(sArgumento) & "'")
      Case "MATRICULA_EXTERNA"
        If PListLib.cPLb.TipoAcesso = 0 Then
          sCondicao = " UCASE(mteNomeExtenso ) "
        Else
          sCondicao = " UPPER(mteNomeExtenso) "
        End If
        sCondicao = (sCondicao & " like '" & UCase(sArgumento) & "'")
      Case "RELDOC_DETAL", "RELDOC_HEADER", "RGL_HORARIO"
        If PListLib.cPLb.TipoAcesso = 0 Then
          sCondicao = " UCASE(" & PListLib.cPLb.Campo2 & ") "
        Else
          sCondicao = " UPPER(" & PListLib.cPLb.Campo2 & ") "
        End If
        sCondicao = (sCondicao & " like '" & UCase(sArgumento) & "'")
      Case "RUBRICA"
        If PListLib.cPLb.TipoAcesso = 0 Then
          sCondicao = " UCASE(rubDenominacao ) "
        Else
          sCondicao = " UPPER(rubDenominacao) "
        End If
        sCondicao = (sCondicao & " like '" & UCase(sArgumento) & "'")
      Case "SINDICATO"
        If PListLib.cPLb.TipoAcesso = 0 Then
          sCondicao = " UCASE(" & PListLib.cPLb.Campo2 & ") "
        Else
          sCondicao = " UPPER(" & PListLib.cPLb.Campo2 & ") "
        End If
        sCondicao = (sCondicao & " like '" & UCase(sArgumento) & "'")
      Case "GPRS"
        If PListLib.cPLb.TipoAcesso = 0 Then
          sCondicao = " UCASE(" & PListLib.cPLb.Campo2 & ") "
        Else
          sCondicao = " UPPER(" & PListLib.cPLb.Campo2 & ") "
        End If
        sCondicao = (sCondicao & " like '" & UCase(sArgumento) & "'")
      Case "PROJETO_TIME"
        If PListLib.cPLb.TipoAcesso = 0 Then
          sCondicao = " UCASE(" & PListLib.cPLb.Campo2 & ") "
        Else
          sCondicao = " UPPER(" & PListLib.cPLb.Campo2 & ") "
        End If
        sCondicao = (sCondicao & " like '" & UCase(sArgumento) & "'")
      Case "CARACTERISTICAS"
        If PListLib.cPLb.TipoAcesso = 0 Then
          sCondicao = " UCASE(" & PListLib.cPLb.Campo2 & ") "
        Else
          sCondicao = " UPPER(" & PListLib.cPLb.Campo2 & ") "
        End If
        sCondicao = (sCondicao & " like '" & UCase(sArgumento) & "'")
      Case "SAU_DOENCA"
        If PListLib.cPLb.TipoAcesso = 0 Then
          sCondicao = " UCASE(" & PListLib.cPLb.Campo2 & ") "
        Else
          sCondicao = " UPPER(" & PListLib.cPLb.Campo2 & ") "
        End If
        sCondicao = (sCondicao & " like '" & UCase(sArgumento) & "'")
      Case "FTRSMATR"
        If PListLib.cPLb.TipoAcesso = 0 Then
          sCondicao = " UCASE(" & PListLib.cPLb.Campo2 & ") "
        Else
          sCondicao = " UPPER(" & PListLib.cPLb.Campo2 & ") "
        End If
        sCondicao = (sCondicao & " like '" & UCase(sArgumento) & "'")
      Case "SAU_TUSS"
        If PListLib.cPLb.TipoAcesso = 0 Then
          sCondicao = " UCASE(" & PListLib.cPLb.Campo2 & ") "
        Else
          sCondicao = " UPPER(" & PListLib.cPLb.Campo2 & ") "
        End If
        sCondicao = (sCondicao & " like '" & UCase(sArgumento) & "'")
      Case "MULTI_CONTRATO"
        If PListLib.cPLb.TipoAcesso = 0 Then
          sCondicao = " UCASE(" & PListLib.cPLb.Campo2 & ") "
        Else
          sCondicao = " UPPER(" & PListLib.cPLb.Campo2 & ") "
        End If
        sCondicao = (sCondicao & " like '" & UCase(sArgumento) & "'")
      Case "TRN_CURSO", "TRN_EVENTO"
        If PListLib.cPLb.TipoAcesso = 0 Then
          sCondicao = " UCASE(" & PListLib.cPLb.Campo2 & ") "
        Else
          sCondicao = " UPPER(" & PListLib.cPLb.Campo2 & ") "
        End If
        sCondicao = (sCondicao & " like '" & UCase(sArgumento) & "'")
    End Select

    SqlPkl = PListLib.cPLb.Sql & " " & SqlBloco & " " & SqlOpc & " " & sConector & sCondicao & " " & SqlOrd
    sMostraTela()
    frBusca.Visible = False
    Grid1.BringToFront()
  End Sub

  Private Sub cmdSai_Click() Handles cmdSai.Click
    frBusca.Visible = False
    Grid1.BringToFront()
  End Sub

  ''' <summary>
  ''' Sets the caption, adding CarAux for characteristic lists, and shows the list in the order
  ''' taken from global parameter 48.
  ''' </summary>
  Private Sub Form_Load() Handles MyBase.Load
    Dim sRet As String = ""
    Me.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbHourglass
    Me.Caption = PListLib.cPLb.Titulo
    If PListLib.cPLb.Tipo = crEnumTipoPickList.crPLTabelaCaracteristica Then
      Me.Caption = Me.Caption & " (" & PListLib.cPLb.CarAux & ")"
    End If
    lfloading = -1
    Me.Top = 750
    lfOrd = 0
    sRet = fGetParamGlobal(48)
    ' Only "2" selects alphabetical order. Any other value, including an empty one from a missing
    ' parameter or an error, becomes "1", which is code order.
    If Trim(sRet) <> "2" Then sRet = "1" '"1" default setado como ordem por codigo
    ' pAtualiza 0 is the first display, so Exibe creates the columns and sizes the form.
    Call Exibe(sRet, 0)
  End Sub

  ''' <summary>
  ''' pAtualiza 0 is the first display: it clears SqlOpc, creates the grid columns and sizes and
  ''' places the form. pAtualiza 1 comes from an order change and keeps the columns, the form size
  ''' and the chosen status filter. The steps run in this order: widths from the titles, the filter
  ''' table, the block and status, the order, field-type widths, then columns and grid.
  ''' </summary>
  Private Sub Exibe(ByVal pOrdemExib As String, Optional ByVal pAtualiza As Integer = 0)
    lfloading = -1
    Me.Top = 100
    lfOrd = 0
    lsArgIni = ""
    lsArgFim = ""
    ' The width is the title length times the width of "A", times 1.2, divided by 15. For example,
    ' "Código" with TextWidth("A") of 120 gives 6*120*1.2/15 = 57.6, which CShort rounds to 58. An
    ' empty title gives 0, which is how C3 and C4 mark a missing column.
    C1 = CShort(VBLibrary.VB6Methods.Len6(PListLib.cPLb.TituloCol1) * Me.TextWidth("A") * 1.2 / 15)
    C2 = CShort(VBLibrary.VB6Methods.Len6(PListLib.cPLb.TituloCol2) * Me.TextWidth("A") * 1.2 / 15)
    C3 = CShort(VBLibrary.VB6Methods.Len6(PListLib.cPLb.TituloCol3) * Me.TextWidth("A") * 1.2 / 15)
    C4 = CShort(VBLibrary.VB6Methods.Len6(PListLib.cPLb.TituloCol4) * Me.TextWidth("A") * 1.2 / 15)
    mnuBusca.Visible = False
    mnuOpcoes.Visible = False
    'filtro da matricula por status
    If pAtualiza = 0 Then SqlOpc = ""

    ' The search frame is reachable only through mnuFiltros, which stays hidden unless a table
    ' below is found.
    mnuFiltros.Visible = False
    sTabFiltrada = ""


    ' Each test looks for the name anywhere in the base SQL, and a later match overwrites an
    ' earlier one. A query naming both FILIAL and LOTACAO therefore ends up as LOTACAO.
    If InStr(PListLib.cPLb.Sql, "BANCO_AGENCIA") <> 0 Then
      mnuFiltros.Visible = True
      sTabFiltrada = "BANCO_AGENCIA"
    End If

    ' The longer names are tested first because BENEFICIO is also a substring of both of them.
    If InStr(PListLib.cPLb.Sql, "PRESTADOR_BENEFICIO") <> 0 Then
      mnuFiltros.Visible = True
      sTabFiltrada = "PRESTADOR_BENEFICIO"
    ElseIf InStr(PListLib.cPLb.Sql, "BNF_BENEFICIO_PLANO") <> 0 Then
      mnuFiltros.Visible = True
      sTabFiltrada = "BNF_BENEFICIO_PLANO"
    ElseIf InStr(PListLib.cPLb.Sql, "BENEFICIO") <> 0 Then
      mnuFiltros.Visible = True
      sTabFiltrada = "BENEFICIO"
    End If

    If InStr(PListLib.cPLb.Sql, "CES_CARGO") <> 0 Then
      mnuFiltros.Visible = True
      sTabFiltrada = "CES_CARGO"
    End If

    If InStr(PListLib.cPLb.Sql, "CAD_AREA") <> 0 Then
      mnuFiltros.Visible = True
      sTabFiltrada = "CAD_AREA"
    End If

    If InStr(PListLib.cPLb.Sql, "CENTRO_CUSTO") <> 0 Then
      mnuFiltros.Visible = True
      sTabFiltrada = "CENTRO_CUSTO"
    End If

    If InStr(PListLib.cPLb.Sql, "SAU_CAD_RISCO") <> 0 Then
      mnuFiltros.Visible = True
      sTabFiltrada = "SAU_CAD_RISCO"
    End If

    If InStr(PListLib.cPLb.Sql, "FILIAL") <> 0 Then
      mnuFiltros.Visible = True
      sTabFiltrada = "FILIAL"
    End If

    If InStr(PListLib.cPLb.Sql, "GPRS") <> 0 Then
      mnuFiltros.Visible = True
      sTabFiltrada = "GPRS"
    End If

    If InStr(PListLib.cPLb.Sql, "GRUPO") <> 0 Then
      mnuFiltros.Visible = True
      sTabFiltrada = "GRUPO"
    End If

    If InStr(PListLib.cPLb.Sql, "LINHA") <> 0 Then
      mnuFiltros.Visible = True
      sTabFiltrada = "LINHA"
    End If

    If InStr(PListLib.cPLb.Sql, "LOTACAO") <> 0 Then
      mnuFiltros.Visible = True
      sTabFiltrada = "LOTACAO"
    End If

    If InStr(PListLib.cPLb.Sql, "MATRICULA_EXTERNA") <> 0 Then
      mnuFiltros.Visible = True
      sTabFiltrada = "MATRICULA_EXTERNA"
    End If

    If InStr(PListLib.cPLb.Sql, "PROJETO_TIME") <> 0 Then
      mnuFiltros.Visible = True
      sTabFiltrada = "PROJETO_TIME"
    End If

    If InStr(PListLib.cPLb.Sql, "RELDOC_DETAL") <> 0 Then
      mnuFiltros.Visible = True
      sTabFiltrada = "RELDOC_DETAL"
    End If

    If InStr(PListLib.cPLb.Sql, "RELDOC_HEADER") <> 0 Then
      mnuFiltros.Visible = True
      sTabFiltrada = "RELDOC_HEADER"
    End If

    If InStr(PListLib.cPLb.Sql, "RGL_HORARIO") <> 0 Then
      mnuFiltros.Visible = True
      sTabFiltrada = "RGL_HORARIO"
    End If

    If InStr(PListLib.cPLb.Sql, "RUBRICA") <> 0 Then
      mnuFiltros.Visible = True
      sTabFiltrada = "RUBRICA"
    End If

    If InStr(PListLib.cPLb.Sql, "SINDICATO") <> 0 Then
      mnuFiltros.Visible = True
      sTabFiltrada = "SINDICATO"
    End If

    If InStr(PListLib.cPLb.Sql, "SAU_DOENCA") <> 0 Then
      mnuFiltros.Visible = True
      sTabFiltrada = "SAU_DOENCA"
    End If

    If InStr(PListLib.cPLb.Sql, "FTRSMATR") <> 0 Then
      mnuFiltros.Visible = True
      sTabFiltrada = "FTRSMATR"
    End If

    If InStr(PListLib.cPLb.Sql, "SAU_TUSS") <> 0 Then
      mnuFiltros.Visible = True
      sTabFiltrada = "SAU_TUSS"
    End If

    If InStr(PListLib.cPLb.Sql, "MULTI_CONTRATO") <> 0 Then
      mnuFiltros.Visible = True
      sTabFiltrada = "MULTI_CONTRATO"
    End If

    If InStr(PListLib.cPLb.Sql, "TRN_CURSO") <> 0 Then
      mnuFiltros.Visible = True
      sTabFiltrada = "TRN_CURSO"
    End If

    If InStr(PListLib.cPLb.Sql, "TRN_EVENTO") <> 0 Then
      mnuFiltros.Visible = True
      sTabFiltrada = "TRN_EVENTO"
    End If

    ' The characteristic list type overrides any table name found above.
    If PListLib.cPLb.Tipo = crEnumTipoPickList.crPLTabelaCaracteristica Then
      mnuFiltros.Visible = True
      sTabFiltrada = "CARACTERISTICAS"
    End If

    ' The block filter starts at MatrInicial as an unquoted comparison, so the first query already
    ' begins at that key.
    If PListLib.cPLb.BuscaAtivada Then
      mnuBusca.Visible = True
      mnuOpcoes.Visible = True
      lsArgIni = PListLib.cPLb.MatrInicial
      SqlBloco = " AND " & PListLib.gsME & "mteNroMatrExterno >=" & lsArgIni
      If PListLib.cPLb.OpcHabilitada Then
        ' Status '3' is dismissed; the same value shows as "Dem" in the grid. An order change
        ' (pAtualiza 1) keeps the status chosen in Opções and its check.
        If pAtualiza = 0 Then
          SqlOpc = " AND " & PListLib.gsME & "mteUltSituacao <> '3'"
          mnuOpcOpc(0).Checked = True
        End If
      Else
        ' The Opções menu is disabled; SqlOpc keeps what it had, which on a first display is the
        ' empty value set above.
        mnuOpcoes.Enabled = False
      End If
      ' ModoSituacao indexes mnuOpcOpc, so it must be 0, 1 or 2. Only the check mark follows it;
      ' SqlOpc stays as set above.
      If PListLib.cPLb.Tipo = crEnumTipoPickList.crPLTabelaMatExtRestricao AndAlso pAtualiza = 0 Then mnuOpcOpc(PListLib.cPLb.ModoSituacao).Checked = True
    Else
      SqlBloco = ""
    End If

    ' Incluir is enabled only for characteristic lists whose subject has a non-zero maintenance
    ' id.
    If PListLib.cPLb.Tipo = crEnumTipoPickList.crPLTabelaCaracteristica Then
      If fCaracManut(PListLib.cPLb.CarAux) <> 0 Then
        mnuIncluir.Enabled = True
      Else
        mnuIncluir.Enabled = False
      End If
    Else
      mnuIncluir.Enabled = False
    End If

    ' Ordem 1 fixes code order and 2 fixes alphabetical order, each disabling the other option.
    ' Any larger value allows both and follows pOrdemExib. Zero or less disables the Ordem menu
    ' and uses no ORDER part.
    If PListLib.cPLb.Ordem > 0 Then
      If PListLib.cPLb.Ordem = 1 Then
        mnuOrdOpc(0).Enabled = True
        mnuOrdOpc(1).Enabled = False
        mnuOrdOpc(0).Checked = True
        mnuOrdOpc(1).Checked = False
        SqlOrd = PListLib.cPLb.SqlOrdCod
        SqlPkl = PListLib.cPLb.Sql & " " & SqlBloco & " " & SqlOpc & " " & SqlOrd
      ElseIf PListLib.cPLb.Ordem = 2 Then
        mnuOrdOpc(0).Enabled = False
        mnuOrdOpc(1).Enabled = True
        mnuOrdOpc(0).Checked = False
        mnuOrdOpc(1).Checked = True
        SqlOrd = PListLib.cPLb.SqlOrdAlfa
        SqlPkl = PListLib.cPLb.Sql & " " & SqlBloco & " " & SqlOpc & " " & SqlOrd
      Else
        mnuOrdOpc(0).Enabled = True
        mnuOrdOpc(1).Enabled = True
        ' With Option Strict Off, the string "1" is converted for this numeric comparison, so "1"
        ' selects code order and anything else selects alphabetical order.
        If pOrdemExib = 1 Then
          mnuOrdOpc(0).Checked = True
          mnuOrdOpc(1).Checked = False
          SqlOrd = PListLib.cPLb.SqlOrdCod
          SqlPkl = PListLib.cPLb.Sql & " " & SqlBloco & " " & SqlOpc & " " & SqlOrd
        Else
          mnuOrdOpc(1).Checked = True
          mnuOrdOpc(0).Checked = False
          SqlOrd = PListLib.cPLb.SqlOrdAlfa
          SqlPkl = PListLib.cPLb.Sql & " " & SqlBloco & " " & SqlOpc & " " & SqlOrd
        End If
      End If
    Else
      mnuOrdem.Enabled = False
      ' SqlBloco and SqlOpc each start with a space when set, so joining them without a separator
      ' still produces valid text.
      SqlPkl = PListLib.cPLb.Sql & " " & SqlBloco & SqlOpc
    End If

    Dim larg As Short
    Dim larg1 As Short
    Dim cDef As DataGridViewRow
    Dim coll As DataGridViewTextBoxColumn

    With PListLib.cPLb

      ' This run only positions a row so PL_fGetTpTamCampo can report field types and sizes;
      ' sMostraTela executes the query again to show the rows.
      .MontaSet(SqlPkl, -1)
      If .RetornoSet = 0 Then
        ' TipoCampo 1 sizes the column from TamCampo characters; 3 (date) and 2 (currency) use ten
        ' digits; 5 is fixed at 81; anything else uses 20 digits. For example, TamCampo 30 with
        ' TextWidth("A") 120 gives 30*120*1.1/15 = 264.
        .PL_fGetTpTamCampo(1)
        If .TipoCampo = 1 Then
          larg = CShort(.TamCampo * Me.TextWidth("A") * 1.1 / 15)
        ElseIf .TipoCampo = 3 Then 'data
          larg = CShort(Me.TextWidth("0000000000") * 1.1 / 15)
        ElseIf .TipoCampo = 2 Then 'reais
          larg = CShort(Me.TextWidth("0000000000") * 1.1 / 15)
        ElseIf .TipoCampo = 5 Then 'Horário
          larg = 81
        Else
          larg = CShort(20.0! * Me.TextWidth("0") / 15.0!)
        End If
        ' A column only grows here, never below the width of its title.
        If C1 < larg Then C1 = larg
        .PL_fGetTpTamCampo(2)
        If .TipoCampo = 1 Then
          larg = CShort(.TamCampo * Me.TextWidth("A") * 1.1 / 15)
        ElseIf .TipoCampo = 3 Then 'data
          larg = CShort(Me.TextWidth("0000000000") * 1.1 / 15)
        ElseIf .TipoCampo = 2 Then 'reais
          larg = CShort(Me.TextWidth("0000000000") * 1.1 / 15)
        ElseIf .TipoCampo = 5 Then 'Horário
          larg = 81
        Else
          larg = CShort(20.0! * Me.TextWidth("0") / 15.0!)
        End If
        If C2 < larg Then C2 = larg

        ' The second column is capped at 333 except for CES_CARGO and LOTACAO, which keep their
        ' full computed width.
        If sTabFiltrada <> "CES_CARGO" And sTabFiltrada <> "LOTACAO" AndAlso C2 > 333 Then C2 = 333

        If .TituloCol3 <> "" Then
          .PL_fGetTpTamCampo(3)
          If .TipoCampo = 1 Then
            larg = CShort(.TamCampo * Me.TextWidth("A") * 1.1 / 15)
          ElseIf .TipoCampo = 3 Then 'data
            larg = CShort(Me.TextWidth("0000000000") * 1.1 / 15)
          ElseIf .TipoCampo = 2 Then 'reais
            larg = CShort(Me.TextWidth("0000000000") * 1.1 / 15)
          ElseIf .TipoCampo = 5 Then 'Horário
            larg = 81
          Else
            larg = CShort(20.0! * Me.TextWidth("0") / 15.0!)
          End If
          If C3 < larg Then C3 = larg
          ' Columns 3 and 4 are always capped at 333.
          If C3 > 333 Then C3 = 333
        End If
        If .TituloCol4 <> "" Then
          .PL_fGetTpTamCampo(4)
          If .TipoCampo = 1 Then
            larg = CShort(.TamCampo * Me.TextWidth("A") * 1.1 / 15)
          ElseIf .TipoCampo = 3 Then 'data
            larg = CShort(Me.TextWidth("0000000000") * 1.1 / 15)
          ElseIf .TipoCampo = 2 Then 'reais
            larg = CShort(Me.TextWidth("0000000000") * 1.1 / 15)
          ElseIf .TipoCampo = 5 Then 'Horário
            larg = 81
          Else
            larg = CShort(20.0! * Me.TextWidth("0") / 15.0!)
          End If
          If C4 < larg Then C4 = larg
          If C4 > 333 Then C4 = 333
        End If
      Else
        ' With an empty set, the first column is 87 and the second takes the rest of the current
        ' form width.
        C1 = 87
        C2 = CShort(Me.Width / 15.0! - C1)
      End If
    End With

    Grid1.Left = 5
    Grid1.Top = 35
    Grid1.Rows.Clear()

    'Define as colunas a serem exibidas
    If pAtualiza = 0 Then
      cDef = New DataGridViewRow
      coll = New DataGridViewTextBoxColumn
      coll.Name = "col1"
      coll.HeaderText = PListLib.cPLb.TituloCol1
      Grid1.Columns.Add(coll)
      coll = New DataGridViewTextBoxColumn
      coll.Name = "col2"
      coll.HeaderText = PListLib.cPLb.TituloCol2
      Grid1.Columns.Add(coll)
    End If

    'Define o tamanho do grid
    If pAtualiza = 0 Then
      ' Adds 24 to the sum of the column widths, then caps it at 560 when Tipo is non-zero or when
      ' both extra titles are empty. For example, 80+333+200+0+24 = 637 becomes 560 for a non-zero
      ' Tipo.
      larg1 = C1 + C2 + C3 + C4 + 24
      If PListLib.cPLb.Tipo <> 0 Or PListLib.cPLb.TituloCol3 = "" And PListLib.cPLb.TituloCol4 = "" Then
        If larg1 > 560 Then larg1 = 560
      End If
      Grid1.Width = larg1
      ' Form width is the grid width times 15 plus 260. liLargura adds 125 more, and Form_Resize
      ' enforces that value. Left places the form 195 from the right edge of the screen.
      Me.Width = larg1 * 15 + 260
      liLargura = CShort(Me.Width + 125)
      Me.Left = VisualBasic6_Support.Screen6.Width - Me.Width - 195
      offSetTela = Me.Height - Me.ScaleHeight + 220
    End If

    Grid1.Columns("col1").Width = C1
    Grid1.Columns("col2").Width = C2
    'Define para as demais colunas
    If C3 <> 0 Then
      coll = New DataGridViewTextBoxColumn
      coll.Name = "col3"
      coll.HeaderText = PListLib.cPLb.TituloCol3
      ' Columns are added only on the first display; on later calls the new column object goes
      ' unused and the existing column is resized.
      If pAtualiza = 0 Then Grid1.Columns.Add(coll)
      Grid1.Columns("col3").Width = C3
    End If
    If C4 <> 0 Then
      coll = New DataGridViewTextBoxColumn
      coll.Name = "col4"
      coll.HeaderText = PListLib.cPLb.TituloCol4
      If pAtualiza = 0 Then Grid1.Columns.Add(coll)
      Grid1.Columns("col4").Width = C4
    End If

    Grid1.Columns("col1").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
    Grid1.Columns("col2").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
    If C3 <> 0 Then
      Grid1.Columns("col3").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
    End If
    If C4 <> 0 Then
      If C3 <> 0 Then
        Grid1.Columns("col4").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
      End If
    End If

    ' Cleared before sMostraTela so that its height change is handled by Form_Resize.
    lfloading = 0
    If pAtualiza = 0 Then
      ' The blank row is removed again when sMostraTela clears the rows before filling them.
      cDef.CreateCells(Grid1)
      Grid1.Rows.Add(cDef)
    End If
    ' Form_Resize is called directly so the width and height limits apply even if the height did
    ' not change.
    sMostraTela()
    Form_Resize()
  End Sub

  ''' <summary>
  ''' UnloadMode 1 is an unload from code, as in Grid1_Click and mnuArqOpc_Click; every other mode,
  ''' such as the close box, sets Retorno False so the caller sees no selection.
  ''' </summary>
  Private Sub Form_QueryUnload(ByRef Cancel As Short, ByRef UnloadMode As Short) Handles MyBase.QueryUnload
    If UnloadMode <> 1 Then
      PListLib.cPLb.Retorno = False
    End If
  End Sub

  ''' <summary>
  ''' Runs only after loading. It pins the width to liLargura, caps the height at the grid height
  ''' plus offSetTela, and fits Grid1 into the rest. With offSetTela 1200 and a height of 7000,
  ''' Grid1 becomes CInt(5800/15) = 387.
  ''' </summary>
  Private Sub Form_Resize() Handles MyBase.Resize
    If lfloading = 0 Then
      If Me.Width <> liLargura Then Me.Width = liLargura
      lfloading = 0
      If Me.Height > offSetTela + liAlturaGrid Then Me.Height = offSetTela + liAlturaGrid
      Grid1.Height = CInt((Me.Height - offSetTela) / 15.0!)
      lfloading = 0
    End If
  End Sub

  ''' <summary>
  ''' PL_Fechou is set on every unload, whether or not a row was selected.
  ''' </summary>
  Private Sub Form_Unload(ByRef Cancel As Short) Handles MyBase.Unload
    On Error Resume Next
    PListLib.PL_Fechou = True
  End Sub

  ''' <summary>
  ''' Cancels: clears the error fields so the caller sees neither a selection nor an error, then
  ''' unloads.
  ''' </summary>
  Private Sub mnuArqOpc_Click(ByRef Index As Short)
    PListLib.cPLb.Retorno = False
    PListLib.cPLb.CodErro = 0
    PListLib.cPLb.DescrErro = ""
    VBLibrary.VB6Methods.Unload6(Me)
  End Sub

  Private Sub mnuFiltros_Click() Handles mnuFiltros.Click
    frBusca.Visible = True
    frBusca.ZOrder(0)
  End Sub

  ''' <summary>
  ''' Shows fIncCarac modally, then rereads the current SqlPkl so a newly added characteristic
  ''' appears in the list.
  ''' </summary>
  Private Sub mnuIncluir_Click() Handles mnuIncluir.Click
    Dim fIncCarac1 As fIncCarac
    On Error Resume Next
    fIncCarac1 = New fIncCarac
    Me.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbHourglass
    fIncCarac1.Show(1, Nothing)
    VBLibrary.VB6Methods.DoEvents6()
    Me.Refresh()
    sMostraTela()
    Me.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
  End Sub

  ''' <summary>
  ''' Sets the status fragment and its check mark, then restarts from the first block through
  ''' mnuRestaura_Click.
  ''' </summary>
  Private Sub mnuOpcOpc_Click(ByRef Index As Short)
    On Error Resume Next
    Select Case Index
      Case 0  'somente ativos
        SqlOpc = " AND " & PListLib.gsME & "mteUltSituacao <> '3'"
        mnuOpcOpc(0).Checked = True
        mnuOpcOpc(1).Checked = False
        mnuOpcOpc(2).Checked = False
      Case 1  'somente demitidos
        SqlOpc = " AND " & PListLib.gsME & "mteUltSituacao = '3'"
        mnuOpcOpc(0).Checked = False
        mnuOpcOpc(1).Checked = True
        mnuOpcOpc(2).Checked = False
      Case Else  'ambos
        SqlOpc = ""
        mnuOpcOpc(0).Checked = False
        mnuOpcOpc(1).Checked = False
        mnuOpcOpc(2).Checked = True
    End Select
    mnuRestaura_Click()
  End Sub

  ''' <summary>
  ''' Toggles the clicked option and sets the other to the opposite, so exactly one stays checked.
  ''' Nothing happens when the other option is disabled because Ordem fixed the order. Exibe then
  ''' composes SqlPkl again with pAtualiza 1; when BuscaAtivada is set, the block restarts at
  ''' MatrInicial.
  ''' </summary>
  Private Sub mnuOrdOpc_Click(ByRef Index As Short)
    Dim strOrdem As String = ""
    If Index = 0 Then
      If Not mnuOrdOpc(1).Enabled Then Exit Sub
      mnuOrdOpc(0).Checked = Not mnuOrdOpc(0).Checked
      mnuOrdOpc(1).Checked = Not mnuOrdOpc(0).Checked
    Else
      If Not mnuOrdOpc(0).Enabled Then Exit Sub
      mnuOrdOpc(1).Checked = Not mnuOrdOpc(1).Checked
      mnuOrdOpc(0).Checked = Not mnuOrdOpc(1).Checked
    End If
    If mnuOrdOpc(0).Checked Then
      SqlOrd = PListLib.cPLb.SqlOrdCod
      strOrdem = "1"
    Else
      SqlOrd = PListLib.cPLb.SqlOrdAlfa
      strOrdem = "2"
    End If
    SqlPkl = PListLib.cPLb.Sql & " " & SqlBloco & " " & SqlOpc & " " & SqlOrd
    Exibe(strOrdem, 1)
  End Sub

  ''' <summary>
  ''' Moves to the next block by starting at the last key shown. Because the comparison is &gt;=,
  ''' the last row of the previous block shows again first. In code order, a last key of 1050 gives
  ''' " AND ...mteNroMatrExterno &gt;=1050".
  ''' </summary>
  Private Sub mnuProxBloco_Click() Handles mnuProxBloco.Click
    Dim sArg As String = ""
    Dim argMin As String = ""
    Dim argMax As String = ""
    If lsArgFim & "" <> "" Then 'tem só olhando referência a matrícula final , veja variável lsArgFim
      lsArgIni = lsArgFim 'deveríamos fazer preferentemente >lsargfim
      lsArgFim = ""
    End If
    ' Single quotes in the key are doubled for the quoted name comparisons below.
    sArg = Replace(lsArgIni, "'", "''")
    If mnuOrdOpc(0).Checked Then
      SqlBloco = " AND " & PListLib.gsME & "mteNroMatrExterno >=" & sArg
    ElseIf PListLib.cPLb.TipoAcesso = 0 Then
      SqlBloco = " AND " & PListLib.gsME & "mteNomeExtenso >= '" & sArg & "'"
    ElseIf PListLib.cPLb.TipoAcesso = 1 Then
      ' TipoAcesso 1 compares the first 25 uppercased characters of the name between the key and
      ' 25 Z's. An empty key starts from 25 A's.
      If sArg = "" Then
        argMin = VBLibrary.VB6Methods.String6(25, "A")
      Else
        argMin = UCase(sArg)
      End If
      argMax = VBLibrary.VB6Methods.String6(25, "Z")
      ' Any TipoAcesso other than 0 or 1 uses an uppercase >= comparison on the whole name.
      SqlBloco = " AND UPPER(SUBSTR(" & PListLib.gsME & "mteNomeExtenso,1,25)) BETWEEN '" & argMin & "' AND '" & argMax & "'"
    Else
      SqlBloco = " AND UPPER(" & PListLib.gsME & "mteNomeExtenso) >= '" & UCase(sArg) & "'"
    End If
    SqlPkl = PListLib.cPLb.Sql & " " & SqlBloco & " " & SqlOpc & " " & SqlOrd
    sMostraTela()
  End Sub

  ''' <summary>
  ''' Goes back to the first block: key 1 for code order and "" for name order. It re-enables paging
  ''' and then reuses mnuProxBloco_Click, which uses lsArgIni directly because lsArgFim was just
  ''' cleared.
  ''' </summary>
  Private Sub mnuRestaura_Click() Handles mnuRestaura.Click
    On Error Resume Next
    If mnuOrdOpc(0).Checked Then
      lsArgIni = 1
    Else
      lsArgIni = ""
    End If
    lsArgFim = ""
    SqlBloco = ""
    mnuProxBloco.Enabled = True
    mnuProxBloco_Click()
  End Sub

  ''' <summary>
  ''' The search button is enabled only while its text box has text.
  ''' </summary>
  Private Sub txArgumentoCodigo_Change() Handles txArgumentoCodigo.Change
    If txArgumentoCodigo.Text = "" Then
      cmdBuscaCodigo.Enabled = False
    Else
      cmdBuscaCodigo.Enabled = True
    End If
  End Sub

  Private Sub txArgumentoNome_Change() Handles txArgumentoNome.Change
    If txArgumentoNome.Text = "" Then
      cmdBuscaNome.Enabled = False
    Else
      cmdBuscaNome.Enabled = True
    End If
  End Sub

  Private Sub Grid1_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Grid1.CellContentClick

  End Sub

  Private Sub PList_RightToLeftChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.RightToLeftChanged

  End Sub

  Private Sub Grid1_CellClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Grid1.CellClick

  End Sub

  ''' <summary>
  ''' Copies the clicked row into Campo1 to Campo4, sets Retorno True and unloads from code, so
  ''' QueryUnload leaves Retorno unchanged.
  ''' </summary>
  Private Sub Grid1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Grid1.Click
    ' Skips the placeholder row and the blank spare rows; a numeric code is compared as text.
    If Grid1.Rows(Grid1.CurrentCell.RowIndex).Cells(0).Value & "" = "" Then Exit Sub
    PListLib.cPLb.Campo1 = Grid1.Rows(Grid1.CurrentCell.RowIndex).Cells(0).Value
    PListLib.cPLb.Campo2 = Grid1.Rows(Grid1.CurrentCell.RowIndex).Cells(1).Value
    If C3 <> 0 Then
      PListLib.cPLb.Campo3 = Grid1.Rows(Grid1.CurrentCell.RowIndex).Cells(2).Value
    Else
      PListLib.cPLb.Campo3 = ""
    End If
    ' Reads Campo4 from cell 3, or from cell 2 when C3 is zero, mirroring where sMostraTela wrote
    ' Dado4.
    If C4 <> 0 Then
      If C3 <> 0 Then
        PListLib.cPLb.Campo4 = Grid1.Rows(Grid1.CurrentCell.RowIndex).Cells(3).Value
      Else
        PListLib.cPLb.Campo4 = Grid1.Rows(Grid1.CurrentCell.RowIndex).Cells(2).Value
      End If
    Else
      PListLib.cPLb.Campo4 = ""
    End If
    PListLib.cPLb.Retorno = True
    PListLib.cPLb.CodErro = 0
    PListLib.cPLb.DescrErro = ""
    VBLibrary.VB6Methods.Unload6(Me)
  End Sub

End Class
