Option Strict Off
Option Explicit On

' Records of CMINFORM's consultas and relatórios that the first commit uses and lacks; the fields
' are the ones their callers read and write. The grids' records hold the text they show.

''' <summary>
''' Balances of a warehouse, a classification or an operation in clrBalancete, clrMovimentoPeriodo
''' and clrRelatorioTCERJ; quantities (qtde*) and values (sld*) summed as the report runs.
''' </summary>
Structure typSaldos
    Dim cdAlmoxarifado As Short
    Dim cdClasse As String
    Dim cdOperacao As Short
    Dim qtdeAnterior As Decimal
    Dim qtdeEntrada As Decimal
    Dim qtdeSaida As Decimal
    Dim qtdeAtual As Decimal
    Dim qtdeEntradaExtra As Decimal
    Dim qtdeSaidaTransferencia As Decimal
    Dim qtdeSaidaAcerto As Decimal
    Dim sldAnterior As Decimal
    Dim sldEntrada As Decimal
    Dim sldSaida As Decimal
    Dim sldAtual As Decimal
    Dim sldEntradaExtra As Decimal
    Dim sldSaidaTransferencia As Decimal
    Dim sldSaidaAcerto As Decimal
    Dim sldQuantidade As Decimal
    Dim sldQuantidadeListar As Decimal
    Dim sldValor As Decimal
    Dim sldSemMovimento As Decimal
End Structure

Structure typConsumoMedio
    Dim cdUG As String
    Dim dsUnidadeGestora As String
    Dim cdAlmoxarifado As String
    Dim dsAlmoxarifado As String
    Dim tpMaterial As String
    Dim cdMaterial As String
    Dim daMaterial As String
    Dim dsUnidadeMedida As String
    Dim mediaAritmetica As String
    Dim mediaPonderada As String
    Dim sldQuantidade As String
    Dim sldCompras As String
End Structure

Structure typMaterialAlmoxarifado
    Dim cdMaterial As String
    Dim dsMaterial As String
    Dim dsUnidadeMedida As String
    Dim cdUnidadeGestora As String
    Dim dsUnidadeGestora As String
    Dim dsAlmoxarifado As String
    Dim sldQuantidade As String
    Dim sldValor As String
    Dim vlCustoMedio As String
End Structure

Structure typMaterialEtiqueta
    Dim cdMaterial As String
    Dim dsMaterial As String
    Dim qtdeCopias As String
End Structure

''' <summary>One row of frmConsultaMaterialExclusivo1: an organ (location) and a material linked to it.</summary>
Structure typMaterialExclusivo
    Dim dsOrgao As String
    Dim cdMaterial As String
    Dim dsMaterial As String
End Structure

''' <summary>One row of the consumption-by-project grid grouped by classification.</summary>
Structure typProjetoClasse
    Dim Projeto As String
    Dim Classificacao As String
    Dim dsUnidadeMedida As String
    Dim qtdeRequisitada As String
    Dim qtdeEntregue As String
    Dim qtdeDevolvida As String
    Dim Valor As String
End Structure

''' <summary>One row of the consumption-by-project grid by material.</summary>
Structure typProjetoMaterial
    Dim Projeto As String
    Dim cdMaterial As String
    Dim daMaterial As String
    Dim dsUnidadeMedida As String
    Dim qtdeRequisitada As String
    Dim qtdeEntregue As String
    Dim qtdeDevolvida As String
    Dim Valor As String
End Structure

Structure typRequisicao
    Dim cdOperacao As String
    Dim cdUnidadeGestora As String
    Dim dsUnidadeGestora As String
    Dim cdAlmoxarifado As String
    Dim nrRequisicao As String
    Dim cdOrgaoReduzido As String
    Dim dsProjeto As String
    Dim dtMovimento As String
End Structure

Structure typtabRequisicoes
    Dim cdAlmoxarifado As Short
    Dim nrRequisicao As String
    Dim Requisitante As String
End Structure

''' <summary>A field of the label layout (CampoBoletim) and the content chosen for it.</summary>
Structure glbAlteracaoProgramada
    Dim nrCampoBoletim As Short
    Dim dsLabelTela As String
    Dim tpCampo As String
    Dim vlTamanhoCampo As Short
    Dim vlDecimaisCampo As Short
    Dim idConsistencia As String
    Dim dsConteudo As String
    Dim dsIdentificacaoCampo As String
End Structure
