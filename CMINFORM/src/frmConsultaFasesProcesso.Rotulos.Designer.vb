Partial Class frmConsultaFasesProcesso
    Inherits SUControls.SUForm

    Public WithEvents lblanoprocesso3 As SUControls.SULabel
    Public WithEvents Label2 As SUControls.SULabel
    Public WithEvents Label4 As SUControls.SULabel
    Public WithEvents Label6 As SUControls.SULabel
    Public WithEvents Label8 As SUControls.SULabel
    Public WithEvents Label22 As SUControls.SULabel
    Public WithEvents Label24 As SUControls.SULabel
    Public WithEvents Label26 As SUControls.SULabel
    Public WithEvents Label28 As SUControls.SULabel
    Public WithEvents Label30 As SUControls.SULabel
    Public WithEvents Label32 As SUControls.SULabel
    Public WithEvents Label34 As SUControls.SULabel
    Public WithEvents Label36 As SUControls.SULabel
    Public WithEvents Label38 As SUControls.SULabel
    Public WithEvents Label40 As SUControls.SULabel
End Class
