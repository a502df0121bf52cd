' Builds and prints a supplier listing from an optional range of supplier codes, chosen in two
' masked fields, plus options for sort order (code or name) and detail level (summary or
' detailed). sbbButtonBar_Imprime validates the range, builds the SELECT on Fornecedor, starts the
' report with the header set in Form_Load and hands the open recordset to one of the two builder
' routines, which print the rows and close it. Both builders add to the shared counter locqtde,
' which Imprime resets first and prints last. The detailed builder also fills the class-level
' fixed-width address fields, either itself or through subEnderecoFornecedor, before printing
' them.
Option Strict Off
Option Explicit On

Imports VBLibrary
Imports VBLibrary.VB6Methods

Imports SUControls
Imports SULibrary
Imports [AS].Comum.modXLIB
Imports [AS].Comum.modPROCURA
Imports Torravo.Comum.modRotinas

Public Class clrRelatorioFornecedor
    Inherits SUControlador
    ''' <summary>
    ''' Report header passed to supInicializaRelatorio; it stays empty until Form_Load sets it to
    ''' the client name wrapped in "&lt;@" and "@&gt;", so Form_Load must run before any print.
    ''' </summary>
    Dim locCabecalho As String = ""
    Dim locdsEndereco As New VB6FixedString(40)
    Dim locDsComplemento As New VB6FixedString(25)
    Dim loccdCEP As New VB6FixedString(9)
    Dim locnmBairro As New VB6FixedString(30)
    Dim locnmMunicipio As New VB6FixedString(30)
    Dim locsgUF As New VB6FixedString(2)
    Dim locnmPais As New VB6FixedString(20)
    ''' <summary>
    ''' Number of suppliers printed in the current run. Imprime sets it to 0, each builder adds 1
    ''' per supplier it prints, and Imprime prints the total as "Quantidade Listada".
    ''' </summary>
    Dim locqtde As Double
    ''' <summary>
    ''' Makes Form_Paint clear the form only on the first paint, not on every repaint.
    ''' </summary>
    Dim locPrimeiraVez As Boolean = True
    ''' <summary>
    ''' Lower and upper bounds of the supplier code range; an empty field leaves that side of the
    ''' range open.
    ''' </summary>
    Public WithEvents mskcdFornecedorFinal As SUControls.ISUMask
    Public WithEvents mskcdFornecedorInicial As SUControls.ISUMask
    Public WithEvents sbbButtonBar As SUControls.ISUButtonBar
    Public WithEvents optNivelSintetico As SUControls.ISUOptionButton
    Public WithEvents optFornecedorNumerico As SUControls.ISUOptionButton
    Public WithEvents lbldsFornecedorFinal As SUControls.ISULabel
    Public WithEvents lbldsFornecedorInicial As SUControls.ISULabel
    Public WithEvents optFornecedorAlfabetico As SUControls.ISUOptionButton
    Public WithEvents optNivelAnalitico As SUControls.ISUOptionButton

    ''' <summary>
    ''' Hands the form to the base controller, which exposes it as Form for the sup* helpers used
    ''' below.
    ''' </summary>
    Public Sub New(ByVal parForm As SUControls.ISUForm)
        MyBase.New(parForm)
    End Sub

    ''' <summary>
    ''' Loads the first EnderecoFornecedor row for the given supplier into the shared address
    ''' fields. If no row exists, every field is blanked. If the recordset cannot be opened, the
    ''' fields keep their previous values, so a caller sees the last supplier's data.
    ''' </summary>
    Private Sub subEnderecoFornecedor(ByVal parcdFornecedor As Integer)
        Dim snpEnderecoFornecedor As DAORecordset
        On Error GoTo Trata_Erro

        glbSQL = "SELECT * FROM EnderecoFornecedor WHERE cdFornecedor = " & CStr(parcdFornecedor)

        If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.snpOpenDynaset, glbPlataforma, snpEnderecoFornecedor) Then
            If snpEnderecoFornecedor.EOF Then
                locdsEndereco.Value = ""
                locDsComplemento.Value = ""
                loccdCEP.Value = ""
                locnmBairro.Value = ""
                locnmMunicipio.Value = ""
                locsgUF.Value = ""
                locnmPais.Value = ""
            Else
                ' A null street becomes an empty string, and the caller tests for that before
                ' appending the house number.
                locdsEndereco.Value = If(Not IsNull(snpEnderecoFornecedor("dsEndereco")), snpEnderecoFornecedor("dsEndereco").Value, "")
                locDsComplemento.Value = snpEnderecoFornecedor("dsComplementoLogradouro").Value
                ' A null or zero CEP prints as blank; otherwise it is formatted with the 00000-000
                ' mask, so 12345678 becomes "12345-678".
                loccdCEP.Value = If(Val(If(Not IsNull(snpEnderecoFornecedor("cdCEP")), snpEnderecoFornecedor("cdCEP").Value, 0)) = 0, "", Format6(snpEnderecoFornecedor("cdCEP").Value, "00000-000", 0, 0))
                ' The inner call finds the district code from country, state, municipality, street
                ' code and segment, and the outer call turns that code into its name.
                locnmBairro.Value = funProcuranmBairro(snpEnderecoFornecedor("cdPais").Value, snpEnderecoFornecedor("cdUF").Value, snpEnderecoFornecedor("cdMunicipio").Value, funProcuracdBairro(CStr(snpEnderecoFornecedor("cdPais").Value), CStr(snpEnderecoFornecedor("cdUF").Value), CStr(snpEnderecoFornecedor("cdMunicipio").Value), snpEnderecoFornecedor("CDLOGRADOURO").Value, snpEnderecoFornecedor("nrSegmento").Value))
                locnmMunicipio.Value = funProcuranmMunicipio(snpEnderecoFornecedor("cdPais").Value, snpEnderecoFornecedor("cdUF").Value, snpEnderecoFornecedor("cdMunicipio").Value)
                locsgUF.Value = funProcurasgUF(snpEnderecoFornecedor("cdPais").Value, snpEnderecoFornecedor("cdUF").Value, False)
                locnmPais.Value = funProcuranmPais(snpEnderecoFornecedor("cdPais").Value)
            End If
            ' The recordset is closed only on the path where it was opened.
            snpEnderecoFornecedor.Close()
        End If

        Exit Sub

Trata_Erro:
        supSMsgBox(supRetornaErroTraduzido(Err, True), TipoBotao.OKOnly + TipoIcone.Critico)
    End Sub

    'UPGRADE_WARNING: O evento mskcdFornecedorFinal.ButtonClick pode acionar com frequência. Clique aqui para obter mais informações: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="204EED1B-E25D-476D-8BF5-F2E9CED8343F"'
    Public Sub mskcdFornecedorFinal_ButtonClick()
        ' Opens the table lookup; the chosen code comes back in glbItemSelect. An empty value
        ' leaves the field as it was.
        On Error GoTo Trata_Erro

        ''1. Passo: Executar a consulta da tabela
        funConsultaTabela(1, "", False)

        If glbItemSelect <> "" Then
            mskcdFornecedorFinal.Text = CStr(glbItemSelect)
            ' TAB moves focus off the field, so the field's Leave handler validates the chosen
            ' code and fills in the supplier name.
            modRotinas.SendKeys("{TAB}", False)
        End If

        Exit Sub

Trata_Erro:
        supSMsgBox(supRetornaErroTraduzido(Err, True), TipoBotao.OKOnly + TipoIcone.Critico)
    End Sub

    'UPGRADE_WARNING: O evento mskcdFornecedorInicial.ButtonClick pode acionar com frequência. Clique aqui para obter mais informações: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="204EED1B-E25D-476D-8BF5-F2E9CED8343F"'
    Public Sub mskcdFornecedorInicial_ButtonClick()
        ' Same lookup flow as the final-code button, aimed at the lower bound.
        On Error GoTo Trata_Erro

        ''1. Passo: Executar a consulta da tabela
        funConsultaTabela(1, "", False)

        If glbItemSelect <> "" Then
            mskcdFornecedorInicial.Text = CStr(glbItemSelect)
            modRotinas.SendKeys("{TAB}", False)
        End If

        Exit Sub

Trata_Erro:
        supSMsgBox(supRetornaErroTraduzido(Err, True), TipoBotao.OKOnly + TipoIcone.Critico)
    End Sub

    'UPGRADE_WARNING: O evento sbbButtonBar.Imprime pode acionar com frequência. Clique aqui para obter mais informações: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="204EED1B-E25D-476D-8BF5-F2E9CED8343F"'
    Public Sub sbbButtonBar_Imprime()
        ' Print handler: it checks the range, queries the suppliers, starts the report, runs the
        ' chosen builder, prints the count, finishes the report and clears the screen. It does not
        ' close the supplier recordset after a builder runs, because each builder closes it
        ' itself.
        Dim locCondSEL As String
        Dim snpFornecedor As DAORecordset
        On Error GoTo Trata_Erro

        ''verificando se o fornecedor final e' maior que o incial
        If Val(mskcdFornecedorInicial.Text) > 0 And Val(mskcdFornecedorInicial.Text) > Val(mskcdFornecedorFinal.Text) Then
            ' The check runs only when the lower bound is positive. Val of an empty upper bound is
            ' 0, so a lower bound of 10 with a blank upper field is rejected. The lower field's
            ' Leave handler normally copies its value into the upper field.
            supSMsgBox("O fornecedor final deve ser maior que o incial!", TipoBotao.OKOnly + TipoIcone.Aviso)
            ' The upper field may have been disabled by its Leave handler after a successful
            ' lookup, so it is enabled again to let the user correct it.
            mskcdFornecedorFinal.Enabled = True
            supVoltaCampo(mskcdFornecedorFinal)

            Exit Sub
        End If

        ''verificando se existem fornecedores no intervalo determinado
        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass

        ' The summary layout prints only code, name and trade name, so it selects just those three
        ' columns. The detailed builder reads person type, document numbers, registrations and the
        ' contributor flag, so it needs every column.
        If optNivelSintetico.Value = True Then

            glbSQL = "SELECT Fornecedor.cdFornecedor, Fornecedor.nmFornecedor, " & "Fornecedor.nmFantasia "
        Else

            glbSQL = "SELECT * "
        End If

        ' Acrescentando a variavel "SQL" a clausula FROM
        glbSQL = glbSQL & "FROM Fornecedor "

        'Acrescentando a variavel "SQL" a clausula WHERE
        locCondSEL = ""

        ''''Condição de seleção 'CDFornecedor'

        If mskcdFornecedorInicial.Text <> "" Then

            ' The first condition opens the clause with WHERE and any later one is joined with
            ' AND. Bounds go through Val, so a lower bound of "5" alone gives "WHERE  cdFornecedor
            ' >= 5", and non-numeric text becomes 0.
            If locCondSEL = "" Then
                locCondSEL = locCondSEL & "WHERE "
            Else

                locCondSEL = locCondSEL & "AND "
            End If

            locCondSEL = locCondSEL & " cdFornecedor >= " & CStr(Val(mskcdFornecedorInicial.Text))
        End If

        If mskcdFornecedorFinal.Text <> "" Then

            If locCondSEL = "" Then
                locCondSEL = locCondSEL & "WHERE "
            Else

                locCondSEL = locCondSEL & "AND "
            End If

            locCondSEL = locCondSEL & " cdFornecedor <= " & CStr(Val(mskcdFornecedorFinal.Text))
        End If

        glbSQL = glbSQL & locCondSEL

        ' Numeric order sorts by supplier code; the alphabetical option sorts by supplier name.
        If optFornecedorNumerico.Value = True Then

            glbSQL = glbSQL & " ORDER BY Fornecedor.cdFornecedor"
        Else

            glbSQL = glbSQL & " ORDER BY Fornecedor.nmFornecedor"
        End If

        ' If the recordset cannot be opened, nothing is printed and the method goes straight to
        ' its exit.
        If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.snpOpenDynaset, glbPlataforma, snpFornecedor) Then

            ' An empty range is reported to the user; the recordset is closed, the normal pointer
            ' restored and the form cleared, and no report is started.
            If snpFornecedor.EOF Then

                supSMsgBox("Não existem Fornecedores para o intervalo!", TipoBotao.OKOnly + TipoIcone.Aviso)
                snpFornecedor.Close()
                VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
                supLimpaForm(Form)

                Exit Sub
            End If

            VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            If supInicializaRelatorio(23, locCabecalho, Nothing) = False Then

                ' If report start-up fails, the recordset is closed here because no builder will
                ' run to close it. The screen is left as it was.
                snpFornecedor.Close()
                Exit Sub
            End If

            VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass

            'INICIALIZANDO AS VARIAVEIS DE CONTROLE
            locqtde = 0

            ' The builder chosen must match the columns selected above: summary with the
            ' three-column query, detailed with SELECT *.
            If optNivelSintetico.Value = True Then

                subMontaRelFornecedorSintetico(snpFornecedor)
            Else

                subMontaRelFornecedorAnalitico(snpFornecedor)
            End If

            ''''''''Imprimindo quantidade de registros listados''''''''
            supImprimeLinha("", "")
            ' The total comes from locqtde as set by the builder. After a cancelled print it
            ' counts only the suppliers actually printed.
            supImprimeLinha("Quantidade Listada: " & CStr(locqtde), "")

            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            supFinalizaRelatorio(Nothing)
            ' Resets every field and option after each finished report, which also enables the
            ' range fields again.
            sbbButtonBar_Limpa()
        End If

        Exit Sub

Trata_Erro:
        supSMsgBox(supRetornaErroTraduzido(Err, True), TipoBotao.OKOnly + TipoIcone.Critico)

    End Sub

    'UPGRADE_WARNING: O evento sbbButtonBar.Limpa pode acionar com frequência. Clique aqui para obter mais informações: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="204EED1B-E25D-476D-8BF5-F2E9CED8343F"'
    Public Sub sbbButtonBar_Limpa()
        ' Resets the screen to its defaults and puts focus back on the lower bound.
        On Error GoTo Trata_Erro

        ''1. Passo: Inicializando os campos da tela
        subInicializaCampos()

        ''2. Passo: Colocando o foco no primeiro campo da tela
        supVoltaCampo(mskcdFornecedorInicial)

        Exit Sub

Trata_Erro:
        supSMsgBox(supRetornaErroTraduzido(Err, True), TipoBotao.OKOnly + TipoIcone.Critico)
    End Sub

    'UPGRADE_WARNING: O evento Form.Load pode acionar com frequência. Clique aqui para obter mais informações: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="204EED1B-E25D-476D-8BF5-F2E9CED8343F"'
    Public Sub Form_Load()
        ' Prepares the form: transparent labels, centring, button permissions for the current
        ' user, and the report header from the client name.
        On Error GoTo Trata_Erro

        'Colocando o label transparente no frame
        supTornaLabelTransparente(Form)

        'UPGRADE_NOTE: O objeto Form.Left não pode ser definido com um valor diferente de 0 (Zero), pois o Form deve inicializar na posição 0,0 para uma MDIChild Form. Para reposicioná-lo, mova o MDIParent Form. Clique aqui para obter mais informações.
        'UPGRADE_NOTE: O objeto Form.Top não pode ser definido com um valor diferente de 0 (Zero), pois o Form deve inicializar na posição 0,0 para uma MDIChild Form. Para reposicioná-lo, mova o MDIParent Form. Clique aqui para obter mais informações.
        supCentralizaForm(Form)

        'Setando a permissão dos botões de acordo com a permissão do usuário
        supAtribuiPermissaoBotoes(Form)

        ''1. Passo: Inicializando o cabeçalho do relatório
        locCabecalho = "<@" & glbGenericas.NomeCliente & "@>"

        Exit Sub

Trata_Erro:
        supSMsgBox(supRetornaErroTraduzido(Err, True), TipoBotao.OKOnly + TipoIcone.Critico)

    End Sub

    'UPGRADE_WARNING: O evento Form.Paint pode acionar com frequência. Clique aqui para obter mais informações: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="204EED1B-E25D-476D-8BF5-F2E9CED8343F"'
    Public Sub Form_Paint()
        ' Runs supLimpaForm only on the first paint; later repaints do nothing.
        On Error GoTo Trata_Erro
        'Se for a primeira vez evita o erro no clique no uprint
        If locPrimeiraVez Then
            locPrimeiraVez = False
            supLimpaForm(Form)
        End If

        Exit Sub

Trata_Erro:
        supSMsgBox(supRetornaErroTraduzido(Err, True), TipoBotao.OKOnly + TipoIcone.Critico)
    End Sub
    'UPGRADE_WARNING: O evento mskcdFornecedorFinal.Leave pode acionar com frequência. Clique aqui para obter mais informações: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="204EED1B-E25D-476D-8BF5-F2E9CED8343F"'
    Public Sub mskcdFornecedorFinal_Leave()
        ' Validates the upper bound on leaving it. A blank or zero value is accepted without a
        ' lookup and the field stays editable.
        On Error GoTo Trata_Erro

        ''1. Passo: Validar o conteúdo digitado no campo
        If supValidaCampo(mskcdFornecedorFinal) = False Then

            Exit Sub
        End If

        ''2. Passo: Caso digitou algum valor fazer
        If mskcdFornecedorFinal.Text = vbNullString Or Val(mskcdFornecedorFinal.Text) = 0 Then

            Exit Sub
        End If

        'verificando se o fornecedor final e' maior que o incial
        If Val(mskcdFornecedorInicial.Text) > 0 And Val(mskcdFornecedorInicial.Text) > Val(mskcdFornecedorFinal.Text) Then
            supSMsgBox("O fornecedor final deve ser maior que o incial!", TipoBotao.OKOnly + TipoIcone.Aviso)
            supVoltaCampo(mskcdFornecedorFinal)

            Exit Sub
        End If

        'Procurando o nome do fornecedor na tabela 'Fornecedor'
        lbldsFornecedorFinal.Caption = funProcuranmFantasia(mskcdFornecedorFinal.Text)
        ' After the name is shown, the field is locked until Limpa resets the screen or Imprime's
        ' range check enables it again.
        mskcdFornecedorFinal.Enabled = False

        Exit Sub

Trata_Erro:
        supSMsgBox(supRetornaErroTraduzido(Err, True), TipoBotao.OKOnly + TipoIcone.Critico)
    End Sub

    'UPGRADE_WARNING: O evento mskcdFornecedorInicial.Leave pode acionar com frequência. Clique aqui para obter mais informações: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="204EED1B-E25D-476D-8BF5-F2E9CED8343F"'
    Public Sub mskcdFornecedorInicial_Leave()
        ' Validates the lower bound. A valid non-zero code shows the supplier name, locks the
        ' field and copies the code into the upper bound.
        On Error GoTo Trata_Erro
        ''1. Passo: Validar o conteúdo digitado no campo
        If supValidaCampo(mskcdFornecedorInicial) = False Then

            Exit Sub
        End If

        ''2. Passo: Caso digitou algum valor fazer
        If mskcdFornecedorInicial.Text = vbNullString Or Val(mskcdFornecedorInicial.Text) = 0 Then

            Exit Sub
        End If

        'Procurando o nome do fornecedor na tabela 'Fornecedor'
        lbldsFornecedorInicial.Caption = funProcuranmFantasia(mskcdFornecedorInicial.Text)
        mskcdFornecedorInicial.Enabled = False

        ' With the upper bound equal to the lower one, the default report covers a single
        ' supplier. The upper label is not filled here.
        mskcdFornecedorFinal.Text = mskcdFornecedorInicial.Text

        Exit Sub

Trata_Erro:
        supSMsgBox(supRetornaErroTraduzido(Err, True), TipoBotao.OKOnly + TipoIcone.Critico)
    End Sub

    'UPGRADE_WARNING: O evento optFornecedorAlfabetico.Leave pode acionar com frequência. Clique aqui para obter mais informações: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="204EED1B-E25D-476D-8BF5-F2E9CED8343F"'
    Public Sub optFornecedorAlfabetico_Leave()
        ' Runs the shared field validation when focus leaves the option; the result is not used.
        ' The three other option handlers do the same.
        On Error GoTo Trata_Erro
        supValidaCampo(optFornecedorAlfabetico)
        Exit Sub

Trata_Erro:
        supSMsgBox(supRetornaErroTraduzido(Err, True), TipoBotao.OKOnly + TipoIcone.Critico)
    End Sub

    'UPGRADE_WARNING: O evento optFornecedorNumerico.Leave pode acionar com frequência. Clique aqui para obter mais informações: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="204EED1B-E25D-476D-8BF5-F2E9CED8343F"'
    Public Sub optFornecedorNumerico_Leave()
        On Error GoTo Trata_Erro
        supValidaCampo(optFornecedorNumerico)
        Exit Sub

Trata_Erro:
        supSMsgBox(supRetornaErroTraduzido(Err, True), TipoBotao.OKOnly + TipoIcone.Critico)
    End Sub

    'UPGRADE_WARNING: O evento optNivelAnalitico.Leave pode acionar com frequência. Clique aqui para obter mais informações: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="204EED1B-E25D-476D-8BF5-F2E9CED8343F"'
    Public Sub optNivelAnalitico_Leave()
        On Error GoTo Trata_Erro
        supValidaCampo(optNivelAnalitico)
        Exit Sub

Trata_Erro:
        supSMsgBox(supRetornaErroTraduzido(Err, True), TipoBotao.OKOnly + TipoIcone.Critico)
    End Sub

    'UPGRADE_WARNING: O evento optNivelSintetico.Leave pode acionar com frequência. Clique aqui para obter mais informações: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="204EED1B-E25D-476D-8BF5-F2E9CED8343F"'
    Public Sub optNivelSintetico_Leave()
        On Error GoTo Trata_Erro
        supValidaCampo(optNivelSintetico)
        Exit Sub

Trata_Erro:
        supSMsgBox(supRetornaErroTraduzido(Err, True), TipoBotao.OKOnly + TipoIcone.Critico)

    End Sub

    ''' <summary>
    ''' Restores the defaults: both bounds and labels empty, order by code, summary level, Imprime
    ''' button and all inputs enabled.
    ''' </summary>
    Private Sub subInicializaCampos()
        On Error GoTo Trata_Erro

        ''1. Passo: Inicializando os campos da tela
        mskcdFornecedorInicial.Clear()
        lbldsFornecedorInicial.Caption = ""
        mskcdFornecedorFinal.Clear()
        lbldsFornecedorFinal.Caption = ""
        optFornecedorNumerico.Value = True
        optFornecedorAlfabetico.Value = False
        optNivelSintetico.Value = True
        optNivelAnalitico.Value = False
        sbbButtonBar.Buttons("Imprime").Enabled = True

        mskcdFornecedorInicial.Enabled = True
        mskcdFornecedorFinal.Enabled = True
        optFornecedorNumerico.Enabled = True
        optFornecedorAlfabetico.Enabled = True
        optNivelSintetico.Enabled = True
        optNivelAnalitico.Enabled = True

        Exit Sub

Trata_Erro:
        supSMsgBox(supRetornaErroTraduzido(Err, True), TipoBotao.OKOnly + TipoIcone.Critico)
    End Sub

    ''' <summary>
    ''' Prints one five-line block per supplier: a blank line, then identity and document,
    ''' registrations and contacts, street address, and municipality, state and country. It opens
    ''' extra recordsets for contacts, address and street position for each supplier. It closes
    ''' snpParametro on every path except an error.
    ''' </summary>
    Public Sub subMontaRelFornecedorAnalitico(ByVal snpParametro As DAORecordset)

        Dim locEndereco As String
        Dim locLinha1 As String
        Dim locLinha2 As String
        Dim locLinha3 As String
        Dim locLinha4 As String
        Dim loccdFornecedor As New VB6FixedString(6)
        Dim locnmFornecedor As New VB6FixedString(65)
        Dim locnmFantasia As New VB6FixedString(30)
        Dim locinPessoaFisicaJuridica As New VB6FixedString(1)
        Dim locNrCGCCPF As String
        Dim locnrInscricaoEstadual As New VB6FixedString(14)
        Dim locnrInscricaoMunicipal As New VB6FixedString(14)
        Dim locinContribuinte As New VB6FixedString(3)
        Dim locdsContatoTelefone As New VB6FixedString(15)
        Dim locdsContatoFAX As New VB6FixedString(15)
        Dim locdsContatoTLX As New VB6FixedString(30)
        Dim locdsContatoINT As New VB6FixedString(20)
        Dim locTipoLogradouro As String

        Dim snpAuxiliar As DAORecordset
        Dim snpContatos As DAORecordset
        Dim snpEnderecoFornecedor As DAORecordset

        On Error GoTo Trata_Erro

        locEndereco = ""
        locLinha1 = "  CÓDIGO  NOME                                                               NOME FANTASIA                   P  CPF/CNPJ/Núm. Documento"
        locLinha2 = "  INSCR.ESTADUAL  INSCR.MUNICIPAL  CONTR.         TELEFONE        TELEX/FAX  ENDEREÇO INTERNET               NOME CONTATO"
        locLinha3 = "  ENDEREÇO                                  COMPLEMENTO                C.E.P.     BAIRRO"
        locLinha4 = "  MUNICÍPIO                       UF  PAÍS"
        locdsEndereco.Value = ""
        ' Starts at the first row, so the builder works even if the recordset was already moved.
        snpParametro.MoveFirst()

        'Controlando quebra de página e deixando espaço para as três ultimas linhas de rodapé
        Do While Not snpParametro.EOF

            'Vendo se foi cancelada a impressão
            If glbRelatorioCancelado Then

                Exit Do
            End If

            ' The four column headings are printed after a page break, or when fewer than 5 lines
            ' remain; in that case a new page is forced first so the next supplier's block is not
            ' split.
            If (glbSaltouPagina Or glbLinhasRestantes < 5) Then

                If glbLinhasRestantes < 5 Then supNovaPagina()
                ''''Imprimindo o cabeçalho do relatório''''
                locLinha1 = "  CÓDIGO  NOME                                                               NOME FANTASIA                   P  CPF/CNPJ/Núm. Documento"
                locLinha2 = "  INSCR.ESTADUAL  INSCR.MUNICIPAL  CONTR.         TELEFONE        TELEX/FAX  ENDEREÇO INTERNET               NOME CONTATO"
                locLinha3 = "  ENDEREÇO                                  COMPLEMENTO                C.E.P.     BAIRRO"
                locLinha4 = "  MUNICÍPIO                       UF  PAÍS"
                supImprimeLinha(locLinha1, "<N>")
                supImprimeLinha(locLinha2, "<N>")
                supImprimeLinha(locLinha3, "<N>")
                supImprimeLinha(locLinha4, "<N>")


            End If

            loccdFornecedor.Value = snpParametro("cdFornecedor").Value
            locnmFornecedor.Value = snpParametro("nmFornecedor").Value
            locnmFantasia.Value = snpParametro("nmFantasia").Value

            ' Person type "1" prints F with the 000.000.000-00 mask (12345678901 gives
            ' "123.456.789-01"). Type "2" prints J with the 00.000.000/0000-00 mask. Any other
            ' value prints E with the foreign document number as stored. A zero number prints as
            ' spaces instead.
            If snpParametro("inPessoaFisicaJuridica").Value = "1" Then

                locinPessoaFisicaJuridica.Value = "F"
                If snpParametro("NRCGCCPF").Value <> 0 Then
                    locNrCGCCPF = Format6(snpParametro("NRCGCCPF").Value, "000\.000\.000-00", 0, 0)
                Else

                    locNrCGCCPF = Space(14)
                End If
            ElseIf snpParametro("inPessoaFisicaJuridica").Value = "2" Then

                locinPessoaFisicaJuridica.Value = "J"
                If snpParametro("NRCGCCPF").Value <> 0 Then
                    locNrCGCCPF = Format6(snpParametro("NRCGCCPF").Value, "00\.000\.000/0000-00", 0, 0)
                Else
                    locNrCGCCPF = Space(17)
                End If

                'EXTERIOR
            Else

                locinPessoaFisicaJuridica.Value = "E"
                If snpParametro("NRDOCUMENTOESTRANGEIRO").Value <> 0 Then
                    locNrCGCCPF = snpParametro("NRDOCUMENTOESTRANGEIRO").Value
                Else
                    locNrCGCCPF = Space(17)
                End If

            End If

            locnrInscricaoEstadual.Value = snpParametro("nrInscricaoEstadual").Value
            locnrInscricaoMunicipal.Value = snpParametro("nrInscricaoMunicipal").Value
            ' Only "S" prints as SIM; any other value prints as NÃO.
            locinContribuinte.Value = If(snpParametro("inContribuinte").Value = "S", "SIM", "NÃO")

            ''Buscando informações dos contatos''
            glbSQL = "SELECT ContatosFornecedor.dsNumDescContato, ContatosFornecedor.nmPessoaContato, TipoContato.inPadrao, TipoContato.cdTipoContato"
            glbSQL = glbSQL & " FROM ContatosFornecedor, FORNECEDOR, TipoContato"
            glbSQL = glbSQL & " WHERE FORNECEDOR.CDFORNECEDOR = ContatosFornecedor.CDFORNECEDOR"
            glbSQL = glbSQL & " AND ContatosFornecedor.CDTIPOCONTATO = TIPOCONTATO.CDTIPOCONTATO"
            glbSQL = glbSQL & " AND FORNECEDOR.CDFORNECEDOR = " & snpParametro("cdFornecedor").Value

            ' If the contacts cannot be loaded, the supplier recordset is closed and the builder
            ' stops. Imprime still prints the count and finishes the report with the suppliers
            ' printed so far.
            If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.snpOpenDynaset, glbPlataforma, snpContatos) = False Then

                snpParametro.Close()
                Exit Sub
            End If

            ' Contact fields are cleared for each supplier so an earlier supplier's values do not
            ' carry over.
            locdsContatoTLX.Value = ""
            locdsContatoTelefone.Value = ""
            locdsContatoFAX.Value = ""
            locdsContatoINT.Value = ""

            If snpContatos.EOF = False Then

                Do While snpContatos.EOF = False

                    ' Type 1 with flag N fills the telephone and contact name; type 2 with flag N
                    ' fills the TELEX/FAX column. Flag E or S fills the column under ENDEREÇO
                    ' INTERNET. A later matching row overwrites an earlier one, so the last row
                    ' wins.
                    If snpContatos("INPADRAO").Value = "N" And snpContatos("CDTIPOCONTATO").Value = 1 Then

                        locdsContatoTelefone.Value = snpContatos("dsNumDescContato").Value
                        locdsContatoINT.Value = Trim(snpContatos("nmPessoaContato").Value)
                    ElseIf snpContatos("INPADRAO").Value = "N" And snpContatos("CDTIPOCONTATO").Value = 2 Then

                        locdsContatoFAX.Value = snpContatos("dsNumDescContato").Value
                    ElseIf snpContatos("INPADRAO").Value = "E" Or snpContatos("INPADRAO").Value = "S" Then

                        locdsContatoTLX.Value = snpContatos("dsNumDescContato").Value
                    End If

                    ''Passando para o proximo registro''
                    snpContatos.MoveNext()

                Loop
            End If

            ''Fechando snpContatos''
            snpContatos.Close()

            ''Buscando informações do endereco''
            glbSQL = "SELECT * FROM EnderecoFornecedor WHERE cdFornecedor = " & snpParametro("cdFornecedor").Value

            ' If the address query fails, the supplier recordset is closed and the builder stops,
            ' as with the contacts query.
            If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.snpOpenDynaset, glbPlataforma, snpEnderecoFornecedor) = False Then

                snpParametro.Close()
                Exit Sub
            End If

            ' Street code 0 means a free-text address. subEnderecoFornecedor reads the same row
            ' again, and the house number is appended only when a street exists, so "Rua A" and
            ' 123 give "Rua A, 123". Any other street code builds the address from the street
            ' tables.
            If Not snpEnderecoFornecedor.EOF Then
                If snpEnderecoFornecedor("CDLOGRADOURO").Value = 0 Then
                    subEnderecoFornecedor(snpEnderecoFornecedor("cdFornecedor").Value)
                    If Trim(locdsEndereco.Value) <> "" Then
                        locdsEndereco.Value = Trim(locdsEndereco.Value) & ", " & Trim(snpEnderecoFornecedor("nrImovel").Value)
                    End If
                Else

                    ' Finds the street's type code from its country, state, municipality and
                    ' street code; "0" is used when no row is found.
                    glbSQL = "SELECT * FROM PosicaoLogradouro "
                    glbSQL = glbSQL & " WHERE cdPais = " & snpEnderecoFornecedor("cdPais").Value
                    glbSQL = glbSQL & " AND cdUF = " & snpEnderecoFornecedor("cdUF").Value
                    glbSQL = glbSQL & " AND cdMunicipio = " & snpEnderecoFornecedor("cdMunicipio").Value
                    glbSQL = glbSQL & " AND cdLogradouro = " & snpEnderecoFornecedor("CDLOGRADOURO").Value

                    If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.snpOpenDynaset, glbPlataforma, snpAuxiliar) = False Then

                        snpEnderecoFornecedor.Close()
                        snpParametro.Close()
                        Exit Sub
                    End If

                    If Not snpAuxiliar.EOF Then

                        locTipoLogradouro = snpAuxiliar("cdTipoLogradouro").Value
                    Else

                        locTipoLogradouro = "0"
                    End If

                    snpAuxiliar.Close()

                    locDsComplemento.Value = snpEnderecoFornecedor("dsComplementoLogradouro").Value
                    ' The address is the street-type abbreviation, a space, the street name, then
                    ' ", " and the house number.
                    locdsEndereco.Value = funProcuraNaTipoLogradouro(locTipoLogradouro) & " " & funProcuraNmLogradouro(snpEnderecoFornecedor("cdPais").Value, snpEnderecoFornecedor("cdUF").Value, snpEnderecoFornecedor("cdMunicipio").Value, snpEnderecoFornecedor("CDLOGRADOURO").Value)
                    locdsEndereco.Value = locdsEndereco.Value & ", " & snpEnderecoFornecedor("nrImovel").Value

                    '' MESMO O CAMPO SENDO FORMATADO AQUI DEVE SER TRABALHADO COMO STRING
                    '' POR ISSO TEM QUE SER CONVERTIDO PARA STRING E NAO COMO DOUBLE
                    loccdCEP.Value = Format6(funProcuracdCEP(snpEnderecoFornecedor("cdPais").Value, snpEnderecoFornecedor("cdUF").Value, snpEnderecoFornecedor("cdMunicipio").Value, snpEnderecoFornecedor("CDLOGRADOURO").Value, snpEnderecoFornecedor("nrSegmento").Value), "00000-000", 0, 0)
                    locnmBairro.Value = funProcuranmBairro(snpEnderecoFornecedor("cdPais").Value, snpEnderecoFornecedor("cdUF").Value, snpEnderecoFornecedor("cdMunicipio").Value, funProcuracdBairro(CStr(snpEnderecoFornecedor("cdPais").Value), CStr(snpEnderecoFornecedor("cdUF").Value), CStr(snpEnderecoFornecedor("cdMunicipio").Value), snpEnderecoFornecedor("CDLOGRADOURO").Value, snpEnderecoFornecedor("nrSegmento").Value))
                    locnmMunicipio.Value = funProcuranmMunicipio(snpEnderecoFornecedor("cdPais").Value, snpEnderecoFornecedor("cdUF").Value, snpEnderecoFornecedor("cdMunicipio").Value)
                    locsgUF.Value = funProcurasgUF(snpEnderecoFornecedor("cdPais").Value, snpEnderecoFornecedor("cdUF").Value, False)
                    locnmPais.Value = funProcuranmPais(snpEnderecoFornecedor("cdPais").Value)

                End If

            Else
                ' A supplier with no address row prints blank address lines instead of the
                ' previous supplier's values.
                locdsEndereco.Value = ""
                locDsComplemento.Value = ""
                loccdCEP.Value = ""
                locnmBairro.Value = ""
                locnmMunicipio.Value = ""
                locsgUF.Value = ""
                locnmPais.Value = ""
            End If
            snpEnderecoFornecedor.Close()

            'Imprimindo a lina 1
            locEndereco = String6(2, " ") & loccdFornecedor.Value & String6(2, " ") & locnmFornecedor.Value & String6(2, " ") & locnmFantasia.Value & String6(2, " ") & locinPessoaFisicaJuridica.Value & String6(27 - Len6(locNrCGCCPF), " ") & locNrCGCCPF
            ' A blank line is printed before each supplier block to separate it from the one
            ' above.
            Dim locLinhaVazia As String = ""
            supImprimeLinha(locLinhaVazia, "")
            supImprimeLinha(locEndereco, "")

            'Imprimindo a lina 2
            locEndereco = String6(2, " ") & locnrInscricaoEstadual.Value & String6(3, " ") & locnrInscricaoMunicipal.Value & String6(3, " ") & locinContribuinte.Value _
                            & String6(4, " ") & locdsContatoTelefone.Value & String6(2, " ") & locdsContatoFAX.Value _
                            & String6(2, " ") & locdsContatoTLX.Value & String6(2, " ") & locdsContatoINT.Value

            supImprimeLinha(locEndereco, "")

            'Imprimindo a lina 3
            locEndereco = String6(2, " ") & locdsEndereco.Value & String6(2, " ") & locDsComplemento.Value & String6(2, " ") & loccdCEP.Value & String6(2, " ") & locnmBairro.Value

            supImprimeLinha(locEndereco, "")


            'Imprimindo a lina 4
            locEndereco = String6(2, " ") & locnmMunicipio.Value & String6(2, " ") & locsgUF.Value & String6(2, " ") & locnmPais.Value

            supImprimeLinha(locEndereco, "")

            ' Counted only after all four lines are printed, so a supplier stopped by a failed
            ' query is not counted.
            locqtde += 1

            ' passando para o próximo registro
            snpParametro.MoveNext()
        Loop

        ' The builder closes the recordset it was given; the caller must not use it afterwards.
        snpParametro.Close()

        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Exit Sub
' Shows the translated error and leaves; lines already printed stay in the report.
Trata_Erro:
        supSMsgBox(supRetornaErroTraduzido(Err, True), TipoBotao.OKOnly + TipoIcone.Critico)
        Exit Sub
        Resume
    End Sub

    ''' <summary>
    ''' Prints one line per supplier: code, name and trade name at widths 6, 70 and 30, separated by
    ''' six spaces. It adds 1 to locqtde for each line and closes the recordset when done.
    ''' </summary>
    Public Sub subMontaRelFornecedorSintetico(ByVal snpParametro As DAORecordset)

        Dim locEndereco As String
        Dim locLinha1 As String
        Dim loccdFornecedor As New VB6FixedString(6)
        Dim locnmFornecedor As New VB6FixedString(70)
        Dim locnmFantasia As New VB6FixedString(30)

        On Error GoTo Trata_Erro

        locEndereco = ""
        locLinha1 = "  CÓDIGO      NOME                                                                        NOME FANTASIA"
        ' Starts at the first row regardless of where the caller left the cursor.
        snpParametro.MoveFirst()


        Do While Not snpParametro.EOF

            'Vendo se foi cancelada a impressão
            If glbRelatorioCancelado Then

                ' A cancelled print stops the loop; the count printed by Imprime then covers only
                ' the rows already printed.
                Exit Do
            End If

            loccdFornecedor.Value = snpParametro("cdFornecedor").Value
            locnmFornecedor.Value = snpParametro("nmFornecedor").Value
            locnmFantasia.Value = snpParametro("nmFantasia").Value

            'Imprimindo a lina
            locEndereco = String6(2, " ") & loccdFornecedor.Value & String6(6, " ") & locnmFornecedor.Value & String6(6, " ") & locnmFantasia.Value


            locLinha1 = "  CÓDIGO      NOME                                                                        NOME FANTASIA"

            ' The heading is printed only when glbSaltouPagina reports a page break. This builder
            ' does not check the remaining lines itself.
            If glbSaltouPagina Then

                supImprimeLinha(locLinha1, "<N>")
            End If

            supImprimeLinha(locEndereco, "")

            locqtde += 1

            ' passando para o próximo registro
            snpParametro.MoveNext()
        Loop

        ' Closed here rather than by Imprime, matching the detailed builder.
        snpParametro.Close()

        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Exit Sub

' An error shows the translated message and ends the builder. Imprime then goes on to print the
' count and finish the report.
Trata_Erro:
        supSMsgBox(supRetornaErroTraduzido(Err, True), TipoBotao.OKOnly + TipoIcone.Critico)

    End Sub

End Class
