' Written for GARTATOR: the record types (VB6 user-defined types, here Structures) and the field
' catalog array that this program's screens use and that the first commit lacks. Each is written
' from its callers, named in the comment above it.

''' <summary>One warehouse's invoice-receipt sequence for a year (clrParametrosGerais: locNotaRecebimento, trgNotaRecebimento).</summary>
Friend Structure typNotaRecebimento
    Dim cdAlmoxarifado As String
    Dim dsAlmoxarifado As String
    Dim nrOrdemNota As Integer
End Structure

''' <summary>One row of PARAMETROSINTEGRACAOCMCP (clrIntegracaoCP: tabIntegracao, trgIntegracao).</summary>
Friend Structure typIntegracao
    Dim cdUnidadeGestora As Integer
    Dim dtExercicio As Short
    Dim dsCaminho As String
    Dim inAtivado As Boolean
End Structure

''' <summary>Stock limits of a material in one warehouse, kept as typed in the grid (clrControleEstoque: glbControleEstoque, trgMaterial).</summary>
Friend Structure typControleEstoque
    Dim cdAlmoxarifado As String
    Dim cdMaterial As String
    Dim dsAlmoxarifado As String
    Dim QtdeEstoqueMaximo As String
    Dim QtdeEstoqueMedio As String
    Dim QtdeEstoqueMinimo As String
    Dim PerReposicao As String
End Structure

''' <summary>One field of the field catalog (CampoBoletim) offered to forms and labels (TabBoletim).</summary>
Friend Structure glbBoletim
    Dim nrCampoBoletim As Integer
    Dim dsLabelTela As String
    Dim dsLabelRelatorio As String
    Dim tpCampo As String
    Dim vlTamanhoCampo As Integer
    Dim vlDecimaisCampo As Integer
    Dim idConsistencia As String
    Dim idRepeticao As String
    Dim nrPosFicha As Integer
    Dim dsConteudoAtual As String
    Dim dsIdentificacaoCampo As String
    Dim nmTabela As String
End Structure

''' <summary>A running total of a numeric field of a form (clrParametroFormulario: glfTotalCampo; a field's nrIndexTotal points at its slot).</summary>
Friend Structure glbTotalCampo
    Dim vlTotal As Decimal
End Structure

Friend Module modTiposGARTATOR

    ''' <summary>
    ''' The field catalog, 1-based (slot 0 stays empty): filled by clrParametroRelCadastroCampo,
    ''' clrParametroEtiqueta and clrParametroFormulario, read by their forms.
    ''' </summary>
    Friend TabBoletim() As glbBoletim

End Module
