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
        Public inImprimeDescricao As Short ' VB6 Integer, -1 or 0: the screens write it into an integer column
        Public inMascaraCampo As String
        Public nrIndexTotal As Integer
        Public nrRepeticoes As Integer
        Public tpCampo As String
        Public nmTabela As String
        Public idConsistencia As String
        Public idRepeticao As String
        Public dsIdentificacaoCampo As String
    End Structure

    ''' <summary>O campo em edição na tela de parâmetros do campo e a operação pedida nela (inOperacao).</summary>
    Public Structure typParametroCampo
        Public inOperacao As String
        Public tpRelatorio As String
        Public nmTabela As String
        Public nrCampoBoletim As Integer
        Public dsCabecalho As String
        Public dsCampo As String
        Public tpCampo As String
        Public vlTamanhoCampo As Integer
        Public vlDecimaisCampo As Integer
        Public inMascaraCampo As String
        Public inImprimeDescricao As Boolean
        Public idConsistencia As String
        Public idRepeticao As String
        Public nrRepeticoes As Integer
    End Structure

    ''' <summary>
    ''' Uma linha do controle de cotas de consumo: a cota (vlClasse) e o consumido (vlConsumido) de uma
    ''' classe num local e mês. tpControle M = mensal, C = cumulativo; tpMovimento A = cota anual,
    ''' I = item, E = excedente.
    ''' </summary>
    Public Structure typControleCotas
        Public cdClasse As String
        Public cdClasseReduzido As Integer
        Public dsClasse As String
        Public cdLocal As String
        Public cdLocalReduzido As Integer
        Public dsLocal As String
        Public dsMaterial As String
        Public nrMes As Integer
        Public tpControle As String
        Public tpMovimento As String
        Public vlClasse As Decimal
        Public vlConsumido As Decimal
    End Structure

End Namespace
