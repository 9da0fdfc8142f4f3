' Stand-in for ADODB (Microsoft ActiveX Data Objects, a COM library not on this machine): the
' members the library calls, handing the work on to MySqlConnector against the MariaDB stand-in.
' Each result is read into memory, so a second Execute works while a set is open.
Imports System.Data
Imports MySqlConnector

Namespace ADODB

    Public Enum DataTypeEnum
        adInteger = 3
        adSingle = 4
        adDouble = 5
        adCurrency = 6
        adDate = 7
        adVariant = 12
        adDecimal = 14
        adBigInt = 20
        adChar = 129
        adWChar = 130
        adNumeric = 131
        adDBDate = 133
        adDBTime = 134
        adDBTimeStamp = 135
        adVarChar = 200
        adLongVarChar = 201
        adVarWChar = 202
    End Enum

    Public Class Connection
        Private mCn As MySqlConnection

        ''' <summary>
        ''' An empty string takes the setting LANVILOR_DB, which defaults to the stand-in on this
        ''' machine.
        ''' </summary>
        Public Sub Open(Optional ByVal ConnectionString As String = "")
            If ConnectionString = "" Then ConnectionString = If(Environment.GetEnvironmentVariable("LANVILOR_DB"), "Server=localhost;Port=3307;Database=lanvilor;User ID=lanvilor;Password=lanvilor")
            mCn = New MySqlConnection(ConnectionString)
            mCn.Open()
        End Sub

        Public Function Execute(ByVal CommandText As String, Optional ByRef RecordsAffected As Object = Nothing, Optional ByVal Options As Integer = -1) As Recordset
            ' Options is ignored here; in ADO it tells how CommandText is to be read, as text, a
            ' table name or a stored procedure.
            Return Executa(CommandText, New Object() {}, RecordsAffected)
        End Function

        Friend Function Executa(ByVal sql As String, ByVal parametros As Object(), ByRef afetados As Object) As Recordset
            Using cmd As New MySqlCommand(sql, mCn)
                For Each p As Object In parametros
                    cmd.Parameters.Add(New MySqlParameter() With {.Value = p})
                Next
                Using leitor As MySqlDataReader = cmd.ExecuteReader()
                    Dim rs As New Recordset(leitor)
                    afetados = leitor.RecordsAffected
                    Return rs
                End Using
            End Using
        End Function
    End Class

    ''' <summary>Runs CommandText with its "?" markers filled, in order, from Parameters.</summary>
    Public Class Command
        Public Property ActiveConnection As Connection
        Public Property CommandText As String

        Public Function Execute(Optional ByRef RecordsAffected As Object = Nothing, Optional ByVal Parameters As Object = Nothing, Optional ByVal Options As Integer = -1) As Recordset
            Return ActiveConnection.Executa(CommandText, If(CType(Parameters, Object()), New Object() {}), RecordsAffected)
        End Function
    End Class

    Public Class Recordset
        Private ReadOnly mLinhas As New List(Of Object())
        Private mPosicao As Integer
        Public ReadOnly Fields As New Fields

        Friend Sub New(ByVal leitor As MySqlDataReader)
            If leitor.FieldCount = 0 Then Exit Sub
            For Each coluna As DataRow In leitor.GetSchemaTable().Rows
                Fields.Add(New Field(Me, Fields.Count, CStr(coluna("ColumnName")), Tipo(CType(coluna("ProviderType"), MySqlDbType)), CInt(coluna("ColumnSize")), If(IsDBNull(coluna("NumericScale")), 0, CInt(coluna("NumericScale")))))
            Next
            Do While leitor.Read()
                Dim valores(leitor.FieldCount - 1) As Object
                leitor.GetValues(valores)
                mLinhas.Add(valores)
            Loop
        End Sub

        Private Shared Function Tipo(ByVal t As MySqlDbType) As DataTypeEnum
            Select Case t
                Case MySqlDbType.String : Return DataTypeEnum.adChar
                Case MySqlDbType.VarChar, MySqlDbType.VarString : Return DataTypeEnum.adVarChar
                Case MySqlDbType.TinyText, MySqlDbType.Text, MySqlDbType.MediumText, MySqlDbType.LongText : Return DataTypeEnum.adLongVarChar
                Case MySqlDbType.Decimal, MySqlDbType.NewDecimal : Return DataTypeEnum.adNumeric
                Case MySqlDbType.Double : Return DataTypeEnum.adDouble
                Case MySqlDbType.Float : Return DataTypeEnum.adSingle
                Case MySqlDbType.Date, MySqlDbType.Newdate : Return DataTypeEnum.adDBDate
                Case MySqlDbType.DateTime, MySqlDbType.Timestamp : Return DataTypeEnum.adDBTimeStamp
                Case MySqlDbType.Time : Return DataTypeEnum.adDBTime
                Case MySqlDbType.Int32, MySqlDbType.Int24, MySqlDbType.Int16, MySqlDbType.Byte : Return DataTypeEnum.adInteger
                Case MySqlDbType.Int64 : Return DataTypeEnum.adBigInt
                Case Else : Return DataTypeEnum.adVariant
            End Select
        End Function

        Public ReadOnly Property EOF As Boolean
            Get
                Return mPosicao >= mLinhas.Count
            End Get
        End Property

        Public Sub MoveNext()
            If EOF Then Throw New InvalidOperationException("O registro atual foi excluído ou está no fim do conjunto.")
            mPosicao += 1
        End Sub

        Public Sub Close()
            ' Close only empties the rows, so EOF turns true and Fields stays readable; in ADO any
            ' access to a closed Recordset raises an error.
            mLinhas.Clear()
        End Sub

        Friend Function Valor(ByVal coluna As Integer) As Object
            If EOF Then Throw New InvalidOperationException("O registro atual foi excluído ou está no fim do conjunto.")
            Return mLinhas(mPosicao)(coluna)
        End Function
    End Class

    Public Class Fields
        Inherits List(Of Field)

        ''' <summary>A field by its position from 0, or by its name in any case.</summary>
        Default Public Overloads ReadOnly Property Item(ByVal Index As Object) As Field
            Get
                ' A name with no matching field gives Nothing here, where ADO raises an error that
                ' the item cannot be found.
                If TypeOf Index Is String Then Return Find(Function(f) String.Equals(f.Name, CStr(Index), StringComparison.OrdinalIgnoreCase))
                Return MyBase.Item(CInt(Index))
            End Get
        End Property
    End Class

    Public Class Field
        Private ReadOnly mSet As Recordset
        Private ReadOnly mColuna As Integer
        Public ReadOnly Name As String
        Public ReadOnly Type As DataTypeEnum
        Public ReadOnly DefinedSize As Integer
        Public ReadOnly NumericScale As Integer

        Friend Sub New(ByVal rs As Recordset, ByVal coluna As Integer, ByVal nome As String, ByVal tipo As DataTypeEnum, ByVal tamanho As Integer, ByVal escala As Integer)
            mSet = rs
            mColuna = coluna
            Name = nome
            Type = tipo
            DefinedSize = tamanho
            NumericScale = escala
        End Sub

        Public ReadOnly Property Value As Object
            Get
                Return mSet.Valor(mColuna)
            End Get
        End Property
    End Class

End Namespace
