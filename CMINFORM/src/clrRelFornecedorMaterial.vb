' Drives a supplier-by-material report screen. Three check boxes choose the material kinds, and
' two optional fields give either one product code or a reduced class code. Two option buttons
' choose the ordering. Printing builds a query joining MaterialFornecedor to Produto (plus a
' classification table when a class is given), opens it forward-only and writes a fixed-width text
' report grouped by material. The Leave handlers validate a typed code, show its description and
' then lock the filter controls, so the print uses exactly those values. locCdClassificacao
' carries a synthetic classification prefix from class validation into the query, and Limpa
' restores the defaults.
Imports SUControls
Imports SULibrary
Imports [AS].Comum
Imports CM.Comum
Imports VBLibrary

''' <summary>
''' Event handlers are public Subs named after a control and its event, and the controls are reached
''' through the ISU interface properties below.
''' </summary>
Public Class clrRelFornecedorMaterial
    Inherits SUControlador

    '*************************** Variáveis ****************************
    Private locCabecalho As String = ""
    ''' <summary>
    ''' Non-empty only after a synthetic classification was validated; the print then filters by a
    ''' cdClassificacao prefix instead of an exact cdClasseReduzido.
    ''' </summary>
    Private locCdClassificacao As String = ""
    ''' <summary>
    ''' Makes Form_Paint clear the form on the first paint only.
    ''' </summary>
    Private locPrimeiraVez As Boolean = True

    '*************************** Property Procedures ******************
    Public Property chkTipoProduto0 As ISUCheckBox
    Public Property chkTipoProduto1 As ISUCheckBox
    Public Property chkTipoProduto2 As ISUCheckBox
    ''' <summary>
    ''' Alternative filters; when both have text, the print uses the product code and ignores the
    ''' class.
    ''' </summary>
    Public Property mskcdClasseReduzido As ISUMask
    Public Property mskcdProduto As ISUMask
    Public Property sbbButtonBar As ISUButtonBar
    Public Property optMaterialNumerico As ISUOptionButton
    Public Property lbldsClassificacao As ISULabel
    Public Property lbldaProduto As ISULabel
    Public Property optMaterialAlfabetico As ISUOptionButton

    '*************************** Métodos Públicos *********************

    Public Sub chkTipoProduto0_Click()
        chkTipoProdutoClick(chkTipoProduto0)
    End Sub

    Public Sub chkTipoProduto1_Click()
        chkTipoProdutoClick(chkTipoProduto1)
    End Sub

    Public Sub chkTipoProduto2_Click()
        chkTipoProdutoClick(chkTipoProduto2)
    End Sub

    ''' <summary>
    ''' Counts the checked kinds so the code fields are editable only when at most one kind is
    ''' checked. Lookups and validation use a single kind, the first checked one. Example: boxes 0
    ''' and 2 checked gives a count of 2, so both fields are disabled.
    ''' </summary>
    Private Sub chkTipoProdutoClick(chkTipoProduto As ISUCheckBox)

        Try

            Dim vlTotalChecked As Integer = 0


            If chkTipoProduto0.Value = 1 Then

                vlTotalChecked += 1
            End If

            If chkTipoProduto1.Value = 1 Then

                vlTotalChecked += 1
            End If

            If chkTipoProduto2.Value = 1 Then

                vlTotalChecked += 1
            End If


            ' A count of 0 also re-enables the fields, because only more than one checked box
            ' disables them.
            If vlTotalChecked > 1 Then

                mskcdClasseReduzido.Enabled = False
                mskcdProduto.Enabled = False

            Else

                mskcdClasseReduzido.Enabled = True
                mskcdProduto.Enabled = True
            End If

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    ''' <summary>
    ''' The lookup table depends on the first checked kind, tried in the order 0, 1, 2; the chosen
    ''' value is then read from glbItemSelect.
    ''' </summary>
    Public Sub mskcdClasseReduzido_ButtonClick()

        Try

            If chkTipoProduto0.Value = 1 Then

                funConsultaTabela(6, "", False)

            ElseIf chkTipoProduto1.Value = 1 Then

                funConsultaTabela(39, "", False)

            ElseIf chkTipoProduto2.Value = 1 Then

                funConsultaTabela(40, "", False)
            End If

            ' Sending TAB moves focus off the field so mskcdClasseReduzido_Leave validates the
            ' picked code.
            If glbItemSelect <> "" Then

                mskcdClasseReduzido.Text = glbItemSelect
                SendKeys("{TAB}", False)
            End If

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    ''' <summary>
    ''' Same pattern as the class lookup, but with product tables for each kind.
    ''' </summary>
    Public Sub mskcdProduto_ButtonClick()

        Try

            If chkTipoProduto0.Value = 1 Then

                funConsultaTabela(12, "", False)

            ElseIf chkTipoProduto1.Value = 1 Then

                funConsultaTabela(41, "", False)

            ElseIf chkTipoProduto2.Value = 1 Then

                funConsultaTabela(42, "", False)
            End If

            ' Sending TAB moves focus off the field so mskcdProduto_Leave runs its checks on the
            ' picked product.
            If glbItemSelect <> "" Then

                mskcdProduto.Text = glbItemSelect
                SendKeys("{TAB}", False)
            End If


        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    ''' <summary>
    ''' Builds the query in three numbered slots (SELECT, FROM, WHERE), where AddSQLS appends text
    ''' to a slot. It runs the query, prints through the report routines and then resets the form.
    ''' </summary>
    Public Sub sbbButtonBar_Imprime()

        Dim snpMaterialFornecedor As DAORecordset

        Try

            Dim vlStrTpMaterial As String = ""

            ' With no kind checked, the first kind is forced on so the tpMaterial condition built
            ' below is never an empty "AND ()".
            If (chkTipoProduto0.Value = 0 And chkTipoProduto1.Value = 0 And chkTipoProduto2.Value = 0) Then

                chkTipoProduto0.Value = 1
                chkTipoProduto1.Value = 0
                chkTipoProduto2.Value = 0
            End If

            InicializaSQL(3)
            AddSQLS(1, "SELECT MaterialFornecedor.*, Produto.tpMaterial")
            AddSQLS(2, "FROM MaterialFornecedor, Produto")
            AddSQLS(3, "WHERE MaterialFornecedor.cdMaterial = Produto.cdMaterial")

            ' CLng on non-numeric text raises an error, which the Catch below reports.
            If mskcdProduto.Text <> "" Then

                AddSQLS(3, "AND MaterialFornecedor.cdMaterial = " & CLng(mskcdProduto.Text))

            ElseIf mskcdClasseReduzido.Text <> "" Then

                ' Each checked kind adds its own classification table to FROM and a join to WHERE.
                ' The class field is editable only with one kind checked, so normally only one
                ' block runs.
                If chkTipoProduto0.Value = 1 Then

                    AddSQLS(2, ", Classificacao")
                    glbSQL = "AND Classificacao.cdClasseReduzido = Produto.cdClasseReduzido"

                    ' For a synthetic class, the masked code is stripped and its quotes doubled,
                    ' then matched as a prefix with the trailing * wildcard.
                    If locCdClassificacao <> "" Then

                        glbSQL = glbSQL & " AND Classificacao.cdClassificacao LIKE '" & Replace(supTiraMascara(locCdClassificacao), "'", "''") & "*' "

                    Else

                        glbSQL = glbSQL & " AND Classificacao.cdClasseReduzido = " & CLng(mskcdClasseReduzido.Text)
                    End If

                    AddSQLS(3, glbSQL)
                End If

                If chkTipoProduto1.Value = 1 Then

                    AddSQLS(2, ", Classificacao_Bens")
                    glbSQL = "AND Classificacao_Bens.cdClasseReduzido = Produto.cdClasseReduzido "

                    If locCdClassificacao <> "" Then

                        glbSQL = glbSQL & " AND Classificacao_Bens.cdClassificacao LIKE '" & Replace(supTiraMascara(locCdClassificacao), "'", "''") & "*' "

                    Else

                        glbSQL = glbSQL & " AND Classificacao_Bens.cdClasseReduzido = " & CLng(mskcdClasseReduzido.Text)
                    End If

                    AddSQLS(3, glbSQL)
                End If

                If chkTipoProduto2.Value = 1 Then

                    AddSQLS(2, ", Classificacao_Obras")
                    glbSQL = "AND Classificacao_Obras.cdClasseReduzido = Produto.cdClasseReduzido"

                    If locCdClassificacao <> "" Then

                        glbSQL = glbSQL & " AND Classificacao_Obras.cdClassificacao LIKE '" & Replace(supTiraMascara(locCdClassificacao), "'", "''") & "*' "

                    Else

                        glbSQL = glbSQL & " AND Classificacao_Obras.cdClasseReduzido = " & CLng(mskcdClasseReduzido.Text)
                    End If

                    AddSQLS(3, glbSQL)
                End If

            Else

                ' Used when neither code was given, so every material of the chosen kinds is
                ' listed for suppliers with a positive code.
                AddSQLS(3, "AND MaterialFornecedor.cdFornecedor > 0")
            End If

            ' Builds an OR list of kinds. With boxes 0 and 2 checked it yields "Produto.tpMaterial
            ' = 1 OR Produto.tpMaterial = 3". The list is appended in parentheses after
            ' RetornaSQL, so it binds as one group.
            vlStrTpMaterial = ""
            If chkTipoProduto0.Value = 1 Then

                If vlStrTpMaterial <> "" Then vlStrTpMaterial = vlStrTpMaterial & " OR "

                vlStrTpMaterial = vlStrTpMaterial & " Produto.tpMaterial = 1"

            End If

            If chkTipoProduto1.Value = 1 Then

                If vlStrTpMaterial <> "" Then vlStrTpMaterial = vlStrTpMaterial & " OR "

                vlStrTpMaterial = vlStrTpMaterial & " Produto.tpMaterial = 2"

            End If

            If chkTipoProduto2.Value = 1 Then

                If vlStrTpMaterial <> "" Then vlStrTpMaterial = vlStrTpMaterial & " OR "

                vlStrTpMaterial = vlStrTpMaterial & " Produto.tpMaterial = 3"

            End If

            glbSQL = RetornaSQL()

            glbSQL = glbSQL & " AND (" & vlStrTpMaterial & ")"

            ' Both orderings keep all rows of one cdMaterial together, which the header grouping
            ' in subMontaRelatorioMaterialFornecedor relies on.
            If optMaterialNumerico.Value = True Then

                glbSQL = glbSQL & " ORDER BY MaterialFornecedor.cdMaterial "

            Else

                glbSQL = glbSQL & " ORDER BY Produto.daMaterial, MaterialFornecedor.cdMaterial "
            End If

            ' If the recordset cannot be opened the print simply stops here.
            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenForwardOnly, glbPlataforma, snpMaterialFornecedor) Then Exit Sub

            ' An empty result shows a message, closes the recordset and clears the form, and no
            ' report is started.
            If snpMaterialFornecedor.EOF Then

                supSMsgBox("Não existem dados para imprimir !", vbExclamation)
                snpMaterialFornecedor.Close()

                supLimpaForm(Form)
                Exit Sub
            End If

            ' If the report cannot be started, the recordset opened above is closed before
            ' leaving.
            If supInicializaRelatorio(27, locCabecalho, Nothing) = False Then
                snpMaterialFornecedor.Close()
                Exit Sub
            End If

            ' On its normal path the routine closes the recordset itself.
            subMontaRelatorioMaterialFornecedor(snpMaterialFornecedor)

            supFinalizaRelatorio(Nothing)

            sbbButtonBar_Limpa()


        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    ''' <summary>
    ''' Restores the default filters, unlocks the controls and returns focus to the first kind box.
    ''' </summary>
    Public Sub sbbButtonBar_Limpa()

        Try

            subInicializaCampos()
            supVoltaCampo(chkTipoProduto0)

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try


    End Sub

    ''' <summary>
    ''' Prepares the form's look and button permissions and builds the report header once.
    ''' </summary>
    Public Sub Form_Load()

        Try

            supTornaLabelTransparente(Form)

            supCentralizaForm(Form)

            supAtribuiPermissaoBotoes(Form)

            locCabecalho = "<@" & glbGenericas.NomeCliente & "@>"

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    ''' <summary>
    ''' Clears the form on its first paint only.
    ''' </summary>
    Public Sub Form_Paint()

        Try

            If locPrimeiraVez = True Then

                locPrimeiraVez = False

                supLimpaForm(Form)
            End If

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    ''' <summary>
    ''' Validates the reduced class for the first checked kind. The lookup string holds a flag
    ''' letter, then the code up to the first space, then the description. Example: "S1.01
    ''' Papelaria" has its space at position 6, so locCdClassificacao gets Mid(...,2,4) = "1.01" and
    ''' the caption gets the last 15-6 = 9 characters, "Papelaria".
    ''' </summary>
    Public Sub mskcdClasseReduzido_Leave()
        Dim vlStrRetorno As String = ""

        Try

            If supValidaCampo(mskcdClasseReduzido) = False Then Exit Sub

            ' An empty field needs no validation and leaves the other controls as they are.
            If String.IsNullOrEmpty(mskcdClasseReduzido.Text) Then Exit Sub

            lbldsClassificacao.Caption = ""

            If mskcdClasseReduzido.Text <> "" Then

                If chkTipoProduto0.Value = 1 Then

                    vlStrRetorno = funProcuraClassificacao_CM(CInt(mskcdClasseReduzido.Text))

                ElseIf chkTipoProduto1.Value = 1 Then

                    vlStrRetorno = funProcuraClassificacaoBens(CInt(mskcdClasseReduzido.Text))

                ElseIf chkTipoProduto2.Value = 1 Then

                    vlStrRetorno = funProcuraClassificacaoObras(CInt(mskcdClasseReduzido.Text))
                End If

                ' When the class is not found, focus goes back to the field and the filter
                ' controls stay unlocked.
                If vlStrRetorno = "" Then

                    supSMsgBox("Classificação não cadastrada!", vbExclamation)
                    supVoltaCampo(mskcdClasseReduzido)
                    Exit Sub
                End If

                If Left(vlStrRetorno, 1) = "S" Then

                    'Sintética
                    locCdClassificacao = Mid(vlStrRetorno, 2, InStr(vlStrRetorno, " ") - 2)
                    lbldsClassificacao.Caption = Right(vlStrRetorno, VB6Methods.Len6(vlStrRetorno) - InStr(vlStrRetorno, " "))
                Else

                    'Analítica
                    locCdClassificacao = ""
                    lbldsClassificacao.Caption = Right(vlStrRetorno, VB6Methods.Len6(vlStrRetorno) - InStr(vlStrRetorno, " "))
                End If
            End If

            ' Locks the kind and code controls and clears the product, so only this class reaches
            ' the print until Limpa runs.
            mskcdProduto.Enabled = False
            mskcdClasseReduzido.Enabled = False
            chkTipoProduto0.Enabled = False
            chkTipoProduto1.Enabled = False
            chkTipoProduto2.Enabled = False

            mskcdProduto.Clear()
            lbldaProduto.Caption = ""

            sbbButtonBar.Buttons.Item("Imprime").Enabled = True

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    ''' <summary>
    ''' Validates the product against the first checked kind; vlIntTpMaterial stays 0 if no box is
    ''' checked.
    ''' </summary>
    Public Sub mskcdProduto_Leave()
        Dim vlIntTpMaterial As Short

        Try

            If supValidaCampo(mskcdProduto) = False Then Exit Sub

            If String.IsNullOrEmpty(mskcdProduto.Text) Then Exit Sub

            If chkTipoProduto0.Value = 1 Then

                vlIntTpMaterial = 1

            ElseIf chkTipoProduto1.Value = 1 Then

                vlIntTpMaterial = 2

            ElseIf chkTipoProduto2.Value = 1 Then

                vlIntTpMaterial = 3
            End If

            lbldaProduto.Caption = funProcuraDaProduto(CInt(mskcdProduto.Text), vlIntTpMaterial, 0)

            ' An empty description means the product was not found.
            If lbldaProduto.Caption = "" Then

                supSMsgBox("Produto não cadastrado.", vbExclamation)
                supVoltaCampo(mskcdProduto)
                Exit Sub
            End If

            ' A product that exists but has a different tpMaterial is rejected, so the print's
            ' kind filter cannot drop it silently.
            If funProcuraTpMaterial(mskcdProduto.Text) <> vlIntTpMaterial Then

                supSMsgBox("Produto não é do tipo selecionado.", vbExclamation)
                supVoltaCampo(mskcdProduto)
                Exit Sub
            End If

            ' Same locking as after class validation, but here the class field and its description
            ' are cleared.
            mskcdProduto.Enabled = False
            mskcdClasseReduzido.Enabled = False
            chkTipoProduto0.Enabled = False
            chkTipoProduto1.Enabled = False
            chkTipoProduto2.Enabled = False

            mskcdClasseReduzido.Clear()
            lbldsClassificacao.Caption = ""

            sbbButtonBar.Buttons.Item("Imprime").Enabled = True


        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    '*************************** Métodos Privados *********************
    Private Sub subInicializaCampos()

        Try

            ' Defaults are the first kind checked, numeric order, empty codes and all controls
            ' enabled.
            mskcdProduto.Clear()
            lbldaProduto.Caption = ""
            mskcdClasseReduzido.Clear()
            lbldsClassificacao.Caption = ""
            locCdClassificacao = ""
            optMaterialNumerico.Value = True
            optMaterialAlfabetico.Value = False
            chkTipoProduto0.Value = 1
            chkTipoProduto1.Value = 0
            chkTipoProduto2.Value = 0
            sbbButtonBar.Buttons.Item("Imprime").Enabled = True

            mskcdProduto.Enabled = True
            mskcdClasseReduzido.Enabled = True
            optMaterialNumerico.Enabled = True
            optMaterialAlfabetico.Enabled = True
            chkTipoProduto0.Enabled = True
            chkTipoProduto1.Enabled = True
            chkTipoProduto2.Enabled = True

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    ''' <summary>
    ''' Walks the recordset in query order and prints a header line each time cdMaterial changes,
    ''' then one line per supplier with last-purchase data fetched per supplier and material. The
    ''' report ends with a count of distinct materials.
    ''' </summary>
    Public Sub subMontaRelatorioMaterialFornecedor(snpParametro As DAORecordset)
        '*************************** Arquivo Tempo/Posição *********************
        'Campo                         Tamanho  Posição       Tipo
        'FORNECEDOR                        39   1             FIXO
        'NOTA/SERIE                        15   40            FIXO
        'ULTIMA COMPRA                     10   55            FIXO
        'QUANTIDADE                        19   65            FIXO
        'VALOR                             19   84            FIXO
        'CUSTO MEDIO                       17   103           FIXO
        'TOTAL = 119
        '*************************** Arquivo Tempo/Posição *********************

        Dim vlStrLinha As String = ""
        Dim vlStrTitulos As String = ""
        ' Holds the material code of the previous header, used to detect when a new material group
        ' starts.
        Dim vlIntCont As Integer

        ' Fixed-length strings pad with spaces or truncate to their width, which keeps the text
        ' columns aligned.
        Dim vlStrFornecedor As New VB6FixedString(39)
        Dim vlStrNotaUltimaCompra As New VB6FixedString(15)
        Dim vlStrUltimaCompra As New VB6FixedString(10)
        Dim vlStrQtdeUltimaCompra As String = ""
        Dim vlStrValorUltimaCompra As String = ""
        Dim vlStrCustoUltimaCompra As String = ""

        Dim vlStrProduto As New VB6FixedString(40)

        Try

            vlStrTitulos = "FORNECEDOR                                 NOTA/SÉRIE        ÚLTIMA COMPRA        QUANTIDADE          VALOR      CUSTO MÉDIO"

            snpParametro.MoveFirst()

            Dim vlDblTotalProdutos As Double = 0

            Do While snpParametro.EOF = False

                ' Cancelling stops the listing, but the total line is still printed for the rows
                ' already processed.
                If glbRelatorioCancelado = True Then Exit Do

                If snpParametro.Item("cdMaterial").Value <> vlIntCont Then

                    ' Counts materials, not supplier rows, because it only advances on a code
                    ' change.
                    vlDblTotalProdutos += 1

                    vlStrProduto.Value = snpParametro.Item("cdMaterial").Value & " - " & funProcuraDaProduto(snpParametro.Item("cdMaterial").Value, snpParametro.Item("tpMaterial").Value, 0)

                    vlStrLinha = VB6Methods.String6(2, " ")

                    Select Case snpParametro.Item("tpMaterial").Value

                        Case 1

                            vlStrLinha = vlStrLinha & "Material de Consumo"

                        Case 2

                            vlStrLinha = vlStrLinha & "Bens Patrimoniais"

                        Case Else

                            vlStrLinha = vlStrLinha & "Obras e Serviços"

                    End Select

                    vlStrLinha = vlStrLinha & " " & vlStrProduto.Value

                    vlStrTitulos = "FORNECEDOR                                 NOTA/SÉRIE        ÚLTIMA COMPRA        QUANTIDADE              VALOR      CUSTO MÉDIO"

                    ' After a page break the column titles are printed again before the next
                    ' material header.
                    If glbSaltouPagina Then supImprimeLinha(vlStrTitulos, "<N>")

                    supImprimeLinha("")
                    supImprimeLinha(vlStrLinha, "<N>")
                    supImprimeLinha("")


                    vlIntCont = snpParametro.Item("cdMaterial").Value

                End If

                vlStrFornecedor.Value = snpParametro.Item("cdFornecedor").Value & " - " & funProcuranmFantasia(snpParametro.Item("cdFornecedor").Value)

                vlStrNotaUltimaCompra.Value = funProcuraNotaUltimaCompra(snpParametro.Item("cdFornecedor").Value, snpParametro.Item("cdMaterial").Value)

                vlStrUltimaCompra.Value = funProcuraUltimaCompra(snpParametro.Item("cdFornecedor").Value, snpParametro.Item("cdMaterial").Value)

                ' Numeric columns are right-aligned by padding to their width. Example: "1,234.50"
                ' has 8 characters, so 19 - 8 = 11 spaces go before it in the VALOR column.
                vlStrQtdeUltimaCompra = VB6Methods.Format6(funProcuraQtdeUltimaCompra(snpParametro.Item("cdFornecedor").Value, snpParametro.Item("cdMaterial").Value), glbMascaraQtdeMaterial.Mascara, 0, 0)

                vlStrValorUltimaCompra = VB6Methods.Format6(funProcuraValorUltimaCompra(snpParametro.Item("cdFornecedor").Value, snpParametro.Item("cdMaterial").Value), "#,##0.00", 0, 0)

                vlStrCustoUltimaCompra = VB6Methods.Format6(funProcuraCustoUltimaCompra(snpParametro.Item("cdFornecedor").Value, snpParametro.Item("cdMaterial").Value), "#,##0.0000", 0, 0)

                vlStrLinha = VB6Methods.String6(2, " ")

                vlStrLinha = vlStrLinha & vlStrFornecedor.Value

                vlStrLinha = vlStrLinha & VB6Methods.String6(1, " ")

                vlStrLinha = vlStrLinha & vlStrNotaUltimaCompra.Value

                vlStrLinha = vlStrLinha & VB6Methods.String6(6, " ")

                vlStrLinha = vlStrLinha & vlStrUltimaCompra.Value

                ' The column widths are 19, 19 and 17 for quantity, value and average cost,
                ' matching the title spacing.
                vlStrLinha = vlStrLinha & VB6Methods.String6(19 - VB6Methods.Len6(vlStrQtdeUltimaCompra), " ")

                vlStrLinha = vlStrLinha & vlStrQtdeUltimaCompra

                vlStrLinha = vlStrLinha & VB6Methods.String6(19 - VB6Methods.Len6(vlStrValorUltimaCompra), " ")

                vlStrLinha = vlStrLinha & vlStrValorUltimaCompra

                vlStrLinha = vlStrLinha & VB6Methods.String6(17 - VB6Methods.Len6(vlStrCustoUltimaCompra), " ")

                vlStrLinha = vlStrLinha & vlStrCustoUltimaCompra

                vlStrTitulos = "FORNECEDOR                                 NOTA/SÉRIE        ÚLTIMA COMPRA        QUANTIDADE              VALOR      CUSTO MÉDIO"

                ' Repeats the titles after a page break so each page starts with them.
                If glbSaltouPagina Then

                    supImprimeLinha(vlStrTitulos, "<N>")

                    supImprimeLinha("")
                End If

                supImprimeLinha(vlStrLinha)

                snpParametro.MoveNext()

            Loop

            supImprimeLinha("")
            ' The count comes from vlDblTotalProdutos, the number of distinct materials seen.
            supImprimeLinha(" Total de produtos listados: " & CStr(vlDblTotalProdutos), "<N>")

            ' The recordset is closed here only when the loop finishes without an error.
            snpParametro.Close()

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    '*************************** Construtor ***************************
    Public Sub New(parForm As ISUForm)
        ' Hands the form to SUControlador.
        MyBase.New(parForm)

    End Sub

End Class
