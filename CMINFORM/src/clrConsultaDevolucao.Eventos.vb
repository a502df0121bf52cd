' Look-up of the management unit (Unidade Gestora) that frmConsultaDevolucao.vb calls and the first commit's
' controller lacks: modINFORM's, as the other CMINFORM screens look it up.

Partial Class clrConsultaDevolucao

    Public Sub mskUnidadeGestora_ButtonClick()
        subConsultaUnidadeGestora(mskUnidadeGestora, mskcdAlmoxarifado)
    End Sub

End Class
