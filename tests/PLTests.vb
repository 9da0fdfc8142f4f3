Imports NUnit.Framework
Imports LanviLor

' The PL's own checks, on a connection to the database stand-in.
<TestFixture> Public Class PLTests
    Private cn As ADODB.Connection

    <OneTimeSetUp> Public Sub Abre()
        cn = New ADODB.Connection
        cn.Open()
    End Sub

    ''' <summary>
    ''' A fresh PL for each call keeps state from leaking between asserts, and only DBConexao is set
    ''' on it, so it shares the fixture's one connection.
    ''' </summary>
    Private Function NovoPL() As PL
        Dim pl As New PL
        pl.DBConexao = cn
        Return pl
    End Function

    <Test> Public Sub ConteudoNumerico_Classes0e2_UsamISNUMERIC()
        ' Class 0 must accept the external registration number column, while class 2 must reject
        ' the name column.
        Assert.IsTrue(NovoPL().ConteudoNumerico("MATRICULA_EXTERNA", "mteNroMatrExterno", 0))
        Assert.IsFalse(NovoPL().ConteudoNumerico("MATRICULA_EXTERNA", "mteNomeExtenso", 2))
    End Sub

    <Test> Public Sub ConteudoNumerico_Classe1_UsaTRANSLATEeRecusaEspaco()
        ' The first argument may be a parenthesised derived table, so the test fixes the values
        ' exactly. Both '12.5' and '-3' count as numeric, but a single row like '12a' or '12 34'
        ' makes the whole column False.
        Assert.IsTrue(NovoPL().ConteudoNumerico("(SELECT '12.5' AS v UNION SELECT '-3') t", "v", 1))
        Assert.IsFalse(NovoPL().ConteudoNumerico("(SELECT '12' AS v UNION SELECT '12a') t", "v", 1))
        Assert.IsFalse(NovoPL().ConteudoNumerico("(SELECT '12 34' AS v) t", "v", 1))
    End Sub

    <Test> Public Sub ConteudoNumerico_Classes3e4eNaoPreenchida_DaoFalso()
        ' Classes 3 and 4 and the unset value -1 must all give False, even on the column that
        ' class 0 accepts.
        For Each classe As Short In New Short() {3, 4, -1}
            Assert.IsFalse(NovoPL().ConteudoNumerico("MATRICULA_EXTERNA", "mteNroMatrExterno", classe), "classe " & classe)
        Next
    End Sub

    <Test> Public Sub ConteudoNumerico_SemConexao_DaFalsoELevantaTrapError()
        ' With no DBConexao assigned, the call must return False and raise TrapError with Tipo 0
        ' and the place "Método ConteudoNumerico".
        Dim pl As New PL
        Dim recebido As String = Nothing
        AddHandler pl.TrapError, Sub(Tipo, CodErro, Descricao, OndeOcorreu) recebido = Tipo & "|" & OndeOcorreu
        Assert.IsFalse(pl.ConteudoNumerico("MATRICULA_EXTERNA", "mteNroMatrExterno", 0))
        Assert.AreEqual("0|Método ConteudoNumerico", recebido)
    End Sub

    <Test> Public Sub IsDBNullToDouble_NuloEBrancoDaoZero()
        Dim pl As New PL
        ' DBNull and an all-blank string both map to 0, and a numeric string converts to its
        ' value.
        Assert.AreEqual(0, pl.IsDBNullToDouble(DBNull.Value))
        Assert.AreEqual(0, pl.IsDBNullToDouble("  "))
        Assert.AreEqual(3, pl.IsDBNullToDouble("3"))
    End Sub
End Class
