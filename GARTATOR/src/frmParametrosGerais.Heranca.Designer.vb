Partial Class frmParametrosGerais
	Inherits SUControls.SUForm

End Class
