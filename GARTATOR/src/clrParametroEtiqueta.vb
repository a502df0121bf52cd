' Controller behind a label-layout form: it loads, edits, saves and deletes a ParametroEtiqueta
' record (label size, spacing, copies, printer and print type) along with its PosicaoCampoEtiqueta
' rows, which place catalog fields at row and column positions in twips. Leaving the code field
' drives the load: header values fill the controls, subMoveCampoBoletim rebuilds TabBoletim from
' CampoEtiqueta, and stored positions are appended to glfPosicaoCampo and then enriched from that
' catalog. Both arrays keep slot 0 as an empty placeholder, so real entries start at index 1,
' while the 0-based canvas list cnvWParametros holds item i-1 for position i. Field edits pass
' through the shared glbParametroCampo structure and a modal form. Saving copies canvas pixels
' back to twips when not on the desktop, validates, and rewrites the header and positions in one
' transaction.
Imports CM.Comum
Imports SULibrary
Imports VBLibrary
Imports [AS].Comum

Public Class clrParametroEtiqueta
    Inherits SUControlador

    ''' <summary>
    ''' Compared with glbParametroCampo.inOperacao after the field modal closes. That value decides
    ''' whether a field is removed from the layout or updated.
    ''' </summary>
    Friend Const CN_EXCLUI As String = "EXCLUI"
    Friend Const CN_NAO As String = "Não"
    Friend Const CN_SIM As String = "Sim"

    'Constantes de campos no Windows
    Private Const TWIPS_POR_PIXEL As Short = 15
    ''' <summary>
    ''' Font size given to every canvas label created or refreshed here.
    ''' </summary>
    Private Const FONTE_PADRAO As Single = 9.75

    ''' <summary>
    ''' Set in Form_Load and consumed by the first Form_Paint, so the form is cleared once, on its
    ''' first paint only.
    ''' </summary>
    Private glfPrimeiraVez As Boolean
    ''' <summary>
    ''' True only after mskcdRelatorio_Leave finds a header row for the typed code.
    ''' sbbButtonBar_Grava uses it to choose its paths: the code-collision check runs for new
    ''' records, and the old position rows are deleted for existing ones.
    ''' </summary>
    Private glfRegistroExiste As Boolean

    ''' <summary>
    ''' Slot 0 is a placeholder created by Redim6(…, 0, 0), so entries run from 1 to UBound. An
    ''' entry whose nrCampoBoletim is 0 has been excluded and is not saved.
    ''' </summary>
    Friend glfPosicaoCampo() As glbPosicaoCampo

    Public WithEvents cboTipoImpressao As SUControls.ISUComboBox
    Public WithEvents picPrincipal As SUControls.ISUSSTab
    Public WithEvents cboTipoImpressora As SUControls.ISUComboBox
    Public WithEvents panPagina1 As SUControls.ISUPictureBox
    Public WithEvents panPagina2 As SUControls.ISUPictureBox
    Public WithEvents picEscalaH As SUControls.ISUPictureBox
    Public WithEvents picEscalaV As SUControls.ISUPictureBox
    Public WithEvents picBordaGeral As SUControls.ISUPictureBox
    Public WithEvents picBordaEscalaH As SUControls.ISUPictureBox
    Public WithEvents picBordaEscalaV As SUControls.ISUPictureBox
    Public WithEvents picBordaEtiqueta As SUControls.ISUPictureBox
    Public WithEvents picEtiqueta As SUControls.ISUPictureBox
    Public WithEvents lblnmCampo As SUControls.ISULabel
    Public WithEvents mskcdRelatorio As SUControls.ISUMask
    Public WithEvents sbbButtonBar As SUControls.ISUButtonBar
    Public WithEvents txtnmRelatorio As SUControls.ISUMask
    Public WithEvents msknrLinhaEtiqueta As SUControls.ISUMask
    Public WithEvents msknrColunaEtiqueta As SUControls.ISUMask
    Public WithEvents msknrOcorrEtiqueta As SUControls.ISUMask
    Public WithEvents msknrEtiquetaVertical As SUControls.ISUMask
    Public WithEvents msknrLinhaEntreEtiqueta As SUControls.ISUMask
    Public WithEvents msknrColunaEntreEtiqueta As SUControls.ISUMask
    Public WithEvents mskNumeroVias As SUControls.ISUMask
    Public WithEvents chkNotaFiscal As SUControls.ISUCheckBox

    Private Declare Function SetWindowPos Lib "user32" (ByVal hWnd As Integer, ByVal hwndinsertafter As Short, ByVal x As Short, ByVal y As Short, ByVal cx As Short, ByVal cy As Short, ByVal wFlags As Short) As Short

    Public Sub New(ByVal parForm As SUControls.ISUForm)
        MyBase.New(parForm)
    End Sub

    ''' <summary>
    ''' Canvas items used outside the desktop environment. Item k-1 corresponds to
    ''' glfPosicaoCampo(k), and every method that indexes both depends on that alignment.
    ''' </summary>
    Public ReadOnly Property cnvWParametros As New List(Of CanvasLabelModel)

    ''' <summary>
    ''' Canvas height in pixels, from the number of lines at 225 twips per line, then scaled. For 4
    ''' lines: 4 × 225 / 15 = 60, times 2 gives 120.
    ''' </summary>
    Public ReadOnly Property cnvWAltura As Single
        Get
            Return CInt(Val(msknrLinhaEtiqueta.Text) * 225 / TWIPS_POR_PIXEL) * cnvWEscala
        End Get
    End Property

    ''' <summary>
    ''' Fixed scale of 2, applied to the canvas area height and width and to the repeated-label
    ''' height (16 × 2 = 32).
    ''' </summary>
    Public ReadOnly Property cnvWEscala As Double
        Get
            Return 2
        End Get
    End Property

    Public ReadOnly Property cnvWLargura As Single
        Get
            'Acrécimo 40 devido à largura variável da picEtiqueta, pois ela muda de acordo com o nr. de Máscaras criadas de modo que seja sempre 5 pixels
            'menor do que a borda, que em qualquer caso tem 3060 Twips
            Return CInt((Val(msknrColunaEtiqueta.Text) * 120 + 40) / TWIPS_POR_PIXEL) * cnvWEscala
        End Get
    End Property

    ''' <summary>
    ''' Checks only when supValidaCampo passes. An empty print type sends the user back to the first
    ''' tab with a required-field message and refocuses the combo. Otherwise the form moves on to
    ''' the layout tab.
    ''' </summary>
    Public Sub cboTipoImpressao_Leave()
        If supValidaCampo(cboTipoImpressao) Then
            If String.IsNullOrEmpty(cboTipoImpressao.Text) Then
                picPrincipal.Tab = 0
                supSMsgBox("Campo com conteúdo obrigatório!", vbExclamation)
                supVoltaCampo(cboTipoImpressao)
                Exit Sub
            End If
            picPrincipal.Tab = 1
        End If
    End Sub

    ''' <summary>
    ''' Same required check as the print-type combo, except that a valid value does not change tab.
    ''' </summary>
    Public Sub cboTipoImpressora_Leave()
        If supValidaCampo(cboTipoImpressora) Then
            If String.IsNullOrEmpty(cboTipoImpressora.Text) Then
                picPrincipal.Tab = 0
                supSMsgBox("Campo com conteúdo obrigatório!", vbExclamation)
                supVoltaCampo(cboTipoImpressora)
            End If
        End If
    End Sub

    ''' <summary>
    ''' parIndex is the 1-based position index, so the matching canvas item is parIndex-1. The order
    ''' of steps matters: the shared structure is filled, the modal form edits it, then its results
    ''' are copied back into glfPosicaoCampo, and only then is the canvas item refreshed from that
    ''' entry.
    ''' </summary>
    Public Sub cnvWParametros_DblClick(ByVal parIndex As Integer)
        Dim vlAreaHeight As Short
        Dim vlLabelHeight As Short
        Dim vlNrLinha As Short
        Try

            Dim vlCampoEtiqueta As String
            ' The canvas text becomes the initial dsCampo passed to the field modal.
            vlCampoEtiqueta = cnvWParametros.Item(parIndex - 1).Text

            subParametroCampoPreparaVariaveis(parIndex, vlCampoEtiqueta)
            vlLabelHeight = cnvWParametros.Item(parIndex - 1).RepeatedLabelHeight
            ' Area height, label height and row are narrowed to Short here.
            ' subParametroCampoAbreForm passes them to the modal only when not on the desktop.
            vlAreaHeight = cnvWAltura
            vlNrLinha = cnvWParametros.Item(parIndex - 1).YPosition
            subParametroCampoAbreForm(vlLabelHeight, vlAreaHeight, vlNrLinha)
            subParametroCampoAtualizaVariaveis(parIndex)
            subParametroCampoAtualizaLabelsWeb(parIndex)

        Catch excErro As Exception
            supTrataErro(Err, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the field-picker modal and, when a field is chosen, appends a position entry and a
    ''' matching canvas item. Because both are appended together, the 0-based canvas index stays one
    ''' behind the position index.
    ''' </summary>
    Public Sub cnvWParametros_InsertClick()
        Dim vlIndexInclusao As Short
        Dim vlCaption As String = ""
        Dim vlIndexGrid As Integer

        Try
            Dim vlParametroCampo = supInicializaFormModal(Of frmParametroRelCadastroCampo, clrParametroRelCadastroCampo)()
            vlParametroCampo.Relatorio = "Q"
            supAbreFormModal(vlParametroCampo, "", True)
            ' If the picker closes without a selection, nothing is added to either collection.
            If Not vlParametroCampo.CampoSelecionado Then Exit Sub
            ' Computed before subIncluiCampo grows the array, so this equals the new last index.
            ' subIncluiCampo expects that value and mixes it with UBound lookups.
            vlIndexInclusao = VB6ArrayMethods.UBound6(glfPosicaoCampo, 1) + 1
            ' The grid row index is used directly as the TabBoletim index, so the picker's rows
            ' must line up with the catalog array.
            vlIndexGrid = vlParametroCampo.trgCampoBoletim.RowIndex
            subIncluiCampo(vlIndexInclusao, vlCaption, vlIndexGrid)

            Dim vlParametro As New CanvasLabelModel
            vlParametro.FontSize = FONTE_PADRAO
            vlParametro.LabelDescription = glfPosicaoCampo(vlIndexInclusao).dsLabelRelatorio
            vlParametro.NewItem = True
            vlParametro.RepeatedLabelHeight = 16 * cnvWEscala
            vlParametro.RepeatNumber = glfPosicaoCampo(vlIndexInclusao).nrRepeticoes
            vlParametro.Text = vlCaption
            ' subIncluiCampo always sets row and column to 0, so a new canvas item starts at the
            ' top-left corner, position (0, 0).
            vlParametro.XPosition = CInt(glfPosicaoCampo(vlIndexInclusao).nrColuna / TWIPS_POR_PIXEL)
            vlParametro.YPosition = CInt(glfPosicaoCampo(vlIndexInclusao).nrlinha / TWIPS_POR_PIXEL)
            cnvWParametros.Add(vlParametro)

        Catch excErro As Exception
            supTrataErro(Err, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Grows glfPosicaoCampo by one and fills the new entry from catalog row parIndexGrid.
    ''' parCaption is set to the preview text, which the caller uses as the canvas caption.
    ''' parIndexInclusao must equal the new upper bound, because some lines write through UBound and
    ''' others through the parameter.
    ''' </summary>
    Friend Sub subIncluiCampo(ByVal parIndexInclusao As Short, ByRef parCaption As String, ByVal parIndexGrid As Integer)
        Dim vlTipoCampo As String

        VB6ArrayMethods.RedimPreserve6(glfPosicaoCampo, 0, VB6ArrayMethods.UBound6(glfPosicaoCampo, 1) + 1)

        glfPosicaoCampo(VB6ArrayMethods.UBound6(glfPosicaoCampo, 1)).nrCampoBoletim = TabBoletim(parIndexGrid).nrCampoBoletim
        glfPosicaoCampo(VB6ArrayMethods.UBound6(glfPosicaoCampo, 1)).nmTabela = TabBoletim(parIndexGrid).nmTabela
        ' The default mask comes from the catalog type: "D" gets a date mask, "H" a time mask, and
        ' any other type "#". The numeric branch below can replace it.
        If TabBoletim(parIndexGrid).tpCampo = "D" Then
            glfPosicaoCampo(parIndexInclusao).inMascaraCampo = "DD/MM/YYYY"
        ElseIf TabBoletim(parIndexGrid).tpCampo = "H" Then
            glfPosicaoCampo(parIndexInclusao).inMascaraCampo = "HH:MM:SS"
        Else
            glfPosicaoCampo(parIndexInclusao).inMascaraCampo = "#"
        End If

        ' funImprimeDescricao asks the user only for catalog rows with idConsistencia "S". On yes,
        ' the field prints its description: 5 X's of size 5 for fields 7 and 10, and 30 X's of
        ' size 30 for all others.
        If funImprimeDescricao(parIndexGrid) Then
            If glfPosicaoCampo(parIndexInclusao).nrCampoBoletim = 7 Or _
               glfPosicaoCampo(parIndexInclusao).nrCampoBoletim = 10 Then
                parCaption = VB6Methods.String6(5, "X")
                glfPosicaoCampo(parIndexInclusao).inImprimeDescricao = True
                glfPosicaoCampo(parIndexInclusao).vlTamanhoCampo = 5
            Else
                parCaption = VB6Methods.String6(30, "X")
                glfPosicaoCampo(parIndexInclusao).inImprimeDescricao = True
                glfPosicaoCampo(parIndexInclusao).vlTamanhoCampo = 30
            End If


        ElseIf Not (glfPosicaoCampo(VB6ArrayMethods.UBound6(glfPosicaoCampo, 1)).nrCampoBoletim = 183) And _
               Not (glfPosicaoCampo(VB6ArrayMethods.UBound6(glfPosicaoCampo, 1)).nrCampoBoletim = 193) Then
            glfPosicaoCampo(parIndexInclusao).vlTamanhoCampo = TabBoletim(parIndexGrid).vlTamanhoCampo
            glfPosicaoCampo(parIndexInclusao).vlDecimaisCampo = TabBoletim(parIndexGrid).vlDecimaisCampo
            vlTipoCampo = TabBoletim(parIndexGrid).tpCampo
            Select Case vlTipoCampo
                Case "N"
                    ' The numeric mask gets one zero per decimal place. With 2 decimals it becomes
                    ' "#0.00", and with 0 decimals it stays "#0".
                    glfPosicaoCampo(parIndexInclusao).inMascaraCampo = "#0"
                    If glfPosicaoCampo(parIndexInclusao).vlDecimaisCampo > 0 Then
                        glfPosicaoCampo(parIndexInclusao).inMascaraCampo = glfPosicaoCampo(parIndexInclusao).inMascaraCampo & "." & VB6Methods.String6(glfPosicaoCampo(parIndexInclusao).vlDecimaisCampo, "0")
                    End If
                    parCaption = funFormataCampo(glfPosicaoCampo(parIndexInclusao).vlTamanhoCampo, glfPosicaoCampo(parIndexInclusao).vlDecimaisCampo, glfPosicaoCampo(parIndexInclusao).inMascaraCampo)
                Case "D"
                    parCaption = "DD/MM/AAAA"
                Case "H"
                    parCaption = "HH:MM:SS"
                Case Else
                    ' The "Conteúdo Informado" entry (9999) gets asterisks of its catalog size as
                    ' its caption, and the caption is stored as its content further down. Other
                    ' text fields get X's of their catalog size.
                    If glfPosicaoCampo(parIndexInclusao).nrCampoBoletim = 9999 Then
                        parCaption = VB6Methods.String6(TabBoletim(parIndexGrid).vlTamanhoCampo, "*")
                    Else
                        parCaption = VB6Methods.String6(TabBoletim(parIndexGrid).vlTamanhoCampo, "X")
                    End If
            End Select
            glfPosicaoCampo(parIndexInclusao).inImprimeDescricao = 0
            glfPosicaoCampo(parIndexInclusao).vlTamanhoCampo = TabBoletim(parIndexGrid).vlTamanhoCampo
        End If
        ' New entries always start at row 0, column 0. The canvas or the modal moves them later.
        glfPosicaoCampo(parIndexInclusao).nrlinha = 0
        glfPosicaoCampo(parIndexInclusao).nrColuna = 0
        glfPosicaoCampo(parIndexInclusao).dsLabelRelatorio = TabBoletim(parIndexGrid).dsLabelTela
        ' Only the 9999 entry keeps its caption as content. Every other entry stores a single
        ' space.
        glfPosicaoCampo(parIndexInclusao).dsConteudoInformado = If(glfPosicaoCampo(parIndexInclusao).nrCampoBoletim = 9999, parCaption, " ")
        glfPosicaoCampo(parIndexInclusao).tpCampo = TabBoletim(parIndexGrid).tpCampo
        glfPosicaoCampo(parIndexInclusao).dsIdentificacaoCampo = TabBoletim(parIndexGrid).dsIdentificacaoCampo
        glfPosicaoCampo(parIndexInclusao).idConsistencia = TabBoletim(parIndexGrid).idConsistencia
        glfPosicaoCampo(parIndexInclusao).idRepeticao = TabBoletim(parIndexGrid).idRepeticao
        ' Repeatable fields ("S") start with one repetition. For other fields nrRepeticoes is not
        ' set here.
        If glfPosicaoCampo(parIndexInclusao).idRepeticao = "S" Then glfPosicaoCampo(parIndexInclusao).nrRepeticoes = 1

    End Sub

    Public Sub Form_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short)
        supForm_KeyDown(KeyCode, Shift, Form)
    End Sub

    ''' <summary>
    ''' Resets both arrays to their empty state (slot 0 only) and fills the two combos with two
    ''' fixed entries each, selecting the first. The saved codes depend on this order: list index 0
    ''' is stored as 6 or 1, and index 1 as 8 or 2.
    ''' </summary>
    Public Sub Form_Load()
        Try


            supAtribuiPermissaoBotoes(Form)

            supCentralizaForm(Form)

            glfPrimeiraVez = True
            ReDim TabBoletim(0)
            VB6ArrayMethods.Redim6(glfPosicaoCampo, 0, 0)
            'Preenchimento do Combo de Tipo de Impressão
            cboTipoImpressao.AddItem("Um sexto", -1)
            cboTipoImpressao.AddItem("Um oitavo", -1)
            cboTipoImpressao.ListIndex = 0
            cboTipoImpressora.AddItem("Laser/Jato de Tinta", -1)
            cboTipoImpressora.AddItem("Matricial", -1)
            cboTipoImpressora.ListIndex = 0

        Catch excErro As Exception
            supTrataErro(Err, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Moving the mouse over the form hides lblnmCampo. The same one-line handler repeats for each
    ''' of the background pictures below.
    ''' </summary>
    Public Sub Form_MouseMove(ByRef Button As Short, ByRef Shift As Short, ByRef x As Single, ByRef Y As Single)
        lblnmCampo.Visible = False
    End Sub

    Public Sub Form_Paint()
        If glfPrimeiraVez Then
            glfPrimeiraVez = False
            supLimpaForm(Form)
        End If
    End Sub

    ''' <summary>
    ''' Opens the lookup for ParametroEtiqueta. If a code is chosen, it is written to the field,
    ''' glbItemSelect is reset, and a TAB keystroke moves focus on so that mskcdRelatorio_Leave runs
    ''' and loads the record.
    ''' </summary>
    Public Sub mskcdRelatorio_ButtonClick()
        glbSQL = "SELECT * FROM ParametroEtiqueta"
        funConsultaTabela(28, "", False)
        If glbItemSelect <> "" Then
            mskcdRelatorio.Text = glbItemSelect
            glbItemSelect = VB6VariantMethods.Null6
            SendKeys("{TAB}", False)
        End If
    End Sub

    ''' <summary>
    ''' When the code field is empty, suggests the next code as the last cdRelatorio in ascending
    ''' order plus one. If the last code is 12, the suggestion is 13. An empty table gives 1. If the
    ''' recordset cannot be opened, the field is left unchanged and not selected.
    ''' </summary>
    Public Sub mskcdRelatorio_Enter()
        Dim dbcRecordset As DAORecordset

        If String.IsNullOrEmpty(mskcdRelatorio.Text) Then
            If Not supCreateRecordset("SELECT * FROM ParametroEtiqueta ORDER BY cdRelatorio", 0, glbDatabase, glbDataBaseODBC, tpSomenteLeitura, glbPlataforma, dbcRecordset) Then Exit Sub
            If dbcRecordset.EOF Then
                mskcdRelatorio.Text = "1"
            Else
                dbcRecordset.MoveLast(0)
                mskcdRelatorio.Text = dbcRecordset("cdRelatorio").Value + 1
            End If
            dbcRecordset.Close()
        End If
        supSelecionaCampo(mskcdRelatorio)
    End Sub

    ''' <summary>
    ''' Central load step. It validates the code, reads the header into the controls if it exists,
    ''' rebuilds the field catalog, then appends the stored positions ordered by row and column. It
    ''' returns False on any failed validation or query, in which case the code field stays enabled.
    ''' </summary>
    Public Function mskcdRelatorio_Leave() As Boolean
        Dim dbcRecordset As DAORecordset
        Dim dbcPosicaoCampo As DAORecordset

        Try
            If Not supValidaCampo(mskcdRelatorio) Then Return False
            If Not supCampoPreenchido(mskcdRelatorio) Then Return False

            If Not supCreateRecordset("SELECT * FROM ParametroEtiqueta " & _
                                    "WHERE cdRelatorio = " & Val(mskcdRelatorio.Text), 0, glbDatabase, glbDataBaseODBC, tpSomenteLeitura, glbPlataforma, dbcRecordset) Then Return False

            glfRegistroExiste = False
            sbbButtonBar.Buttons("Grava").Enabled = supPermiteGravacao(Form, False, False)
            If dbcRecordset.RecordCount > 0 Then
                txtnmRelatorio.Text = dbcRecordset("nmRelatorio").Value
                msknrLinhaEtiqueta.Text = dbcRecordset("nrLinhaEtiqueta").Value
                msknrColunaEtiqueta.Text = dbcRecordset("nrColunaEtiqueta").Value
                msknrOcorrEtiqueta.Text = dbcRecordset("nrOcorrenciaEtiqueta").Value
                msknrEtiquetaVertical.Text = dbcRecordset("nrEtiquetaVertical").Value
                msknrLinhaEntreEtiqueta.Text = dbcRecordset("nrLinhaEntreEtiqueta").Value
                msknrColunaEntreEtiqueta.Text = dbcRecordset("nrColunaEntreEtiqueta").Value
                ' A null nrVias becomes 1 copy, and a null inNotaFiscal becomes unchecked.
                mskNumeroVias.Text = If(IsNull(dbcRecordset("nrVias")), 1, dbcRecordset("nrVias").Value)
                chkNotaFiscal.Value = If(CBool(If(IsNull(dbcRecordset("inNotaFiscal")), 0, dbcRecordset("inNotaFiscal").Value)), 1, 0)
                ' Once a record is loaded, the invoice checkbox is locked. Its value decides which
                ' catalog rows subMoveCampoBoletim loads just below.
                chkNotaFiscal.Enabled = False
                glfRegistroExiste = True
                sbbButtonBar.Buttons("Exclui").Enabled = supPermiteGravacao(Form, False, False)
                If IsNull(dbcRecordset("cdTipoImpressao")) Then
                    cboTipoImpressao.ListIndex = 0
                Else
                    ' Stored codes 0 and 6, as well as null, select the first print type. Any
                    ' other code selects the second. Saving writes 6 or 8.
                    Select Case Val(dbcRecordset("cdTipoImpressao").Value)
                        Case 0, 6
                            cboTipoImpressao.ListIndex = 0
                        Case Else
                            cboTipoImpressao.ListIndex = 1
                    End Select
                End If

                If IsNull(dbcRecordset("cdTipoImpressora")) Then
                    cboTipoImpressora.ListIndex = 0
                Else
                    ' Stored codes 0 and 1, as well as null, select the first printer type. Any
                    ' other code selects the second. Saving writes 1 or 2.
                    Select Case Val(dbcRecordset("cdTipoImpressora").Value)
                        Case 0, 1
                            cboTipoImpressora.ListIndex = 0
                        Case Else
                            cboTipoImpressora.ListIndex = 1
                    End Select
                End If

                glfRegistroExiste = True
                sbbButtonBar.Buttons("Exclui").Enabled = supPermiteGravacao(Form, False, False)
            End If

            dbcRecordset.Close()

            ' The catalog must be loaded before the positions, because subMontaTabPosicaoCampos
            ' copies labels, types and masks from TabBoletim by nrCampoBoletim. It runs for new
            ' codes too, so an empty layout can still pick fields.
            subMoveCampoBoletim()

            'Monta grid com posições dos campos do relatório
            If Not supCreateRecordset("SELECT * FROM PosicaoCampoEtiqueta " & _
                                  "Where (PosicaoCampoEtiqueta.cdRelatorio=" & Val(mskcdRelatorio.Text) & ") " & _
                                  "ORDER BY PosicaoCampoEtiqueta.nrLinha, PosicaoCampoEtiqueta.nrColuna", 0, glbDatabase, glbDataBaseODBC, tpSomenteLeitura, glbPlataforma, dbcPosicaoCampo) Then Return False

            If dbcPosicaoCampo.RecordCount > 0 Then
                While Not dbcPosicaoCampo.EOF
                    ' Each stored row is appended after the current upper bound. This works
                    ' because Limpa or Load has already reset the array to its placeholder.
                    VB6ArrayMethods.RedimPreserve6(glfPosicaoCampo, 0, VB6ArrayMethods.UBound6(glfPosicaoCampo, 1) + 1)
                    glfPosicaoCampo(VB6ArrayMethods.UBound6(glfPosicaoCampo, 1)).nrCampoBoletim = dbcPosicaoCampo("nrCampoBoletim").Value
                    glfPosicaoCampo(VB6ArrayMethods.UBound6(glfPosicaoCampo, 1)).nrlinha = dbcPosicaoCampo("nrlinha").Value
                    glfPosicaoCampo(VB6ArrayMethods.UBound6(glfPosicaoCampo, 1)).nrColuna = dbcPosicaoCampo("nrColuna").Value
                    glfPosicaoCampo(VB6ArrayMethods.UBound6(glfPosicaoCampo, 1)).dsConteudoInformado = dbcPosicaoCampo("dsConteudoInformado").Value
                    glfPosicaoCampo(VB6ArrayMethods.UBound6(glfPosicaoCampo, 1)).vlTamanhoCampo = dbcPosicaoCampo("vlTamanhoCampo").Value
                    glfPosicaoCampo(VB6ArrayMethods.UBound6(glfPosicaoCampo, 1)).vlDecimaisCampo = dbcPosicaoCampo("vlDecimaisCampo").Value
                    glfPosicaoCampo(VB6ArrayMethods.UBound6(glfPosicaoCampo, 1)).inImprimeDescricao = dbcPosicaoCampo("inImprimeDescricao").Value
                    glfPosicaoCampo(VB6ArrayMethods.UBound6(glfPosicaoCampo, 1)).inMascaraCampo = dbcPosicaoCampo("inMascaraCampo").Value
                    dbcPosicaoCampo.MoveNext()
                End While
                subMontaTabPosicaoCampos()
            End If
            dbcPosicaoCampo.Close()
            ' Locks the code after a successful load, so the rest of the editing applies to this
            ' one cdRelatorio until the form is cleared.
            mskcdRelatorio.Enabled = False
            sbbButtonBar.Buttons("Grava").Enabled = supPermiteGravacao(Form, False, False)
            supVoltaCampo(txtnmRelatorio)

            Return True


        Catch excErro As Exception
            ' Unlike the other handlers, errors here show a translated message and return False
            ' instead of going through supTrataErro.
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
            Return False
        End Try
    End Function

    Public Sub msknrColunaEntreEtiqueta_Enter()
        supSelecionaCampo(msknrColunaEntreEtiqueta)
    End Sub

    Public Sub msknrColunaEtiqueta_Enter()
        supSelecionaCampo(msknrColunaEtiqueta)
    End Sub

    ''' <summary>
    ''' Values over 250 columns are cut back to 250 with a warning, and focus returns to the field.
    ''' </summary>
    Public Sub msknrColunaEtiqueta_Leave()
        If supValidaCampo(msknrColunaEtiqueta) Then
            If supCampoPreenchido(msknrColunaEtiqueta) Then
                If Val(msknrColunaEtiqueta.Text) > 250 Then
                    supSMsgBox("O número máximo permitido de colunas é 250!", vbExclamation)
                    msknrColunaEtiqueta.Text = 250
                    supVoltaCampo(msknrColunaEtiqueta)
                End If
            End If
        End If
    End Sub

    Public Sub msknrEtiquetaVertical_Enter()
        supSelecionaCampo(msknrEtiquetaVertical)
    End Sub

    Public Sub msknrEtiquetaVertical_Leave()
        If supValidaCampo(msknrEtiquetaVertical) Then
            supCampoPreenchido(msknrEtiquetaVertical)
        End If
    End Sub

    Public Sub msknrLinhaEntreEtiqueta_Enter()
        supSelecionaCampo(msknrLinhaEntreEtiqueta)
    End Sub

    Public Sub msknrLinhaEtiqueta_Enter()
        supSelecionaCampo(msknrLinhaEtiqueta)
    End Sub

    ''' <summary>
    ''' Requires a report code first; without one, focus goes back to the code field. Values over 70
    ''' lines are cut back to 70 with a warning.
    ''' </summary>
    Public Sub msknrLinhaEtiqueta_Leave()
        If supValidaCampo(msknrLinhaEtiqueta) Then
            If String.IsNullOrEmpty(mskcdRelatorio.Text) Then
                supVoltaCampo(mskcdRelatorio)
                Exit Sub
            End If
            If supCampoPreenchido(msknrLinhaEtiqueta) Then
                If Val(msknrLinhaEtiqueta.Text) > 70 Then
                    supSMsgBox("O número máximo permitido de linhas é 70!", vbExclamation)
                    msknrLinhaEtiqueta.Text = 70
                    supVoltaCampo(msknrLinhaEtiqueta)
                End If
            End If
        End If
    End Sub

    Public Sub msknrOcorrEtiqueta_Enter()
        supSelecionaCampo(msknrOcorrEtiqueta)
    End Sub

    Public Sub msknrOcorrEtiqueta_Leave()
        If supValidaCampo(msknrOcorrEtiqueta) Then
            supCampoPreenchido(msknrOcorrEtiqueta)
        End If
    End Sub

    Public Sub mskNumeroVias_Enter()
        supSelecionaCampo(mskNumeroVias)
    End Sub

    ''' <summary>
    ''' An empty or zero number of copies becomes 1. The save code applies the same rule again when
    ''' it builds its SQL.
    ''' </summary>
    Public Sub mskNumeroVias_Leave()
        If supValidaCampo(mskNumeroVias) Then
            If String.IsNullOrEmpty(mskNumeroVias.Text) OrElse mskNumeroVias.Text = "0" Then
                mskNumeroVias.Text = "1"
            End If
        End If
    End Sub

    Public Sub panPagina2_MouseMove(ByRef Button As Short, ByRef Shift As Short, ByRef x As Single, ByRef Y As Single)
        lblnmCampo.Visible = False
    End Sub

    Public Sub picBordaEscalaH_Click()
        lblnmCampo.Visible = False
    End Sub

    Public Sub picBordaEscalaV_MouseMove(ByRef Button As Short, ByRef Shift As Short, ByRef x As Single, ByRef Y As Single)
        lblnmCampo.Visible = False
    End Sub

    Public Sub picBordaEtiqueta_MouseMove(ByRef Button As Short, ByRef Shift As Short, ByRef x As Single, ByRef Y As Single)
        lblnmCampo.Visible = False
    End Sub

    Public Sub picBordaGeral_MouseMove(ByRef Button As Short, ByRef Shift As Short, ByRef x As Single, ByRef Y As Single)
        lblnmCampo.Visible = False
    End Sub

    Public Sub picEtiqueta_MouseMove(ByRef Button As Short, ByRef Shift As Short, ByRef x As Single, ByRef Y As Single)
        lblnmCampo.Visible = False
    End Sub

    ''' <summary>
    ''' On entering the layout tab, empty label dimensions get defaults: 4 lines, 30 columns and 2
    ''' labels per row.
    ''' </summary>
    Public Sub picPrincipal_Click()
        Select Case picPrincipal.Tab
            Case 1
                msknrLinhaEtiqueta.Text = If(String.IsNullOrEmpty(msknrLinhaEtiqueta.Text), 4, msknrLinhaEtiqueta.Text)
                msknrColunaEtiqueta.Text = If(String.IsNullOrEmpty(msknrColunaEtiqueta.Text), 30, msknrColunaEtiqueta.Text)
                msknrOcorrEtiqueta.Text = If(String.IsNullOrEmpty(msknrOcorrEtiqueta.Text), 2, msknrOcorrEtiqueta.Text)
        End Select
    End Sub

    ''' <summary>
    ''' Deletion is refused while ParametrosGerais has key cdEtiquetaMaterial pointing at this code.
    ''' With no recordset argument, that query's result is read from glbSnapShot.
    ''' </summary>
    Public Sub sbbButtonBar_Exclui()
        Try

            If Not supPermiteExclusao(Form, False, True) Then Exit Sub

            If Not supCreateRecordset("SELECT * FROM ParametrosGerais WHERE  dsChave = 'cdEtiquetaMaterial' AND dsValor = '" & Val(mskcdRelatorio.Text) & "'", 0, glbDatabase, glbDataBaseODBC, tpSomenteLeitura, glbPlataforma) Then Exit Sub


            If Not glbSnapShot.EOF Then
                supSMsgBox("Etiqueta definida como padrão na customização do sistema, não poderá ser excluída!", vbExclamation)
                glbSnapShot.Close()
                Exit Sub
            Else
                glbSnapShot.Close()
            End If

            If Not supConfirmaExclusao() Then Exit Sub

            If Not supVerificaAutorizacao(sbbButtonBar.Menu, "Exclui") Then Exit Sub

            ' The log entry, the header delete and the positions delete share one transaction. The
            ' first failure rolls back all three, and the form is cleared only after a commit.
            supBeginTrans()

            If Not supLogAtualizacao(sbbButtonBar.Menu, "EXC PARAMETROETIQUETA-cdRelatorio:" & mskcdRelatorio.Text) Then
                supRollback()
                Exit Sub
            End If

            If Not supCreateRecordset("DELETE FROM ParametroEtiqueta " & _
                                    "WHERE cdRelatorio = " & Val(mskcdRelatorio.Text), 0, glbDatabase, glbDataBaseODBC, tpComando, glbPlataforma) Then supRollback() : Exit Sub

            If Not supCreateRecordset("DELETE from " & _
                                    "PosicaoCampoEtiqueta WHERE " & _
                                    " PosicaoCampoEtiqueta.cdRelatorio = " & Val(mskcdRelatorio.Text), 0, glbDatabase, glbDataBaseODBC, tpComando, glbPlataforma) Then supRollback() : Exit Sub

            supCommitTrans()
            supLimpaForm(Form)

        Catch excErro As Exception
            supTrataErro(Err, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Order of work: required fields, the width limit, web-to-desktop sync, the súmula rules,
    ''' authorization, then a transaction. Inside it, the table is locked, the code is reassigned if
    ''' needed, the header is updated or inserted, and all position rows are rewritten.
    ''' </summary>
    Public Sub sbbButtonBar_Grava()
        Dim vlComando As String
        Dim dbcRelatorio As DAORecordset
        Dim dbcChecaNumero As DAORecordset
        Dim vlMsgAlteraNumEtiqueta As String

        Try

            vlMsgAlteraNumEtiqueta = ""
            If Not supPermiteGravacao(Form, False, True) Then Exit Sub

            If Not supCampoPreenchido(txtnmRelatorio) Then Exit Sub

            If String.IsNullOrEmpty(cboTipoImpressora.Text) Then
                picPrincipal.Tab = 0
                supSMsgBox("Campo com conteúdo obrigatório!", vbExclamation)
                supVoltaCampo(cboTipoImpressora)
                Exit Sub
            End If
            If String.IsNullOrEmpty(cboTipoImpressao.Text) Then
                picPrincipal.Tab = 0
                supSMsgBox("Campo com conteúdo obrigatório!", vbExclamation)
                supVoltaCampo(cboTipoImpressao)
                Exit Sub
            End If

            ' The total width must fit 450 columns. For example, (30 + 2) × 4 = 128 passes, while
            ' (250 + 0) × 2 = 500 is rejected.
            If (Val(msknrColunaEtiqueta.Text) + Val(msknrColunaEntreEtiqueta.Text)) * Val(msknrOcorrEtiqueta.Text) > 450 Then
                supSMsgBox("O Resultado da fórmula:" & Chr(13) & _
                           "TOTAL DE COLUNAS = (NÚMERO DE COLUNAS + COLUNAS ENTRE ETIQUETAS) * NÚMERO DE ETIQUETAS NA LINHA " & Chr(13) & _
                           "  Não pode ser maior que 450. Ajuste os Valores!", vbExclamation)
                Exit Sub
            End If

            'caso esteja sendo executado a Versao WEB, então ela vai atualizar a matriz de campos da WEB para o Desktop
            If Not supAmbienteDesktop() Then
                ' Outside the desktop environment, positions and repetitions are taken from the
                ' canvas before any rule reads glfPosicaoCampo.
                subAtualizaCamposWeb()
            End If

            'Código inserido para verificar se existe sumula.
            Dim pula As Short = 0
            Dim linha As Integer = 0
            Dim coluna As Integer = 0
            ' Field 28 (the súmula, in the messages) may appear only once, and its row and column
            ' are remembered for the next check.
            For i As Integer = 1 To VB6ArrayMethods.UBound6(glfPosicaoCampo, 1)
                If glfPosicaoCampo(i).nrCampoBoletim = 28 Then
                    If pula = True Then
                        supSMsgBox("A súmula do processo deve constar somente uma vez na etiqueta!", vbExclamation)
                        Exit Sub
                    End If
                    pula = True
                    linha = glfPosicaoCampo(i).nrlinha
                    coluna = glfPosicaoCampo(i).nrColuna
                End If
            Next
            If pula = True Then
                ' Every other field must come before the súmula: it must be on an earlier row, or
                ' on the same row at a smaller column. With the súmula at row 300 and column 150,
                ' a field at (300, 100) passes, while one at (300, 150) or (450, 0) is rejected.
                For i As Integer = 1 To VB6ArrayMethods.UBound6(glfPosicaoCampo, 1)
                    If glfPosicaoCampo(i).nrCampoBoletim <> 28 Then
                        If glfPosicaoCampo(i).nrlinha > linha Then
                            supSMsgBox("A súmula do processo deve ser o último campo na etiqueta!", vbExclamation)
                            Exit Sub
                        ElseIf glfPosicaoCampo(i).nrlinha = linha AndAlso glfPosicaoCampo(i).nrColuna >= coluna Then
                            supSMsgBox("A súmula do processo deve ser o último campo na etiqueta!", vbExclamation)
                            Exit Sub
                        End If
                    End If
                Next
            End If

            vlMsgAlteraNumEtiqueta = ""

            'testando permissao do usuario se tem permissao para gravacao
            If Not supVerificaAutorizacao(sbbButtonBar.Menu, "Grava") Then Exit Sub

            supBeginTrans()

            ' If the call to funBloqueiaQualquerBanco for ParametroEtiqueta fails, the transaction
            ' is rolled back before anything is written.
            If Not funBloqueiaQualquerBanco(Nothing, "ParametroEtiqueta") Then supRollback() : Exit Sub

            'gravação para quando n esta criando um novo registro
            If Not glfRegistroExiste Then

                'caso não tenha registro na tabela n Passa no if
                vlComando = "Select * from ParametroEtiqueta where cdRelatorio = " & Val(mskcdRelatorio.Text)
                If Not supCreateRecordset(vlComando, 0, glbDatabase, glbDataBaseODBC, tpSomenteLeitura, glbPlataforma, dbcRelatorio) Then supRollback() : Exit Sub

                ' A new record whose code is already taken gets the last code plus one. If the
                ' user typed 13 and the last code is 14, the record is saved as 15. The notice is
                ' shown only after the commit.
                If Not dbcRelatorio.EOF Then
                    'caso já tenha outro numero como o mesmo codigo ele faz esta validação
                    vlComando = "Select cdRelatorio from ParametroEtiqueta order by cdRelatorio"
                    If Not supCreateRecordset(vlComando, 0, glbDatabase, glbDataBaseODBC, tpSomenteLeitura, glbPlataforma, dbcChecaNumero) Then supRollback() : dbcRelatorio.Close() : Exit Sub

                    If Not dbcChecaNumero.EOF Then

                        dbcChecaNumero.MoveLast(0)
                        If dbcChecaNumero("cdRelatorio").Value + 1 <> Val(mskcdRelatorio.Text) Then
                            mskcdRelatorio.Text = dbcChecaNumero("cdRelatorio").Value + 1
                            vlMsgAlteraNumEtiqueta = ("Novo código de etiqueta: " & mskcdRelatorio.Text)
                        End If
                    End If
                    dbcChecaNumero.Close()
                End If
                dbcRelatorio.Close()
            End If

            vlComando = "Select * from ParametroEtiqueta where cdRelatorio = " & Val(mskcdRelatorio.Text)
            If Not supCreateRecordset(vlComando, 0, glbDatabase, glbDataBaseODBC, tpSomenteLeitura, glbPlataforma, dbcRelatorio) Then supRollback() : Exit Sub

            'Caso já contém um registro então no banco de dados ele da um update
            If Not dbcRelatorio.EOF Then
                vlComando = "UPDATE ParametroEtiqueta SET "
                vlComando = vlComando & "nmRelatorio = """ & supDuplicaAspas(txtnmRelatorio.Text) & """"
                ' Empty fields get defaults: 4 lines, 30 columns, 4 labels per row, and 0 spacing.
                ' Zero copies and zero vertical labels are saved as 1.
                vlComando = vlComando & ", nrLinhaEtiqueta = " & If(String.IsNullOrEmpty(msknrLinhaEtiqueta.Text), 4, Val(msknrLinhaEtiqueta.Text))
                vlComando = vlComando & ", nrColunaEtiqueta = " & If(String.IsNullOrEmpty(msknrColunaEtiqueta.Text), 30, Val(msknrColunaEtiqueta.Text))
                vlComando = vlComando & ", nrOcorrenciaEtiqueta = " & If(String.IsNullOrEmpty(msknrOcorrEtiqueta.Text), 4, Val(msknrOcorrEtiqueta.Text))
                vlComando = vlComando & ", nrLinhaEntreEtiqueta = " & If(String.IsNullOrEmpty(msknrLinhaEntreEtiqueta.Text), 0, Val(msknrLinhaEntreEtiqueta.Text))
                vlComando = vlComando & ", nrColunaEntreEtiqueta = " & If(String.IsNullOrEmpty(msknrColunaEntreEtiqueta.Text), 0, Val(msknrColunaEntreEtiqueta.Text))
                vlComando = vlComando & ", nrVias = " & If(String.IsNullOrEmpty(mskNumeroVias.Text) Or Val(mskNumeroVias.Text) = 0, 1, Val(mskNumeroVias.Text))
                If cboTipoImpressora.ListIndex = 0 Then
                    vlComando = vlComando & ", cdTipoImpressora = " & 1
                Else
                    vlComando = vlComando & ", cdTipoImpressora = " & 2
                End If
                If cboTipoImpressao.ListIndex = 0 Then
                    vlComando = vlComando & ", cdTipoImpressao = " & 6
                Else
                    vlComando = vlComando & ", cdTipoImpressao = " & 8
                End If

                vlComando = vlComando & ", nrEtiquetaVertical = " & If(Val(msknrEtiquetaVertical.Text) = 0, 1, Val(msknrEtiquetaVertical.Text))
                ' Checked is stored as -1 and unchecked as 0. When reloading, CBool turns any
                ' nonzero value back into checked.
                vlComando = vlComando & ", inNotaFiscal = " & If(chkNotaFiscal.Value = CheckState.Checked, -1, 0)
                vlComando = vlComando & " WHERE "
                vlComando = vlComando & "cdRelatorio = " & Val(mskcdRelatorio.Text)

                If Not supCreateRecordset(vlComando, 0, glbDatabase, glbDataBaseODBC, tpComando, glbPlataforma) Then dbcRelatorio.Close() : supRollback() : Exit Sub

                If Not supLogAtualizacao(sbbButtonBar.Menu, "ALT PARAMETROETIQUETA-cdRelatorio:" & mskcdRelatorio.Text) Then
                    dbcRelatorio.Close()
                    supRollback()
                    Exit Sub
                End If
            Else
                'Caso ñ exista inseri no banco
                vlComando = "INSERT INTO ParametroEtiqueta ("
                vlComando = vlComando & "cdRelatorio, "
                vlComando = vlComando & "nmRelatorio, "
                vlComando = vlComando & "nrLinhaEtiqueta, "
                vlComando = vlComando & "nrColunaEtiqueta, "
                vlComando = vlComando & "nrOcorrenciaEtiqueta, "
                vlComando = vlComando & "nrLinhaEntreEtiqueta, "
                vlComando = vlComando & "nrColunaEntreEtiqueta, "
                vlComando = vlComando & "nrVias, "
                vlComando = vlComando & "cdTipoImpressora, "
                vlComando = vlComando & "cdTipoImpressao, "
                vlComando = vlComando & "nrEtiquetaVertical, "
                vlComando = vlComando & "inNotaFiscal) "
                vlComando = vlComando & "VALUES ("
                vlComando = vlComando & Val(mskcdRelatorio.Text)
                vlComando = vlComando & ", """ & supDuplicaAspas(txtnmRelatorio.Text) & """"
                vlComando = vlComando & ", " & If(String.IsNullOrEmpty(msknrLinhaEtiqueta.Text), 4, Val(msknrLinhaEtiqueta.Text))
                vlComando = vlComando & ", " & If(String.IsNullOrEmpty(msknrColunaEtiqueta.Text), 30, Val(msknrColunaEtiqueta.Text))
                vlComando = vlComando & ", " & If(String.IsNullOrEmpty(msknrOcorrEtiqueta.Text), 4, Val(msknrOcorrEtiqueta.Text))
                vlComando = vlComando & ", " & If(String.IsNullOrEmpty(msknrLinhaEntreEtiqueta.Text), 0, Val(msknrLinhaEntreEtiqueta.Text))
                vlComando = vlComando & ", " & If(String.IsNullOrEmpty(msknrColunaEntreEtiqueta.Text), 0, Val(msknrColunaEntreEtiqueta.Text))
                vlComando = vlComando & ", " & If(String.IsNullOrEmpty(mskNumeroVias.Text) Or Val(mskNumeroVias.Text) = 0, 1, Val(mskNumeroVias.Text))
                If cboTipoImpressora.ListIndex = 0 Then
                    vlComando = vlComando & ", " & 1
                Else
                    vlComando = vlComando & ", " & 2
                End If
                If cboTipoImpressao.ListIndex = 0 Then
                    vlComando = vlComando & ", " & 6
                Else
                    vlComando = vlComando & ", " & 8
                End If
                vlComando = vlComando & ", " & If(Val(msknrEtiquetaVertical.Text) = 0, 1, Val(msknrEtiquetaVertical.Text))
                vlComando = vlComando & ", " & If(chkNotaFiscal.Value = CheckState.Checked, -1, 0)
                vlComando = vlComando & ")"

                If Not supCreateRecordset(vlComando, 0, glbDatabase, glbDataBaseODBC, tpComando, glbPlataforma) Then dbcRelatorio.Close() : supRollback() : Exit Sub

                If Not supLogAtualizacao(sbbButtonBar.Menu, "INC PARAMETROETIQUETA-cdRelatorio:" & mskcdRelatorio.Text) Then
                    dbcRelatorio.Close()
                    supRollback()
                    Exit Sub
                End If
            End If

            dbcRelatorio.Close()

            'limpado o grid qd igual ñ precisar fazer replace
            If glfRegistroExiste Then
                vlComando = "DELETE FROM PosicaoCampoEtiqueta "
                vlComando = vlComando & "Where cdRelatorio = " & Val(mskcdRelatorio.Text)
                If Not supCreateRecordset(vlComando, 0, glbDatabase, glbDataBaseODBC, tpComando, glbPlataforma) Then supRollback() : Exit Sub
            End If

            For i As Integer = 1 To VB6ArrayMethods.UBound6(glfPosicaoCampo, 1)
                ' Entries excluded through the field modal have nrCampoBoletim 0 and are skipped,
                ' so they disappear from the saved layout.
                If glfPosicaoCampo(i).nrCampoBoletim > 0 Then
                    vlComando = "INSERT INTO PosicaoCampoEtiqueta ("
                    vlComando = vlComando & "cdRelatorio, "
                    vlComando = vlComando & "nrCampoBoletim, "
                    vlComando = vlComando & "nrLinha, "
                    vlComando = vlComando & "nrColuna, "
                    vlComando = vlComando & "dsConteudoInformado, "
                    vlComando = vlComando & "vlTamanhoCampo, "
                    vlComando = vlComando & "vlDecimaisCampo, "
                    vlComando = vlComando & "inImprimeDescricao, "
                    vlComando = vlComando & "inMascaraCampo) "
                    vlComando = vlComando & "VALUES ("
                    vlComando = vlComando & Val(mskcdRelatorio.Text)
                    vlComando = vlComando & ", " & glfPosicaoCampo(i).nrCampoBoletim
                    vlComando = vlComando & ", " & glfPosicaoCampo(i).nrlinha
                    vlComando = vlComando & ", " & glfPosicaoCampo(i).nrColuna
                    ' An empty content value is saved as a single space.
                    vlComando = vlComando & ", """ & supDuplicaAspas(If(glfPosicaoCampo(i).dsConteudoInformado = "", " ", glfPosicaoCampo(i).dsConteudoInformado)) & """"
                    ' Size and decimals pass through supConverteNumeroFormatoAmericano before they
                    ' are placed in the SQL text.
                    vlComando = vlComando & ", " & supConverteNumeroFormatoAmericano(glfPosicaoCampo(i).vlTamanhoCampo)
                    vlComando = vlComando & ", " & supConverteNumeroFormatoAmericano(glfPosicaoCampo(i).vlDecimaisCampo)
                    vlComando = vlComando & ", " & glfPosicaoCampo(i).inImprimeDescricao
                    vlComando = vlComando & ", """ & supDuplicaAspas(glfPosicaoCampo(i).inMascaraCampo) & """"
                    vlComando = vlComando & ")"
                    If Not supCreateRecordset(vlComando, 0, glbDatabase, glbDataBaseODBC, tpComando, glbPlataforma) Then supRollback() : Exit Sub
                End If
            Next i
            supCommitTrans()
            If vlMsgAlteraNumEtiqueta <> "" Then
                supSMsgBox(vlMsgAlteraNumEtiqueta, vbInformation)
            End If

            supLimpaForm(Form)

        Catch excErro As Exception
            supTrataErro(Err, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the form to its initial state. The catalog and positions go back to placeholder-only
    ''' arrays, the invoice checkbox is unlocked, the save and delete buttons are disabled, and the
    ''' code field is enabled and focused.
    ''' </summary>
    Public Sub sbbButtonBar_Limpa()
        Try

            chkNotaFiscal.Value = CheckState.Unchecked
            chkNotaFiscal.Enabled = True
            ReDim TabBoletim(0)
            VB6ArrayMethods.Redim6(glfPosicaoCampo, 0, 0)
            mskcdRelatorio.Clear()
            txtnmRelatorio.Clear()
            msknrLinhaEtiqueta.Clear()
            msknrColunaEtiqueta.Clear()
            msknrOcorrEtiqueta.Clear()
            msknrLinhaEntreEtiqueta.Clear()
            msknrColunaEntreEtiqueta.Clear()
            mskNumeroVias.Clear()
            msknrEtiquetaVertical.Clear()
            cboTipoImpressao.ListIndex = 0
            cboTipoImpressora.ListIndex = 0
            sbbButtonBar.Buttons("Grava").Enabled = False
            sbbButtonBar.Buttons("Exclui").Enabled = False
            lblnmCampo.Visible = False

            'atribui a variavel para mandar imprimir q significa que é relatório
            glbParametro = "Q"

            If Not supAmbienteDesktop() Then
                ' The canvas list exists only outside the desktop, so it is cleared only there.
                cnvWParametros.Clear()
            End If
            picPrincipal.Tab = 0
            mskcdRelatorio.Enabled = True
            supVoltaCampo(mskcdRelatorio)

        Catch excErro As Exception
            supTrataErro(Err, Nothing)
        End Try
    End Sub

    Public Sub txtnmRelatorio_Leave()
        If supValidaCampo(txtnmRelatorio) Then
            supCampoPreenchido(txtnmRelatorio)
        End If
    End Sub

    ''' <summary>
    ''' Asks the user only when the catalog row has idConsistencia "S". Every other row returns
    ''' False without a prompt.
    ''' </summary>
    Friend Function funImprimeDescricao(ByVal parIndex As Short) As Boolean
        Dim vlBoletim As glbBoletim

        vlBoletim = TabBoletim(parIndex)
        If vlBoletim.idConsistencia = "S" Then
            If supFMsgBox(String.Format("Deseja imprimir a descrição do campo {0}?", vlBoletim.dsLabelTela), vbYesNo + vbQuestion, 0) = vbYes Then
                Return True
            Else
                Return False
            End If
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Builds the preview caption for a position. A numeric field that prints its description shows
    ''' X's of its size. Numeric fields 183 and 193 show a fixed pattern. Other numeric fields use
    ''' funFormataCampo with size, decimals and mask. Dates and times show their masks, the 9999
    ''' entry shows its entered content, and everything else shows X's.
    ''' </summary>
    Friend Function funObtemCaptionCanvas(ByRef parPosicaoCampo As glbPosicaoCampo, ByVal parBoletim As glbBoletim) As String
        Dim vlTipoCampo As String

        vlTipoCampo = parBoletim.tpCampo
        Select Case vlTipoCampo
            Case "N"
                If Not parPosicaoCampo.inImprimeDescricao Then
                    If parPosicaoCampo.nrCampoBoletim = 183 Or _
                        parPosicaoCampo.nrCampoBoletim = 193 Then
                        funObtemCaptionCanvas = "99:99 99:99 99:99 99:99"
                    Else
                        funObtemCaptionCanvas = funFormataCampo(parPosicaoCampo.vlTamanhoCampo, parPosicaoCampo.vlDecimaisCampo, parPosicaoCampo.inMascaraCampo)
                    End If
                Else
                    funObtemCaptionCanvas = VB6Methods.String6(parPosicaoCampo.vlTamanhoCampo, "X")
                End If
            Case "D"
                funObtemCaptionCanvas = "DD/MM/AAAA"
            Case "H"
                funObtemCaptionCanvas = "HH:MM:SS"
            Case Else
                If parPosicaoCampo.nrCampoBoletim = 9999 Then
                    funObtemCaptionCanvas = parPosicaoCampo.dsConteudoInformado
                Else
                    funObtemCaptionCanvas = VB6Methods.String6(parPosicaoCampo.vlTamanhoCampo, "X")
                End If
        End Select
    End Function

    ''' <summary>
    ''' Copies the layout back from canvas items to position entries. Canvas item i-1 is written
    ''' into glfPosicaoCampo(i), and pixels become twips, so X 20 becomes column 300. Deleted canvas
    ''' items keep their place, which keeps the indexes aligned.
    ''' </summary>
    Private Sub subAtualizaCamposWeb()
        Try
            Dim vlCampos = cnvWParametros.Count
            For i As Integer = 1 To vlCampos
                glfPosicaoCampo(i).nrColuna = CInt(cnvWParametros(i - 1).XPosition * TWIPS_POR_PIXEL)
                glfPosicaoCampo(i).nrlinha = CInt(cnvWParametros(i - 1).YPosition * TWIPS_POR_PIXEL)
                glfPosicaoCampo(i).nrRepeticoes = cnvWParametros(i - 1).RepeatNumber

            Next i

        Catch excErro As Exception
            supTrataErro(Err, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Fills each loaded position with catalog metadata from the TabBoletim entries that share its
    ''' nrCampoBoletim. Slot 0 is skipped by Skip(1), and if several entries match, the last one
    ''' wins.
    ''' </summary>
    Private Sub subMontaTabPosicaoCampos()
        Dim vlInd As Integer
        Dim vlItemEtiqueta As Integer


        For vlItemEtiqueta = 1 To VB6ArrayMethods.UBound6(glfPosicaoCampo, 1)
            Dim vlPosicao As glbPosicaoCampo = glfPosicaoCampo(vlItemEtiqueta)
            For Each vlItem In TabBoletim.Skip(1).Where(Function(x) x.nrCampoBoletim = vlPosicao.nrCampoBoletim)

                glfPosicaoCampo(vlItemEtiqueta).nmTabela = vlItem.nmTabela
                glfPosicaoCampo(vlItemEtiqueta).dsLabelRelatorio = vlItem.dsLabelTela
                glfPosicaoCampo(vlItemEtiqueta).idConsistencia = vlItem.idConsistencia
                glfPosicaoCampo(vlItemEtiqueta).idRepeticao = vlItem.idRepeticao
                glfPosicaoCampo(vlItemEtiqueta).dsIdentificacaoCampo = vlItem.dsIdentificacaoCampo
                glfPosicaoCampo(vlItemEtiqueta).tpCampo = vlItem.tpCampo
                Select Case vlItem.tpCampo
                    Case "N"
                        ' Numeric positions saved without a mask get "#0" plus one zero per
                        ' decimal place. With 3 decimals this gives "#0.000".
                        If IsNull(glfPosicaoCampo(vlItemEtiqueta).inMascaraCampo) Or Trim(glfPosicaoCampo(vlItemEtiqueta).inMascaraCampo) = "" Then
                            'caso não exista mascara cria uma
                            glfPosicaoCampo(vlItemEtiqueta).inMascaraCampo = "#0"
                            If glfPosicaoCampo(vlItemEtiqueta).vlDecimaisCampo > 0 Then
                                glfPosicaoCampo(vlItemEtiqueta).inMascaraCampo = glfPosicaoCampo(vlItemEtiqueta).inMascaraCampo & "." & VB6Methods.String6(glfPosicaoCampo(vlItemEtiqueta).vlDecimaisCampo, "0")
                            End If
                        End If
                End Select
            Next vlItem
        Next vlItemEtiqueta
        ' Outside the desktop, the canvas is rebuilt from the enriched positions so its items line
        ' up with the array.
        If Not supAmbienteDesktop() Then
            subPreparaLayoutCanvasWeb()
        End If
    End Sub

    ''' <summary>
    ''' Appends one catalog entry for each valid CampoEtiqueta row to TabBoletim. This assumes the
    ''' array has been reset, otherwise entries would be duplicated. A row with any required column
    ''' null is reported by number and skipped.
    ''' </summary>
    Private Sub subMoveCampoBoletim()
        Dim dbcRecordset As DAORecordset
        Dim vlMensagem As String

        glbSQL = "SELECT CampoEtiqueta.* "
        glbSQL = glbSQL & "FROM CampoEtiqueta  "
        ' Unchecked invoice mode excludes the listed invoice and supplier fields and sets
        ' glbSoNota to False. When checked, every row is read and glbSoNota is left as it was.
        If chkNotaFiscal.Value = 0 Then
            glbSQL = glbSQL & " WHERE dsIdentificacaoCampo NOT IN "
            glbSQL = glbSQL & "('nrSerie', 'vlTotalMaterial', 'vlCustoItem', 'qtdeComprada', 'dtEmissao', 'nrNota', 'nmFantasia', 'nmFornecedor', 'cdFornecedor', 'NomeCliente')"
            glbSoNota = False
        End If
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, tpSomenteLeitura, glbPlataforma, dbcRecordset) Then Exit Sub
        If dbcRecordset.RecordCount > 0 Then
            While Not dbcRecordset.EOF
                vlMensagem = ""
                If IsNull(dbcRecordset("dsLabelTela")) Then vlMensagem = vlMensagem & ", Label tela"
                If IsNull(dbcRecordset("dsLabelRelatorio")) Then vlMensagem = vlMensagem & ", Label relatório"
                If IsNull(dbcRecordset("tpCampo")) Then vlMensagem = vlMensagem & ", Tipo de campo"
                If IsNull(dbcRecordset("vlTamanhoCampo")) Then vlMensagem = vlMensagem & ", Tamanho do campo"
                If IsNull(dbcRecordset("vlDecimaisCampo")) Then vlMensagem = vlMensagem & ", Quantidade de decimais"
                If IsNull(dbcRecordset("idConsistencia")) Then vlMensagem = vlMensagem & ", Consistência de campo"
                If IsNull(dbcRecordset("dsIdentificacaoCampo")) Then vlMensagem = vlMensagem & ", Identificação do campo inexistente"
                If vlMensagem <> "" Then
                    supSMsgBox("Parâmetro(s) do campo " & dbcRecordset("nrCampoBoletim").Value & " com valores inválidos em: " & vlMensagem, vbExclamation)

                Else
                    ReDim Preserve TabBoletim(0 To VB6ArrayMethods.UBound6(TabBoletim, 1) + 1)
                    TabBoletim(VB6ArrayMethods.UBound6(TabBoletim, 1)).nrCampoBoletim = dbcRecordset("nrCampoBoletim").Value
                    TabBoletim(VB6ArrayMethods.UBound6(TabBoletim, 1)).dsLabelTela = dbcRecordset("dsLabelTela").Value
                    TabBoletim(VB6ArrayMethods.UBound6(TabBoletim, 1)).tpCampo = dbcRecordset("tpCampo").Value
                    TabBoletim(VB6ArrayMethods.UBound6(TabBoletim, 1)).vlTamanhoCampo = dbcRecordset("vlTamanhoCampo").Value
                    TabBoletim(VB6ArrayMethods.UBound6(TabBoletim, 1)).vlDecimaisCampo = dbcRecordset("vlDecimaisCampo").Value
                    TabBoletim(VB6ArrayMethods.UBound6(TabBoletim, 1)).idConsistencia = dbcRecordset("idConsistencia").Value
                    TabBoletim(VB6ArrayMethods.UBound6(TabBoletim, 1)).dsIdentificacaoCampo = dbcRecordset("dsIdentificacaoCampo").Value
                End If
                dbcRecordset.MoveNext()
            End While
        End If
        dbcRecordset.Close()

        ' After the loop, the "Conteúdo Informado" entry (9999) is always appended, with type "A",
        ' size 30 and no repetition. It exists even when the query fails to add rows, but not when
        ' the recordset cannot be opened.
        ReDim Preserve TabBoletim(0 To VB6ArrayMethods.UBound6(TabBoletim, 1) + 1)
        'inclui um campo normal com mascara = "X" para gerar o conteudo informado
        TabBoletim(VB6ArrayMethods.UBound6(TabBoletim, 1)).nrCampoBoletim = 9999
        TabBoletim(VB6ArrayMethods.UBound6(TabBoletim, 1)).dsLabelTela = "Conteúdo Informado"
        TabBoletim(VB6ArrayMethods.UBound6(TabBoletim, 1)).tpCampo = "A"
        TabBoletim(VB6ArrayMethods.UBound6(TabBoletim, 1)).vlTamanhoCampo = 30
        TabBoletim(VB6ArrayMethods.UBound6(TabBoletim, 1)).vlDecimaisCampo = 0
        TabBoletim(VB6ArrayMethods.UBound6(TabBoletim, 1)).idConsistencia = "N"
        TabBoletim(VB6ArrayMethods.UBound6(TabBoletim, 1)).dsIdentificacaoCampo = "CampoBoletim.dsConteudoInformado"
        TabBoletim(VB6ArrayMethods.UBound6(TabBoletim, 1)).idRepeticao = "N"
    End Sub

    ''' <summary>
    ''' Opens the field modal. Outside the desktop it first passes the canvas area height, the label
    ''' height and the field's row. On the desktop nothing extra is set.
    ''' </summary>
    Friend Sub subParametroCampoAbreForm(ByVal parLabelHeight As Short, ByVal parAreaHeight As Short, ByVal parNrLinha As Short)
        Dim vlParCampo As clrParametroCampo

        vlParCampo = supInicializaFormModal(Of frmParametroCampo, clrParametroCampo)()
        If supAmbienteDesktop() Then
        Else
            vlParCampo.glfWAreaHeight = parAreaHeight
            vlParCampo.glfWLabelHeight = parLabelHeight
            vlParCampo.glfWNrLinha = parNrLinha
        End If
        supAbreFormModal(vlParCampo, "", True)
    End Sub

    ''' <summary>
    ''' When the field was excluded, the canvas item is marked Deleted and moved to (0, 0) rather
    ''' than removed, so later items keep their indexes. Otherwise font, repetitions and caption are
    ''' refreshed from the first catalog entry with the same number.
    ''' </summary>
    Private Sub subParametroCampoAtualizaLabelsWeb(ByVal parIndex As Integer)
        If glbParametroCampo.inOperacao = CN_EXCLUI Then
            cnvWParametros.Item(parIndex - 1).Deleted = True
            cnvWParametros.Item(parIndex - 1).YPosition = 0
            cnvWParametros.Item(parIndex - 1).XPosition = 0
        Else
            For Each vlItem In TabBoletim.Skip(1).Where(Function(x) x.nrCampoBoletim = glfPosicaoCampo(parIndex).nrCampoBoletim)
                cnvWParametros.Item(parIndex - 1).FontSize = FONTE_PADRAO
                cnvWParametros.Item(parIndex - 1).RepeatNumber = glfPosicaoCampo(parIndex).nrRepeticoes
                'atualiza o caption do parametro com um valor de máscara ou não
                cnvWParametros.Item(parIndex - 1).Text = funObtemCaptionCanvas(glfPosicaoCampo(parIndex), vlItem)
                Exit For
            Next
        End If
    End Sub

    ''' <summary>
    ''' Copies the modal's results back into the position entry. On exclusion, the field number,
    ''' row, column and repetitions are zeroed, which makes the save code skip the entry.
    ''' </summary>
    Friend Sub subParametroCampoAtualizaVariaveis(ByVal parIndex As Integer)
        If glbParametroCampo.inOperacao = CN_EXCLUI Then
            glfPosicaoCampo(parIndex).nrCampoBoletim = 0
            glfPosicaoCampo(parIndex).nrlinha = 0
            glfPosicaoCampo(parIndex).nrColuna = 0
            glfPosicaoCampo(parIndex).nrRepeticoes = 0
        Else
            glfPosicaoCampo(parIndex).nrRepeticoes = glbParametroCampo.nrRepeticoes
            glfPosicaoCampo(parIndex).vlTamanhoCampo = glbParametroCampo.vlTamanhoCampo
            glfPosicaoCampo(parIndex).dsConteudoInformado = glbParametroCampo.dsCampo
            glfPosicaoCampo(parIndex).inMascaraCampo = glbParametroCampo.inMascaraCampo
        End If
    End Sub

    ''' <summary>
    ''' Loads the shared glbParametroCampo from position parIndex before the modal opens. inOperacao
    ''' is reset to empty so that an exclusion left over from an earlier edit is not applied to this
    ''' one.
    ''' </summary>
    Friend Sub subParametroCampoPreparaVariaveis(ByVal parIndex As Integer, ByVal parCaption As String)
        glbControl = lblnmCampo
        glbParametroCampo.inOperacao = ""
        glbParametroCampo.nmTabela = glfPosicaoCampo(parIndex).nmTabela
        glbParametroCampo.nrCampoBoletim = glfPosicaoCampo(parIndex).nrCampoBoletim
        glbParametroCampo.dsCabecalho = glfPosicaoCampo(parIndex).dsLabelRelatorio
        glbParametroCampo.dsCampo = parCaption
        glbParametroCampo.vlTamanhoCampo = glfPosicaoCampo(parIndex).vlTamanhoCampo
        glbParametroCampo.idConsistencia = glfPosicaoCampo(parIndex).idConsistencia
        glbParametroCampo.vlDecimaisCampo = glfPosicaoCampo(parIndex).vlDecimaisCampo
        glbParametroCampo.inImprimeDescricao = glfPosicaoCampo(parIndex).inImprimeDescricao
        glbParametroCampo.inMascaraCampo = glfPosicaoCampo(parIndex).inMascaraCampo
        glbParametroCampo.tpCampo = glfPosicaoCampo(parIndex).tpCampo
        glbParametroCampo.idRepeticao = glfPosicaoCampo(parIndex).idRepeticao
        glbParametroCampo.nrRepeticoes = glfPosicaoCampo(parIndex).nrRepeticoes
    End Sub

    Private Sub subPreparaLayoutCanvasWeb()
        Try
            cnvWParametros.Clear()
            ' The canvas is rebuilt from scratch: one item per stored position, captioned from the
            ' first matching catalog entry when there is one. Twips become pixels by dividing by 15.
            For Each vlItemEtiqueta In glfPosicaoCampo.Skip(1)
                Dim labelDesktop As New CanvasLabelModel
                labelDesktop.FontSize = FONTE_PADRAO
                labelDesktop.LabelDescription = vlItemEtiqueta.dsLabelRelatorio
                labelDesktop.RepeatedLabelHeight = 16 * cnvWEscala
                labelDesktop.RepeatNumber = vlItemEtiqueta.nrRepeticoes
                labelDesktop.Text = VB6Methods.String6(vlItemEtiqueta.vlTamanhoCampo, "X")
                For Each vlItem In TabBoletim.Skip(1).Where(Function(x) x.nrCampoBoletim = vlItemEtiqueta.nrCampoBoletim)
                    'atualiza o caption do parametro com um valor de máscara ou não
                    labelDesktop.Text = funObtemCaptionCanvas(vlItemEtiqueta, vlItem)
                    Exit For
                Next
                ' Stored twips become pixels. For example, column 1500 and row 300 give X 100 and
                ' Y 20.
                labelDesktop.XPosition = CInt(vlItemEtiqueta.nrColuna / TWIPS_POR_PIXEL)
                labelDesktop.YPosition = CInt(vlItemEtiqueta.nrlinha / TWIPS_POR_PIXEL)
                cnvWParametros.Add(labelDesktop)
            Next

        Catch excErro As Exception
            supTrataErro(Err, Nothing)
        End Try
    End Sub

End Class
