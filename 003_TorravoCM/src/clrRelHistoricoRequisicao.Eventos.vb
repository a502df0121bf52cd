' Look-up of the management unit (Unidade Gestora) that frmRelHistoricoRequisicao.vb calls and the first commit's
' controller lacks; written as the other 003 screens look it up (lookup 78, the units above 9990
' offered too).
Imports SULibrary.modSULIB
Imports [AS].Comum.modXLIB
Imports VBLibrary

Partial Class clrRelHistoricoRequisicao

    Public Sub mskUnidadeGestora_ButtonClick()
        Try
            ' A warehouse typed before any unit is cleared, so it is checked again against the unit
            ' picked next.
            If Not String.IsNullOrEmpty(mskcdAlmoxarifado.Text) And String.IsNullOrEmpty(mskUnidadeGestora.Text) Then
                mskcdAlmoxarifado.Clear()
                mskcdAlmoxarifado.Enabled = True
            End If
            glbCondicaoSQL = "OR UG.cdUnidadeGestora > 9990"
            funConsultaTabela(78, "", False)
            If glbItemSelect <> "" Then
                mskUnidadeGestora.Text = glbItemSelect
                glbItemSelect = VB6VariantMethods.Null6
                SendKeys("{TAB}", False)
            End If
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Public Sub mskUnidadeGestora_Enter()
        Try
            ' A warehouse typed before any unit is cleared, so it is checked again against the unit
            ' picked next.
            If Not String.IsNullOrEmpty(mskcdAlmoxarifado.Text) And String.IsNullOrEmpty(mskUnidadeGestora.Text) Then
                mskcdAlmoxarifado.Clear()
                mskcdAlmoxarifado.Enabled = True
            End If
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

End Class
