' Edits a variable report layout for one report type (glfTpRelatorio). Each layout has a header
' row in ParametroRelatorioVariavel that holds the grid size, plus one PosicaoRelatorioVariavel
' row for each field placed on the grid. Leaving the code field loads the header, fills TabBoletim
' with the fields available for the type, then appends the saved positions to glfPosicaoCampo and
' completes them from TabBoletim. Both arrays keep slot 0 empty, so real entries start at 1.
' Outside the desktop the positions are mirrored in cnvWParametros, where label i - 1 belongs to
' position i. Insert and double-click keep that pairing, and saving copies label coordinates back
' before one transaction rewrites the header and all positions.
Imports SULibrary
Imports SULibrary.modSULIB
Imports SULibrary.modSUSQL
Imports SUControls
Imports CM.Comum
Imports CM.Comum.modCMLIB
Imports [AS].Comum.modXLIB
Imports CM.Comum.modRELATVAR
Imports VBLibrary
Imports VBLibrary.VB6Methods
Imports VBLibrary.VB6ArrayMethods
Imports VBLibrary.VBRUN
Imports VisualBasic6_Support
Imports Microsoft.VisualBasic.DateAndTime
''' <summary>
''' The handlers share state through the glf fields, the shared arrays TabBoletim and
''' glbParametroCampo, and the form's inputs, which the save reads directly when it builds its SQL.
''' </summary>
Public Class clrParametroFormulario
    Inherits SULibrary.SUControlador
    ''' <summary>
    ''' Set by Form_Load and cleared on the first Form_Paint, so the help setup and the initial
    ''' clear run once per load.
    ''' </summary>
    Private glfPrimeiraVez As Boolean
    ''' <summary>
    ''' True once mskcdRelatorio_Leave finds the header row; sbbButtonBar_Grava then updates that
    ''' row and deletes the old positions instead of inserting a new header.
    ''' </summary>
    Private glfRegistroExiste As Boolean
    ''' <summary>
    ''' Positions are stored in twips and canvas labels in pixels; multiplying or dividing by 15
    ''' converts, e.g. nrColuna 1800 twips is XPosition 120.
    ''' </summary>
    Private Const TWIPS_POR_PIXEL As Int16 = 15
    Private Const FONTE_PADRAO As Single = 9.75F
    ''' <summary>
    ''' Only reset to a single element in this class; subMontaTabPosicaoCampos copies its upper
    ''' bound, 0 after a reset, into nrIndexTotal of numeric fields.
    ''' </summary>
    Private glfTotalCampo() As glbTotalCampo
    Friend glfPosicao() As glbPosicao
    ''' <summary>
    ''' Fields placed on the layout, starting at index 1; slot 0 stays empty after every reset. A
    ''' slot whose nrCampoBoletim is 0 was deleted in the dialog and is not saved. nrlinha and
    ''' nrColuna are in twips, and this class's arithmetic counts 225 per line and 120 per column.
    ''' </summary>
    Friend glfPosicaoCampo() As glbPosicaoCampo
    Friend Const CN_MILIMETRO As Double = 56.7
    Friend Const CN_NAO As String = "Não"
    ''' <summary>
    ''' Value of glbParametroCampo.inOperacao that means the user deleted the field in the field
    ''' dialog.
    ''' </summary>
    Friend Const CN_EXCLUI As String = "EXCLUI"
    Public WithEvents mskcdRelatorio As ISUMask
    Public WithEvents lblnmCampo As ISULabel
    Public WithEvents txtnmRelatorio As ISUMask
    ''' <summary>
    ''' One-letter report type. Form_Load reads it to pick the title and help context, so it must be
    ''' set before the form loads, and every query, insert and delete filters on it.
    ''' </summary>
    Public Property glfTpRelatorio As String = ""
    Public WithEvents fraTamanhoEtiqueta As ISUFrame
    Public WithEvents msknrOcorrencia As ISUMask
    Public WithEvents fraEspacoEntreEtiqueta As ISUFrame
    Public WithEvents msknrLinhaEntre As ISUMask
    Public WithEvents lblDetalhe As ISULabel
    Public WithEvents picPrincipal As ISUSSTab
    Public WithEvents panPagina1 As ISUPictureBox
    Public WithEvents panPagina2 As ISUPictureBox
    Public WithEvents picEscalaH As ISUPictureBox
    Public WithEvents picEscalaV As ISUPictureBox
    Public WithEvents picBordaGeral As ISUPictureBox
    Public WithEvents picBordaEscalaH As ISUPictureBox
    Public WithEvents picBordaEscalaV As ISUPictureBox
    Public WithEvents picBordaGuia As ISUPictureBox
    Public WithEvents picGuia As ISUPictureBox
    Public WithEvents lblPosicaoCampo As ISULabel
    Public WithEvents sbbButtonBar As ISUButtonBar
    Public WithEvents msknrLinha As ISUMask
    Public WithEvents msknrColuna As ISUMask
    ''' <summary>
    ''' When set, the smallest column count msknrColuna_Leave accepts; sbbButtonBar_Limpa resets it
    ''' to 0.
    ''' </summary>
    Public Property glfMaximoNrColuna As Integer
    ''' <summary>
    ''' Lowest line count sbbButtonBar_Grava accepts; glfMaximoAlturaRepetidosLabel names the field
    ''' used in the refusal message.
    ''' </summary>
    Public Property glfMaximoAlturaRepetidos As Integer
    Public Property glfMaximoAlturaRepetidosLabel As String

    ''' <summary>
    ''' Canvas labels for the web client. The label at list index i - 1 matches glfPosicaoCampo(i),
    ''' and deleted fields keep their label, flagged Deleted, so later indexes do not shift.
    ''' </summary>
    Public ReadOnly Property cnvWParametros As New List(Of CanvasLabelModel)

    Public Sub New(ByVal parForm As ISUForm)
        MyBase.New(parForm)
    End Sub

    ''' <summary>
    ''' parIndex is the 1-based glfPosicaoCampo slot, and its label sits at parIndex - 1. The steps
    ''' must run in this order: glbParametroCampo is filled from the slot, the modal dialog edits
    ''' it, the result is written back to the slot, and only then is the label rebuilt from the
    ''' updated slot.
    ''' </summary>
    Public Sub cnvWParametros_DblClick(ByVal parIndex As Integer)
        Try
            Dim varCaption As String = cnvWParametros(parIndex - 1).Text
            Call subParametroCampoPreparaVariaveis(parIndex, varCaption)
            Call subParametroCampoAbreForm(cnvWParametros(parIndex - 1).RepeatedLabelHeight, cnvWAltura, cnvWParametros(parIndex - 1).YPosition)
            Call subParametroCampoAtualizaVariaveis(parIndex)
            Call subParametroCampoAtualizaLabelsWeb(parIndex)

        Catch
            Call supTrataErro(Err, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the field picker. If a field was chosen, a new position is appended and a matching
    ''' label is added at the end of cnvWParametros, which keeps label i - 1 paired with position i.
    ''' </summary>
    Public Sub cnvWParametros_InsertClick()
        Dim vlTotal As Int16
        Dim varCaption As String = ""

        Try
            Dim frmParametro = supInicializaFormModal(Of frmParametroRelCadastroCampo, clrParametroRelCadastroCampo)()
            frmParametro.Relatorio = glfTpRelatorio
            supAbreFormModal(frmParametro, "", True)

            If frmParametro.CampoSelecionado Then
                ' Computed before subIncluiCampo grows the array by one, so vlTotal is the index
                ' of the slot it creates; with positions 1 to 3, the new field goes to slot 4 and
                ' its label to list index 3.
                vlTotal = UBound6(glfPosicaoCampo, 1) + 1
                Call subIncluiCampo(vlTotal, varCaption, frmParametro.trgCampoBoletim.RowIndex)

                Dim locLabel As New CanvasLabelModel
                locLabel.FontSize = FONTE_PADRAO
                locLabel.LabelDescription = glfPosicaoCampo(vlTotal).dsLabelRelatorio
                locLabel.NewItem = True
                ' 16 pixels times cnvWEscala (2) gives 32.
                locLabel.RepeatedLabelHeight = 16 * cnvWEscala
                locLabel.RepeatNumber = glfPosicaoCampo(vlTotal).nrRepeticoes
                locLabel.Text = varCaption
                locLabel.XPosition = CInt(glfPosicaoCampo(vlTotal).nrColuna / TWIPS_POR_PIXEL)
                locLabel.YPosition = CInt(glfPosicaoCampo(vlTotal).nrlinha / TWIPS_POR_PIXEL)

                cnvWParametros.Add(locLabel)

            End If
        Catch
            Call supTrataErro(Err, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Sets the title and, on desktop, the help context for the report type; type "Q" also renames
    ''' the inputs for material tags, and an unknown type keeps the form's own captions. The
    ''' position and totals arrays are then reset to slot 0 only, which is the state
    ''' mskcdRelatorio_Leave expects to append to.
    ''' </summary>
    Public Sub Form_Load()
        Try
            Call supCentralizaForm(Form)
            Call supAtribuiPermissaoBotoes(Form)
            If glfTpRelatorio = "R" Then
                Form.Text = "Requisição "
                If supAmbienteDesktop() Then CObj(Form).HelpContextID = 504011000
            ElseIf glfTpRelatorio = "E" Then
                Form.Text = "Recibo de Entrega"
                If supAmbienteDesktop() Then CObj(Form).HelpContextID = 504012000
            ElseIf glfTpRelatorio = "D" Then
                Form.Text = "Devolução de Requisição"
                If supAmbienteDesktop() Then CObj(Form).HelpContextID = 504013000
            ElseIf glfTpRelatorio = "N" Then
                Form.Text = "Devolução da Nota"
                If supAmbienteDesktop() Then CObj(Form).HelpContextID = 504014000
            ElseIf glfTpRelatorio = "T" Then
                Form.Text = "Transferência de Almoxarifado"
                If supAmbienteDesktop() Then CObj(Form).HelpContextID = 504015000
            ElseIf glfTpRelatorio = "P" Then
                Form.Text = "Pedido de Compra"
                If supAmbienteDesktop() Then CObj(Form).HelpContextID = 504016000
            ElseIf glfTpRelatorio = "A" Then
                Form.Text = "Acerto do Inventário"
                If supAmbienteDesktop() Then CObj(Form).HelpContextID = 504017000
            ElseIf glfTpRelatorio = "O" Then
                Form.Text = "Nota de Recebimento"
                If supAmbienteDesktop() Then CObj(Form).HelpContextID = 504019000
            ElseIf glfTpRelatorio = "Q" Then
                Form.Text = "Etiqueta de Material"
                If supAmbienteDesktop() Then CObj(Form).HelpContextID = 504018000
                mskcdRelatorio.Caption = "Código da Etiqueta:"
                txtnmRelatorio.Caption = "Nome da Etiqueta:"
                fraTamanhoEtiqueta.Text = "Tamanho da Etiqueta:"
                msknrOcorrencia.Caption = "Número de Etiquetas por Linha:"
                fraEspacoEntreEtiqueta.Text = "Espaço entre as Etiquetas:"
                msknrLinhaEntre.Caption = "Linhas entre Etiquetas:"
                lblDetalhe.Caption = "Etiqueta:"
            End If
            glfPrimeiraVez = True

            Redim6(glfPosicaoCampo, 0, 0)

            ReDim glfTotalCampo(0)


        Catch
            Call supTrataErro(Err, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Does its work only on the first paint after Form_Load has set glfPrimeiraVez.
    ''' </summary>
    Public Sub Form_Paint()
        If glfPrimeiraVez Then
            glfPrimeiraVez = False
            Call funMudaHelp(Form)
            Call supLimpaForm(Form)
        End If
    End Sub

    ''' <summary>
    ''' Opens the lookup of report codes for this type. The chosen code arrives through
    ''' glbItemSelect, which is cleared right away so a later lookup does not reuse it. The Tab
    ''' keystroke moves focus off the code field, which triggers its Leave handling and loads the
    ''' report.
    ''' </summary>
    Public Sub mskcdRelatorio_ButtonClick()
        Try
            glbSQL = String.Format("SELECT * FROM ParametroRelatorioVariavel WHERE tpRelatorio = '{0}'", glfTpRelatorio)
            Call funConsultaTabela(28, "", False)
            If glbItemSelect <> "" Then
                mskcdRelatorio.Text = glbItemSelect
                glbItemSelect = VB6VariantMethods.Null6
                Call SendKeys("{TAB}", False)
            End If
        Catch
            Call supTrataErro(Err, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Suggests the next code for this type when the field is empty, e.g. if the highest
    ''' cdRelatorio of type "R" is 7, the field shows 8.
    ''' </summary>
    Public Sub mskcdRelatorio_Enter()
        Dim varSELECT As String
        If String.IsNullOrEmpty(mskcdRelatorio.Text) Then
            varSELECT = "SELECT MAX(cdRelatorio) AS Proximo FROM ParametroRelatorioVariavel"
            varSELECT = varSELECT & " WHERE tpRelatorio = '" & glfTpRelatorio & "'"
            mskcdRelatorio.Text = supValorSQL(varSELECT, 0, glbDataBaseODBC, "Proximo", 0) + 1
        End If
    End Sub

    ''' <summary>
    ''' Loads the report named in the code field and returns False when the code is invalid or empty
    ''' or a query fails, leaving focus on the code field. On success the code field is locked, so
    ''' one report is edited until sbbButtonBar_Limpa unlocks it. Positions and TabBoletim are
    ''' appended to, not replaced, so they must be empty, as Form_Load and sbbButtonBar_Limpa leave
    ''' them.
    ''' </summary>
    Public Function mskcdRelatorio_Leave() As Boolean
        Dim varSELECT As String
        Dim rddREL As DAORecordset
        Dim rddCAM As DAORecordset

        Try
            If Not supValidaCampo(mskcdRelatorio) Then
                Return False
            ElseIf Not supCampoPreenchido(mskcdRelatorio) Then
                Return False
            End If

            varSELECT = "SELECT * FROM ParametroRelatorioVariavel "
            varSELECT = varSELECT & " WHERE tpRelatorio = '" & glfTpRelatorio & "'"
            varSELECT = varSELECT & " AND cdRelatorio = " & CLng(Val(mskcdRelatorio.Text))

            If Not supConsultaSQL(varSELECT, 0, glbDataBaseODBC, rddREL) Then
                Call supVoltaCampo(mskcdRelatorio)
                Return False
            End If
            ' Reset before the lookup so that a code with no row is saved as an insert; Exclui is
            ' enabled below only when the row exists.
            glfRegistroExiste = False
            sbbButtonBar.Buttons.Item("Grava").Enabled = supPermiteGravacao(Form, False, False)
            If Not rddREL.EOF Then
                txtnmRelatorio.Text = rddREL![nmRelatorio].Value
                ' guarda as informacoes do boletim. Usada para montar a tabela nas telas
                msknrLinha.Text = rddREL![nrLinhaGuia].Value
                msknrColuna.Text = rddREL![nrColunaGuia].Value
                msknrOcorrencia.Text = rddREL![nrOcorrenciaGuia].Value
                msknrLinhaEntre.Text = rddREL![nrLinhaEntreGuia].Value
                glfRegistroExiste = True
                sbbButtonBar.Buttons.Item("Exclui").Enabled = supPermiteExclusao(Form, False, False)
            End If
            rddREL.Close()

            ' TabBoletim has to be filled before subMontaTabPosicaoCampos runs, because that
            ' method looks up each position's field there.
            Call subMoveCampoBoletim()

            varSELECT = "SELECT * FROM PosicaoRelatorioVariavel "
            varSELECT = varSELECT & " WHERE tpRelatorio = '" & glfTpRelatorio & "'"
            varSELECT = varSELECT & " AND cdRelatorio=" & CLng(Val(mskcdRelatorio.Text))
            ' Sorting by line and then column gives positions and their canvas labels reading
            ' order.
            varSELECT = varSELECT & " ORDER BY nrLinha, nrColuna"

            If Not supConsultaSQL(varSELECT, 0, glbDataBaseODBC, rddCAM) Then
                Call supVoltaCampo(mskcdRelatorio)
                Return False
            End If

            If rddCAM.RecordCount > 0 Then
                While Not rddCAM.EOF
                    RedimPreserve6(glfPosicaoCampo, 0, UBound6(glfPosicaoCampo, 1) + 1)

                    glfPosicaoCampo(UBound6(glfPosicaoCampo, 1)).nrCampoBoletim = rddCAM![nrCampoBoletim].Value
                    glfPosicaoCampo(UBound6(glfPosicaoCampo, 1)).nrlinha = rddCAM![nrlinha].Value
                    glfPosicaoCampo(UBound6(glfPosicaoCampo, 1)).nrColuna = rddCAM![nrColuna].Value
                    glfPosicaoCampo(UBound6(glfPosicaoCampo, 1)).dsLabelCabecalho = rddCAM![dsLabelCabecalho].Value
                    glfPosicaoCampo(UBound6(glfPosicaoCampo, 1)).dsConteudoInformado = rddCAM![dsConteudoInformado].Value
                    glfPosicaoCampo(UBound6(glfPosicaoCampo, 1)).vlTamanhoCampo = rddCAM![vlTamanhoCampo].Value
                    glfPosicaoCampo(UBound6(glfPosicaoCampo, 1)).vlDecimaisCampo = rddCAM![vlDecimaisCampo].Value
                    glfPosicaoCampo(UBound6(glfPosicaoCampo, 1)).inImprimeDescricao = rddCAM![inImprimeDescricao].Value
                    glfPosicaoCampo(UBound6(glfPosicaoCampo, 1)).inMascaraCampo = rddCAM![inMascaraCampo].Value
                    glfPosicaoCampo(UBound6(glfPosicaoCampo, 1)).nrIndexTotal = 0
                    ' An empty repetition count loads as 1.
                    glfPosicaoCampo(UBound6(glfPosicaoCampo, 1)).nrRepeticoes = If(String.IsNullOrEmpty(rddCAM![nrRepeticoes].Value), 1, rddCAM![nrRepeticoes].Value)
                    rddCAM.MoveNext()
                End While
                ' Runs only when position rows were read, so a report without positions gets no
                ' canvas rebuild here.
                Call subMontaTabPosicaoCampos()
            End If

            rddCAM.Close()

            mskcdRelatorio.Enabled = False
            sbbButtonBar.Buttons.Item("Grava").Enabled = supPermiteGravacao(Form, False, False)

            picPrincipal.Enabled = True
            Call supVoltaCampo(txtnmRelatorio)

            Return True

        Catch
            Call supTrataErro(Err, Nothing)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Clamps the column count. A value above 250 becomes 250, and a value below glfMaximoNrColuna
    ''' is raised to it, e.g. with glfMaximoNrColuna 40 an entry of 30 becomes 40. Focus returns to
    ''' the field in both cases.
    ''' </summary>
    Public Sub msknrColuna_Leave()
        Try
            If Not supValidaCampo(msknrColuna) Then Exit Sub
            If Not supCampoPreenchido(msknrColuna) Then Exit Sub

            If Val(msknrColuna.Text) > 250 Then
                supSMsgBox("O número máximo permitido de colunas é 250.", vbExclamation)
                msknrColuna.Text = 250
                Call supVoltaCampo(msknrColuna)
            ElseIf glfMaximoNrColuna > Val(msknrColuna.Text) Then
                supSMsgBox("O número mínimo permitido de colunas é " & glfMaximoNrColuna & vbCr & "Existem campos que ultrapassam a coluna " & msknrColuna.Text & ".", vbExclamation)
                msknrColuna.Text = glfMaximoNrColuna
                Call supVoltaCampo(msknrColuna)
            End If

        Catch
            Call supTrataErro(Err, Nothing)
        End Try
    End Sub

    Public Sub msknrLinha_Leave()
        Try
            If Not supValidaCampo(msknrLinha) Then Exit Sub
            If Not supCampoPreenchido(msknrLinha) Then Exit Sub
            Dim vlMaxNrLinha As Integer = 0            ' somente valida se existir algum campo na tela
            For vlLoop As Integer = LBound6(glfPosicaoCampo, 1) To UBound6(glfPosicaoCampo, 1)    ' procura maior linha
                With glfPosicaoCampo(vlLoop)
                    Dim vlNrLinha As Integer = .nrlinha \ 225
                    If vlNrLinha > vlMaxNrLinha Then vlMaxNrLinha = vlNrLinha
                End With
            Next
            If vlMaxNrLinha > Val(msknrLinha.Text) Then
                supSMsgBox("O número mínimo permitido de linhas é " & vlMaxNrLinha & "." & vbCr & "Existem campos na linha " & vlMaxNrLinha & ".", vbExclamation)
                msknrLinha.Text = vlMaxNrLinha
                Call supVoltaCampo(msknrLinha)
            End If

        Catch
            Call supTrataErro(Err, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Switches to the layout tab once the last input of the first tab is valid.
    ''' </summary>
    Public Sub msknrLinhaEntre_Leave()
        If supValidaCampo(msknrLinhaEntre) Then
            picPrincipal.Tab = 1
        End If
    End Sub

    Public Sub msknrOcorrencia_Leave()
        If supValidaCampo(msknrOcorrencia) Then
            If Not supCampoPreenchido(msknrOcorrencia) Then Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' On the layout tab, empty grid inputs get defaults of 4 lines, 30 columns and 2 per line, so
    ''' cnvWAltura, cnvWLargura and the checks that read these inputs have numbers to use.
    ''' </summary>
    Public Sub picPrincipal_Click()
        Try

            Select Case picPrincipal.Tab

                Case 0
                    If msknrLinha.Enabled And fraTamanhoEtiqueta.Enabled Then
                        Call supVoltaCampo(msknrLinha)
                    End If

                Case 1
                    msknrLinha.Text = If(String.IsNullOrEmpty(msknrLinha.Text), 4, msknrLinha.Text)
                    msknrColuna.Text = If(String.IsNullOrEmpty(msknrColuna.Text), 30, msknrColuna.Text)
                    msknrOcorrencia.Text = If(String.IsNullOrEmpty(msknrOcorrencia.Text), 2, msknrOcorrencia.Text)

            End Select

        Catch
            Call supTrataErro(Err, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Refuses to delete the code registered as the default for the report type; a type not listed
    ''' leaves TpCodRelPadrao False. The header, its positions and the log entry are written in one
    ''' transaction, so any failure rolls all of them back. The hourglass is restored in Finally on
    ''' every path.
    ''' </summary>
    Public Sub sbbButtonBar_Exclui()
        Dim TpCodRelPadrao As Boolean
        Try
            Select Case glfTpRelatorio
                Case "R"
                    TpCodRelPadrao = (Val(mskcdRelatorio.Text) = glbcdRequisicao)
                Case "E"
                    TpCodRelPadrao = (Val(mskcdRelatorio.Text) = glbcdRecibo)

                Case "D"
                    TpCodRelPadrao = (Val(mskcdRelatorio.Text) = glbcdDevRequisicao)

                Case "N"
                    TpCodRelPadrao = (Val(mskcdRelatorio.Text) = glbcdDevNota)

                Case "T"
                    TpCodRelPadrao = (Val(mskcdRelatorio.Text) = glbcdTransferencia)

                Case "P"
                    TpCodRelPadrao = (Val(mskcdRelatorio.Text) = glbcdPedido)

                Case "A"
                    TpCodRelPadrao = (Val(mskcdRelatorio.Text) = glbcdAcerto)

                Case "O"
                    TpCodRelPadrao = (Val(mskcdRelatorio.Text) = glbcdNotaRecebimento)

                Case "Q"
                    TpCodRelPadrao = (Val(mskcdRelatorio.Text) = glbcdEtiquetaMaterial)

            End Select

            If TpCodRelPadrao Then
                supSMsgBox("Este é o relatório padrão. Não pode ser excluído.", vbExclamation)
                supVoltaCampo(txtnmRelatorio)
                Exit Sub
            End If

            ' confirma a exclusao
            If Not supConfirmaExclusao() Then Exit Sub
            If Not supVerificaAutorizacao(sbbButtonBar.Menu, "Exclui") Then Exit Sub

            Screen6.MousePointer = MousePointerConstants.vbHourglass

            Call supBeginTrans()

            If Not supExecutaSQL("DELETE FROM ParametroRelatorioVariavel " &
                              " WHERE tpRelatorio = '" & glfTpRelatorio & "'" &
                              " AND cdRelatorio=" & CLng(Val(mskcdRelatorio.Text)), 0, glbDataBaseODBC) Then
                supRollback()
                Exit Sub
            End If

            If Not supExecutaSQL("DELETE FROM PosicaoRelatorioVariavel " &
                              " WHERE tpRelatorio = '" & glfTpRelatorio & "'" &
                              " AND cdRelatorio=" & CLng(Val(mskcdRelatorio.Text)), 0, glbDataBaseODBC) Then
                supRollback()
                Exit Sub
            End If

            ' A failed log write also undoes both deletes.
            If Not supLogAtualizacao(mdiPrincipal.mnuSobre, "EXC ParametrosRelatorioVariavel:" & mskcdRelatorio.Text) Then
                supRollback()
                Exit Sub
            End If
            Call supCommitTrans()
            Call supLimpaForm(Form)

        Catch
            Call supTrataErro(Err, Nothing)
        Finally
            Screen6.MousePointer = MousePointerConstants.vbDefault
        End Try
    End Sub

    ''' <summary>
    ''' Validates the grid, then in one transaction writes the header, deletes the old positions and
    ''' inserts every live position again. Any failing statement, or a multi-line field that does
    ''' not fit, rolls everything back and leaves the form as it was.
    ''' </summary>
    Public Sub sbbButtonBar_Grava()
        Dim varSELECT As String


        Try


            If Not msknrColuna.Text = "" Then
                ' Applies to type "Q" only: columns times tags per line may not exceed 132, e.g.
                ' 40 columns with 4 per line is 160 and is refused.
                If ((Val(msknrColuna.Text) * Val(msknrOcorrencia.Text)) > 132) AndAlso (glfTpRelatorio = "Q") Then
                    supSMsgBox("O número de colunas multiplicado pelo número de etiquetas ultrapassa o limite de colunas total do formulário!", MsgBoxStyle.Exclamation)
                    Me.picPrincipal.Tab = 0
                    Call supVoltaCampo(msknrOcorrencia)
                    Exit Sub
                End If
            End If

            ' The grid needs at least glfMaximoAlturaRepetidos lines to hold the named field
            ' together with its repetitions.
            If Val(msknrLinha.Text) < glfMaximoAlturaRepetidos Then
                supSMsgBox(String.Format("A posição do campo ""{0}"" mais o seu número de repetições, ultrapassa o número de linhas do formulário.", glfMaximoAlturaRepetidosLabel), MsgBoxStyle.Exclamation)
                Exit Sub
            End If

            ' On the web the user moved labels on the canvas, so their coordinates are copied back
            ' into glfPosicaoCampo before anything is written.
            If Not supAmbienteDesktop() Then
                Call subAtualizaCamposWeb()
            End If

            ' The hourglass turns on before the authorization check; the Finally block restores it
            ' even when that check exits.
            Screen6.MousePointer = MousePointerConstants.vbHourglass
            If Not supVerificaAutorizacao(sbbButtonBar.Menu, "Grava") Then Exit Sub

            Call supBeginTrans()

            If glfRegistroExiste Then
                varSELECT = "UPDATE ParametroRelatorioVariavel SET "
                varSELECT = varSELECT & "nmRelatorio = " & Chr(34) & supDuplicaAspas(txtnmRelatorio.Text) & Chr(34)
                ' Empty inputs fall back to 4 lines, 30 columns, 4 per line and 0 lines between;
                ' nrColunaEntreGuia is always written as 0.
                varSELECT = varSELECT & ", nrLinhaGuia = " & If(String.IsNullOrEmpty(msknrLinha.Text), 4, CLng(Val(msknrLinha.Text)))
                varSELECT = varSELECT & ", nrColunaGuia = " & If(String.IsNullOrEmpty(msknrColuna.Text), 30, CLng(Val(msknrColuna.Text)))
                varSELECT = varSELECT & ", nrOcorrenciaGuia = " & If(String.IsNullOrEmpty(msknrOcorrencia.Text), 4, CLng(Val(msknrOcorrencia.Text)))
                varSELECT = varSELECT & ", nrLinhaEntreGuia = " & If(String.IsNullOrEmpty(msknrLinhaEntre.Text), 0, CLng(Val(msknrLinhaEntre.Text)))
                varSELECT = varSELECT & ", nrColunaEntreGuia = " & 0
                varSELECT = varSELECT & " WHERE "
                varSELECT = varSELECT & "tpRelatorio = " & Chr(34) & supDuplicaAspas(glfTpRelatorio) & Chr(34)
                varSELECT = varSELECT & " AND cdRelatorio = " & CLng(Val(mskcdRelatorio.Text))
            Else
                varSELECT = "INSERT INTO ParametroRelatorioVariavel ("
                varSELECT = varSELECT & "tpRelatorio, "
                varSELECT = varSELECT & "cdRelatorio, "
                varSELECT = varSELECT & "nmRelatorio, "
                varSELECT = varSELECT & "nrLinhaGuia, "
                varSELECT = varSELECT & "nrColunaGuia, "
                varSELECT = varSELECT & "nrOcorrenciaGuia, "
                varSELECT = varSELECT & "nrLinhaEntreGuia, "
                varSELECT = varSELECT & "nrColunaEntreGuia "
                varSELECT = varSELECT & " )"
                varSELECT = varSELECT & " VALUES ("
                varSELECT = varSELECT & Chr(34) & supDuplicaAspas(glfTpRelatorio) & Chr(34)
                varSELECT = varSELECT & ", " & CLng(Val(mskcdRelatorio.Text))
                varSELECT = varSELECT & ", " & Chr(34) & supDuplicaAspas(txtnmRelatorio.Text) & Chr(34)
                varSELECT = varSELECT & ", " & If(String.IsNullOrEmpty(msknrLinha.Text), 4, CLng(Val(msknrLinha.Text)))
                varSELECT = varSELECT & ", " & If(String.IsNullOrEmpty(msknrColuna.Text), 30, CLng(Val(msknrColuna.Text)))
                varSELECT = varSELECT & ", " & If(String.IsNullOrEmpty(msknrOcorrencia.Text), 4, CLng(Val(msknrOcorrencia.Text)))
                varSELECT = varSELECT & ", " & If(String.IsNullOrEmpty(msknrLinhaEntre.Text), 0, CLng(Val(msknrLinhaEntre.Text)))
                varSELECT = varSELECT & ", " & 0
                varSELECT = varSELECT & ")"
            End If

            If Not supExecutaSQL(varSELECT, 0, glbDataBaseODBC) Then
                supRollback()
                Exit Sub
            End If

            ' "ALT" or "INC" is chosen from the Exclui button, which mskcdRelatorio_Leave enables
            ' only for an existing row and only when deletion is permitted.
            If Not supLogAtualizacao(mdiPrincipal.mnuSobre, If(sbbButtonBar.Buttons.Item("Exclui").Enabled, "ALT", "INC") & " ParametroRelatorioVariavel:" & mskcdRelatorio.Text) Then
                supRollback()
                Exit Sub
            End If

            ' Positions are replaced as a whole: the old rows are deleted and each live slot is
            ' inserted again, so moved or deleted fields need no separate update.
            If glfRegistroExiste Then
                varSELECT = "DELETE FROM PosicaoRelatorioVariavel "
                varSELECT = varSELECT & " WHERE tpRelatorio = '" & glfTpRelatorio & "'"
                varSELECT = varSELECT & " AND cdRelatorio=" & CLng(Val(mskcdRelatorio.Text))
                If Not supExecutaSQL(varSELECT, 0, glbDataBaseODBC) Then
                    supRollback()
                    Exit Sub
                End If
            End If
            ' Slot 0 is skipped, and slots with nrCampoBoletim 0 were deleted in the dialog, so
            ' they are not written.
            For index As Integer = 1 To UBound6(glfPosicaoCampo, 1)
                If glfPosicaoCampo(index).nrCampoBoletim > 0 Then
                    If glfPosicaoCampo(index).tpCampo = "M" Then
                        ' Does real checking only on desktop; a multi-line field that runs past
                        ' the last line or covers another field aborts the whole save.
                        If Not funVerificaCampoMultiLinha(index) Then
                            supRollback()
                            Exit Sub

                        End If
                    End If
                    varSELECT = "INSERT INTO PosicaoRelatorioVariavel ("
                    varSELECT = varSELECT & "tpRelatorio, "
                    varSELECT = varSELECT & "cdRelatorio, "
                    varSELECT = varSELECT & "nrCampoBoletim, "
                    varSELECT = varSELECT & "nrlinha, "
                    varSELECT = varSELECT & "nrColuna, "
                    varSELECT = varSELECT & "inTotal, "
                    varSELECT = varSELECT & "dsLabelCabecalho, "
                    varSELECT = varSELECT & "dsConteudoInformado, "
                    varSELECT = varSELECT & "vlTamanhoCampo, "
                    varSELECT = varSELECT & "vlDecimaisCampo, "
                    varSELECT = varSELECT & "inImprimeDescricao, "
                    varSELECT = varSELECT & "inMascaraCampo, "
                    varSELECT = varSELECT & "nrRepeticoes) "
                    varSELECT = varSELECT & "VALUES ("
                    varSELECT = varSELECT & Chr(34) & supDuplicaAspas(glfTpRelatorio) & Chr(34)
                    varSELECT = varSELECT & ", " & CLng(Val(mskcdRelatorio.Text))
                    varSELECT = varSELECT & ", " & glfPosicaoCampo(index).nrCampoBoletim
                    varSELECT = varSELECT & ", " & glfPosicaoCampo(index).nrlinha
                    varSELECT = varSELECT & ", " & glfPosicaoCampo(index).nrColuna
                    ' inTotal is always written as "Não".
                    varSELECT = varSELECT & ", " & Chr(34) & supDuplicaAspas(CN_NAO) & Chr(34)
                    varSELECT = varSELECT & ", " & Chr(34) & supDuplicaAspas(glfPosicaoCampo(index).dsLabelCabecalho) & Chr(34)
                    ' An empty dsConteudoInformado is written as a single space.
                    varSELECT = varSELECT & ", " & Chr(34) & supDuplicaAspas(If(glfPosicaoCampo(index).dsConteudoInformado = "", " ", glfPosicaoCampo(index).dsConteudoInformado)) & Chr(34)
                    varSELECT = varSELECT & ", " & glfPosicaoCampo(index).vlTamanhoCampo
                    varSELECT = varSELECT & ", " & glfPosicaoCampo(index).vlDecimaisCampo
                    varSELECT = varSELECT & ", " & glfPosicaoCampo(index).inImprimeDescricao
                    varSELECT = varSELECT & ", " & Chr(34) & supDuplicaAspas(glfPosicaoCampo(index).inMascaraCampo) & Chr(34)
                    ' A count of 0, which is Nothing for a number, is written as 1.
                    varSELECT = varSELECT & ", " & If(glfPosicaoCampo(index).nrRepeticoes <> Nothing, glfPosicaoCampo(index).nrRepeticoes, 1)
                    varSELECT = varSELECT & ")"
                    If Not supExecutaSQL(varSELECT, 0, glbDataBaseODBC) Then
                        supRollback()
                        Exit Sub
                    End If
                End If
            Next

            Call supCommitTrans()
            Call supLimpaForm(Form)

        Catch
            Call supTrataErro(Err, Nothing)
        Finally
            Screen6.MousePointer = MousePointerConstants.vbDefault
        End Try
    End Sub

    ''' <summary>
    ''' Returns the form to its start state. The arrays go back to slot 0 only, including
    ''' TabBoletim, which mskcdRelatorio_Leave refills. Inputs are cleared, save and delete are
    ''' disabled, the layout tab is disabled, and the code field is unlocked and focused. On the web
    ''' the canvas labels are cleared too, so they stay paired with the emptied positions.
    ''' </summary>
    Public Sub sbbButtonBar_Limpa()
        Try
            Redim6(glfPosicaoCampo, 0, 0)

            ReDim TabBoletim(0)

            ReDim glfTotalCampo(0)

            ReDim glfPosicao(0)
            mskcdRelatorio.Clear()
            txtnmRelatorio.Clear()
            msknrLinha.Clear()
            msknrColuna.Clear()
            msknrOcorrencia.Clear()
            msknrLinhaEntre.Clear()
            sbbButtonBar.Buttons.Item("Grava").Enabled = False
            sbbButtonBar.Buttons.Item("Exclui").Enabled = False
            lblnmCampo.Tag = -1
            lblnmCampo.Visible = False
            lblPosicaoCampo.Visible = False
            picPrincipal.Tab = 0
            picPrincipal.Enabled = False
            glfMaximoNrColuna = Nothing
            If Not supAmbienteDesktop() Then cnvWParametros.Clear()
            mskcdRelatorio.Enabled = True
            supVoltaCampo(mskcdRelatorio)
        Catch
            Call supTrataErro(Err, Nothing)
        End Try
    End Sub

    Public Sub txtnmRelatorio_Leave()
        If supValidaCampo(txtnmRelatorio) Then
            If Not supCampoPreenchido(txtnmRelatorio) Then Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Builds a sample number made of 9s in the field's size and formats it with the mask, giving
    ''' the preview text of a numeric field. With size 8 and 2 decimals, 3 characters go to the
    ''' comma and the decimals, so the sample is "99999,99". For sizes above 15 the numeric value of
    ''' the sample minus 10 is formatted instead. On error it returns an empty string.
    ''' </summary>
    Friend Shared Function funFormataCampo(ByVal pvlTamanhoCampo As Int16, ByVal pvlDecimaisCampo As Int16, ByVal pMascaraCampo As String) As String
        Try
            Dim VL_tamint As Integer, VL_Total As String
            VL_tamint = If(pvlDecimaisCampo > 0, pvlDecimaisCampo + 1, 0)

            VL_Total = String6(pvlTamanhoCampo - VL_tamint, "9")
            If pvlDecimaisCampo > 0 Then
                VL_Total = VL_Total & "," & String6(pvlDecimaisCampo, "9")
            End If

            If pvlTamanhoCampo > 15 Then
                Return Format6((Val(VL_Total) - 10), pMascaraCampo, 0, 0)
            End If
            Return Format6(VL_Total, pMascaraCampo, 0, 0)
        Catch
            Call supTrataErro(Err, Nothing)
            Return String.Empty
        End Try
    End Function

    ''' <summary>
    ''' Asks about printing the description only for fields whose idConsistencia is "S"; any other
    ''' field, or a No answer, returns False. parIndex indexes TabBoletim, not glfPosicaoCampo.
    ''' </summary>
    Friend Function funImprimeDescricao(ByVal parIndex As Integer) As Boolean

        If TabBoletim(parIndex).idConsistencia = "S" Then
            If supFMsgBox(String.Format("Deseja imprimir a descrição do campo {0}?", TabBoletim(parIndex).dsLabelRelatorio), MsgBoxStyle.YesNo + MsgBoxStyle.Question, 0) = MsgBoxResult.Yes Then
                funImprimeDescricao = True
            Else
                funImprimeDescricao = False
            End If
        End If

    End Function

    ''' <summary>
    ''' Builds the caption of a multi-line field and stores its line count in nrRepeticoes of the
    ''' slot, which is passed ByRef. When the field is wider than the column count, the caption is
    ''' one line of X's as wide as a column, with the line count centred in it. Otherwise it is X's
    ''' of the field size, and the count stored is 0. Returns Nothing on error.
    ''' </summary>
    Private Function funMontaCampoMultiLinhaWeb(ByRef parPosicaoCampo As glbPosicaoCampo) As String
        Dim varCaption As String = ""
        Dim vlNrLinhas As Double
        Try
            If parPosicaoCampo.vlTamanhoCampo > Val(msknrColuna.Text) Then ' É um campo multilinha

                ' Fewer than 3 columns count as 3.
                Dim varTamanhoColuna As Short = If(Val(msknrColuna.Text) <= 3, 3, Val(msknrColuna.Text))
                vlNrLinhas = parPosicaoCampo.vlTamanhoCampo / varTamanhoColuna    ' conta a quantidade de linhas
                ' A fractional count is cut at its decimal point and raised by one, so size 100
                ' over 30 columns gives 3.33 and then 4 lines.
                If vlNrLinhas <> Int(vlNrLinhas) Then
                    vlNrLinhas = Left(vlNrLinhas, InStr(1, supConverteNumeroFormatoAmericano(vlNrLinhas), ".", CompareMethod.Text)) + 1
                End If

                varCaption = String6(varTamanhoColuna, "X")

                Dim varTextoLinhas As String
                varTextoLinhas = " ** " & vlNrLinhas & " Linhas ** "
                ' Centres the text: with 30 columns and the 16-character " ** 4 Linhas ** " it
                ' starts at 30 \ 2 - 16 \ 2 = 7. A start below 1 is moved to 1.
                Mid$(varCaption, If(varTamanhoColuna \ 2 - Len6(varTextoLinhas) \ 2 < 1, 1, varTamanhoColuna \ 2 - Len6(varTextoLinhas) \ 2), Len6(varTextoLinhas)) = varTextoLinhas
            Else
                varCaption = String6(parPosicaoCampo.vlTamanhoCampo, "X")
            End If
            parPosicaoCampo.nrRepeticoes = vlNrLinhas
            Return varCaption

        Catch
            Call supTrataErro(Err, Nothing)
        End Try
    End Function

    ''' <summary>
    ''' Picks a label's preview text from the field type found in TabBoletim. Numeric fields show a
    ''' formatted sample, or X's when their description is printed. Dates show a fixed pattern, and
    ''' multi-line fields show their centred line count while updating nrRepeticoes through ByRef.
    ''' All others show X's of the field size, except field 9999, which shows the text the user
    ''' typed.
    ''' </summary>
    Friend Function funObtemCaptionCanvas(ByRef parPosicaoCampo As glbPosicaoCampo, ByVal parBoletim As glbBoletim) As String
        Select Case parBoletim.tpCampo
            Case "N"
                If Not parPosicaoCampo.inImprimeDescricao Then
                    Return funFormataCampo(parPosicaoCampo.vlTamanhoCampo, parPosicaoCampo.vlDecimaisCampo, parPosicaoCampo.inMascaraCampo)
                Else
                    Return String6(parPosicaoCampo.vlTamanhoCampo, "X")
                End If

            Case "D"
                Return "DD/MM/AAAA"

            Case "M"
                Return funMontaCampoMultiLinhaWeb(parPosicaoCampo)

            Case Else  ' Caracter
                If parPosicaoCampo.nrCampoBoletim = 9999 Then
                    Return parPosicaoCampo.dsConteudoInformado
                Else
                    Return String6(parPosicaoCampo.vlTamanhoCampo, "X")
                End If

        End Select

    End Function

    Private Function funVerificaCampoMultiLinha(ByVal Index As Int16) As Boolean

        Dim vlNrLinhas As Double
        Try
            If Not supAmbienteDesktop() Then
                Return True
            End If

            With glfPosicaoCampo(Index)

                Dim varTamanhoColuna As Int16 = If((CObj(picGuia).Width - .nrColuna * 2) \ 120 <= 3, 3, (CObj(picGuia).Width - .nrColuna * 2) \ 120)
                vlNrLinhas = .vlTamanhoCampo / varTamanhoColuna
                If vlNrLinhas <> Int(vlNrLinhas) Then
                    vlNrLinhas = Left(vlNrLinhas, InStr(1, supConverteNumeroFormatoAmericano(vlNrLinhas), ".", CompareMethod.Text)) + 1
                End If

                ' nrlinha \ 225 turns twips into a line index before the line count is added.
                If .nrlinha \ 225 + vlNrLinhas > Val(msknrLinha.Text) Then
                    supSMsgBox("O campo multilinha está ocupando linhas além da margem do documento!", vbCritical)
                    Return False
                End If

                For Indice As Integer = 0 To UBound6(glfPosicaoCampo, 1)
                    Dim Campo As glbPosicaoCampo
                    Campo = glfPosicaoCampo(Indice)
                    If Not Indice = Index And Campo.nrCampoBoletim > 0 Then
                        ' verifica se o campo a ser incluido nao esta sobre outro campo (multilinha)
                        If Campo.nrlinha > .nrlinha Then    ' Somente avalia se o campo do indice estiver abaixo da linha do campo atual
                            If Campo.nrlinha \ 225 < .nrlinha \ 225 + vlNrLinhas Then
                                supSMsgBox(String.Format("O campo {0} está dentro do espaço ocupado por um campo de linhas múltiplas!", Campo.dsLabelCabecalho), vbCritical)
                                Return False
                            End If
                        End If

                    End If
                Next

            End With

            Return True

        Catch
            Call supTrataErro(Err, Nothing)
            Return False
        End Try

    End Function

    Private Sub subAtualizaCamposWeb()
        Try
            Dim intCount As Integer = cnvWParametros.Count
            For Index As Integer = 1 To intCount
                Dim parametro = cnvWParametros(Index - 1)
                glfPosicaoCampo(Index).nrColuna = parametro.XPosition * TWIPS_POR_PIXEL
                glfPosicaoCampo(Index).nrlinha = parametro.YPosition * TWIPS_POR_PIXEL
                If glfPosicaoCampo(Index).tpCampo <> "M" Then
                    glfPosicaoCampo(Index).nrRepeticoes = parametro.RepeatNumber
                End If
            Next
        Catch
            Call supTrataErro(Err, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Appends a slot for TabBoletim entry parIndexGrid and fills it; parIndexInclusao must be the
    ''' index of that new slot, which cnvWParametros_InsertClick computes beforehand. parCaption
    ''' receives the label text. If the user chooses to print the description, the field gets a
    ''' fixed width shown as X's: 5, 50 or 30 depending on its field number. Otherwise size,
    ''' decimals, mask and caption follow the field type.
    ''' </summary>
    Friend Sub subIncluiCampo(ByVal parIndexInclusao As Int16, ByRef parCaption As String, ByVal parIndexGrid As Integer)
        RedimPreserve6(glfPosicaoCampo, 0, UBound6(glfPosicaoCampo, 1) + 1)

        glfPosicaoCampo(UBound6(glfPosicaoCampo, 1)).nrCampoBoletim = TabBoletim(parIndexGrid).nrCampoBoletim

        If TabBoletim(parIndexGrid).tpCampo = "D" Then
            ' Default mask; numeric fields get theirs in the type switch below.
            glfPosicaoCampo(parIndexInclusao).inMascaraCampo = "DD/MM/YYYY"
        Else
            glfPosicaoCampo(parIndexInclusao).inMascaraCampo = "#"
        End If

        If funImprimeDescricao(parIndexGrid) Then
            If glfPosicaoCampo(parIndexInclusao).nrCampoBoletim = 7 Or glfPosicaoCampo(parIndexInclusao).nrCampoBoletim = 10 Then
                parCaption = String6(5, "X")
                glfPosicaoCampo(parIndexInclusao).inImprimeDescricao = True
                glfPosicaoCampo(parIndexInclusao).vlTamanhoCampo = 5
            ElseIf glfPosicaoCampo(parIndexInclusao).nrCampoBoletim = 4 Or glfPosicaoCampo(parIndexInclusao).nrCampoBoletim = 6 Then
                parCaption = String6(50, "X")
                glfPosicaoCampo(parIndexInclusao).inImprimeDescricao = True
                glfPosicaoCampo(parIndexInclusao).vlTamanhoCampo = 50
            Else
                parCaption = String6(30, "X")
                glfPosicaoCampo(parIndexInclusao).inImprimeDescricao = True
                glfPosicaoCampo(parIndexInclusao).vlTamanhoCampo = 30
            End If
        Else
            glfPosicaoCampo(parIndexInclusao).vlTamanhoCampo = TabBoletim(parIndexGrid).vlTamanhoCampo
            glfPosicaoCampo(parIndexInclusao).vlDecimaisCampo = TabBoletim(parIndexGrid).vlDecimaisCampo

            Select Case TabBoletim(parIndexGrid).tpCampo
                Case "N"
                    ' e.g. 2 decimals make the mask "#0.00".
                    glfPosicaoCampo(parIndexInclusao).inMascaraCampo = "#0"
                    If glfPosicaoCampo(parIndexInclusao).vlDecimaisCampo > 0 Then
                        glfPosicaoCampo(parIndexInclusao).inMascaraCampo = glfPosicaoCampo(parIndexInclusao).inMascaraCampo & "." & String6(glfPosicaoCampo(parIndexInclusao).vlDecimaisCampo, "0")
                    End If
                    parCaption = funFormataCampo(glfPosicaoCampo(parIndexInclusao).vlTamanhoCampo, glfPosicaoCampo(parIndexInclusao).vlDecimaisCampo, glfPosicaoCampo(parIndexInclusao).inMascaraCampo)

                Case "D"
                    parCaption = "DD/MM/AAAA"

                Case "M"    ' campo multilinha
                    ' On desktop a multi-line field leaves parCaption unchanged.
                    If Not supAmbienteDesktop() Then
                        parCaption = funMontaCampoMultiLinhaWeb(glfPosicaoCampo(parIndexInclusao))
                    End If

                Case Else
                    ' The free-text field 9999 shows asterisks, and that caption becomes its
                    ' stored content further down.
                    If glfPosicaoCampo(parIndexInclusao).nrCampoBoletim = 9999 Then
                        parCaption = String6(TabBoletim(parIndexGrid).vlTamanhoCampo, "*")
                    Else
                        parCaption = String6(TabBoletim(parIndexGrid).vlTamanhoCampo, "X")
                    End If

            End Select
            glfPosicaoCampo(parIndexInclusao).inImprimeDescricao = False
            glfPosicaoCampo(parIndexInclusao).vlTamanhoCampo = TabBoletim(parIndexGrid).vlTamanhoCampo
        End If

        ' New fields always start in the top-left corner, and the user moves them afterwards.
        glfPosicaoCampo(parIndexInclusao).nrlinha = 0 'PRIMEIRA LINHA
        glfPosicaoCampo(parIndexInclusao).nrColuna = 0
        glfPosicaoCampo(parIndexInclusao).dsLabelRelatorio = TabBoletim(parIndexGrid).dsLabelRelatorio
        glfPosicaoCampo(parIndexInclusao).dsLabelCabecalho = TabBoletim(parIndexGrid).dsLabelRelatorio
        glfPosicaoCampo(parIndexInclusao).dsConteudoInformado = If(glfPosicaoCampo(parIndexInclusao).nrCampoBoletim = 9999, parCaption, " ")
        glfPosicaoCampo(parIndexInclusao).tpCampo = TabBoletim(parIndexGrid).tpCampo
        glfPosicaoCampo(parIndexInclusao).dsIdentificacaoCampo = TabBoletim(parIndexGrid).dsIdentificacaoCampo
        glfPosicaoCampo(parIndexInclusao).idConsistencia = TabBoletim(parIndexGrid).idConsistencia
        glfPosicaoCampo(parIndexInclusao).idRepeticao = TabBoletim(parIndexGrid).idRepeticao
        glfPosicaoCampo(parIndexInclusao).nrIndexTotal = 0
    End Sub

    ''' <summary>
    ''' Completes each loaded slot from its first matching TabBoletim entry: labels, type and flags,
    ''' a default mask for numeric fields that have none, and the line count for multi-line fields.
    ''' Slots whose field is not in TabBoletim keep only what the database gave them. On the web the
    ''' canvas is then rebuilt from the slots.
    ''' </summary>
    Private Sub subMontaTabPosicaoCampos()
        For Index As Integer = 1 To UBound6(glfPosicaoCampo, 1)
            Dim varNrCampoBoletim = glfPosicaoCampo(Index).nrCampoBoletim
            For Each TodosCampos In TabBoletim.Skip(1).Where(Function(x) x.nrCampoBoletim = varNrCampoBoletim)
                If glfPosicaoCampo(Index).nrCampoBoletim = TodosCampos.nrCampoBoletim Then
                    glfPosicaoCampo(Index).dsLabelRelatorio = TodosCampos.dsLabelRelatorio
                    glfPosicaoCampo(Index).idConsistencia = TodosCampos.idConsistencia
                    glfPosicaoCampo(Index).dsIdentificacaoCampo = TodosCampos.dsIdentificacaoCampo
                    glfPosicaoCampo(Index).idRepeticao = TodosCampos.idRepeticao
                    glfPosicaoCampo(Index).tpCampo = TodosCampos.tpCampo
                    Select Case TodosCampos.tpCampo
                        Case "N"
                            If IsNull(glfPosicaoCampo(Index).inMascaraCampo) Or Trim(glfPosicaoCampo(Index).inMascaraCampo) = "" Then
                                glfPosicaoCampo(Index).inMascaraCampo = "#0"
                                If glfPosicaoCampo(Index).vlDecimaisCampo > 0 Then
                                    glfPosicaoCampo(Index).inMascaraCampo = glfPosicaoCampo(Index).inMascaraCampo & "." & String6(glfPosicaoCampo(Index).vlDecimaisCampo, "0")
                                End If
                            End If
                            ' After a reset glfTotalCampo has only slot 0, so this stores 0.
                            glfPosicaoCampo(Index).nrIndexTotal = UBound6(glfTotalCampo, 1)
                        Case "M"
                            funMontaCampoMultiLinhaWeb(glfPosicaoCampo(Index))
                    End Select
                    Exit For
                End If
            Next
        Next

        If Not supAmbienteDesktop() Then
            Call subPreparaLayoutCanvasWeb()
        End If
    End Sub

    ''' <summary>
    ''' Appends the fields available for the report type to TabBoletim. A row with any required
    ''' column null is reported and skipped, so that field cannot be placed. If the query fails, the
    ''' method exits without adding anything, field 9999 included.
    ''' </summary>
    Private Sub subMoveCampoBoletim()
        Dim rddCAM As DAORecordset
        Dim Vllinha As Integer, varMSG As String

        glbSoNota = -1

        If Not supConsultaSQL(String.Format("SELECT * FROM CampoRelatorioVariavel WHERE tpRelatorio = '{0}'", glfTpRelatorio), 0, glbDataBaseODBC, rddCAM) Then Exit Sub
        While Not rddCAM.EOF
            varMSG = ""
            If IsNull(rddCAM![dsLabelTela]) Then
                varMSG = varMSG & ", Label tela"
            End If
            If IsNull(rddCAM![dsLabelRelatorio]) Then
                varMSG = varMSG & ", Label relatório"
            End If
            If IsNull(rddCAM![tpCampo]) Then
                varMSG = varMSG & ", Tipo de campo"
            End If
            If IsNull(rddCAM![vlTamanhoCampo]) Then
                varMSG = varMSG & ", Tamanho do campo"
            End If
            If IsNull(rddCAM![vlDecimaisCampo]) Then
                varMSG = varMSG & ", Quantidade de decimais"
            End If
            If IsNull(rddCAM![idConsistencia]) Then
                varMSG = varMSG & ", Consistência de campo"
            End If
            If IsNull(rddCAM![dsIdentificacaoCampo]) Then
                varMSG = varMSG & ", Identificação do campo inexistente"
            End If

            If varMSG <> "" Then
                supSMsgBox("Parâmetro(s) do campo " & rddCAM![nrCampoBoletim].Value & " com valores inválidos em: " & varMSG & ".", vbExclamation)
            Else
                Vllinha = UBound6(TabBoletim, 1) + 1
                ReDim Preserve TabBoletim(Vllinha)
                TabBoletim(Vllinha).nrCampoBoletim = rddCAM![nrCampoBoletim].Value
                TabBoletim(Vllinha).dsLabelTela = rddCAM![dsLabelTela].Value
                TabBoletim(Vllinha).dsLabelRelatorio = rddCAM![dsLabelRelatorio].Value
                TabBoletim(Vllinha).tpCampo = rddCAM![tpCampo].Value
                TabBoletim(Vllinha).vlTamanhoCampo = rddCAM![vlTamanhoCampo].Value
                TabBoletim(Vllinha).vlDecimaisCampo = rddCAM![vlDecimaisCampo].Value
                TabBoletim(Vllinha).idConsistencia = rddCAM![idConsistencia].Value
                TabBoletim(Vllinha).nrPosFicha = 0
                TabBoletim(Vllinha).dsConteudoAtual = ""
                TabBoletim(Vllinha).dsIdentificacaoCampo = rddCAM![dsIdentificacaoCampo].Value
                TabBoletim(Vllinha).idRepeticao = rddCAM![idRepeticao].Value
            End If
            rddCAM.MoveNext()
        End While

        rddCAM.Close()
        ' Foi montado pela origem da tela de parametros. Dar um tratamento padrao.

        Vllinha = UBound6(TabBoletim, 1) + 1
        ' Field 9999 is the free-text field. Other methods test for 9999 to show its
        ' dsConteudoInformado instead of X's.
        ReDim Preserve TabBoletim(Vllinha)
        TabBoletim(Vllinha).nrCampoBoletim = 9999
        TabBoletim(Vllinha).dsLabelTela = "Conteúdo Informado"
        TabBoletim(Vllinha).dsLabelRelatorio = "Conteúdo Informado"
        TabBoletim(Vllinha).tpCampo = "A"
        TabBoletim(Vllinha).vlTamanhoCampo = 30
        TabBoletim(Vllinha).vlDecimaisCampo = 0
        TabBoletim(Vllinha).idConsistencia = "N"
        TabBoletim(Vllinha).nrPosFicha = 0
        TabBoletim(Vllinha).dsConteudoAtual = "Conteúdo Informado"
        TabBoletim(Vllinha).dsIdentificacaoCampo = "CampoBoletim.dsConteudoInformado"
        TabBoletim(Vllinha).idRepeticao = "N"
    End Sub

    ''' <summary>
    ''' Applies the dialog's result to label parIndex - 1. A deleted field keeps its label, flagged
    ''' Deleted and moved to 0,0, so the label order still matches the slots. Otherwise the font,
    ''' repetitions and text are rebuilt from the slot and its TabBoletim entry; a field missing
    ''' from TabBoletim leaves the label as it was.
    ''' </summary>
    Private Sub subParametroCampoAtualizaLabelsWeb(parIndex As Integer)

        Select Case glbParametroCampo.inOperacao
            Case CN_EXCLUI
                cnvWParametros(parIndex - 1).Deleted = True
                cnvWParametros(parIndex - 1).YPosition = 0
                cnvWParametros(parIndex - 1).XPosition = 0
            Case Else

                For Each TabBol In TabBoletim.Skip(1).Where(Function(x) x.nrCampoBoletim = glfPosicaoCampo(parIndex).nrCampoBoletim)
                    cnvWParametros(parIndex - 1).FontSize = FONTE_PADRAO
                    cnvWParametros(parIndex - 1).RepeatNumber = glfPosicaoCampo(parIndex).nrRepeticoes
                    cnvWParametros(parIndex - 1).Text = funObtemCaptionCanvas(glfPosicaoCampo(parIndex), TabBol)

                    Exit For
                Next

        End Select

    End Sub

    ''' <summary>
    ''' Copies the dialog's answer from glbParametroCampo into slot parIndex. An empty inOperacao,
    ''' which is the value set before the dialog opens, changes nothing. Deleting sets
    ''' nrCampoBoletim to 0, which makes sbbButtonBar_Grava skip the slot, and clears its position
    ''' and repetitions. The print-description flag is taken only for fields whose idConsistencia is
    ''' "S".
    ''' </summary>
    Friend Sub subParametroCampoAtualizaVariaveis(parIndex As Integer)

        If glbParametroCampo.inOperacao = CN_EXCLUI Then
            glfPosicaoCampo(parIndex).nrCampoBoletim = 0
            glfPosicaoCampo(parIndex).nrlinha = Nothing
            glfPosicaoCampo(parIndex).nrColuna = Nothing
            glfPosicaoCampo(parIndex).idRepeticao = "N"
            glfPosicaoCampo(parIndex).nrRepeticoes = Nothing

        ElseIf glbParametroCampo.inOperacao <> "" Then
            glfPosicaoCampo(parIndex).nrRepeticoes = glbParametroCampo.nrRepeticoes
            glfPosicaoCampo(parIndex).vlTamanhoCampo = glbParametroCampo.vlTamanhoCampo
            glfPosicaoCampo(parIndex).dsConteudoInformado = glbParametroCampo.dsCampo
            glfPosicaoCampo(parIndex).inMascaraCampo = glbParametroCampo.inMascaraCampo
            If glfPosicaoCampo(parIndex).idConsistencia = "S" Then
                glfPosicaoCampo(parIndex).inImprimeDescricao = glbParametroCampo.inImprimeDescricao
            End If
            If Not supAmbienteDesktop() Then
                If glfPosicaoCampo(parIndex).tpCampo = "M" Then
                    funMontaCampoMultiLinhaWeb(glfPosicaoCampo(parIndex))
                End If
                ' On the web, a repetition count set on an ordinary field is copied to every
                ' position except multi-line ones, whose count is their computed line count, so all
                ' other fields end up with the same count. The free-text field 9999 and
                ' multi-line fields do not trigger this.
                If glfPosicaoCampo(parIndex).nrCampoBoletim <> 9999 AndAlso glfPosicaoCampo(parIndex).tpCampo <> "M" Then
                    For Indice As Integer = LBound6(glfPosicaoCampo, 1) To UBound6(glfPosicaoCampo, 1)
                        If glfPosicaoCampo(Indice).tpCampo <> "M" Then
                            glfPosicaoCampo(Indice).nrRepeticoes = glbParametroCampo.nrRepeticoes
                        End If
                    Next
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Opens the field dialog modally; on the web it first passes the label height, the canvas
    ''' height and the label's vertical position.
    ''' </summary>
    Friend Sub subParametroCampoAbreForm(parLabelHeight As Int16, parAreaHeight As Int16, parNrLinha As Int16)
        Dim frmParametro = supInicializaFormModal(Of frmParametroCampo, clrParametroCampo)()
        If Not supAmbienteDesktop() Then
            frmParametro.glfWAreaHeight = parAreaHeight
            frmParametro.glfWLabelHeight = parLabelHeight
            frmParametro.glfWNrLinha = parNrLinha
        End If

        supAbreFormModal(frmParametro, "", True)
    End Sub

    ''' <summary>
    ''' Fills glbParametroCampo, the record the field dialog reads and writes, from slot parIndex.
    ''' inOperacao is cleared so that closing the dialog without an action leaves it empty, and
    ''' subParametroCampoAtualizaVariaveis then does nothing.
    ''' </summary>
    Friend Sub subParametroCampoPreparaVariaveis(parIndex As Integer, parCaption As String)

        glbControl = sbbButtonBar
        glbParametroCampo.tpRelatorio = glfTpRelatorio
        glbParametroCampo.inOperacao = ""
        glbParametroCampo.nrCampoBoletim = glfPosicaoCampo(parIndex).nrCampoBoletim
        glbParametroCampo.dsCabecalho = glfPosicaoCampo(parIndex).dsLabelRelatorio
        glbParametroCampo.dsCampo = parCaption
        glbParametroCampo.vlTamanhoCampo = glfPosicaoCampo(parIndex).vlTamanhoCampo
        glbParametroCampo.idConsistencia = glfPosicaoCampo(parIndex).idConsistencia
        glbParametroCampo.vlDecimaisCampo = glfPosicaoCampo(parIndex).vlDecimaisCampo
        glbParametroCampo.inImprimeDescricao = glfPosicaoCampo(parIndex).inImprimeDescricao
        glbParametroCampo.inMascaraCampo = glfPosicaoCampo(parIndex).inMascaraCampo
        glbParametroCampo.tpCampo = glfPosicaoCampo(parIndex).tpCampo
        glbParametroCampo.nrRepeticoes = glfPosicaoCampo(parIndex).nrRepeticoes
        glbParametroCampo.idRepeticao = glfPosicaoCampo(parIndex).idRepeticao

    End Sub

    ''' <summary>
    ''' Rebuilds cnvWParametros from scratch with one label per slot from 1. Positions go from twips
    ''' to pixels, e.g. nrlinha 450 gives YPosition 30, and funObtemCaptionCanvas chooses the text.
    ''' </summary>
    Private Sub subPreparaLayoutCanvasWeb()
        Try
            cnvWParametros.Clear()
            ' Slot 0 of glfPosicaoCampo is never a field, hence Skip(1). Labels are added in
            ' position order so that label i - 1 matches position i when saving. A position whose
            ' field is not in TabBoletim still gets its label, shown as X's, to keep that pairing.
            For Each posicaoCampo In glfPosicaoCampo.Skip(1)

                For Each TodosCampos In TabBoletim.Skip(1).Where(Function(x) x.nrCampoBoletim = posicaoCampo.nrCampoBoletim).DefaultIfEmpty()
                    Dim locLabel As New CanvasLabelModel
                    locLabel.FontSize = FONTE_PADRAO
                    locLabel.LabelDescription = posicaoCampo.dsLabelRelatorio
                    locLabel.RepeatedLabelHeight = 16 * cnvWEscala
                    locLabel.RepeatNumber = posicaoCampo.nrRepeticoes
                    locLabel.Text = funObtemCaptionCanvas(posicaoCampo, TodosCampos)
                    locLabel.XPosition = CInt(posicaoCampo.nrColuna / TWIPS_POR_PIXEL)
                    locLabel.YPosition = CInt(posicaoCampo.nrlinha / TWIPS_POR_PIXEL)


                    cnvWParametros.Add(locLabel)
                Next
            Next

        Catch
            Call supTrataErro(Err, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Canvas height in scaled pixels: lines times 225 twips, divided by 15, rounded, then times
    ''' cnvWEscala; 4 lines give 60 times 2 = 120.
    ''' </summary>
    Public ReadOnly Property cnvWAltura As Single
        Get
            Return CInt(Val(msknrLinha.Text) * 225 / 15) * cnvWEscala
        End Get
    End Property

    ''' <summary>
    ''' Always 2, since 15 * 2 / 15 * 1 = 2.
    ''' </summary>
    Public ReadOnly Property cnvWEscala As Double
        Get
            Return (TWIPS_POR_PIXEL * 2) / 15 * 1
        End Get
    End Property

    ''' <summary>
    ''' Canvas width: columns times 120 twips plus 40, divided by 15, rounded, then times
    ''' cnvWEscala; 30 columns give (3600 + 40) / 15 = 242.67, rounded to 243, times 2 = 486.
    ''' </summary>
    Public ReadOnly Property cnvWLargura As Single
        Get
            Return CInt((Val(msknrColuna.Text) * 120 + 40) / 15) * cnvWEscala
        End Get
    End Property

End Class
