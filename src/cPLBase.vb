Option Strict Off
Option Explicit On

Imports ADODB

''' <summary>
''' What a PL hands over to PList and fIncCarac, the set being shown and the outcome. The one
''' instance, PListLib.cPLb, is shared by every PL in the process.
''' </summary>
Friend Class cPLBase

    'dados passados pelo PL
    Public Tipo As crEnumTipoPickList
    Public Titulo As String = ""
    Public Sql As String = ""
    Public SqlOrdCod As String = ""
    Public SqlOrdAlfa As String = ""
    Public Ordem As Short
    Public TituloCol1 As String = ""
    Public TituloCol2 As String = ""
    Public TituloCol3 As String = ""
    Public TituloCol4 As String = ""
    ''' <summary>
    ''' Column names on the way in; Grid1_Click puts the picked row's values in their place.
    ''' </summary>
    Public Campo1 As Object = ""
    Public Campo2 As Object = ""
    Public Campo3 As Object = ""
    Public Campo4 As Object = ""
    Public CarAux As String = ""
    Public MatrInicial As Integer
    Public ModoSituacao As crEnumPLModoSituacao
    Public BuscaAtivada As Boolean
    Public OpcHabilitada As Boolean
    Public TipoAcesso As Short
    Public DBEsquema As String = ""
    Public CNX As ADODB.Connection

    'retorno e erro
    Public Retorno As Boolean
    Public CodErro As Integer
    Public DescrErro As String = ""
    Public TipoErro As CRLib80.crEnumTipoErro
    Public OndeOcorreu As String = ""

    'set corrente
    Public RetornoSet As Integer
    Public Dado1 As Object
    Public Dado2 As Object
    Public Dado3 As Object
    Public Dado4 As Object
    Public TipoCampo As Short
    Public TamCampo As Integer
    Private rsSet As Recordset
    Private lLidos As Integer 'linhas lidas do bloco

    ''' <summary>
    ''' Runs pSql, with pOpcoes handed on as Execute's options, and stands on its first row.
    ''' RetornoSet is 0 while a row is read; an error is recorded and ends the set.
    ''' </summary>
    Public Sub MontaSet(ByVal pSql As String, ByVal pOpcoes As Integer)
        On Error GoTo SErro
        lLidos = 0
        rsSet = Nothing
        rsSet = CNX.Execute(pSql, , pOpcoes)
        LeLinha()
        Exit Sub
SErro:
        RetornoSet = -1
        RegistraErro("Leitura da Tabela")
    End Sub

    ''' <summary>
    ''' Moves to the next row. With BuscaAtivada the set ends after CT_TAMBLOCO rows, and the next
    ''' block is asked for by PList from the last key shown.
    ''' </summary>
    Public Sub LeProximo()
        On Error GoTo SErro
        rsSet.MoveNext()
        lLidos = lLidos + 1
        If BuscaAtivada And lLidos >= PListLib.CT_TAMBLOCO Then
            RetornoSet = 1
        Else
            LeLinha()
        End If
        Exit Sub
SErro:
        RetornoSet = -1
        RegistraErro("Leitura da Tabela")
    End Sub

    ' Dado1 to Dado4 take the row's first four fields, DBNull kept.
    Private Sub LeLinha()
        Dim Dados(3) As Object
        Dim i As Integer
        If rsSet.EOF Then
            RetornoSet = 1
            Exit Sub
        End If
        For i = 0 To Math.Min(rsSet.Fields.Count, 4) - 1
            Dados(i) = rsSet.Fields(i).Value
        Next
        Dado1 = Dados(0)
        Dado2 = Dados(1)
        Dado3 = Dados(2)
        Dado4 = Dados(3)
        RetornoSet = 0
    End Sub

    ''' <summary>
    ''' Type and size of field pCampo (from 1) of the current set, into TipoCampo and TamCampo:
    ''' 1 text (TamCampo its defined size), 2 numeric with decimals or money, 3 date, 5 time of
    ''' day, 4 anything else.
    ''' </summary>
    Public Function PL_fGetTpTamCampo(ByVal pCampo As Short) As Short
        On Error GoTo SErro
        Dim fld As Field = rsSet.Fields(pCampo - 1)
        TamCampo = fld.DefinedSize
        Select Case fld.Type
            Case DataTypeEnum.adChar, DataTypeEnum.adVarChar, DataTypeEnum.adLongVarChar, DataTypeEnum.adWChar, DataTypeEnum.adVarWChar
                TipoCampo = 1
            Case DataTypeEnum.adCurrency, DataTypeEnum.adDouble, DataTypeEnum.adSingle
                TipoCampo = 2
            Case DataTypeEnum.adNumeric, DataTypeEnum.adDecimal
                TipoCampo = IIf(fld.NumericScale > 0, 2, 4)
            Case DataTypeEnum.adDate, DataTypeEnum.adDBDate, DataTypeEnum.adDBTimeStamp
                TipoCampo = 3
            Case DataTypeEnum.adDBTime
                TipoCampo = 5
            Case Else
                TipoCampo = 4
        End Select
        PL_fGetTpTamCampo = 0
        Exit Function
SErro:
        TipoCampo = 0
        TamCampo = 0
        PL_fGetTpTamCampo = -1
        RegistraErro("Tipo do Campo")
    End Function

    ''' <summary>
    ''' The description of subject pCarAux in CARACTERISTICA_HEADER, or "" when it has none.
    ''' </summary>
    Public Function PL_fGetHdrCarac(ByVal pCarAux As String) As String
        On Error GoTo SErro
        PL_fGetHdrCarac = ""
        Dim rs As Recordset = Executa("SELECT cahDenominacao FROM " & DBEsquema & "CARACTERISTICA_HEADER WHERE cahCodAssunto = ?", pCarAux)
        If Not rs.EOF Then PL_fGetHdrCarac = Trim(rs.Fields("cahDenominacao").Value & "")
        rs.Close()
        Exit Function
SErro:
        RegistraErro("Leitura do Assunto")
    End Function

    ''' <summary>
    ''' Inserts detail pCod, pDesc of subject pCarAux. 0 when saved; otherwise the error is
    ''' recorded and a non-zero value returned.
    ''' </summary>
    Public Function PL_fIncCaracDetalhe(ByVal pCarAux As String, ByVal pCod As String, ByVal pDesc As String) As Integer
        On Error GoTo SErro
        Executa("INSERT INTO " & DBEsquema & "CARACTERISTICA_DETALHE (cadCodAssunto, cadCodigo, cadDenominacao) VALUES (?, ?, ?)", pCarAux, pCod, pDesc)
        PL_fIncCaracDetalhe = 0
        Exit Function
SErro:
        PL_fIncCaracDetalhe = -1
        RegistraErro("Inclusão de Característica")
    End Function

    Private Function Executa(ByVal pSql As String, ByVal ParamArray pValores() As Object) As Recordset
        Dim cmd As New Command
        cmd.ActiveConnection = CNX
        cmd.CommandText = pSql
        Executa = cmd.Execute(, pValores)
    End Function

    ' Records the current error as PList's GridErro does.
    Private Sub RegistraErro(ByVal pOnde As String)
        CodErro = Err.Number
        DescrErro = Err.Description
        TipoErro = CRLib80.crEnumTipoErro.crtNenhum
        OndeOcorreu = pOnde
    End Sub

End Class
