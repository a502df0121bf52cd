Imports SULibrary
Imports VBLibrary

Module modBARRA

    'Rotina com procedimentos e funções de emissão
    'de carnê-leão e DARF

    Const locTwipsPorMilimetro As Double = 56.7

    Dim x As Short, y As Short
    'Variáveis da CMSDB06 - Cadastros
    Dim snpPosicaoCampo As DAORecordset
    Dim snpSelecao As DAORecordset
    Dim snpCadastros As DAORecordset
    Dim snpConvenioCobranca As DAORecordset

    'Variável de desconto de tributos no cálculo do rendimento bruto (método de trabalho)
    Dim locDescontoTributo As Double

    Dim locLinhaCodBarra As Double, locColunaCodBarra As Double

    Dim locnrLinhaCarne As Short, locnrColunaCarne As Short, locnrOcorrenciaCarne As Short
    Dim locCarneFolha As Short

    Dim locAlturaCarne As Short
    Dim locInicio As Short
    Dim locTamanho As Short
    Dim locTamanhoCampo As Short
    Dim idxSeqFormula As Short

    ''' <summary>
    ''' Places and prints the barcode for pNumero. PosX and PosY count character cells, not printer
    ''' units, and PTamFonte sets the barcode font size.
    ''' </summary>
    Public Sub ImprimeCodigoBarra(ByVal PosX As Double, ByVal PosY As Double, ByVal PTamFonte As Integer, ByVal pNumero As Integer)

        'Rotina que faz a impressão do código de barras do convênio e cobrança
        'do notepad
        'PosX: Posição em X da linha
        'PosY: Posição em y da linha
        'TamFonte: Tamanho da fonte
        'Código: Sequencia a ser impresso

        Dim locScaleMode As Short
        Dim locFontName As String
        Dim locFontSize As Short
        Dim locCurrentX As Double
        Dim locCurrentY As Double
        Dim locCarCur As Double
        Dim locAltCur As Double
        Dim locGuardado As Boolean

        ' Any error below shows the translated message and leaves the sub. The handler puts back
        ' the saved settings before leaving.
        On Error GoTo Erro_Trata

        locFontName = ""

        'Guarda os valores iniciais para foto e tamanho da fonte
        locScaleMode = Impressora.ScaleMode
        locFontName = Impressora.FontName
        locFontSize = Impressora.FontSize
        locCurrentX = Impressora.CurrentX
        locCurrentY = Impressora.CurrentY
        locGuardado = True

        Impressora.ScaleMode = 6
        ' Cell sizes are measured in the caller's font, because the barcode font is set only
        ' afterwards. For example, PosX 10 with an "H" width of 2.5 gives CurrentX 25 in scale
        ' mode 6 units.
        locCarCur = Impressora.TextWidth("H")
        Impressora.CurrentX = PosX * locCarCur
        locAltCur = Impressora.TextHeight("R")
        Impressora.CurrentY = PosY * locAltCur
        Impressora.FontName = "CódigoBarras"
        Impressora.FontSize = PTamFonte

        Impressora.ScaleMode = locScaleMode
        Impressora.FontName = locFontName
        Impressora.FontSize = locFontSize
        Impressora.CurrentX = locCurrentX
        Impressora.CurrentY = locCurrentY

        Impressora.ScaleMode = 6
        ' CurrentX and CurrentY are computed again because the settings were restored just above.
        locCarCur = Impressora.TextWidth("H")
        Impressora.CurrentX = PosX * locCarCur
        locAltCur = Impressora.TextHeight("R")
        Impressora.CurrentY = PosY * locAltCur
        Impressora.FontName = "CódigoBarras"
        Impressora.FontSize = PTamFonte
        Impressora.Imprime(supRetornaStringCodigoBarras(pNumero), True)

        ' The caller's scale mode, font and position are put back so later printing is not
        ' affected by the barcode font.
        Impressora.ScaleMode = locScaleMode
        Impressora.FontName = locFontName
        Impressora.FontSize = locFontSize
        Impressora.CurrentX = locCurrentX
        Impressora.CurrentY = locCurrentY

        Exit Sub

Erro_Trata:
        If locGuardado Then
            Impressora.ScaleMode = locScaleMode
            Impressora.FontName = locFontName
            Impressora.FontSize = locFontSize
            Impressora.CurrentX = locCurrentX
            Impressora.CurrentY = locCurrentY
        End If
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        Exit Sub
        Resume

    End Sub

    Dim locCaminhoFigura As String = ""
    Dim locTipoCarne As String = ""

    'Variáveis de maior abrangência
    'Usadas no carnê-leão
    Dim locNmImpressoraPadrao As String = ""

    Dim locCampo As String = ""

    Dim locParametrosImpressoraPadrao() As SULibrary.typDEVMODE

    '============================================
    Public TabScriptCalculo As glbScriptCalculo()

    Dim TabPosicaoCampoGeral() As Global.CM.Comum.glbPosicaoCampo
    Dim TabPosicaoCampo() As Global.CM.Comum.glbPosicaoCampo

    'Tabela que contem a posição das sequências (formula carnê)
    Dim TabPosicaoSequencia(999) As Short

    'Tabela que esta trazendo as informações necessárias para impressão de carnê
    Dim TabEstrutura() As typEstruturaCarne

    'local nr.Carnê
    Dim locNrCarne As Integer

    'local valor total parcelas
    Dim locValorTotalParcelas As Double

    Dim locdtVenctoCotaUnica As String = ""
End Module
