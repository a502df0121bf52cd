' Prints one chosen reference table, such as places, classifications, banks or measurement units,
' as a fixed-column text listing. Form_Load fills cmbTabelas with captions, each paired with an
' ItemData code, and that code picks the branch in sbbButtonBar_Imprime. Form_Paint runs only once
' after each load: it selects the item whose code equals the numeric form Tag, sets the window
' title and header, and shows the year box only for code 5. sbbButtonBar_Imprime builds a SELECT
' whose ORDER BY follows the chosen option button and passes it to one MontaLinha formatter per
' column layout. Every formatter repeats the same sequence: query, empty check, report start, one
' line per row with cancellation checked, close, then the count line from FinalizaRelatorio.
Option Strict Off
Option Explicit On

Imports VisualBasic6_Support
Imports VBLibrary
Imports SULibrary
Imports SUControls
Imports [AS].Comum
Imports CM.Comum
Imports VBLibrary.VBRUN

''' <summary>
''' Controller for the form passed to its constructor. Its event methods and report formatters read
''' and toggle the form's controls through the properties at the end of the class.
''' </summary>
Public Class clrImprimeTabelas
    Inherits SUControlador

    ''' <summary>
    ''' Header text that every MontaLinha method passes to InicializaRelatorio. It keeps its initial
    ''' value until cmbTabelas_Click runs and is rebuilt on each call, so a report always uses the
    ''' caption that was selected last.
    ''' </summary>
    Private glfParCabecalho As String = ""

    'FLAG PARA EXECUTAR O LOADING DO FORM
    Private glfPrimeiraVez As Boolean

    ''' <summary>
    ''' Wraps glfPrimeiraVez. Form_Load sets the field to True, and Form_Paint reads and clears it
    ''' through this property, so the one-time setup in Form_Paint runs only after a load.
    ''' </summary>
    Public Property GlobalPrimeiraVez As Boolean
        Get
            Return glfPrimeiraVez
        End Get
        Set(ByVal value As Boolean)
            glfPrimeiraVez = value
        End Set
    End Property

    Public Sub cmbTabelas_Click()
        ' Wraps the client name and the selected caption in <@ @> markers. For example, the
        ' caption "Bairro" gives "<@name@> <@Bairro@>". Form_Paint calls this after selecting the
        ' item from the Tag, except on desktop, where its loop exits first.
        glfParCabecalho = String.Format("<@{0}@> <@{1}@>", glbGenericas.NomeCliente, cmbTabelas.List(CShort(cmbTabelas.ListIndex)))
    End Sub

    ''' <summary>
    ''' Runs the report for the selected table. The Select Case branches on the item's ItemData
    ''' code, not its list position, because Form_Load adds captions in a different order from the
    ''' codes. For example, "Almoxarifado" is the seventeenth item but carries code 0.
    ''' </summary>
    Public Sub sbbButtonBar_Imprime()
        Try
            ' Guards the ItemData lookup below. With no item selected ListIndex is negative, so
            ' there is no code to branch on; the user is warned and nothing is printed.
            If cmbTabelas.ListIndex < 0 Then
                supSMsgBox("Tabela para Impressão não informada.", vbExclamation)
                Exit Sub
            End If

            ' InicializaRelatorio briefly resets this hourglass while the report starts. Each
            ' formatter's Finally block then sets the pointer back to default, so it does not stay
            ' busy after a report.
            Screen6.MousePointer = MousePointerConstants.vbHourglass

            ' True when the second option button is chosen, in which case every branch orders by
            ' description or name instead of code. Form_Load and sbbButtonBar_Limpa both leave the
            ' first option chosen, so code order is the starting state.
            Dim lfClassificacao As Boolean = chkClassificacao1.Value

            ' The print button, the combo and both options are disabled while the report is built,
            ' so neither the table nor the order can change mid-run. They are enabled again after
            ' the Select Case.
            sbbButtonBar.Buttons("Imprime").Enabled = False
            cmbTabelas.Enabled = False
            chkClassificacao0.Enabled = False
            chkClassificacao1.Enabled = False


            ' Each branch builds its query by concatenation and hands it to the formatter that
            ' matches its column set. Only the ORDER BY varies with user input, plus the year
            ' filter for code 5.
            Dim sql As String = String.Empty

            ' The branches cover codes 0 to 18. Any other code matches no branch, prints nothing
            ' and goes straight on to re-enabling the controls.
            Select Case cmbTabelas.ItemData(CShort(cmbTabelas.ListIndex))

                Case 0  'Almoxarifado

                    ' The aliases Campo1 to Campo3 are the names MontaLinhaCodigoDescricaoUG
                    ' reads. This means the table's own column names never reach the formatter.
                    sql = "SELECT cdAlmoxarifado as Campo1, dsAlmoxarifado as Campo2, "
                    ' Pads the management unit code to four digits inside the query. Unit 7 gives
                    ' '0000' + '7' = '00007', and RIGHT keeps '0007'; a four-digit code such as
                    ' 1234 stays '1234'.
                    sql &= " RIGHT('0000' + CAST(cdUnidadeGestora as VARCHAR(4)),4) AS Campo3 "
                    sql &= " FROM Almoxarifado "
                    sql &= " ORDER BY " & If(lfClassificacao, "dsAlmoxarifado", "cdAlmoxarifado")
                    MontaLinhaCodigoDescricaoUG(sql)

                Case 1 'Bairro

                    ' The four tables are joined in the WHERE clause on municipality, state and
                    ' country keys. A neighbourhood whose municipality, state or country row has
                    ' no match is left out of the listing, not printed with blanks.
                    sql = "SELECT Bairro.cdBairro, Bairro.nmBairro, Municipio.nmMunicipio, "
                    sql &= " UnidadeFederacao.sgUF, Pais.sgPais"
                    sql &= " FROM Bairro, Municipio, UnidadeFederacao, Pais"
                    sql &= " WHERE Municipio.cdPais = UnidadeFederacao.cdPais"
                    sql &= " AND Municipio.cdUF = UnidadeFederacao.cdUF"
                    sql &= " AND UnidadeFederacao.cdPais = Pais.cdPais"
                    sql &= " AND Bairro.cdMunicipio = Municipio.cdMunicipio"
                    sql &= " AND Bairro.cdUF = Municipio.cdUF"
                    sql &= " AND Bairro.cdPais = Municipio.cdPais"
                    ' Code order groups rows by country acronym, then state acronym, then
                    ' municipality code, then neighbourhood code. This keeps equal neighbourhood
                    ' codes from different municipalities apart. Name order sorts by the
                    ' neighbourhood name alone.
                    sql &= " ORDER BY " & If(lfClassificacao, "nmBairro", "Pais.sgPais, UnidadeFederacao.sgUF, Municipio.cdMunicipio, cdBairro")
                    MontaLinhaBairro(sql)

                Case 2 ' Categoria

                    ' Categoria, Motivo (code 8) and Projeto (code 11) all use
                    ' MontaLinhaCodigoDescricao. That works only because each query renames its
                    ' code and description to Campo1 and Campo2.
                    sql = "SELECT cdCategoria as Campo1, dsCategoria as Campo2 "
                    sql &= " FROM Categoria"
                    sql &= " ORDER BY " & If(lfClassificacao, "dsCategoria", "cdCategoria")
                    MontaLinhaCodigoDescricao(sql)

                Case 3 'Classificacao

                    ' Codes 3, 15 and 16 return the same four columns from different tables. Each
                    ' has its own formatter because each formats the classification code with a
                    ' different mask global.
                    sql = "SELECT cdClassificacao, cdClasseReduzido, dsClassificacao, nrNivel "
                    sql &= " FROM Classificacao"
                    sql &= " ORDER BY " & If(lfClassificacao, "dsClassificacao", "cdClassificacao")
                    MontaLinhaClassificacao(sql)

                Case 4 'LocalFisico

                    ' MontaLinhaLocalFisico reads these column names directly, so renaming a
                    ' column here needs the same change there.
                    sql = "SELECT cdLocalFisico, cdLocalFisicoReduzido, dsLocalFisico, nrNivel"
                    sql &= " FROM LocalFisico "
                    sql &= " ORDER BY " & If(lfClassificacao, "dsLocalFisico", "cdLocalFisico")
                    MontaLinhaLocalFisico(sql)

                Case 5 'Localizacao

                    ' nrNivel is not printed as a value. MontaLinhaLocalizacao uses it to push the
                    ' description one column to the right per level.
                    sql = "SELECT cdLocalizacao, cdLocalReduzido, dsLocalizacao, "
                    sql &= " dsResponsavel, sgLocalizacao, nrNivel FROM Localizacao "
                    ' When glbInControlaOrgaoAno is set, the listing is limited to the year typed
                    ' in mskDtAno. Val turns that text into a number before it enters the SQL, so
                    ' '12abc' gives "WHERE dtAno = 12" and text with no leading digits gives
                    ' "WHERE dtAno = 0".
                    If glbInControlaOrgaoAno Then
                        sql &= " WHERE dtAno = " & CStr(Val(mskDtAno.Text))
                    End If
                    sql &= " ORDER BY " & If(lfClassificacao, "dsLocalizacao", "cdLocalizacao")
                    MontaLinhaLocalizacao(sql)

                Case 6 'Logradouro

                    ' Uses the same join chain as Bairro, with Logradouro carrying its own
                    ' country, state and municipality keys.
                    sql = "SELECT Logradouro.cdLogradouro, Logradouro.nmLogradouro, "
                    sql &= " Municipio.nmMunicipio, UnidadeFederacao.sgUF, Pais.sgPais "
                    sql &= " FROM Logradouro, Municipio, UnidadeFederacao, Pais"
                    sql &= " WHERE Logradouro.cdPais = Municipio.cdPais"
                    sql &= " AND Logradouro.cdUF = Municipio.cdUF"
                    sql &= " AND Logradouro.cdMunicipio = Municipio.cdMunicipio"
                    sql &= " AND Municipio.cdPais = UnidadeFederacao.cdPais"
                    sql &= " AND Municipio.cdUF = UnidadeFederacao.cdUF"
                    sql &= " AND UnidadeFederacao.cdPais = Pais.cdPais"
                    sql &= " ORDER BY " & If(lfClassificacao, "nmLogradouro", "Pais.sgPais, UnidadeFederacao.sgUF, Municipio.cdMunicipio, cdLogradouro")
                    MontaLinhaLogradouro(sql)

                Case 7 ' Posicao Logradouro

                    ' Joins seven tables: the segment's street; the street's municipality, state
                    ' and country; the segment's neighbourhood, matched on all four keys; and the
                    ' street type, for its abbreviation. A segment without a matching
                    ' neighbourhood or street type is left out.
                    sql = "SELECT PosicaoLogradouro.nrSegmento, PosicaoLogradouro.dsSegmento,"
                    sql &= " Logradouro.nmLogradouro, TipoLogradouro.naTipoLogradouro,"
                    sql &= " Bairro.nmBairro, PosicaoLogradouro.cdCEP, "
                    sql &= " Municipio.nmMunicipio, UnidadeFederacao.sgUF, "
                    sql &= " Pais.sgPais"
                    sql &= " FROM PosicaoLogradouro, Logradouro, Municipio, UnidadeFederacao, Pais, Bairro, TipoLogradouro"
                    sql &= " WHERE PosicaoLogradouro.cdLogradouro = Logradouro.cdLogradouro"
                    sql &= " AND PosicaoLogradouro.cdMunicipio = Logradouro.cdMunicipio"
                    sql &= " AND PosicaoLogradouro.cdUF = Logradouro.cdUF"
                    sql &= " AND PosicaoLogradouro.cdPais = Logradouro.cdPais"
                    sql &= " AND Logradouro.cdMunicipio = Municipio.cdMunicipio"
                    sql &= " AND Logradouro.cdUF = Municipio.cdUF"
                    sql &= " AND Logradouro.cdPais = Municipio.cdPais"
                    sql &= " AND Municipio.cdUF = UnidadeFederacao.cdUF"
                    sql &= " AND Municipio.cdPais = UnidadeFederacao.cdPais"
                    sql &= " AND UnidadeFederacao.cdPais = Pais.cdPais"
                    sql &= " AND PosicaoLogradouro.cdBairro = Bairro.cdBairro"
                    sql &= " AND PosicaoLogradouro.cdMunicipio = Bairro.cdMunicipio"
                    sql &= " AND PosicaoLogradouro.cdUF = Bairro.cdUF"
                    sql &= " AND PosicaoLogradouro.cdPais = Bairro.cdPais"
                    sql &= " AND PosicaoLogradouro.cdTipoLogradouro = TipoLogradouro.cdTipoLogradouro"
                    ' Name order lists segments by street name, then segment description. Code
                    ' order follows country, state, municipality, street code and segment number.
                    sql &= " ORDER BY " & If(lfClassificacao, "Logradouro.nmLogradouro, dsSegmento", "Pais.sgPais, UnidadeFederacao.sgUF, Municipio.cdMunicipio, PosicaoLogradouro.cdLogradouro, PosicaoLogradouro.nrSegmento")
                    MontaLinhaPosicaoLogradouro(sql)

                Case 8 'Motivo

                    sql = "SELECT cdMotivo as Campo1, dsMotivo as Campo2  "
                    sql &= " FROM Motivo"
                    sql &= " ORDER BY " & If(lfClassificacao, "dsMotivo", "cdMotivo")
                    MontaLinhaCodigoDescricao(sql)

                Case 9 'Municipio

                    ' MontaLinhaMunicipio prints sgMunicipio in a four-character holder, and UF
                    ' and country acronyms in holders of two and four characters.
                    sql = "SELECT Municipio.cdMunicipio, Municipio.nmMunicipio, "
                    sql &= " Municipio.sgMunicipio, UnidadeFederacao.sgUF, Pais.sgPais"
                    sql &= " FROM Municipio, UnidadeFederacao, Pais"
                    sql &= " WHERE Municipio.cdPais = UnidadeFederacao.cdPais"
                    sql &= " AND Municipio.cdUF = UnidadeFederacao.cdUF"
                    sql &= " AND UnidadeFederacao.cdPais = Pais.cdPais"
                    sql &= " ORDER BY " & If(lfClassificacao, "nmMunicipio", "Pais.sgPais, UnidadeFederacao.sgUF, cdMunicipio")
                    MontaLinhaMunicipio(sql)

                Case 10
                    ' Countries are listed with code, name and acronym. No other table is joined.
                    sql = "SELECT cdPais, nmPais, sgPais FROM Pais"
                    sql &= " ORDER BY " & If(lfClassificacao, "nmPais", "cdPais")
                    MontaLinhaPais(sql)

                Case 11 'Projeto

                    sql = "SELECT cdProjeto as Campo1, dsProjeto as Campo2 "
                    sql &= " FROM Projeto "
                    sql &= " ORDER BY " & If(lfClassificacao, "dsProjeto", "cdProjeto")
                    MontaLinhaCodigoDescricao(sql)

                Case 12
                    ' The abbreviation column naTipoLogradouro is also what code 7 joins in to
                    ' print beside each street.
                    sql = "SELECT cdTipoLogradouro, nmTipoLogradouro, naTipoLogradouro "
                    sql &= " FROM TipoLogradouro "
                    sql &= " ORDER BY " & If(lfClassificacao, "nmTipoLogradouro", "cdTipoLogradouro")

                    MontaLinhaTipoLogradouro(sql)

                Case 13
                    ' Each state is joined to its country only to print the country acronym and to
                    ' sort by it in code order.
                    sql = "SELECT UnidadeFederacao.cdUF, UnidadeFederacao.nmUF,"
                    sql &= " UnidadeFederacao.sgUF, Pais.sgPais "
                    sql &= " FROM UnidadeFederacao, Pais"
                    sql &= " WHERE UnidadeFederacao.cdPais = Pais.cdPais"
                    sql &= " ORDER BY " & If(lfClassificacao, "nmUF", "Pais.sgPais, cdUF")
                    MontaLinhaUnidadeFederacao(sql)

                Case 14
                    sql = "SELECT cdUnidadeMedida, dsUnidadeMedida, sgUnidadeMedida "
                    sql &= " FROM UnidadeMedida"
                    sql &= " ORDER BY " & If(lfClassificacao, "dsUnidadeMedida", "cdUnidadeMedida")
                    MontaLinhaUnidadeMedida(sql)

                Case 15
                    ' Same columns and ordering as code 3, read from Classificacao_Bens and
                    ' formatted by MontaLinhaClassificacaoBens.
                    sql = "SELECT cdClassificacao, cdClasseReduzido, dsClassificacao, nrNivel "
                    sql &= " FROM Classificacao_Bens"
                    sql &= " ORDER BY " & If(lfClassificacao, "dsClassificacao", "cdClassificacao")
                    MontaLinhaClassificacaoBens(sql)

                Case 16
                    ' Same columns and ordering as code 3, read from Classificacao_Obras and
                    ' formatted by MontaLinhaClassificacaoObras.
                    sql = "SELECT cdClassificacao, cdClasseReduzido, dsClassificacao, nrNivel "
                    sql &= " FROM Classificacao_Obras"
                    sql &= " ORDER BY " & If(lfClassificacao, "dsClassificacao", "cdClassificacao")
                    MontaLinhaClassificacaoObras(sql)

                Case 17
                    sql = "SELECT cdBanco, nmBanco"
                    sql &= " FROM Banco"
                    sql &= " ORDER BY " & If(lfClassificacao, "nmBanco", "cdBanco")
                    MontaLinhaBanco(sql)

                Case 18
                    ' Agencies are ordered by agency code or name only, with no grouping by bank.
                    ' Agencies of different banks therefore interleave in the listing.
                    sql = "SELECT cdBanco, cdAgencia, dgAgencia, nmAgencia"
                    sql &= " FROM Agencia"
                    sql &= " ORDER BY " & If(lfClassificacao, "nmAgencia", "cdAgencia")
                    MontaLinhaAgencia(sql)
            End Select

            ' Every formatter catches its own exceptions. So an empty table, a failed query or a
            ' cancelled report still returns here, and the controls come back.
            sbbButtonBar.Buttons("Imprime").Enabled = True
            cmbTabelas.Enabled = True
            chkClassificacao0.Enabled = True
            chkClassificacao1.Enabled = True

            Screen6.MousePointer = MousePointerConstants.vbDefault

            Exit Sub

        Catch ex As Exception
            ' The message comes from the VB Err object translated by supRetornaErroTraduzido, not
            ' from ex.
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Resets the form for a new run. The print button and ordering options are enabled, code order
    ''' is chosen, the year is set to the current year, and the caption label and combo are hidden
    ''' as in Form_Load.
    ''' </summary>
    Public Sub sbbButtonBar_Limpa()
        Try

            sbbButtonBar.Buttons("Imprime").Enabled = True

            chkClassificacao0.Enabled = True
            chkClassificacao1.Enabled = True

            ' Overwrites the same Tag that Form_Paint reads to find the table code, replacing it
            ' with a marker string.
            CType(Me.Form, ISUForm).Tag = "#LIMPAR#"

            ' glbdtAnoCorrente is the year the code 5 query filters on unless the user edits the
            ' box.
            mskDtAno.Text = CStr(glbdtAnoCorrente)
            chkClassificacao0.Value = True
            chkClassificacao1.Value = False
            Label1.Visible = False
            cmbTabelas.Visible = False

            ' Focus goes to the year box only when it is shown, which Form_Paint allows only for
            ' code 5 with year control on. Otherwise it goes to the first ordering option.
            If picAno.Visible Then
                supVoltaCampo(mskDtAno)
            Else
                supVoltaCampo(chkClassificacao0)
            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Centres the form, applies the button permissions, arms the one-time paint setup and fills
    ''' the table list. Each ItemData is set at NewIndex, the position just added, so every caption
    ''' stays paired with its code wherever it lands.
    ''' </summary>
    Public Sub Form_Load()
        Try

            supCentralizaForm(Me.Form)

            supAtribuiPermissaoBotoes(Me.Form)

            'FLAG PARA EXECUTAR O LOADING DO FORM
            glfPrimeiraVez = True

            ' Captions follow reading order, while the codes follow the Select Case numbering.
            ' "Órgão Requisitante" maps to code 5, the Localizacao branch, which is the only code
            ' that can show the year box.
            cmbTabelas.AddItem("Órgão Requisitante", -1)
            cmbTabelas.ItemData(cmbTabelas.NewIndex) = 5

            cmbTabelas.AddItem("Classificação - Materiais de Consumo", -1)
            cmbTabelas.ItemData(cmbTabelas.NewIndex) = 3

            cmbTabelas.AddItem("Classificação - Bens Patrimoniais", -1)
            cmbTabelas.ItemData(cmbTabelas.NewIndex) = 15

            cmbTabelas.AddItem("Classificação - Obras e Serviços", -1)
            cmbTabelas.ItemData(cmbTabelas.NewIndex) = 16

            cmbTabelas.AddItem("Motivo da Movimentação", -1)
            cmbTabelas.ItemData(cmbTabelas.NewIndex) = 8

            cmbTabelas.AddItem("Unidade de Medida", -1)
            cmbTabelas.ItemData(cmbTabelas.NewIndex) = 14

            cmbTabelas.AddItem("Categoria", -1)
            cmbTabelas.ItemData(cmbTabelas.NewIndex) = 2

            cmbTabelas.AddItem("País", -1)
            cmbTabelas.ItemData(cmbTabelas.NewIndex) = 10

            cmbTabelas.AddItem("Unidade Federativa", -1)
            cmbTabelas.ItemData(cmbTabelas.NewIndex) = 13

            cmbTabelas.AddItem("Município", -1)
            cmbTabelas.ItemData(cmbTabelas.NewIndex) = 9

            cmbTabelas.AddItem("Bairro", -1)
            cmbTabelas.ItemData(cmbTabelas.NewIndex) = 1

            cmbTabelas.AddItem("Logradouro", -1)
            cmbTabelas.ItemData(cmbTabelas.NewIndex) = 6

            cmbTabelas.AddItem("Tipo do Logradouro", -1)
            cmbTabelas.ItemData(cmbTabelas.NewIndex) = 12

            cmbTabelas.AddItem("Posição do Logradouro", -1)
            cmbTabelas.ItemData(cmbTabelas.NewIndex) = 7

            cmbTabelas.AddItem("Local Físico", -1)
            cmbTabelas.ItemData(cmbTabelas.NewIndex) = 4


            cmbTabelas.AddItem("Projeto", -1)
            cmbTabelas.ItemData(cmbTabelas.NewIndex) = 11

            cmbTabelas.AddItem("Almoxarifado", -1)
            cmbTabelas.ItemData(cmbTabelas.NewIndex) = 0

            cmbTabelas.AddItem("Banco", -1)
            cmbTabelas.ItemData(cmbTabelas.NewIndex) = 17

            cmbTabelas.AddItem("Agência", -1)
            cmbTabelas.ItemData(cmbTabelas.NewIndex) = 18

            ''POR MOTIVOS DE GERENCIAMENTO DE AMBIENTES O USUÁRIO SÓ PODE
            '' CONTRUIR SUA CLASSIFICACAO POR CODIGO
            chkClassificacao0.Value = True
            chkClassificacao1.Value = False

            ' The label and combo stay hidden because the table is chosen from the form Tag in
            ' Form_Paint, not picked by the user.
            Label1.Visible = False
            cmbTabelas.Visible = False

            Exit Sub

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    ''' <summary>
    ''' Runs setup that needs the filled list, once per load. The flag is cleared before the Try, so
    ''' a failure in this setup is not retried on every repaint.
    ''' </summary>
    Public Sub Form_Paint()
        If GlobalPrimeiraVez Then
            'FLAG PARA EXECUTAR O LOADING DO FORM
            GlobalPrimeiraVez = False
            Try

                ' Finds the item whose ItemData equals the numeric value of the form Tag. For
                ' example, Tag "13" selects "Unidade Federativa". If no item matches, the loop
                ' selects nothing.
                For i As Integer = 0 To cmbTabelas.ListCount - 1
                    If cmbTabelas.ItemData(CShort(i)) = Val(CType(Me.Form, ISUForm).Tag) Then
                        cmbTabelas.ListIndex = i
                        ' On desktop the loop stops right after ListIndex is set, without calling
                        ' cmbTabelas_Click. Elsewhere the header is built here by calling it
                        ' directly.
                        If supAmbienteDesktop() Then
                            Exit For
                        End If
                        cmbTabelas_Click()
                        Exit For
                    End If
                Next i

                ' The year box appears only for code 5 with year control on. That matches the only
                ' branch in sbbButtonBar_Imprime that reads mskDtAno.
                picAno.Visible = (Val(CType(Me.Form, ISUForm).Tag) = 5) AndAlso glbInControlaOrgaoAno

                ' The window title becomes the selected caption, for example "Bairro" for Tag 1.
                ' supLimpaForm runs last, after the selection is in place.
                CType(Me.Form, ISUForm).Text = cmbTabelas.Text
                supLimpaForm(Me.Form)
            Catch ex As Exception
                supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Lists agencies as bank code, agency code with its check digit, and agency name.
    ''' ExisteRegistro closes the recordset itself when it is empty, so this method closes it only
    ''' on the report-start failure and after the loop.
    ''' </summary>
    Private Sub MontaLinhaAgencia(ByVal parSQL As String)
        Dim ssTabela As DAORecordset

        Dim Linha As String = ""
        ' Holders of 6, 6 and 40 characters keep each column at a constant width, so values of any
        ' length stay aligned.
        Dim Codigo_Renamed As New VB6FixedString(6)
        Dim CodigoReduzido As New VB6FixedString(6)
        Dim Descricao As New VB6FixedString(40)
        Try
            Screen6.MousePointer = MousePointerConstants.vbHourglass

            ' CShort(False) evaluates to 0, the same value that other formatters pass as CShort(0)
            ' or 0. If the query fails, the method simply returns.
            If Not supConsultaSQL(parSQL, CShort(False), glbDataBaseODBC, ssTabela) Then Exit Sub

            If Not ExisteRegistro(ssTabela, "Não há Agências cadastradas.") Then Exit Sub

            ' The recordset is closed here because ExisteRegistro closes it only when it is empty.
            If Not InicializaRelatorio(glfParCabecalho) Then ssTabela.Close() : Exit Sub

            Dim i As Integer = 0

            While Not ssTabela.EOF

                ' Cancellation is checked before each row. A cancelled run still falls through to
                ' the close and the count, so cancelling after three rows prints "Quantidade
                ' listada: 3".
                If glbRelatorioCancelado Then
                    Exit While
                End If

                ' Called on every row, but ImprimeTitulo writes the title only while
                ' glbSaltouPagina is nonzero.
                ImprimeTitulo("BANCO    AGENCIA")
                Codigo_Renamed.Value = If(IsNull(ssTabela("cdBanco")), " ", ssTabela("cdBanco").Value)
                ' Joins the agency code and check digit with a hyphen: 1234 and 5 give "1234-5",
                ' which exactly fills the six-character holder. Only cdAgencia is tested for null.
                CodigoReduzido.Value = If(IsNull(ssTabela("cdAgencia")), " ", ssTabela("cdAgencia").Value & "-" & ssTabela("DgAgencia").Value)
                Descricao.Value = If(IsNull(ssTabela("nmAgencia")), " ", ssTabela("nmAgencia").Value)

                ' Row layout: 2 spaces, bank code (6), 4 spaces, agency (6), 4 spaces, name (40).
                Linha = VB6Methods.String6(2, " ")
                Linha = Linha & Codigo_Renamed.Value
                Linha = Linha & VB6Methods.String6(4, " ")
                Linha = Linha & CodigoReduzido.Value
                Linha = Linha & VB6Methods.String6(4, " ")
                Linha = Linha & Descricao.Value

                supImprimeLinha(Linha, "")

                ' i counts printed rows and becomes the total passed to FinalizaRelatorio.
                i = i + 1
                ssTabela.MoveNext()

            End While

            ssTabela.Close()

            FinalizaRelatorio(i)

            Exit Sub

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        Finally
            Screen6.MousePointer = MousePointerConstants.vbDefault
        End Try
    End Sub

    ''' <summary>
    ''' Lists neighbourhoods with their municipality name, state acronym and country acronym in
    ''' fixed-width columns.
    ''' </summary>
    Private Sub MontaLinhaBairro(ByVal parSQL As String)
        Dim ssTabela As DAORecordset

        Dim Linha As String = ""
        Dim Codigo_Renamed As New VB6FixedString(6)
        Dim Descricao As New VB6FixedString(40)
        Dim Municipio As New VB6FixedString(40)
        Dim UF As New VB6FixedString(2)
        Dim pais As New VB6FixedString(4)
        Try
            Screen6.MousePointer = MousePointerConstants.vbHourglass

            If Not supConsultaSQL(parSQL, CShort(False), glbDataBaseODBC, ssTabela) Then Exit Sub

            If Not ExisteRegistro(ssTabela, "Não há Bairros cadastrados.") Then Exit Sub

            If Not InicializaRelatorio(glfParCabecalho) Then ssTabela.Close() : Exit Sub

            Dim i As Integer = 0

            While Not ssTabela.EOF

                If glbRelatorioCancelado Then
                    Exit While
                End If

                ImprimeTitulo("  CÓDIGO    DESCRIÇÃO                                   MUNICÍPIO                                   UF    PAÍS")
                ' A null field becomes a single space, which its holder pads to full width, so the
                ' columns after it stay in place.
                Codigo_Renamed.Value = If(IsNull(ssTabela("cdBairro")), " ", ssTabela("cdBairro").Value)
                Descricao.Value = If(IsNull(ssTabela("nmBairro")), " ", ssTabela("nmBairro").Value)
                Municipio.Value = If(IsNull(ssTabela("nmMunicipio")), " ", ssTabela("nmMunicipio").Value)
                UF.Value = If(IsNull(ssTabela("sgUF")), " ", ssTabela("sgUF").Value)
                pais.Value = If(IsNull(ssTabela("sgPais")), " ", ssTabela("sgPais").Value)

                ' In the row, 2 + 6 + 4 = 12 characters come before the description, so it starts
                ' at column 13. Then 12 + 40 + 4 = 56 puts the municipality at column 57, UF at
                ' 101 and the country at 107, for a 110-character line.
                Linha = VB6Methods.String6(2, " ")
                Linha = Linha & Codigo_Renamed.Value
                Linha = Linha & VB6Methods.String6(4, " ")
                Linha = Linha & Descricao.Value
                Linha = Linha & VB6Methods.String6(4, " ")
                Linha = Linha & Municipio.Value
                Linha = Linha & VB6Methods.String6(4, " ")
                Linha = Linha & UF.Value
                Linha = Linha & VB6Methods.String6(4, " ")
                Linha = Linha & pais.Value

                supImprimeLinha(Linha, "")

                i = i + 1
                ssTabela.MoveNext()

            End While

            ssTabela.Close()

            FinalizaRelatorio(i)

            Exit Sub

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        Finally
            Screen6.MousePointer = MousePointerConstants.vbDefault
        End Try
    End Sub

    ''' <summary>
    ''' Lists banks as code and name, with the same 2 + 6 + 4 lead as the other two-column listings.
    ''' </summary>
    Private Sub MontaLinhaBanco(ByVal parSQL As String)
        Dim ssTabela As DAORecordset
        Dim Linha As String = ""

        Dim Codigo_Renamed As New VB6FixedString(6)
        Dim Descricao As New VB6FixedString(40)

        Try
            Screen6.MousePointer = MousePointerConstants.vbHourglass

            If Not supConsultaSQL(parSQL, CShort(False), glbDataBaseODBC, ssTabela) Then Exit Sub

            If Not ExisteRegistro(ssTabela, "Não há Bancos cadastrados.") Then Exit Sub

            If Not InicializaRelatorio(glfParCabecalho) Then ssTabela.Close() : Exit Sub

            Dim i As Integer = 0

            While Not ssTabela.EOF

                If glbRelatorioCancelado Then
                    Exit While
                End If

                ImprimeTitulo("  CÓDIGO    BANCO")

                Codigo_Renamed.Value = If(IsNull(ssTabela("cdBanco")), " ", ssTabela("cdBanco").Value)
                Descricao.Value = If(IsNull(ssTabela("nmBanco")), " ", ssTabela("nmBanco").Value)

                Linha = VB6Methods.String6(2, " ")
                Linha = Linha & Codigo_Renamed.Value
                Linha = Linha & VB6Methods.String6(4, " ")
                Linha = Linha & Descricao.Value

                supImprimeLinha(Linha, "")

                i = i + 1
                ssTabela.MoveNext()

            End While

            ssTabela.Close()

            FinalizaRelatorio(i)

            Exit Sub

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        Finally
            Screen6.MousePointer = MousePointerConstants.vbDefault
        End Try
    End Sub

    ''' <summary>
    ''' Lists the classifications for code 3, the "Materiais de Consumo" item: the code formatted
    ''' with glbMascClasse, the reduced code and the description.
    ''' </summary>
    Private Sub MontaLinhaClassificacao(ByVal parSQL As String)
        Dim ssTabela As DAORecordset
        Dim Linha As String = ""

        Try
            Screen6.MousePointer = MousePointerConstants.vbHourglass

            If Not supConsultaSQL(parSQL, CShort(False), glbDataBaseODBC, ssTabela) Then Exit Sub

            If Not ExisteRegistro(ssTabela, "Não há Classificações cadastradas.") Then Exit Sub

            If Not InicializaRelatorio(glfParCabecalho) Then ssTabela.Close() : Exit Sub

            Dim i As Integer = 0

            While Not ssTabela.EOF

                If glbRelatorioCancelado Then
                    Exit While
                End If

                ImprimeTitulo("   CLASSIFICAÇÃO                 CLASSE REDUZIDA   DESCRIÇÃO")

                ' Unlike the concatenating formatters, this starts from a 136-space line.
                ' supMontaLinha then places each value with its own size and column: 23 at 4, 7 at
                ' 38 and 60 at 52.
                Linha = VB6Methods.String6(136, " ")

                ' The raw code goes through supEditaMascara with glbMascClasse before it is
                ' placed. The Bens and Obras formatters differ only in the mask global they pass.
                supMontaLinha(Linha, supEditaMascara(CStr(ssTabela("cdClassificacao").Value), glbMascClasse), 23, "E", 4)
                ' Val followed by CStr drops leading zeros from the reduced code, so '0042' prints
                ' as '42'.
                supMontaLinha(Linha, CStr(Val(ssTabela("cdClasseReduzido").Value)), 7, "D", 38)
                supMontaLinha(Linha, If(IsNull(ssTabela("dsClassificacao")), " ", ssTabela("dsClassificacao").Value), 60, "E", 52)

                supImprimeLinha(Linha, "")

                i = i + 1
                ssTabela.MoveNext()

            End While

            ssTabela.Close()

            FinalizaRelatorio(i)

            Exit Sub

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        Finally
            Screen6.MousePointer = MousePointerConstants.vbDefault
        End Try
    End Sub

    ''' <summary>
    ''' Formatter for code 15. It is identical to MontaLinhaClassificacao except that it masks the
    ''' code with glbMascClasseBens and uses its own empty-table message.
    ''' </summary>
    Private Sub MontaLinhaClassificacaoBens(ByVal parSQL As String)
        Dim ssTabela As DAORecordset
        Dim Linha As String = ""

        Try
            Screen6.MousePointer = MousePointerConstants.vbHourglass

            If Not supConsultaSQL(parSQL, CShort(False), glbDataBaseODBC, ssTabela) Then Exit Sub

            If Not ExisteRegistro(ssTabela, "Não há Classificações para Bens Patrimoniais cadastradas.") Then Exit Sub

            If Not InicializaRelatorio(glfParCabecalho) Then ssTabela.Close() : Exit Sub

            Dim i As Integer = 0

            While Not ssTabela.EOF

                If glbRelatorioCancelado Then
                    Exit While
                End If

                ImprimeTitulo("   CLASSIFICAÇÃO                 CLASSE REDUZIDA   DESCRIÇÃO")

                Linha = VB6Methods.String6(136, " ")

                supMontaLinha(Linha, supEditaMascara(CStr(ssTabela("cdClassificacao").Value), glbMascClasseBens), 23, "E", 4)
                supMontaLinha(Linha, CStr(Val(ssTabela("cdClasseReduzido").Value)), 7, "D", 38)
                supMontaLinha(Linha, If(IsNull(ssTabela("dsClassificacao")), " ", ssTabela("dsClassificacao").Value), 60, "E", 52)

                supImprimeLinha(Linha, "")

                i = i + 1
                ssTabela.MoveNext()

            End While

            ssTabela.Close()

            FinalizaRelatorio(i)

            Exit Sub

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        Finally
            Screen6.MousePointer = MousePointerConstants.vbDefault
        End Try
    End Sub

    ''' <summary>
    ''' Formatter for code 16. It is identical to MontaLinhaClassificacao except that it masks the
    ''' code with glbMascClasseObras and uses its own empty-table message.
    ''' </summary>
    Private Sub MontaLinhaClassificacaoObras(ByVal parSQL As String)
        Dim ssTabela As DAORecordset
        Dim Linha As String = ""

        Try
            Screen6.MousePointer = MousePointerConstants.vbHourglass

            If Not supConsultaSQL(parSQL, CShort(False), glbDataBaseODBC, ssTabela) Then Exit Sub

            If Not ExisteRegistro(ssTabela, "Não há Classificações para obras cadastradas.") Then Exit Sub

            If Not InicializaRelatorio(glfParCabecalho) Then ssTabela.Close() : Exit Sub

            Dim i As Integer = 0

            While Not ssTabela.EOF

                If glbRelatorioCancelado Then
                    Exit While
                End If

                ImprimeTitulo("   CLASSIFICAÇÃO                 CLASSE REDUZIDA   DESCRIÇÃO")

                Linha = VB6Methods.String6(136, " ")

                supMontaLinha(Linha, supEditaMascara(CStr(ssTabela("cdClassificacao").Value), glbMascClasseObras), 23, "E", 4)
                supMontaLinha(Linha, CStr(Val(ssTabela("cdClasseReduzido").Value)), 7, "D", 38)
                supMontaLinha(Linha, If(IsNull(ssTabela("dsClassificacao")), " ", ssTabela("dsClassificacao").Value), 60, "E", 52)

                supImprimeLinha(Linha, "")

                i = i + 1
                ssTabela.MoveNext()

            End While

            ssTabela.Close()

            FinalizaRelatorio(i)

            Exit Sub

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        Finally
            Screen6.MousePointer = MousePointerConstants.vbDefault
        End Try
    End Sub

    ''' <summary>
    ''' Two-column formatter shared by Categoria, Motivo and Projeto. It reads only Campo1 and
    ''' Campo2, so any query sent here must use those aliases.
    ''' </summary>
    Private Sub MontaLinhaCodigoDescricao(ByVal parSql As String)

        Dim ssTabela As DAORecordset
        Dim Linha As String = ""
        Dim Codigo_Renamed As New VB6FixedString(6)
        Dim Descricao As New VB6FixedString(40)

        Try

            Screen6.MousePointer = MousePointerConstants.vbHourglass

            If Not supConsultaSQL(parSql, CShort(False), glbDataBaseODBC, ssTabela) Then Exit Sub

            ' The empty-table message is built from the selected caption, for example "Não há
            ' Motivo da Movimentação cadastradas."
            If Not ExisteRegistro(ssTabela, "Não há " & CStr(cmbTabelas.List(CShort(cmbTabelas.ListIndex))) & " cadastradas.") Then Exit Sub

            If Not InicializaRelatorio(glfParCabecalho) Then ssTabela.Close() : Exit Sub

            Dim i As Integer = 0

            While Not ssTabela.EOF

                If glbRelatorioCancelado Then
                    Exit While
                End If

                ImprimeTitulo("  CÓDIGO    DESCRIÇÃO")

                Codigo_Renamed.Value = If(IsNull(ssTabela("Campo1")), " ", ssTabela("Campo1").Value)
                Descricao.Value = If(IsNull(ssTabela("Campo2")), " ", ssTabela("Campo2").Value)

                Linha = VB6Methods.String6(2, " ")
                Linha = Linha & Codigo_Renamed.Value
                Linha = Linha & VB6Methods.String6(4, " ")
                Linha = Linha & Descricao.Value

                supImprimeLinha(Linha, "")

                i = i + 1
                ssTabela.MoveNext()

            End While

            ssTabela.Close()

            FinalizaRelatorio(i)

            Exit Sub

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        Finally
            Screen6.MousePointer = MousePointerConstants.vbDefault
        End Try

    End Sub

    ''' <summary>
    ''' Three-column variant used only by Almoxarifado. It reads Campo1 to Campo3 and prints the
    ''' four-digit unit code, padded in SQL, in a six-character holder.
    ''' </summary>
    Private Sub MontaLinhaCodigoDescricaoUG(ByVal parSql As String)

        Dim rstTabela As DAORecordset

        Dim Linha As String = ""
        Dim Codigo_Renamed As New VB6FixedString(6)
        Dim Descricao As New VB6FixedString(40)
        Dim cdUnidadeGestora As New VB6FixedString(6)

        Try

            Screen6.MousePointer = MousePointerConstants.vbHourglass

            If Not supConsultaSQL(parSql, CShort(False), glbDataBaseODBC, rstTabela) Then Exit Sub

            If Not ExisteRegistro(rstTabela, "Não há " & CStr(cmbTabelas.List(CShort(cmbTabelas.ListIndex))) & " cadastradas.") Then Exit Sub

            ' Only this path closes rstTabela before returning early, because a False from
            ' ExisteRegistro has already closed it.
            If Not InicializaRelatorio(glfParCabecalho) Then rstTabela.Close() : Exit Sub

            Dim i As Integer = 0

            While Not rstTabela.EOF

                If glbRelatorioCancelado Then
                    Exit While
                End If

                ' The unit column starts after 2 + 6 + 4 + 40 + 4 = 56 characters, at column 57.
                ImprimeTitulo("  CÓDIGO    DESCRIÇÃO                                   UNIDADE GESTORA")

                Codigo_Renamed.Value = If(IsNull(rstTabela("Campo1")), " ", rstTabela("Campo1").Value)
                Descricao.Value = If(IsNull(rstTabela("Campo2")), " ", rstTabela("Campo2").Value)
                cdUnidadeGestora.Value = If(IsNull(rstTabela("Campo3")), " ", rstTabela("Campo3").Value)

                Linha = VB6Methods.String6(2, " ")
                Linha = Linha & Codigo_Renamed.Value
                Linha = Linha & VB6Methods.String6(4, " ")
                Linha = Linha & Descricao.Value
                Linha = Linha & VB6Methods.String6(4, " ")
                Linha = Linha & cdUnidadeGestora.Value

                supImprimeLinha(Linha, "")

                i = i + 1
                rstTabela.MoveNext()

            End While

            rstTabela.Close()

            FinalizaRelatorio(i)

            Exit Sub
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        Finally
            Screen6.MousePointer = MousePointerConstants.vbDefault
        End Try

    End Sub

    ''' <summary>
    ''' Uses the same placement scheme as the classification formatters. The code is masked with
    ''' glbMascLocalFisico, and the description is given size 40 at column 52.
    ''' </summary>
    Private Sub MontaLinhaLocalFisico(ByVal parSQL As String)
        Dim ssTabela As DAORecordset

        Dim Linha As String = ""
        Try
            Screen6.MousePointer = MousePointerConstants.vbHourglass

            If Not supConsultaSQL(parSQL, CShort(False), glbDataBaseODBC, ssTabela) Then Exit Sub

            If Not ExisteRegistro(ssTabela, "Não há Locais Físicos cadastrados.") Then Exit Sub

            If Not InicializaRelatorio(glfParCabecalho) Then ssTabela.Close() : Exit Sub

            Dim i As Integer = 0

            While Not ssTabela.EOF

                If glbRelatorioCancelado Then
                    Exit While
                End If

                ImprimeTitulo("   LOCAL FÍSICO                  CÓDIGO REDUZIDO   DESCRIÇÃO")

                Linha = VB6Methods.String6(136, " ")

                supMontaLinha(Linha, supEditaMascara(CStr(ssTabela("cdLocalFisico").Value), glbMascLocalFisico), 23, "E", 4)
                supMontaLinha(Linha, CStr(Val(ssTabela("cdLocalFisicoReduzido").Value)), 7, "D", 38)
                supMontaLinha(Linha, If(IsNull(ssTabela("dsLocalFisico")), " ", ssTabela("dsLocalFisico").Value), 40, "E", 52)

                supImprimeLinha(Linha, "")

                i = i + 1
                ssTabela.MoveNext()

            End While

            ssTabela.Close()

            FinalizaRelatorio(i)

            Exit Sub

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        Finally
            Screen6.MousePointer = MousePointerConstants.vbDefault
        End Try
    End Sub

    ''' <summary>
    ''' Lists the requisitioning bodies for code 5 in five fields: masked code, reduced code,
    ''' description indented by level, person responsible and acronym.
    ''' </summary>
    Private Sub MontaLinhaLocalizacao(ByVal parSQL As String)
        Dim ssTabela As DAORecordset

        Dim Linha As String = ""
        Try
            Screen6.MousePointer = MousePointerConstants.vbHourglass

            If Not supConsultaSQL(parSQL, CShort(False), glbDataBaseODBC, ssTabela) Then Exit Sub

            If Not ExisteRegistro(ssTabela, "Não há Requisitantes cadastrados.") Then Exit Sub

            If Not InicializaRelatorio(glfParCabecalho) Then ssTabela.Close() : Exit Sub

            Dim i As Integer = 0

            While Not ssTabela.EOF

                If glbRelatorioCancelado Then
                    Exit While
                End If

                ImprimeTitulo(" ÓRGÃO REQUISITANTE      REDUZIDO  DESCRIÇÃO                                        RESPONSÁVEL                               SIGLA")

                Linha = VB6Methods.String6(136, " ")

                ' Left cuts the masked code to 23 characters before it is placed at column 2, so a
                ' long mask result is limited to 23 characters.
                supMontaLinha(Linha, Left(supEditaMascara(CStr(ssTabela("cdLocalizacao").Value), glbMascLocal), 23), 23, "E", 2)
                supMontaLinha(Linha, CStr(Val(ssTabela("cdLocalReduzido").Value)), 7, "D", 26)
                ' The description column moves with nrNivel: 36 + level - 1. Level 1 starts at 36
                ' and level 4 at 39, so deeper entries appear indented under their parents.
                supMontaLinha(Linha, If(IsNull(ssTabela("dsLocalizacao")), " ", ssTabela("dsLocalizacao").Value), 40, "E", CShort(36 + Val(ssTabela("nrNivel").Value) - 1))
                ' The person responsible is placed at column 85 and the acronym at column 127,
                ' both at fixed positions regardless of level.
                supMontaLinha(Linha, If(IsNull(ssTabela("dsResponsavel")), " ", ssTabela("dsResponsavel").Value), 40, "E", 85)
                supMontaLinha(Linha, If(IsNull(ssTabela("sgLocalizacao")), " ", ssTabela("sgLocalizacao").Value), 10, "E", 127)

                supImprimeLinha(Linha, "")

                i = i + 1
                ssTabela.MoveNext()

            End While

            ssTabela.Close()

            FinalizaRelatorio(i)

            Exit Sub

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        Finally
            Screen6.MousePointer = MousePointerConstants.vbDefault
        End Try
    End Sub

    ''' <summary>
    ''' Same layout and widths as MontaLinhaBairro, reading the street code and name in place of the
    ''' neighbourhood.
    ''' </summary>
    Private Sub MontaLinhaLogradouro(ByVal parSQL As String)
        Dim ssTabela As DAORecordset

        Dim Linha As String = ""
        Dim Codigo_Renamed As New VB6FixedString(6)
        Dim Descricao As New VB6FixedString(40)
        Dim Municipio As New VB6FixedString(40)
        Dim UF As New VB6FixedString(2)
        Dim pais As New VB6FixedString(4)

        Try
            Screen6.MousePointer = MousePointerConstants.vbHourglass

            If Not supConsultaSQL(parSQL, CShort(False), glbDataBaseODBC, ssTabela) Then Exit Sub

            If Not ExisteRegistro(ssTabela, "Não há Logradouros cadastrados.") Then Exit Sub

            If Not InicializaRelatorio(glfParCabecalho) Then ssTabela.Close() : Exit Sub

            Dim i As Integer = 0

            While Not ssTabela.EOF

                If glbRelatorioCancelado Then
                    Exit While
                End If

                ImprimeTitulo("  CÓDIGO    DESCRIÇÃO                                   MUNICÍPIO                                   UF    PAÍS")
                Codigo_Renamed.Value = If(IsNull(ssTabela("CDLOGRADOURO")), " ", ssTabela("CDLOGRADOURO").Value)
                Descricao.Value = If(IsNull(ssTabela("nmLogradouro")), " ", ssTabela("nmLogradouro").Value)
                Municipio.Value = If(IsNull(ssTabela("nmMunicipio")), " ", ssTabela("nmMunicipio").Value)
                UF.Value = If(IsNull(ssTabela("sgUF")), " ", ssTabela("sgUF").Value)
                pais.Value = If(IsNull(ssTabela("sgPais")), " ", ssTabela("sgPais").Value)

                Linha = VB6Methods.String6(2, " ")
                Linha = Linha & Codigo_Renamed.Value
                Linha = Linha & VB6Methods.String6(4, " ")
                Linha = Linha & Descricao.Value
                Linha = Linha & VB6Methods.String6(4, " ")
                Linha = Linha & Municipio.Value
                Linha = Linha & VB6Methods.String6(4, " ")
                Linha = Linha & UF.Value
                Linha = Linha & VB6Methods.String6(4, " ")
                Linha = Linha & pais.Value

                supImprimeLinha(Linha, "")

                i = i + 1
                ssTabela.MoveNext()

            End While

            ssTabela.Close()

            FinalizaRelatorio(i)

            Exit Sub

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        Finally
            Screen6.MousePointer = MousePointerConstants.vbDefault
        End Try
    End Sub

    ''' <summary>
    ''' Lists municipalities with name, acronym, state and country.
    ''' </summary>
    Private Sub MontaLinhaMunicipio(ByVal parSQL As String)
        Dim ssTabela As DAORecordset

        Dim Linha As String = ""
        Dim Codigo_Renamed As New VB6FixedString(6)
        Dim Descricao As New VB6FixedString(40)
        ' Nome holds sgMunicipio, the acronym, in four characters. The row totals 2 + 6 + 4 + 40 +
        ' 4 + 4 + 4 + 2 + 4 + 4 = 74 characters.
        Dim Nome As New VB6FixedString(4)
        Dim UF As New VB6FixedString(2)
        Dim pais As New VB6FixedString(4)

        Try
            Screen6.MousePointer = MousePointerConstants.vbHourglass

            If Not supConsultaSQL(parSQL, CShort(False), glbDataBaseODBC, ssTabela) Then Exit Sub

            If Not ExisteRegistro(ssTabela, "Não há Municípios cadastrados.") Then Exit Sub

            If Not InicializaRelatorio(glfParCabecalho) Then ssTabela.Close() : Exit Sub

            Dim i As Integer = 0

            While Not ssTabela.EOF

                If glbRelatorioCancelado Then
                    Exit While
                End If

                ImprimeTitulo("  CÓDIGO    DESCRIÇÃO                                  SIGLA   UF    PAÍS")
                Codigo_Renamed.Value = If(IsNull(ssTabela("cdMunicipio")), " ", ssTabela("cdMunicipio").Value)
                Descricao.Value = If(IsNull(ssTabela("nmMunicipio")), " ", ssTabela("nmMunicipio").Value)
                Nome.Value = If(IsNull(ssTabela("sgMunicipio")), " ", ssTabela("sgMunicipio").Value)
                UF.Value = If(IsNull(ssTabela("sgUF")), " ", ssTabela("sgUF").Value)
                pais.Value = If(IsNull(ssTabela("sgPais")), " ", ssTabela("sgPais").Value)

                Linha = VB6Methods.String6(2, " ")
                Linha = Linha & Codigo_Renamed.Value
                Linha = Linha & VB6Methods.String6(4, " ")
                Linha = Linha & Descricao.Value
                Linha = Linha & VB6Methods.String6(4, " ")
                Linha = Linha & Nome.Value
                Linha = Linha & VB6Methods.String6(4, " ")
                Linha = Linha & UF.Value
                Linha = Linha & VB6Methods.String6(4, " ")
                Linha = Linha & pais.Value

                supImprimeLinha(Linha, "")

                i = i + 1
                ssTabela.MoveNext()

            End While

            ssTabela.Close()

            FinalizaRelatorio(i)

            Exit Sub

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        Finally
            Screen6.MousePointer = MousePointerConstants.vbDefault
        End Try
    End Sub

    ''' <summary>
    ''' Lists countries as code, name and four-character acronym.
    ''' </summary>
    Private Sub MontaLinhaPais(ByVal parSQL As String)
        Dim ssTabela As DAORecordset

        Dim Linha As String = ""
        Dim Codigo_Renamed As New VB6FixedString(6)
        Dim Descricao As New VB6FixedString(40)
        Dim Sigla As New VB6FixedString(4)

        Try
            Screen6.MousePointer = MousePointerConstants.vbHourglass

            If Not supConsultaSQL(parSQL, CShort(False), glbDataBaseODBC, ssTabela) Then Exit Sub

            If Not ExisteRegistro(ssTabela, "Não há Países cadastrados.") Then Exit Sub

            If Not InicializaRelatorio(glfParCabecalho) Then ssTabela.Close() : Exit Sub

            Dim i As Integer = 0

            While Not ssTabela.EOF

                If glbRelatorioCancelado Then
                    Exit While
                End If

                ImprimeTitulo("  CÓDIGO    DESCRIÇÃO                                  SIGLA")
                Codigo_Renamed.Value = If(IsNull(ssTabela("cdPais")), " ", ssTabela("cdPais").Value)
                Descricao.Value = If(IsNull(ssTabela("nmPais")), " ", ssTabela("nmPais").Value)
                Sigla.Value = If(IsNull(ssTabela("sgPais")), " ", ssTabela("sgPais").Value)

                Linha = VB6Methods.String6(2, " ")
                Linha = Linha & Codigo_Renamed.Value
                Linha = Linha & VB6Methods.String6(4, " ")
                Linha = Linha & Descricao.Value
                Linha = Linha & VB6Methods.String6(4, " ")
                Linha = Linha & Sigla.Value

                supImprimeLinha(Linha, "")

                i = i + 1
                ssTabela.MoveNext()

            End While

            ssTabela.Close()

            FinalizaRelatorio(i)

            Exit Sub

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        Finally
            Screen6.MousePointer = MousePointerConstants.vbDefault
        End Try
    End Sub

    ''' <summary>
    ''' Prints each segment over two lines. The first carries the segment number, description,
    ''' street-type abbreviation, street and neighbourhood; the second carries the CEP,
    ''' municipality, state and country.
    ''' </summary>
    Private Sub MontaLinhaPosicaoLogradouro(ByVal parSQL As String)
        Dim ssTabela As DAORecordset

        Dim Linha As String = ""
        Dim Codigo_Renamed As New VB6FixedString(6)
        Dim Descricao As New VB6FixedString(20)
        Dim Abreviatura As New VB6FixedString(5)
        Dim Logradouro As New VB6FixedString(40)
        Dim bairro As New VB6FixedString(30)
        Dim CEP As New VB6FixedString(9)
        Dim municipio As New VB6FixedString(30)
        Dim UF As New VB6FixedString(2)
        Dim pais As New VB6FixedString(4)

        Try
            Screen6.MousePointer = MousePointerConstants.vbHourglass

            If Not supConsultaSQL(parSQL, CShort(0), glbDataBaseODBC, ssTabela) Then Exit Sub

            If Not ExisteRegistro(ssTabela, "Não há Posições de Logradouros cadastrados.") Then Exit Sub

            If Not InicializaRelatorio(glfParCabecalho) Then ssTabela.Close() : Exit Sub

            Dim i As Integer = 0

            While Not ssTabela.EOF

                If glbRelatorioCancelado Then
                    Exit While
                End If

                ' Both title lines pass the same glbSaltouPagina check, so they are written
                ' together or not at all.
                ImprimeTitulo("  SEGMENTO DESCRIÇÃO             LOGRADOURO                                      BAIRRO")
                ImprimeTitulo("              CEP     MUNICIPIO                       UF  PAIS")
                Codigo_Renamed.Value = If(IsNull(ssTabela("nrSegmento")), " ", ssTabela("nrSegmento").Value)
                Descricao.Value = If(IsNull(ssTabela("dsSegmento")), " ", ssTabela("dsSegmento").Value)
                Abreviatura.Value = If(IsNull(ssTabela("naTipoLogradouro")), " ", ssTabela("naTipoLogradouro").Value)
                Logradouro.Value = If(IsNull(ssTabela("nmLogradouro")), " ", ssTabela("nmLogradouro").Value)
                bairro.Value = If(IsNull(ssTabela("nmBairro")), " ", ssTabela("nmBairro").Value)
                CEP.Value = If(IsNull(ssTabela("cdCEP")), " ", ssTabela("cdCEP").Value)
                municipio.Value = If(IsNull(ssTabela("nmMunicipio")), " ", ssTabela("nmMunicipio").Value)
                UF.Value = If(IsNull(ssTabela("sgUF")), " ", ssTabela("sgUF").Value)
                pais.Value = If(IsNull(ssTabela("sgPais")), " ", ssTabela("sgPais").Value)

                ' First line: 3 + 6 + 2 = 11 characters come before the description. Adding 20 + 2
                ' + 5 + 1 + 40 + 2 + 30 brings the line to 111 characters.
                Linha = VB6Methods.String6(3, " ")
                Linha = Linha & Codigo_Renamed.Value
                Linha = Linha & VB6Methods.String6(2, " ")
                Linha = Linha & Descricao.Value
                Linha = Linha & VB6Methods.String6(2, " ")
                Linha = Linha & Abreviatura.Value
                Linha = Linha & VB6Methods.String6(1, " ")
                Linha = Linha & Logradouro.Value
                Linha = Linha & VB6Methods.String6(2, " ")
                Linha = Linha & bairro.Value

                supImprimeLinha(Linha, "")

                ' The second line starts with 11 spaces, so the CEP sits under the description
                ' column of the line above. It ends at 11 + 9 + 2 + 30 + 2 + 2 + 2 + 4 = 62
                ' characters.
                Linha = VB6Methods.String6(11, " ")
                Linha = Linha & CEP.Value
                Linha = Linha & VB6Methods.String6(2, " ")
                Linha = Linha & municipio.Value
                Linha = Linha & VB6Methods.String6(2, " ")
                Linha = Linha & UF.Value
                Linha = Linha & VB6Methods.String6(2, " ")
                Linha = Linha & pais.Value

                supImprimeLinha(Linha, "")

                ' Counts segments, not printed lines, so the total equals the number of records
                ' even though each takes two lines.
                i = i + 1
                ssTabela.MoveNext()

            End While

            ssTabela.Close()

            FinalizaRelatorio(i)

            Exit Sub

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        Finally
            Screen6.MousePointer = MousePointerConstants.vbDefault
        End Try
    End Sub

    ''' <summary>
    ''' Lists street types as code, 20-character name and 5-character abbreviation.
    ''' </summary>
    Private Sub MontaLinhaTipoLogradouro(ByVal parSQL As String)
        Dim ssTabela As DAORecordset

        Dim Linha As String = ""
        Dim Codigo_Renamed As New VB6FixedString(6)
        Dim Descricao As New VB6FixedString(20)
        Dim Abreviatura As New VB6FixedString(5)
        Try
            Screen6.MousePointer = MousePointerConstants.vbHourglass

            If Not supConsultaSQL(parSQL, CShort(False), glbDataBaseODBC, ssTabela) Then Exit Sub

            If Not ExisteRegistro(ssTabela, "Não há Tipos de Logradouros cadastrados.") Then Exit Sub

            If Not InicializaRelatorio(glfParCabecalho) Then ssTabela.Close() : Exit Sub

            Dim i As Integer = 0

            While Not ssTabela.EOF

                If glbRelatorioCancelado Then
                    Exit While
                End If

                ImprimeTitulo("  CÓDIGO    DESCRIÇÃO             ABREVIADA")
                Codigo_Renamed.Value = If(IsNull(ssTabela("cdTipoLogradouro")), " ", ssTabela("cdTipoLogradouro").Value)
                Descricao.Value = If(IsNull(ssTabela("nmTipoLogradouro")), " ", ssTabela("nmTipoLogradouro").Value)
                Abreviatura.Value = If(IsNull(ssTabela("naTipoLogradouro")), " ", ssTabela("naTipoLogradouro").Value)

                Linha = VB6Methods.String6(2, " ")
                Linha = Linha & Codigo_Renamed.Value
                Linha = Linha & VB6Methods.String6(4, " ")
                Linha = Linha & Descricao.Value
                Linha = Linha & VB6Methods.String6(4, " ")
                Linha = Linha & Abreviatura.Value

                supImprimeLinha(Linha, "")

                i = i + 1
                ssTabela.MoveNext()

            End While

            ssTabela.Close()

            FinalizaRelatorio(i)

            Exit Sub

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        Finally
            Screen6.MousePointer = MousePointerConstants.vbDefault
        End Try
    End Sub

    ''' <summary>
    ''' Lists states with name, two-character acronym and country acronym. supConsultaSQL gets a
    ''' plain 0 here, the same value as CShort(False) elsewhere.
    ''' </summary>
    Private Sub MontaLinhaUnidadeFederacao(ByVal parSQL As String)
        Dim ssTabela As DAORecordset

        Dim Linha As String = ""
        Dim Codigo_Renamed As New VB6FixedString(6)
        Dim Descricao As New VB6FixedString(40)
        Dim Sigla As New VB6FixedString(2)
        Dim pais As New VB6FixedString(4)
        Try
            Screen6.MousePointer = MousePointerConstants.vbHourglass

            If Not supConsultaSQL(parSQL, 0, glbDataBaseODBC, ssTabela) Then Exit Sub

            If Not ExisteRegistro(ssTabela, "Não há Unidades da Federativa cadastradas.") Then Exit Sub

            If Not InicializaRelatorio(glfParCabecalho) Then ssTabela.Close() : Exit Sub

            Dim i As Integer = 0

            While Not ssTabela.EOF

                If glbRelatorioCancelado Then
                    Exit While
                End If

                ImprimeTitulo("  CÓDIGO    DESCRIÇÃO                                  SIGLA   PAÍS")
                Codigo_Renamed.Value = If(IsNull(ssTabela("cdUF")), " ", ssTabela("cdUF").Value)
                Descricao.Value = If(IsNull(ssTabela("nmUF")), " ", ssTabela("nmUF").Value)
                Sigla.Value = If(IsNull(ssTabela("sgUF")), " ", ssTabela("sgUF").Value)
                pais.Value = If(IsNull(ssTabela("sgPais")), " ", ssTabela("sgPais").Value)

                Linha = VB6Methods.String6(2, " ")
                Linha = Linha & Codigo_Renamed.Value
                Linha = Linha & VB6Methods.String6(4, " ")
                Linha = Linha & Descricao.Value
                Linha = Linha & VB6Methods.String6(4, " ")
                Linha = Linha & Sigla.Value
                Linha = Linha & VB6Methods.String6(4, " ")
                Linha = Linha & pais.Value

                supImprimeLinha(Linha, "")

                i = i + 1
                ssTabela.MoveNext()

            End While

            ssTabela.Close()

            FinalizaRelatorio(i)

            Exit Sub

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        Finally
            Screen6.MousePointer = MousePointerConstants.vbDefault
        End Try
    End Sub

    ''' <summary>
    ''' Lists units of measure as code, description and a three-character acronym.
    ''' </summary>
    Private Sub MontaLinhaUnidadeMedida(ByVal parSQL As String)
        Dim ssTabela As DAORecordset

        Dim Linha As String = ""
        Dim Codigo_Renamed As New VB6FixedString(6)
        Dim Descricao As New VB6FixedString(40)
        Dim Sigla As New VB6FixedString(3)
        Try
            Screen6.MousePointer = MousePointerConstants.vbHourglass

            If Not supConsultaSQL(parSQL, CShort(False), glbDataBaseODBC, ssTabela) Then Exit Sub

            If Not ExisteRegistro(ssTabela, "Não há Unidades de Medida cadastradas.") Then Exit Sub

            If Not InicializaRelatorio(glfParCabecalho) Then ssTabela.Close() : Exit Sub

            Dim i As Integer = 0

            While Not ssTabela.EOF

                If glbRelatorioCancelado Then
                    Exit While
                End If

                ImprimeTitulo("  CÓDIGO    DESCRIÇÃO                                  SIGLA")
                Codigo_Renamed.Value = If(IsNull(ssTabela("cdUnidadeMedida")), " ", ssTabela("cdUnidadeMedida").Value)
                Descricao.Value = If(IsNull(ssTabela("dsUnidadeMedida")), " ", ssTabela("dsUnidadeMedida").Value)
                Sigla.Value = If(IsNull(ssTabela("sgUnidadeMedida")), " ", ssTabela("sgUnidadeMedida").Value)

                Linha = VB6Methods.String6(2, " ")
                Linha = Linha & Codigo_Renamed.Value
                Linha = Linha & VB6Methods.String6(4, " ")
                Linha = Linha & Descricao.Value
                Linha = Linha & VB6Methods.String6(4, " ")
                Linha = Linha & Sigla.Value

                supImprimeLinha(Linha, "")

                i = i + 1
                ssTabela.MoveNext()

            End While

            ssTabela.Close()

            FinalizaRelatorio(i)

            Exit Sub

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        Finally
            Screen6.MousePointer = MousePointerConstants.vbDefault
        End Try
    End Sub

    ''' <summary>
    ''' For an empty recordset, returns False after closing it and showing parMensagem. When it
    ''' returns True the recordset stays open, and closing it is left to the caller.
    ''' </summary>
    Private Function ExisteRegistro(ByVal parTabela As DAORecordset, ByVal parMensagem As String) As Boolean
        If parTabela.EOF Then
            parTabela.Close()
            supSMsgBox(parMensagem, vbExclamation)
            ExisteRegistro = False
        Else
            ExisteRegistro = True
        End If
    End Function

    ''' <summary>
    ''' With glbSaltouPagina at zero the call does nothing, which is why callers can invoke it on
    ''' every row. Otherwise the title is written with the "&lt;N&gt;" option.
    ''' </summary>
    Private Sub ImprimeTitulo(ByVal parTitulo As String)
        If glbSaltouPagina <> 0 Then supImprimeLinha(parTitulo, "<N>")

    End Sub

    ''' <summary>
    ''' Sets the pointer to default before supInicializaRelatorio and back to hourglass only on
    ''' success, so a failed start leaves it at default. The 20 and the header are passed through
    ''' unchanged.
    ''' </summary>
    Private Function InicializaRelatorio(ByVal parCabecalho As String) As Boolean

        Screen6.MousePointer = MousePointerConstants.vbDefault

        If Not supInicializaRelatorio(20, parCabecalho, Nothing) Then
            InicializaRelatorio = False
        Else
            Screen6.MousePointer = MousePointerConstants.vbHourglass
            InicializaRelatorio = True
        End If

    End Function

    ''' <summary>
    ''' Ends the listing with a blank line, then "Quantidade listada: n", then supFinalizaRelatorio.
    ''' If the run is cancelled before the first row, it prints "Quantidade listada: 0".
    ''' </summary>
    Private Sub FinalizaRelatorio(ByVal parQuantidade As Integer)
        Dim Linha As String = ""

        supImprimeLinha(Linha, "")
        Linha = "Quantidade listada: " & CStr(parQuantidade)
        supImprimeLinha(Linha, "")

        supFinalizaRelatorio(Nothing)

    End Sub

#Region "Construção Visual"
    ''' <summary>
    ''' Hands the form to SUControlador. The control properties below are assigned separately and
    ''' must be filled before any event method runs, because each method reads them directly.
    ''' </summary>
    Public Sub New(ByVal parForm As ISUForm)
        MyBase.New(parForm)

    End Sub

    ''' <summary>
    ''' Holds the table captions with their ItemData codes. ListIndex and ItemData drive both
    ''' Form_Paint and sbbButtonBar_Imprime.
    ''' </summary>
    Public Property cmbTabelas As ISUComboBox
        Get
            Return Me._cmbTabelas
        End Get
        Set(ByVal value As ISUComboBox)
            Me._cmbTabelas = value
        End Set
    End Property
    Private _cmbTabelas As ISUComboBox

    ''' <summary>
    ''' Its "Imprime" button is disabled during a run and re-enabled afterwards and by
    ''' sbbButtonBar_Limpa.
    ''' </summary>
    Public Property sbbButtonBar As ISUButtonBar
        Get
            Return Me._sbbButtonBar
        End Get
        Set(ByVal value As ISUButtonBar)
            Me._sbbButtonBar = value
        End Set
    End Property
    Private _sbbButtonBar As ISUButtonBar

    ''' <summary>
    ''' Year text read only by the code 5 query when year control is on. sbbButtonBar_Limpa resets
    ''' it to glbdtAnoCorrente.
    ''' </summary>
    Public Property mskDtAno As ISUMask
        Get
            Return Me._mskDtAno
        End Get
        Set(ByVal value As ISUMask)
            Me._mskDtAno = value
        End Set
    End Property
    Private _mskDtAno As ISUMask

    ''' <summary>
    ''' Shown by Form_Paint only for code 5 with year control on. sbbButtonBar_Limpa checks its
    ''' visibility to choose where focus goes.
    ''' </summary>
    Public Property picAno As ISUPictureBox
        Get
            Return Me._picAno
        End Get
        Set(ByVal value As ISUPictureBox)
            Me._picAno = value
        End Set
    End Property
    Private _picAno As ISUPictureBox

    ''' <summary>
    ''' The code-order option. Form_Load and sbbButtonBar_Limpa select it.
    ''' </summary>
    Public Property chkClassificacao0 As ISUOptionButton
        Get
            Return Me._chkClassificacao0
        End Get
        Set(ByVal value As ISUOptionButton)
            Me._chkClassificacao0 = value
        End Set
    End Property
    Private _chkClassificacao0 As ISUOptionButton

    ''' <summary>
    ''' The name-order option. Its Value becomes lfClassificacao in sbbButtonBar_Imprime.
    ''' </summary>
    Public Property chkClassificacao1 As ISUOptionButton
        Get
            Return Me._chkClassificacao1
        End Get
        Set(ByVal value As ISUOptionButton)
            Me._chkClassificacao1 = value
        End Set
    End Property
    Private _chkClassificacao1 As ISUOptionButton

    ''' <summary>
    ''' Hidden by Form_Load and sbbButtonBar_Limpa together with cmbTabelas.
    ''' </summary>
    Public Property Label1 As ISULabel
        Get
            Return Me._Label1
        End Get
        Set(ByVal value As ISULabel)
            Me._Label1 = value
        End Set
    End Property
    Private _Label1 As ISULabel
#End Region

End Class
