' Dialog for adding one code-and-description entry to the table named by PListLib.cPLb.CarAux. On
' load it centres itself, shows the table's header, sets length limits for that table and, for
' some tables, enlarges the description area. OK checks that both fields are filled, passes CarAux
' and the two texts to PL_fIncCaracDetalhe, and closes the form only when that call returns zero.
' Cancel marks fCancela and closes. CarAux must be set before the form loads, because Form_Load
' and cmdOK both read it.
Partial Friend Class fIncCarac
	Inherits VBLibrary.VB6Form
	''' <summary>
	''' Set False on load and True on Cancel or when the insert call returns nonzero.
	''' </summary>
	Dim fCancela As Boolean
	
	Private Sub cmdCancela_Click() Handles cmdCancela.Click
		fCancela = True
		VBLibrary.VB6Methods.Unload6(Me)
	End Sub
	
	''' <summary>
	''' Checks run in order (code, then description), and the first empty field stops the click with
	''' its error shown and focus moved to it.
	''' </summary>
	Private Sub cmdOK_Click() Handles cmdOK.Click
		Dim lErro As Short
		
		' Trim makes an entry of only spaces count as empty.
		If VBLibrary.VB6Methods.Len6(Trim(txCod.Text)) = 0 Then
			lErro = PListLib.oErr.CR_ExibeErros(352, "", 16, "Crítica", 0)
			txCod.SetFocus()

            Exit Sub

        End If
		
		If VBLibrary.VB6Methods.Len6(Trim(txDesc.Text)) = 0 Then
			lErro = PListLib.oErr.CR_ExibeErros(666, "", 16, "Crítica", 0)
			txDesc.SetFocus()

            Exit Sub

        End If
		
		Me.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbHourglass
		
		' A nonzero result keeps the form open with the typed values, so the user can edit them or
		' cancel. Only a zero result reaches the Unload6 call below.
		If PListLib.cPLb.PL_fIncCaracDetalhe(PListLib.cPLb.CarAux, txCod.Text, txDesc.Text) <> 0 Then
			fCancela = True
			Me.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault

            Exit Sub

        End If
		
		Me.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
        VBLibrary.VB6Methods.Unload6(Me)
		
	End Sub
	
	Private Sub Form_Load() Handles MyBase.Load

		' Centres the form, e.g. a screen height of 9000 and a form height of 3915 give Top =
		' (9000 - 3915) / 2 = 2542.5.
		Me.Top = (VisualBasic6_Support.Screen6.Height - Me.Height) / 2
		Me.Left = (VisualBasic6_Support.Screen6.Width - Me.Width) / 2
		
		Label3.Caption = "Assunto: " & PListLib.cPLb.PL_fGetHdrCarac(PListLib.cPLb.CarAux)
		
		fCancela = False
		
		' Each table gets its own code length, e.g. AREA allows 3 characters and CODRECEB allows
		' 1.
		Select Case PListLib.cPLb.CarAux
			
			Case "AFARAIS", "UNBENEF"
				txCod.MaxLength = 2
				
			Case "AFAREMAG"
				txCod.MaxLength = 2
				
			Case "AREA"
				txCod.MaxLength = 3
			Case "CARGOCIP"
				txCod.MaxLength = 2
				
			Case "CARGOSIN"
				txCod.MaxLength = 2
				
			Case "CAUSARES"
				txCod.MaxLength = 2
				
			Case "CDACTRAB"
				txCod.MaxLength = 3
				
			Case "CDDOEOCP"
				txCod.MaxLength = 3
				
			Case "CDRETIR"
				txCod.MaxLength = 10
				
			Case "CODRECEB"
				txCod.MaxLength = 1
				
			Case "ESPECIAL"
				txCod.MaxLength = 8
				
			Case "ESTADO"
				txCod.MaxLength = 2
				
			Case "ESTCIVIL"
				txCod.MaxLength = 2
				
			Case "FATOR"
				txCod.MaxLength = 4
				
			Case "FGCAURES"
				txCod.MaxLength = 2
				
			Case "GRAUINST"
				txCod.MaxLength = 2
			Case "GRAVIDAD"
				txCod.MaxLength = 2
				
			Case "HABILID"
				txCod.MaxLength = 4
			Case "HSTSALAR"
				txCod.MaxLength = 2
				
			Case "LIMITAC"
				txCod.MaxLength = 4
				
			Case "LOCALATG"
				txCod.MaxLength = 3
				
			Case "MAOOBRA"
				txCod.MaxLength = 2
				
			Case "MOTCONTR"
				txCod.MaxLength = 2
			Case "MOTVOSAI"
				txCod.MaxLength = 3
				
			Case "MOVCAGED"
				txCod.MaxLength = 2
				
			Case "MOVRAIS"
				txCod.MaxLength = 2
				
			Case "MOVREMAG"
				txCod.MaxLength = 2
				
			Case "NACIONAL"
				txCod.MaxLength = 3
				
			Case "NIVELCUR"
				txCod.MaxLength = 2
				
			Case "PARECMED"
				txCod.MaxLength = 3
				
			Case "RACAURES"
				txCod.MaxLength = 2
				
			Case "SITUACAO"
				txCod.MaxLength = 2
				
			Case "TIPBENEF"
				txCod.MaxLength = 2
				
            Case "TIPCONTR"
                txCod.MaxLength = 2
			Case "TIPOSAL"
				txCod.MaxLength = 1
				
			Case "TIPVACIN"
				txCod.MaxLength = 2
				
			Case "TPADFGTS"
				txCod.MaxLength = 2
				
			Case "TPADRAIS"
				txCod.MaxLength = 2
				
			Case "TPEQUIP"
				txCod.MaxLength = 8
				
			Case "TPREFER"
				txCod.MaxLength = 2
				
			Case "TPSLRAIS"
				txCod.MaxLength = 2
				
			Case "VINCRAIS"
				txCod.MaxLength = 2
				
			Case "VINCULO"
				txCod.MaxLength = 10


            ' INTEXAUD and MEATOTOS leave txCod's length unchanged. They enlarge the form, move
            ' the buttons down, heighten the frame and allow a 250-character description.
            Case "INTEXAUD"
                Me.Height = 3915
                cmdOK.Top = 3120
                cmdCancela.Top = 3120
                Shape1.Height = 2475

                txDesc.Height = 1365
                txDesc.MaxLength = 250


            Case "MEATOTOS"
                Me.Height = 3915
                cmdOK.Top = 3120
                cmdCancela.Top = 3120
                Shape1.Height = 2475

                txDesc.Height = 1365
                txDesc.MaxLength = 250


            Case "CODCBO"
                txCod.MaxLength = 10
                txDesc.MaxLength = 100

            ' Any table not listed, including SUBCONTR and PROCPED, gets a 10-character code.
            Case Else

                txCod.MaxLength = 10


        End Select

        ' These checks run after the Select, so SUBCONTR and PROCPED keep the 10-character code
        ' from Case Else and also get a 100-character description.
        If PListLib.cPLb.CarAux = "SUBCONTR" Then
            txDesc.MaxLength = 100
        End If

        If PListLib.cPLb.CarAux = "PROCPED" Then
            txDesc.MaxLength = 100
        End If
    End Sub
	
	Private Sub Form_Unload(ByRef Cancel As Short) Handles MyBase.Unload
	End Sub
End Class
