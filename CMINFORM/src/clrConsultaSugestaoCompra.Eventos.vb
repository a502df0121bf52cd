' Look-up of the management unit (Unidade Gestora) that frmConsultaSugestaoCompra.vb calls and the first commit's
' controller lacks: modINFORM's, as the other CMINFORM screens look it up.

Partial Class clrConsultaSugestaoCompra

    Public Sub mskUnidadeGestora_ButtonClick()
        subConsultaUnidadeGestora(mskUnidadeGestora, mskcdAlmoxarifado)
    End Sub

    Public Sub mskUnidadeGestora_Enter()
        subLiberaAlmoxarifado(mskUnidadeGestora, mskcdAlmoxarifado)
    End Sub

End Class
