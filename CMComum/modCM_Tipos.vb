' Part of CM.Comum, the product's shared library: record types shared by the programs' screens
' (layout of fields on forms and labels).
Namespace Global.CM.Comum

    ''' <summary>Posição de um campo de várias linhas no formulário (índice do rótulo, coluna e linha em twips).</summary>
    Public Structure glbPosicao
        Public Index As Short
        Public nrColuna As Single
        Public nrlinha As Single
    End Structure

    ''' <summary>Um campo posicionado num formulário ou numa etiqueta (tabelas CampoFormulario / CampoEtiqueta).</summary>
    Public Structure glbPosicaoCampo
        Public nrCampoBoletim As Integer
        Public nrlinha As Integer
        Public nrColuna As Integer
        Public dsLabelCabecalho As String
        Public dsLabelRelatorio As String
        Public dsConteudoInformado As String
        Public vlTamanhoCampo As Integer
        Public vlDecimaisCampo As Integer
        Public inImprimeDescricao As Boolean
        Public inMascaraCampo As String
        Public nrIndexTotal As Integer
        Public nrRepeticoes As Integer
        Public tpCampo As String
        Public nmTabela As String
        Public idConsistencia As String
        Public idRepeticao As String
        Public dsIdentificacaoCampo As String
    End Structure

End Namespace
