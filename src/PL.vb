' Drives a modal pick list: callers set the connection, query, order queries, column titles,
' Campo1-4 and Tipo through write-only properties, then call Exibe. Exibe copies them onto the
' module-wide cPLb object and shows PList modally. After it closes, Exibe fills Retorno1-4 from
' cPLb and raises Change, plus TrapError when cPLb recorded an error. Setting order matters:
' DBConexao blanks Campo1-4 and the column titles, and Sql blanks both order queries, so those go
' first. ConteudoNumerico separately queries the connection to tell whether a column holds only
' numeric values, and the nested dispatchers pack event arguments into object arrays that are
' unpacked by position.
Option Strict Off
Option Explicit On

Imports System.Windows.Forms
Imports ADODB
Imports VBLibrary
Imports System.ComponentModel
Imports VBLibrary.Events

<System.Runtime.InteropServices.ProgId("CRPLst77.PL")> <VB6ObjectAttribute("CRPLst77.PL")> <ToolboxItem(True)> Partial Public Class PL
    Inherits VB6UserControl


    ''' <summary>
    ''' Raised from the Catch of ConteudoNumerico with Tipo 0, and from Exibe with the error fields
    ''' cPLb holds after the form closes; the four arguments travel through TrapErrorEventDispatcher
    ''' in this order.
    ''' </summary>
    Public Event TrapError(ByVal Tipo As Short, ByVal CodErro As Integer, ByVal Descricao As String, ByVal OndeOcorreu As String)

    ''' <summary>
    ''' Raised once at the end of every Exibe call: Indice is the value last set through the Indice
    ''' property, and Status is cPLb.Retorno, True when Exibe copied picked values into Retorno1-4.
    ''' </summary>
    Public Event Change(ByVal Indice As Short, ByVal Status As Boolean)

    ''' <summary>
    ''' Set through DBConexao; Exibe passes it to cPLb and ConteudoNumerico runs its queries on it,
    ''' so a Nothing here sends classes 0, 1 and 2 straight into its Catch.
    ''' </summary>
    Private mvarCn As ADODB.Connection
    ''' <summary>
    ''' What Exibe hands to cPLb as TipoAcesso; separate from mvarBDClasse, which the BDClasse
    ''' property sets.
    ''' </summary>
    Private mvarDBClasse As Short
    Private mvarCodEmpresa As String = ""
    Private mvarNroFilial As Short
    Private mvarRestricao As Short
    Private mvarUserID As String = ""
    Private mvarUserGrupo As Short
    Private mvarModoSituacao As crEnumPLModoSituacao
    Private mvarPermiteSelecao As Boolean
    Private mvarCodAgrupMatr As String = ""

    ''' <summary>
    ''' Main query; the Sql setter also clears both order queries below.
    ''' </summary>
    Private mvarSQL As String = ""
    Private mvarBDClasse As Short = -1

    ''' <summary>
    ''' Recomputed at the start of each Exibe from which of the two order queries below are
    ''' non-empty.
    ''' </summary>
    Private mvarOrdem As Short
    Private mvarSqlOrdCod As String = ""
    Private mvarSqlOrdAlfa As String = ""
    Private mvarTitCol1 As String = ""
    Private mvarTitCol2 As String = ""
    Private mvarTitCol3 As String = ""
    Private mvarTitCol4 As String = ""
    ''' <summary>
    ''' Cleared to empty strings on initialize and whenever DBConexao is set, then sent to cPLb by
    ''' Exibe.
    ''' </summary>
    Private mvarCampo1 As Object
    Private mvarCampo2 As Object
    Private mvarCampo3 As Object
    Private mvarCampo4 As Object
    ''' <summary>
    ''' Written only after a pick, so without one they keep the previous pick's values, or Nothing
    ''' before the first.
    ''' </summary>
    Private mvarRet1 As Object
    Private mvarRet2 As Object
    Private mvarRet3 As Object
    Private mvarRet4 As Object
    Private mvarTipo As crEnumTipoPickList
    Private mvarTitulo As String = ""
    Private mvarIndice As Short
    Private mvarHelpFile As String = ""
    Private mvarHelpContextID As Integer

    Private mvarMatrInicial As Integer
    Private mvarCarAux As String = ""

    ''' <summary>
    ''' Returns True only when no queried row shows a non-numeric value, judged by pBDClasse: 0 and
    ''' 2 use ISNUMERIC, 1 strips numeric characters and then looks for spaces, 3, 4 and -1 return
    ''' False without a query, and any other number returns True with no query. pWhere is appended
    ''' verbatim after the table name, so it must carry its own WHERE keyword or be empty. An empty
    ''' result set leaves the answer True, and any failure returns False after raising TrapError.
    ''' </summary>
    Public Function ConteudoNumerico(ByVal pTabela As String, ByVal pCampo As String, ByVal pBDClasse As Short, Optional ByVal pWhere As String = "") As Boolean

        Dim fConteudo As Boolean
        Dim lTabela As ADODB.Recordset
        Dim sSql As String

        sSql = ""
        fConteudo = True

        Try

            Select Case pBDClasse

                Case 0, 2

                    'transforma conteúdo em branco
                    sSql = String.Format("SELECT DISTINCT(ISNUMERIC({0})) AS CAMPONUM FROM {1} {2}", pCampo, pTabela, pWhere)
                    ' DISTINCT collapses the column to at most the two ISNUMERIC results; values
                    ' '12', '7' and 'ab' give rows 1 and 0, and the 0 row sets False.
                    lTabela = mvarCn.Execute(sSql, , 0)
                    Do While Not lTabela.EOF
                        If lTabela.Fields("CAMPONUM").Value = 0 Then
                            fConteudo = False
                            Exit Do
                        End If
                        lTabela.MoveNext()
                    Loop
                    lTabela.Close()

                Case 1

                    'transforma conteúdo em branco
                    sSql = String.Format("SELECT DISTINCT(LENGTH(TRIM(TRANSLATE({0}, ' +-.0123456789 ', ' ')))) AS CAMPONUM FROM {1} {2}", pCampo, pTabela, pWhere)
                    ' TRANSLATE keeps spaces and drops signs, dots and digits, then TRIM removes
                    ' the kept spaces: '12.5' reduces to an empty string, '12a' to 'a' of length
                    ' 1. The loop accepts only a NULL length, so a numeric value passes only where
                    ' the database returns that empty result's length as NULL.
                    lTabela = mvarCn.Execute(sSql, , 0)
                    Do While Not lTabela.EOF
                        If Not IsDBNull(lTabela.Fields("CAMPONUM").Value) Then
                            fConteudo = False
                            Exit Do
                        End If
                        lTabela.MoveNext()
                    Loop
                    lTabela.Close()

                    'não deixa duplos campos numéricos
                    sSql = String.Format("SELECT DISTINCT(INSTR({0}, ' ')) AS ESPBRANCO FROM {1} {2}", pCampo, pTabela, pWhere)
                    ' Runs even when the first check already failed, since fConteudo only ever
                    ' moves to False. '12 34' passes the check above because its space is kept and
                    ' then trimmed away, but here INSTR finds the space at position 3 and sets
                    ' False.
                    lTabela = mvarCn.Execute(sSql, , 0)
                    Do While Not lTabela.EOF
                        ' A NULL INSTR result, coming from a NULL column value, counts as 0
                        ' through IsDBNullToDouble and passes.
                        If IsDBNullToDouble(lTabela.Fields("ESPBRANCO").Value) > 0 Then
                            fConteudo = False
                            Exit Do
                        End If
                        lTabela.MoveNext()
                    Loop
                    lTabela.Close()


                ' 3 and 4, like -1 below, are answered False without touching the database.
                Case 3
                    fConteudo = False

                Case 4
                    fConteudo = False

                Case -1
                    'nem preenchido
                    fConteudo = False

            End Select

        Catch ex As Exception
            ' Forced to False before raising, so a caller sees a failed query the same way as
            ' non-numeric content.
            fConteudo = False
            PL.TrapErrorEventDispatcher.Raise(Me, "TrapError", 0, Err.Number, Err.Description, "Método ConteudoNumerico")
        End Try


        Return fConteudo

    End Function

    ''' <summary>
    ''' Maps DBNull and blank or whitespace-only text to 0 and converts anything else with CDbl: '
    ''' ' gives 0 and '3' gives 3. Text that is not a number makes CDbl throw.
    ''' </summary>
    Public Function IsDBNullToDouble(ByVal value As Object) As Double

        If IsDBNull(value) Then
            IsDBNullToDouble = 0
        ElseIf Trim(CStr(value)) = "" Then
            IsDBNullToDouble = 0
        Else
            IsDBNullToDouble = CDbl(value)
        End If

    End Function

    ''' <summary>
    ''' Has no getter; Exibe forwards it to cPLb.Tipo and derives BuscaAtivada from it.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> Public WriteOnly Property Tipo() As crEnumTipoPickList
        Set(ByVal value As crEnumTipoPickList)
            mvarTipo = value
        End Set
    End Property

    ''' <summary>
    ''' Not passed to cPLb; Exibe only echoes it back as Change's first argument.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> Public WriteOnly Property Indice() As Short
        Set(ByVal value As Short)
            mvarIndice = value
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> Public WriteOnly Property Titulo() As String
        Set(ByVal value As String)
            mvarTitulo = value
        End Set
    End Property

    ''' <summary>
    ''' Also wipes SqlOrdCod and SqlOrdAlfa, so set Sql before them; setting it afterwards leaves
    ''' Exibe computing Ordem 0.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> Public WriteOnly Property Sql() As String
        Set(ByVal value As String)
            mvarSQL = value
            mvarSqlOrdCod = ""
            mvarSqlOrdAlfa = ""
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> Public WriteOnly Property BDClasse() As Short
        Set(ByVal value As Short)
            mvarBDClasse = value
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> Public WriteOnly Property SqlOrdCod() As String
        Set(ByVal value As String)
            mvarSqlOrdCod = value
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> Public WriteOnly Property SqlOrdAlfa() As String
        Set(ByVal value As String)
            mvarSqlOrdAlfa = value
        End Set
    End Property

    ''' <summary>
    ''' The value reaches cPLb at Exibe, but it, like Campo2-4, is reset to an empty string if
    ''' DBConexao is set afterwards.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> Public WriteOnly Property Campo1() As Object
        Set(ByVal value As Object)
            mvarCampo1 = value
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> Public WriteOnly Property Campo2() As Object
        Set(ByVal value As Object)
            mvarCampo2 = value
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> Public WriteOnly Property Campo3() As Object
        Set(ByVal value As Object)
            mvarCampo3 = value
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> Public WriteOnly Property Campo4() As Object
        Set(ByVal value As Object)
            mvarCampo4 = value
        End Set
    End Property

    ''' <summary>
    ''' Holds cPLb.Campo1 as copied after the last pick; an Exibe without a pick leaves it, and
    ''' Retorno2-4, unchanged.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property Retorno1() As Object
        Get
            Retorno1 = mvarRet1
        End Get
    End Property

    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property Retorno2() As Object
        Get
            Retorno2 = mvarRet2
        End Get
    End Property

    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property Retorno3() As Object
        Get
            Retorno3 = mvarRet3
        End Get
    End Property

    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property Retorno4() As Object
        Get
            Retorno4 = mvarRet4
        End Get
    End Property

    ''' <summary>
    ''' Reset to empty whenever DBConexao is set, as are the other three column titles, so assign
    ''' them after the connection.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> Public WriteOnly Property TituloCol1() As String
        Set(ByVal value As String)
            mvarTitCol1 = value
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> Public WriteOnly Property TituloCol2() As String
        Set(ByVal value As String)
            mvarTitCol2 = value
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> Public WriteOnly Property TituloCol3() As String
        Set(ByVal value As String)
            mvarTitCol3 = value
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> Public WriteOnly Property TituloCol4() As String
        Set(ByVal value As String)
            mvarTitCol4 = value
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> Public WriteOnly Property HelpFile() As String
        Set(ByVal value As String)
            mvarHelpFile = value
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> Public WriteOnly Property HelpContextId() As Integer
        Set(ByVal value As Integer)
            mvarHelpContextID = value
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> Public WriteOnly Property MatrInicial() As Integer
        Set(ByVal value As Integer)
            mvarMatrInicial = value
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> Public WriteOnly Property CarAux() As String
        Set(ByVal value As String)
            mvarCarAux = value
        End Set
    End Property

    ''' <summary>
    ''' This, not BDClasse, is what Exibe hands to cPLb as TipoAcesso.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> Public WriteOnly Property DBClasse() As Short
        Set(ByVal value As Short)
            mvarDBClasse = value
        End Set
    End Property

    ''' <summary>
    ''' Stores the value trimmed, so ' 01 ' becomes '01'.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> Public WriteOnly Property CodEmpresa() As String
        Set(ByVal value As String)
            mvarCodEmpresa = Trim(value)
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> Public WriteOnly Property NroFilial() As Short
        Set(ByVal value As Short)
            mvarNroFilial = value
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> Public WriteOnly Property Restricao() As Short
        Set(ByVal value As Short)
            mvarRestricao = value
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> Public WriteOnly Property UserID() As String
        Set(ByVal value As String)
            mvarUserID = value
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> Public WriteOnly Property UserGrupo() As Short
        Set(ByVal value As Short)
            mvarUserGrupo = value
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> Public WriteOnly Property ModoSituacao() As crEnumPLModoSituacao
        Set(ByVal value As crEnumPLModoSituacao)
            mvarModoSituacao = value
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> Public WriteOnly Property PermiteSelecao() As Boolean
        Set(ByVal value As Boolean)
            mvarPermiteSelecao = value
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> Public WriteOnly Property CodAgrupMatriculas() As String
        Set(ByVal value As String)
            mvarCodAgrupMatr = value
        End Set
    End Property

    ''' <summary>
    ''' Besides storing the connection, the setter blanks Campo1-4 and TituloCol1-4, so callers must
    ''' assign the connection before those.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> Public Property DBConexao() As ADODB.Connection
        Set(ByVal value As ADODB.Connection)
            On Error Resume Next
            mvarCn = value
            mvarCampo1 = ""
            mvarCampo2 = ""
            mvarCampo3 = ""
            mvarCampo4 = ""
            mvarTitCol1 = ""
            mvarTitCol2 = ""
            mvarTitCol3 = ""
            mvarTitCol4 = ""
        End Set
        Get
            Return mvarCn
        End Get
    End Property

    ''' <summary>
    ''' Hands the settings to cPLb and shows PList modally. Once it closes, a recorded error raises
    ''' TrapError, a picked row fills Retorno1-4, and Change tells whether a row was picked.
    ''' </summary>
    Public Sub Exibe()
        Dim fPList As PList

        ' 0 with no order query, 1 code order only, 2 alphabetical only, 3 both.
        mvarOrdem = 0
        If mvarSqlOrdCod <> "" Then mvarOrdem = 1
        If mvarSqlOrdAlfa <> "" Then mvarOrdem = mvarOrdem + 2

        ' cPLb is one module-level instance, so every PL control writes its settings into, and
        ' reads results back from, the same object.
        With PListLib.cPLb
            .CNX = mvarCn
            .TipoAcesso = mvarDBClasse
            .Sql = mvarSQL
            .SqlOrdCod = mvarSqlOrdCod
            .SqlOrdAlfa = mvarSqlOrdAlfa
            .Ordem = mvarOrdem
            .Titulo = mvarTitulo
            .TituloCol1 = mvarTitCol1
            .TituloCol2 = mvarTitCol2
            .TituloCol3 = mvarTitCol3
            .TituloCol4 = mvarTitCol4
            .Campo1 = mvarCampo1
            .Campo2 = mvarCampo2
            .Campo3 = mvarCampo3
            .Campo4 = mvarCampo4
            .Tipo = mvarTipo
            .CarAux = mvarCarAux
            .MatrInicial = mvarMatrInicial
            .ModoSituacao = mvarModoSituacao
            ' True only for crPLTabelaMatrExterna or crPLTabelaMatExtRestricao; every other Tipo
            ' turns BuscaAtivada off.
            .BuscaAtivada = (mvarTipo = crEnumTipoPickList.crPLTabelaMatrExterna Or mvarTipo = crEnumTipoPickList.crPLTabelaMatExtRestricao)
            .OpcHabilitada = mvarPermiteSelecao
            ' Result and error fields are reset before showing because the checks after the form
            ' closes read these same fields; without the reset, an earlier pick or error left on
            ' the shared cPLb would be reported again.
            .Retorno = False
            .CodErro = 0
            .DescrErro = ""
        End With

        fPList = New PList
        ' Execution waits here until the form closes, which is why cPLb can be read right after.
        fPList.Show(1, Nothing)

        With PListLib.cPLb
            ' A nonzero CodErro raises TrapError with the type, code, description and location
            ' held by cPLb; Change is still raised below.
            If .CodErro <> 0 Then
                PL.TrapErrorEventDispatcher.Raise(Me, "TrapError", .TipoErro, .CodErro, .DescrErro, .OndeOcorreu)
            End If
            If .Retorno Then
                mvarRet1 = .Campo1
                mvarRet2 = .Campo2
                mvarRet3 = .Campo3
                mvarRet4 = .Campo4
            End If
            ' Fires on every call, after any TrapError and after Retorno1-4 were updated, so a
            ' handler already sees the new values.
            PL.ChangeEventDispatcher.Raise(Me, "Change", mvarIndice, .Retorno)
        End With

    End Sub

    ''' <summary>
    ''' On Error Resume Next skips any failing step. Resets the module flag gfInicializado, starts
    ''' Restricao and UserGrupo at -1, fixes the size at 330 twips, blanks Campo1-4 through their
    ''' setters and creates the module-level oErr that every PL instance shares.
    ''' </summary>
    Protected Overrides Sub UserControl_Initialize_VB6()
        On Error Resume Next
        gfInicializado = False
        mvarRestricao = -1
        mvarUserGrupo = -1


        Me.WidthTwips = 330
        Me.HeightTwips = 330
        Campo1 = ""
        Campo2 = ""
        Campo3 = ""
        Campo4 = ""
        oErr = New CRErro80.CRGerenciadorDeErros

    End Sub

    ''' <summary>
    ''' Puts the size back to 330 by 330 twips on every resize, so a container cannot stretch the
    ''' control.
    ''' </summary>
    Private Sub UserControl_Resize() Handles MyBase.Resize

        Me.WidthTwips = 330
        Me.HeightTwips = 330

    End Sub

    ''' <summary>
    ''' oErr is module-level, so clearing it removes the reference for every PL instance, not just
    ''' this one.
    ''' </summary>
    Protected Overrides Sub UserControl_Terminate_VB6()
        On Error Resume Next
        oErr = Nothing
    End Sub

    Private Sub ClearDisposableFields()
        UserControl_Terminate_VB6()
    End Sub

    Private Sub PL_Change(ByVal Indice As Short, ByVal Status As Boolean) Handles MyClass.Change

    End Sub

    ''' <summary>
    ''' Carries TrapError as an Object array of Tipo, CodErro, Descricao and OndeOcorreu; Raise,
    ''' EventHandler and Dispatch must all keep that order.
    ''' </summary>
    Public Class TrapErrorEventDispatcher
        Inherits VBLibrary.Events.VB6EventDispatcherBase

        Public Sub New()
        End Sub

        ''' <summary>
        ''' Unpacks args_ by position. An index_ below 0 means a single control and calls the plain
        ''' TrapError handler; otherwise the handler belongs to a control array and receives index_
        ''' first. On Error Resume Next skips a failed cast or invoke without notice.
        ''' </summary>
        Public Overrides Sub Dispatch(ByVal handler_ As System.Delegate, ByVal index_ As Short, ByVal ParamArray args_() As Object)
            On Error Resume Next
            Dim Tipo As Short = CShort(args_(0))
            Dim CodErro As Integer = CInt(args_(1))
            Dim Descricao As String = CStr(args_(2))
            Dim OndeOcorreu As String = CStr(args_(3))
            If index_ < 0 Then
                CType(handler_, PL.TrapErrorEventHandler).Invoke(Tipo, CodErro, Descricao, OndeOcorreu)
            Else
                CType(handler_, ArrayEventHandler).Invoke(index_, Tipo, CodErro, Descricao, OndeOcorreu)
            End If
        End Sub

        ''' <summary>
        ''' Forwards to the base Interceptor in the same argument order that Raise uses.
        ''' </summary>
        Public Sub EventHandler(ByVal Tipo As Short, ByVal CodErro As Integer, ByVal Descricao As String, ByVal OndeOcorreu As String)
            Dim args As Object() = New Object() {Tipo, CodErro, Descricao, OndeOcorreu}
            MyBase.Interceptor.DispatchEvent(args)
        End Sub

        ''' <summary>
        ''' eventName must match the declared event, which Exibe and ConteudoNumerico pass as
        ''' "TrapError". Unlike ChangeEventDispatcher.Raise, this method has no On Error Resume
        ''' Next.
        ''' </summary>
        Public Shared Sub Raise(ByVal sender As VBLibrary.IVB6Component, ByVal eventName As String, ByVal Tipo As Short, ByVal CodErro As Integer, ByVal Descricao As String, ByVal OndeOcorreu As String)
            Dim args As Object() = New Object() {Tipo, CodErro, Descricao, OndeOcorreu}
            VBLibrary.VB6Utils.DispatchEvent(sender, eventName, args)
        End Sub

        Public Delegate Sub ArrayEventHandler(ByRef index_ As Short, ByVal Tipo As Short, ByVal CodErro As Integer, ByVal Descricao As String, ByVal OndeOcorreu As String)
    End Class

    Public Class ChangeEventDispatcher
        Inherits VBLibrary.Events.VB6EventDispatcherBase

        Public Sub New()
        End Sub

        ''' <summary>
        ''' Same pattern as TrapErrorEventDispatcher, with a two-item array: an index_ below 0
        ''' selects the single-control handler, otherwise the array handler receives index_ before
        ''' Indice and Status.
        ''' </summary>
        Public Overrides Sub Dispatch(ByVal handler_ As System.Delegate, ByVal index_ As Short, ByVal ParamArray args_() As Object)
            On Error Resume Next
            Dim Indice As Short = CShort(args_(0))
            Dim Status As Boolean = CBool(args_(1))
            If index_ < 0 Then
                CType(handler_, PL.ChangeEventHandler).Invoke(Indice, Status)
            Else
                CType(handler_, ArrayEventHandler).Invoke(index_, Indice, Status)
            End If
        End Sub

        Public Sub EventHandler(ByVal Indice As Short, ByVal Status As Boolean)
            Dim args As Object() = New Object() {Indice, Status}
            MyBase.Interceptor.DispatchEvent(args)
        End Sub

        ''' <summary>
        ''' On Error Resume Next means an error during dispatch is skipped, so Exibe still finishes
        ''' normally.
        ''' </summary>
        Public Shared Sub Raise(ByVal sender As VBLibrary.IVB6Component, ByVal eventName As String, ByVal Indice As Short, ByVal Status As Boolean)
            On Error Resume Next
            Dim args As Object() = New Object() {Indice, Status}
            VBLibrary.VB6Utils.DispatchEvent(sender, eventName, args)
        End Sub

        Public Delegate Sub ArrayEventHandler(ByRef index_ As Short, ByVal Indice As Short, ByVal Status As Boolean)
    End Class
End Class
