Option Strict Off
Option Explicit On

''' <summary>
''' The kind of list a PL shows. 0, with no name here, is a plain table.
''' </summary>
Public Enum crEnumTipoPickList
    crPLTabelaMatrExterna = 1
    crPLTabelaMatExtRestricao = 2
    crPLTabelaCaracteristica = 3
End Enum

''' <summary>
''' The status filter of a matrícula list, also the index of its Opções menu item.
''' </summary>
Public Enum crEnumPLModoSituacao
    crPLSoAtivos = 0
    crPLSoDemitidos = 1
    crPLAmbos = 2
End Enum
