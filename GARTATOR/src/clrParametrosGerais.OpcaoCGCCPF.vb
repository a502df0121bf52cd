' Declares the option-button control optCGCCPF on clrParametrosGerais as a WithEvents field, so
' its events can be handled.
Partial Public Class clrParametrosGerais
    Inherits SULibrary.SUControlador

    Public WithEvents optCGCCPF As SUControls.ISUOptionButton

End Class
