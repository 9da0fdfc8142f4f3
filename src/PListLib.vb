' Shared module state: oErr and gfInicializado, which PL sets, and cPLb, which Exibe fills and
' reads.
Option Strict Off
Option Explicit On
Module PListLib

    Public oErr As CRErro80.CRGerenciadorDeErros

    Public Const CT_TAMBLOCO As Short = 200

    Public gfInicializado As Boolean
    Public cPLb As New cPLBase
    Public gsME As String = ""

    Public PL_Fechou As Boolean

End Module
