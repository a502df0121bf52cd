''' <summary>
''' One selected requisition with its requisitante, project, movement and emission dates.
''' </summary>
Friend Structure typRequisicoesSelecionadas
    Dim nrRequisicao As String
    Dim dsRequisitante As String
    Dim dsProjeto As String
    Dim dtMovimento As String
    Dim dtEmissao As String
End Structure
