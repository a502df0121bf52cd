' Look-up of the management unit (Unidade Gestora) that frmConsultaRequisicoes calls and the
' first commit's controller lacks; as the other screens look it up, among the units in force in
' the year being consulted (mskAno, glbdtAnoCorrente when it is empty).
Imports CM.Comum
Imports [AS].Comum
Imports SULibrary
Imports SUControls
Imports VBLibrary

Partial Public Class clrConsultaRequisicoes

    Public Sub mskUnidadeGestora_ButtonClick()
        Try
            funConsultaUGVigentes(If(Val(mskAno.Text) > 0, CInt(Val(mskAno.Text)), glbdtAnoCorrente))
            supVoltaCampo(mskUnidadeGestora)
            If glbItemSelect <> "" Then
                mskUnidadeGestora.Text = glbItemSelect
                glbItemSelect = VB6VariantMethods.Null6
                modRotinas.SendKeys("{TAB}", False)
            End If
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

End Class
