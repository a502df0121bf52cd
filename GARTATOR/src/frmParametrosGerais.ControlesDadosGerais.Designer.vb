Partial Class frmParametrosGerais
	Inherits SUControls.SUForm

    Public WithEvents SSTab As SUControls.SUSSTab
    Public WithEvents SSTab_TabPage0 As System.Windows.Forms.TabPage
    Public WithEvents picPagina1 As SUControls.SUPictureBox
    Public WithEvents Frame3D2 As SUControls.SUFrame
    Public WithEvents txtVlArredondamentoNota As SUControls.SUMask
    Public WithEvents Frame3D11 As SUControls.SUFrame
    Public WithEvents chkHabilitaEntregaImediata As SUControls.SUCheckBox
    Public WithEvents optNaoExisteRequisicao As SUControls.SUOptionButton
    Public WithEvents optExisteRequisicao As SUControls.SUOptionButton
    Public WithEvents Frame3D9 As SUControls.SUFrame
    Public WithEvents optExiste As SUControls.SUOptionButton
    Public WithEvents optNaoExiste As SUControls.SUOptionButton
    Public WithEvents Frame1 As SUControls.SUFrame
    Public WithEvents mskcdUF As SUControls.SUMask
    Public WithEvents mskcdPais As SUControls.SUMask
    Public WithEvents mskcdMunicipio As SUControls.SUMask
    Public WithEvents Frame3D1 As SUControls.SUFrame
    Public WithEvents optOrgaoAno As SUControls.SUOptionButton
    Public WithEvents optNaoOrgaoAno As SUControls.SUOptionButton
    Public WithEvents Frame3D3 As SUControls.SUFrame
    Public WithEvents optFantasia As SUControls.SUOptionButton
    Public WithEvents optRazao As SUControls.SUOptionButton
    Public WithEvents optCGCCPF As SUControls.SUOptionButton
    Public WithEvents fraNovoMaterial As SUControls.SUFrame
    Public WithEvents optNovoMaterial_001 As SUControls.SUOptionButton
    Public WithEvents optNovoMaterial_000 As SUControls.SUOptionButton
    Public WithEvents optNovoMaterial_002 As SUControls.SUOptionButton
    Public WithEvents mskcdAlmoxarifado As SUControls.SUMask
    Public WithEvents mskcdOrgao As SUControls.SUMask
    Public WithEvents mskcdProjeto As SUControls.SUMask
    Public WithEvents lblDsProjeto As SUControls.SULabel
    Public WithEvents lblDsOrgao As SUControls.SULabel
    Public WithEvents lbldsAlmoxarifado As SUControls.SULabel
    Public WithEvents SSTab_TabPage1 As System.Windows.Forms.TabPage
    Public WithEvents picPagina2 As SUControls.SUPictureBox
    Public WithEvents mskcdRequisicao As SUControls.SUMask
    Public WithEvents mskcdRecibo As SUControls.SUMask
    Public WithEvents mskcdDevRequisicao As SUControls.SUMask
    Public WithEvents mskcdDevNota As SUControls.SUMask
    Public WithEvents mskcdTransferencia As SUControls.SUMask
    Public WithEvents mskcdPedido As SUControls.SUMask
    Public WithEvents mskcdAcerto As SUControls.SUMask
    Public WithEvents mskcdEtiquetaMaterial As SUControls.SUMask
    Public WithEvents mskcdRequisicaoBens As SUControls.SUMask
End Class
