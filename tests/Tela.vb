Imports System.Reflection
Imports System.Windows.Forms
Imports LanviLor

' Drives the modal windows that PL.Exibe opens, as a user would.
Friend Module Tela

    ''' <summary>Once a form that cond accepts shows, runs acao on it.</summary>
    Public Function Quando(ByVal cond As Func(Of Form, Boolean), ByVal acao As Action(Of Form)) As Timer
        Dim tm As New Timer With {.Interval = 50}
        AddHandler tm.Tick, Sub()
                                Dim f As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(x) x.Visible AndAlso cond(x))
                                If f Is Nothing Then Exit Sub
                                tm.Stop()
                                tm.Dispose()
                                acao(f)
                            End Sub
        tm.Start()
        Return tm
    End Function

    ''' <summary>
    ''' Calls pl.Exibe and runs acao on the PList it opens; the window is closed afterwards if
    ''' acao left it open, and a failure inside acao is thrown here.
    ''' </summary>
    Public Sub ExibeCom(ByVal pl As PL, ByVal acao As Action(Of PList))
        Dim erro As Exception = Nothing
        Dim tm As Timer = Quando(Function(f) TypeOf f Is PList, Sub(f)
                                                   Try
                                                       acao(DirectCast(f, PList))
                                                   Catch ex As Exception
                                                       erro = ex
                                                   End Try
                                                   If f.Visible Then f.Close()
                                               End Sub)
        Try
            pl.Exibe()
        Finally
            tm.Dispose()
        End Try
        If erro IsNot Nothing Then Throw New Exception("Na PList: " & erro.Message, erro)
    End Sub

    ''' <summary>A click on a cell of the grid.</summary>
    Public Sub Clica(ByVal grid As DataGridView, ByVal linha As Integer, ByVal coluna As Integer)
        grid.CurrentCell = grid.Rows(linha).Cells(coluna)
        GetType(Control).GetMethod("OnClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(grid, New Object() {EventArgs.Empty})
    End Sub

    ''' <summary>The grid's values in column coluna, blank rows left out.</summary>
    Public Function Coluna(ByVal grid As DataGridView, ByVal indice As Integer) As List(Of String)
        Return grid.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells(indice).Value & "")).Where(Function(v) v <> "").ToList()
    End Function
End Module
