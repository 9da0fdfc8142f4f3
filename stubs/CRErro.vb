' Stand-in for CRErro80 and CRLib80, the maker's shared error manager and its enums. No message
' catalogue is to be had, so an error shows its code and any text given, in a message box.
Namespace CRErro80
    Public Class CRGerenciadorDeErros
        ''' <summary>Shows the error (pBotoes as MsgBox's style, 16 critical) and returns the answer.</summary>
        Public Function CR_ExibeErros(ByVal pCodErro As Integer, ByVal pTexto As String, ByVal pBotoes As Integer, ByVal pTitulo As String, ByVal pOpcao As Integer) As Short
            Return CShort(MsgBox(Trim("Erro " & pCodErro & " " & pTexto), CType(pBotoes, MsgBoxStyle), pTitulo))
        End Function
    End Class
End Namespace

Namespace CRLib80
    Public Enum crEnumTipoErro
        crtNenhum = 0
    End Enum
End Namespace
