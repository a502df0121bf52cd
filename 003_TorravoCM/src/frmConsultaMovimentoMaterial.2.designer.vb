Partial Class frmConsultaMovimentoMaterial
    Inherits SUControls.SUForm

End Class
