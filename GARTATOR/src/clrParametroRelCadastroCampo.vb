Option Explicit On
Imports VBLibrary.VB6Objects
Imports SULibrary.modSUSQL
Imports CM.Comum.modCMLIB
Imports CM.Comum.modRELATVAR
Imports SULibrary.modSULIB
Imports Torravo

''' <summary>
''' Controller for the field picker. It fills TabBoletim with fields that have complete settings
''' plus one fixed user-entered field, and shows them in trgCampoBoletim.
''' </summary>
Public Class clrParametroRelCadastroCampo
    Inherits SULibrary.SUControlador

    Public WithEvents trgCampoBoletim As SUControls.ISUGrid

    ''' <summary>
    ''' This must be set before Form_Load. "Q" reads CampoEtiqueta, and any other value filters
    ''' CampoRelatorioVariavel by tpRelatorio.
    ''' </summary>
    Friend Property Relatorio As String = "" 'Id do relatório ('A', 'M', 'E', 'P', or 'Q')
    Friend Property CampoSelecionado As Boolean = False 'Foi selecionado algum campo? (TRUE ou FALSE)
    Dim _HwndPai As Integer 'Atributo auxiliar para controle da exibição da tela de restrição

    Public Sub New(ByVal parForm As SUControls.ISUForm)
        MyBase.New(parForm)
    End Sub

    '  ***********************************************************************
    '   Procedimento: Receive Ou Populate
    '           Tipo: Propriedade
    ' Considerações: O carregamento foi implementado como uma parte específica do formulário,
    '               implicando o uso de propriedades nos formulários dependentes, com o
    '               objetivo de obter e repassar informações que servirão para o parametrização
    '               dos relatórios

    Public Property HwndPai() As Integer
        Get
            HwndPai = _HwndPai
        End Get
        Set(ByVal Value As Integer)
            _HwndPai = Value
        End Set
    End Property

    '  ***********************************************************************
    '   Procedimento: Form_Load
    '           Tipo: Método
    ' Considerações: -

    Public Sub Form_Load()
        Try
            ' Resetting to a single element discards fields from any earlier load. Slot 0 is
            ' never filled, so real entries start at index 1, which is what the grid's row
            ' numbers index directly.
            ReDim TabBoletim(0)
            Call zzzMoveCampoBoletim()
        Catch GenericException As Exception
            ' Any error during loading is only shown to the user, and TabBoletim keeps
            ' whatever entries were added before it.
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    '  ***********************************************************************
    '   Procedimento: Move_CampoBoletim
    '           Tipo: Método
    ' Considerações: -

    Private Sub zzzMoveCampoBoletim()
        Dim strCamposInvalidos As String
        Dim intIndexCampo As Integer
        Dim rsCampoBoletim As New SULibrary.clsContainer
        Dim SQLBoletim As String

        'Só para identificar os campos do relatório de Notas e Etiquetas e Recebimento
        Select Case Relatorio
            'Etiqueta: recuperar informações dos campos cujas identificações não existirão no relatório
            'para o layout de nota
            Case "Q"
                SQLBoletim = "SELECT * FROM CampoEtiqueta"
                ' When glbSoNota is 0, these identification fields are left out of the label
                ' field list.
                If glbSoNota = 0 Then
                    SQLBoletim = SQLBoletim & " WHERE dsIdentificacaoCampo NOT IN"
                    SQLBoletim = SQLBoletim & " ('nrSerie', 'vlTotalMaterial', 'vlCustoItem', 'qtdeComprada', 'dtEmissao', 'nrNota', 'nmFantasia', 'nmFornecedor', 'cdFornecedor', 'NomeCliente')"
                End If
            Case Else
                SQLBoletim = "SELECT * FROM  CampoRelatorioVariavel"
                ' Single quotes are doubled so the report id stays inside the SQL string
                ' literal.
                SQLBoletim = SQLBoletim & " WHERE tpRelatorio = '" & Replace(Relatorio, "'", "''") & "'"
        End Select

        ' The ORDER BY is appended last because either branch may already have added a WHERE
        ' clause.
        SQLBoletim = SQLBoletim & " ORDER BY dsLabelRelatorio"
        ' If the query fails, the method returns without adding the fixed entry or setting the
        ' grid, leaving only the empty slot 0.
        If rsCampoBoletim.LoadFromSQL(SQLBoletim, glbDataBaseODBC, 0, False) = False Then Exit Sub

        Do While Not rsCampoBoletim.EOF
            strCamposInvalidos = String.Empty
            If IsNull(rsCampoBoletim.Fields("dsLabelTela")) = True Then
                strCamposInvalidos = strCamposInvalidos & ", Label tela"
            End If
            If IsNull(rsCampoBoletim.Fields("dsLabelRelatorio")) = True Then
                strCamposInvalidos = strCamposInvalidos & ", Label relatório"
            End If
            If IsNull(rsCampoBoletim.Fields("tpCampo")) = True Then
                strCamposInvalidos = strCamposInvalidos & ", Tipo de campo"
            End If
            If IsNull(rsCampoBoletim.Fields("vlTamanhoCampo")) = True Then
                strCamposInvalidos = strCamposInvalidos & ", Tamanho do campo"
            End If
            If IsNull(rsCampoBoletim.Fields("vlDecimaisCampo")) = True Then
                strCamposInvalidos = strCamposInvalidos & ", Quantidade de decimais"
            End If
            If IsNull(rsCampoBoletim.Fields("idConsistencia")) = True Then
                strCamposInvalidos = strCamposInvalidos & ", Consistência de campo"
            End If
            If IsNull(rsCampoBoletim.Fields("dsIdentificacaoCampo")) = True Then
                strCamposInvalidos = strCamposInvalidos & ", Identificação do campo inexistente"
            End If
            ' Label fields (Q) are neither checked nor loaded for idRepeticao, so that member
            ' keeps its default for them.
            If Relatorio <> "Q" Then
                If IsNull(rsCampoBoletim.Fields("idRepeticao")) = True Then
                    strCamposInvalidos = strCamposInvalidos & ", Indicador de Repetição inexistente"
                End If
            End If

            ' A row with any missing setting raises its own warning and is left out of the
            ' grid, so each bad row means another dialog.
            If strCamposInvalidos <> "" Then
                supSMsgBox("Parâmetro(s) do campo " & rsCampoBoletim.Fields("nrCampoBoletim").AsString() & _
                           " com valores inválidos em: " & strCamposInvalidos & ".", vbExclamation)
            Else
                'indice para variável que monta coleção de campos disponíveis para layout de relatório
                intIndexCampo = VBLibrary.VB6ArrayMethods.UBound6(TabBoletim, 1) + 1
                'altera tamanho da array de campos disponíveis para layout de relatório
                ReDim Preserve TabBoletim(intIndexCampo)
                'número sequencial do campo
                TabBoletim(intIndexCampo).nrCampoBoletim = rsCampoBoletim.Fields("nrCampoBoletim").AsInteger
                'label original da tela
                TabBoletim(intIndexCampo).dsLabelTela = rsCampoBoletim.Fields("dsLabelTela").AsString
                'label usado para relatório
                TabBoletim(intIndexCampo).dsLabelRelatorio = rsCampoBoletim.Fields("dsLabelRelatorio").AsString
                'tipo de ocorrencia - (A)lfanumérico , (N)umérico , (D)ata
                TabBoletim(intIndexCampo).tpCampo = rsCampoBoletim.Fields("tpCampo").AsString
                'número de caracteres do campo
                TabBoletim(intIndexCampo).vlTamanhoCampo = rsCampoBoletim.Fields("vlTamanhoCampo").AsInteger
                'número de decimais do campo (caso seja numérico)
                TabBoletim(intIndexCampo).vlDecimaisCampo = rsCampoBoletim.Fields("vlDecimaisCampo").AsInteger
                'I= campo obrigatório
                TabBoletim(intIndexCampo).idConsistencia = rsCampoBoletim.Fields("idConsistencia").AsString
                'posicao vertical na ficha de acompanhamento
                'não identificado 0
                TabBoletim(intIndexCampo).nrPosFicha = 0
                'Para recebimento
                TabBoletim(intIndexCampo).dsConteudoAtual = ""
                'campo associado
                TabBoletim(intIndexCampo).dsIdentificacaoCampo = rsCampoBoletim.Fields("dsIdentificacaoCampo").AsString
                'Tipo de repetição para cálculo de agrupamento de dados
                'M = Máximo, S = Soma, "" = Nenhum.
                If Relatorio <> "Q" Then
                    TabBoletim(intIndexCampo).idRepeticao = rsCampoBoletim.Fields("idRepeticao").AsString
                End If
            End If
            'próximo campo disponível
            rsCampoBoletim.MoveNext()
        Loop

        ' The fixed "Conteúdo Informado" entry is appended after the loop, so it is always the
        ' last row, even when no database row was valid. Because slot 0 is unused, the last
        ' index equals the row count: 3 valid fields occupy 1 to 3, this entry takes 4, and
        ' the grid gets 4 rows.
        intIndexCampo = VBLibrary.VB6ArrayMethods.UBound6(TabBoletim, 1) + 1
        ReDim Preserve TabBoletim(intIndexCampo)
        'número sequencial do campo
        'label original da tela
        'label usado para relatório
        'tipo de ocorrencia - (A)lfanumérico , (N)umérico , (D)ata
        'número de caracteres do campo
        'número de decimais do campo (caso seja numérico)
        'I= campo obrigatório
        'posicao vertical na ficha de acompanhamento
        'não identificado 0
        'campo associado
        TabBoletim(intIndexCampo).nrCampoBoletim = 9999
        TabBoletim(intIndexCampo).dsLabelTela = "Conteúdo Informado"
        TabBoletim(intIndexCampo).dsLabelRelatorio = "Conteúdo Informado"
        TabBoletim(intIndexCampo).tpCampo = "A"
        TabBoletim(intIndexCampo).vlTamanhoCampo = 30
        TabBoletim(intIndexCampo).vlDecimaisCampo = 0
        TabBoletim(intIndexCampo).idConsistencia = "N"
        TabBoletim(intIndexCampo).nrPosFicha = 0
        TabBoletim(intIndexCampo).dsConteudoAtual = "Conteúdo Informado"
        TabBoletim(intIndexCampo).dsIdentificacaoCampo = "CampoBoletim.dsConteudoInformado"


        'atribuição dos dados na grid, baseando-se na array campoboletim
        trgCampoBoletim.Rows = intIndexCampo
        'posicionamento da grid na primeira linha
        trgCampoBoletim.RowIndex = 1
        'atualização dos parâmetros de cálculo de posicionamento da scroll
        trgCampoBoletim.Refresh(0)
    End Sub

    '  ***********************************************************************
    '   Procedimento: TrgCampoBoletim_Dblclick
    '           Tipo: Evento
    ' Considerações: -

    Sub trgCampoBoletim_DblClick()
        Try
            'Foi selecionado algum campo
            CampoSelecionado = True
            ' The flag is set before closing so the caller can read it after the form closes.
            ' Any other way of closing leaves it False.
            Call supFechaForm(Me.Form)
        Catch excp As Exception
            Call supTrataErro(Err, Nothing)
        End Try
    End Sub

    '  ***********************************************************************
    '   Procedimento: Grid_BeforeColumnMove
    '           Tipo: Evento
    ' Considerações: Campo da grid a ser movimentado

    Public Sub trgCampoBoletim_DragCell(ByVal Row As Integer, ByVal col As Short)
        'posiciona no campo da grid
        trgCampoBoletim.RowIndex = Row
        trgCampoBoletim.ColumnIndex = col
    End Sub

    '  ***********************************************************************
    '   Procedimento: trgCampoBoletim_Fetch
    '           Tipo: Evento
    ' Considerações: -

    Public Sub trgCampoBoletim_Fetch(ByRef Row As Integer, ByRef col As Short, ByRef Value As String) Handles trgCampoBoletim.Fetch
        'número de linhas = number of the rows in the grid
        'número da linha: row
        'número da coluna: col
        'Valor a ser exibido na grid: Value
        'o nome das colunas deve ter ordenação semelhante com o número código da coluna
        Select Case col
            ' These column numbers must follow the order of the grid's columns.
            Case 1
                ' Fetch uses the grid row number as the array index, which only works because
                ' slot 0 of TabBoletim stays empty.
                Value = TabBoletim(Row).nrCampoBoletim
            Case 2
                Value = Trim(TabBoletim(Row).dsLabelRelatorio)
            Case 3
                Value = Trim(TabBoletim(Row).tpCampo)
            Case 4
                Value = TabBoletim(Row).vlTamanhoCampo
            Case 5
                Value = TabBoletim(Row).vlDecimaisCampo
        End Select
    End Sub
End Class
