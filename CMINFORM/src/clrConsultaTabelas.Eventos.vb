' Look-up of the management unit (Unidade Gestora) that frmConsultaTabelas.vb calls and the first commit's
' controller lacks: modINFORM's, as the other CMINFORM screens look it up.

Partial Class clrConsultaTabelas

    Public Sub mskUnidadeGestora_ButtonClick()
        subConsultaUnidadeGestora(mskUnidadeGestora)
    End Sub

End Class
