' Written for GARTATOR: clrParametroCampo's Form_Load is missing from the first commit (its form,
' frmParametroCampo, is missing too). The class keeps what it sets up: the field being edited comes in
' glbParametroCampo (filled by clrParametroEtiqueta/clrParametroFormulario before the form opens),
' Form_Unload puts back the mouse pointer kept in locSalvaCursor, Form_Paint puts the focus once
' (glfPrimeiraVez), subProcuraMascara selects the field's mask among those of the combo.
Imports SULibrary
Imports VBLibrary
Imports VisualBasic6_Support
Imports CM.Comum

Partial Public Class clrParametroCampo

    Public Sub Form_Load()
        Try
            locSalvaCursor = Screen6.MousePointer
            Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
            supCentralizaForm(Me.Form)

            loctpCampo.Value = glbParametroCampo.tpCampo
            locnrCampoBoletim = glbParametroCampo.nrCampoBoletim
            locvlDecimaisCampo = glbParametroCampo.vlDecimaisCampo
            locinMascaraCampo = glbParametroCampo.inMascaraCampo
            locIdRepeticao = glbParametroCampo.idRepeticao

            txtdsNovoCabecalho.Text = glbParametroCampo.dsCabecalho
            mskvlTamanhoCampo.Text = CStr(glbParametroCampo.vlTamanhoCampo)
            mskNumeroRepeticoes.Text = CStr(glbParametroCampo.nrRepeticoes)
            ' Only the "Conteúdo Informado" field (9999) takes a typed content.
            txtdsConteudoInformado.Text = glbParametroCampo.dsCampo
            txtdsConteudoInformado.Enabled = (locnrCampoBoletim = 9999)
            ' Repetitions apply to the fields the catalog marks as repeatable.
            mskNumeroRepeticoes.Enabled = (UCase(Trim(locIdRepeticao)) = "S")

            optDescricao.Value = glbParametroCampo.inImprimeDescricao
            optConteudo.Value = Not glbParametroCampo.inImprimeDescricao

            ' Masks offered for the field's type: numbers with its decimals, dates.
            Select Case loctpCampo.Value
                Case "N"
                    Dim locDecimais As String = If(locvlDecimaisCampo > 0, "." & New String("0"c, locvlDecimaisCampo), "")
                    cboMascaraCampo.AddItem("#0" & locDecimais, -1)
                    cboMascaraCampo.AddItem("#,##0" & locDecimais, -1)
                Case "D"
                    cboMascaraCampo.AddItem("DD/MM/YYYY", -1)
            End Select

            fraFormatoCampo.Enabled = (optConteudo.Value AndAlso loctpCampo.Value = "N")
            If Trim(locinMascaraCampo) <> "" Then subProcuraMascara(locinMascaraCampo)

            glfPrimeiraVez = True

        Catch ex As System.Exception

            Call supSMsgBox(supRetornaErroTraduzido(Err(), True), MsgBoxStyle.Critical)

        End Try
    End Sub

End Class
