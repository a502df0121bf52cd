' Prints a product report from the Produto table joined to Classificacao_Obras, limited to
' tpMaterial 3 and filtered by product code, classification and blocked status. The lookup buttons
' fill the code fields, and each field's Leave handler checks the code. Leaving the classification
' field also decides whether printing matches one exact reduced code or every classification under
' a prefix. Printing builds the query in the shared glbSql, walks the rows, and prints
' classification headings, detail columns and, if chosen, each product's locations. Form_Load and
' the first Form_Paint work together so the form is cleared only once.
Option Explicit On
Imports Torravo.CM.modRotinas
Imports SULibrary.modSULIB
Imports SULibrary.modSUSQL
Imports SULibrary.modSUPRINT
Imports [AS].Comum.modXLIB
Imports [AS].Comum.modPROCURA
Imports SUControls
Imports VBLibrary.VBRUN
Imports VBLibrary
Public Class clrRelatorioObras
    Inherits SULibrary.SUControlador
#Region "Declarações das variáveis do form"

    Public Property mskcdClasseReduzido As ISUMask
    Public Property mskcdProduto As ISUMask
    Public Property optProdutoNumerico As ISUOptionButton
    Public Property optProdutoAlfabetico As ISUOptionButton
    Public Property chkClasse As ISUCheckBox
    Public Property chkLocal As ISUCheckBox
    Public Property sbbButtonBar As ISUButtonBar
    Public Property chkNaoBloqueados As ISUCheckBox
    Public Property chkBloqueados As ISUCheckBox
    Public Property lbldsClassificacao As ISULabel
    Public Property lbldaProduto As ISULabel

#End Region

    ''' <summary>
    ''' Set in Form_Load and cleared by the first Form_Paint. A Short holding True stores -1, so the
    ''' False comparison in Form_Paint still works.
    ''' </summary>
    Private locPrimeiraVez As Short
    Private locLinha As String = ""
    ''' <summary>
    ''' Set by mskcdClasseReduzido_Leave. When True, printing filters by a cdClassificacao prefix
    ''' instead of the exact reduced code. It is only read while the classification field has text.
    ''' </summary>
    Private locLike As Short
    Private locClassificacao As String = ""
    ''' <summary>
    ''' Code of the last classification whose heading was printed. It detects the change to a new
    ''' group and is reset before each print.
    ''' </summary>
    Private locQuebraClasse As String = ""
    Private locClasse As String = ""
    Private locContador As Short
    Private snpProduto As DAORecordset
    Private snpClassificacao As DAORecordset
    Private snpProdutoOrgao As DAORecordset
    Const locLinhaOrgao As String = "         ÓRGAO(S) AUTORIZADOS A REQUISITAREM O PRODUTO"

    Public Sub New(ByVal parForm As ISUForm)
        MyBase.New(parForm)
    End Sub

    ''' <summary>
    ''' Opens lookup 40. A non-empty glbItemSelect means an item was picked. Sending TAB moves focus
    ''' off the field so its Leave check runs on the chosen code.
    ''' </summary>
    Public Sub mskcdClasseReduzido_ButtonClick()

        Try

            Call funConsultaTabela(40, "", False)
            If glbItemSelect <> "" Then
                mskcdClasseReduzido.Text = CStr(glbItemSelect)
                SendKeys("{TAB}", False)
            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try
    End Sub

    ''' <summary>
    ''' Same flow as the classification lookup, using lookup 42 for the product field.
    ''' </summary>
    Public Sub mskcdProduto_ButtonClick()

        Try


            Call funConsultaTabela(42, "", False)
            If glbItemSelect <> "" Then
                mskcdProduto.Text = CStr(glbItemSelect)
                SendKeys("{TAB}", False)
            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try
    End Sub

    ''' <summary>
    ''' Builds the query from the filters, prints the report, then resets the form. Cleanup runs
    ''' through the Finaliza_Relatorio label.
    ''' </summary>
    Public Sub sbbButtonBar_Imprime()

        On Error GoTo Trata_Erro
        'TRATAMENTO DE BLOQUEADO.
        If chkBloqueados.Value = 0 And chkNaoBloqueados.Value = 0 Then
            chkBloqueados.Value = 1
            chkNaoBloqueados.Value = 1
        End If

        'MONTANDO A SQL.
        glbSql = "SELECT Produto.*, cdClassificacao, inNatureza, nrNivel FROM Produto "
        glbSql = glbSql & " INNER JOIN Classificacao_Obras ON Produto.cdClasseReduzido = "
        glbSql = glbSql & " Classificacao_Obras.cdClasseReduzido WHERE cdMaterial > 0"
        glbSql = glbSql & " AND tpMaterial = 3"

        ' Val reads leading digits, so "12a" becomes 12 and text with no digits becomes 0.
        If mskcdProduto.Text <> "" Then glbSql = glbSql & " AND Produto.cdMaterial = " & CLng(Val(mskcdProduto.Text))
        If mskcdClasseReduzido.Text <> "" Then
            ' For a classification stored with inNatureza "S", a stored code "0102" produces LIKE
            ' '0102*', matching that code and every code under it. The * is the Jet wildcard, and
            ' quotes are doubled to keep the literal valid.
            If locLike = False Then
                glbSql = glbSql & " AND Classificacao_Obras.cdClasseReduzido = " & CLng(Val(mskcdClasseReduzido.Text))
            Else
                glbSql = glbSql & " AND Classificacao_Obras.cdClassificacao LIKE '" & Replace(locClassificacao, "'", "''") & "*'"
            End If
        End If

        ' Both boxes checked adds no filter. Only Bloqueados checked matches -1. Any other case
        ' keeps 0 or NULL.
        If chkBloqueados.Value = 1 And chkNaoBloqueados.Value = 1 Then
        ElseIf chkBloqueados.Value = 1 Then
            glbSql = glbSql & " AND inBloqueio = -1"
        Else
            glbSql = glbSql & " AND (inBloqueio = 0 OR inBloqueio IS NULL)"
        End If

        ' Sorting by classification first keeps each group's products together, which the heading
        ' break check needs.
        If chkClasse.Value = 1 Then
            glbSql = glbSql & " ORDER BY cdClassificacao "
            If optProdutoNumerico.Value = True Then
                glbSql = glbSql & " , cdMaterial "
            Else
                glbSql = glbSql & " , daMaterial "
            End If
        Else
            If optProdutoNumerico.Value = True Then
                glbSql = glbSql & " ORDER BY cdMaterial "
            Else
                glbSql = glbSql & " ORDER BY daMaterial "
            End If
        End If

        VisualBasic6_Support.Screen6.MousePointer = MousePointerConstants.vbHourglass
        If Not supCreateRecordset(glbSql, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenDynaset, glbPlataforma, snpProduto) Then Exit Sub
        ' When no rows match, the form is cleared and the code jumps to cleanup without starting
        ' the report.
        If snpProduto.EOF Then
            supSMsgBox("Não existem dados para imprimir !", vbExclamation)
            supLimpaForm(MyBase.Form)
            GoTo Finaliza_Relatorio
        End If
        VisualBasic6_Support.Screen6.MousePointer = MousePointerConstants.vbDefault

        'INICIALIZA RELATORIO.
        If Not supInicializaRelatorio(56, Parametros_Cab(), Nothing) Then GoTo Finaliza_Relatorio
        VisualBasic6_Support.Screen6.MousePointer = MousePointerConstants.vbHourglass
        locQuebraClasse = ""
        Dim locContadorListado As Double = 0
        ' glbRelatorioCancelado is checked once per product, so a cancel stops the loop between
        ' rows.
        While Not snpProduto.EOF
            If glbRelatorioCancelado Then Exit While

            'IMPRIME CLASSIFICACAO.
            If chkClasse.Value = 1 Then
                ' A heading is printed only when the classification changes from the previous row.
                ' It prints one line per level from 1 to nrNivel, indented 3 spaces per level
                ' (level 2 gets 6), followed by "-" and the description found for that level's
                ' unmasked code.
                If locQuebraClasse <> snpProduto("cdClassificacao").Value Then
                    With Me
                        For .locContador = 1 To snpProduto("nrNivel").Value
                            .locClasse = supRetornaNNiveisMascara(supEditaMascara(snpProduto("cdClassificacao").Value, glbMascClasseObras), .locContador)
                            .locLinha = VB6Methods.String6(3 * .locContador, " ") & .locClasse
                            .locLinha = .locLinha & "-" & funProcuradsClassificacaoObras(supTiraMascara(.locClasse, glbErro))
                            supImprimeLinha(.locLinha, "<N>")
                            .locQuebraClasse = snpProduto("cdClassificacao").Value
                        Next
                    End With
                End If
            End If

            'PREENCHIMENTO DE CAMPOS.
            glbColunas(1).dsTexto = " "
            glbColunas(2).dsTexto = snpProduto("cdMaterial").Value
            glbColunas(3).dsTexto = Mid(funProcuraDsProduto(snpProduto("cdMaterial").Value, 3), 1, 71)
            glbColunas(4).dsTexto = Mid(funProcuraDaProduto(snpProduto("cdMaterial").Value, 3, 0), 1, 40)
            glbColunas(5).dsTexto = funProcuraSgUnidadeMedida(snpProduto("cdUnidadeMedida").Value)
            glbColunas(6).dsTexto = If(IsNull(snpProduto("dtUltimaCompra")), "", snpProduto("dtUltimaCompra").Value)
            Call supMontaImprimeLinhaDetalhe()

            'IMPRIME SE O LOCAL FOR "SIM".
            If chkLocal.Value = 1 Then

                'MONTANDO A SQL.
                glbSql = "SELECT  Localizacao.cdLocalizacao, "
                glbSql = glbSql & " Localizacao.dsLocalizacao FROM ProdutoOrgao "
                glbSql = glbSql & " INNER JOIN Localizacao ON "
                glbSql = glbSql & " ProdutoOrgao.cdLocalReduzido = Localizacao.cdLocalReduzido"
                glbSql = glbSql & " WHERE cdMaterial = " & snpProduto("cdMaterial").Value

                If Not supCreateRecordset(glbSql, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenDynaset, glbPlataforma, snpProdutoOrgao) Then Exit While
                If snpProdutoOrgao.EOF = False Then
                    supImprimeLinha(locLinhaOrgao, "")
                    While snpProdutoOrgao.EOF = False
                        If glbRelatorioCancelado Then Exit While

                        With Me
                            ' Each location line is indented 9 spaces and shows the masked
                            ' location code, a hyphen and the description.
                            .locLinha = VB6Methods.String6(9, " ")
                            .locLinha = .locLinha & supEditaMascara(snpProdutoOrgao("cdLocalizacao").Value, glbMascLocal)
                            .locLinha = .locLinha & "-"
                            .locLinha = .locLinha & snpProdutoOrgao("dsLocalizacao").Value
                        End With
                        supImprimeLinha(locLinha, "")

                        snpProdutoOrgao.MoveNext()
                    End While
                End If
                ' Closed after every product, because the next product reopens the same variable.
                snpProdutoOrgao.Close()
            End If

            ' Counts the products printed. After a cancel it holds only the rows done before the
            ' cancel.
            locContadorListado = locContadorListado + 1
            snpProduto.MoveNext()
        End While
        supImprimeLinha("", "")
        supImprimeLinha("Quantidade Listada: " & locContadorListado, "")
        supFinalizaRelatorio(Nothing)
        ' A finished report returns the fields to their defaults.
        Call sbbButtonBar_Limpa()

' Reached after an empty result, a setup failure or normal completion. Resume Next stops the close
' and pointer reset from raising errors of their own.
Finaliza_Relatorio:
        'FINALIZA RELATORIO.
        On Error Resume Next
        snpProduto.Close()
        VisualBasic6_Support.Screen6.MousePointer = MousePointerConstants.vbDefault
        Exit Sub
' Runtime errors from any step above land here and show the translated message.
Trata_Erro:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
    End Sub

    ''' <summary>
    ''' Restores defaults: numeric order, all four boxes unchecked and both description labels
    ''' blank. Focus returns to the classification field.
    ''' </summary>
    Public Sub sbbButtonBar_Limpa()

        Try

            With Me
                .mskcdClasseReduzido.Clear()
                .lbldsClassificacao.Caption = ""
                .mskcdProduto.Clear()
                .lbldaProduto.Caption = ""
                .optProdutoNumerico.Value = True
                .optProdutoAlfabetico.Value = False
                .chkClasse.Value = 0
                .chkLocal.Value = 0
                .chkBloqueados.Value = 0
                .chkNaoBloqueados.Value = 0

                Call supVoltaCampo(.mskcdClasseReduzido)
            End With

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try
    End Sub

    ''' <summary>
    ''' Arms locPrimeiraVez so the first Paint clears the form. It also applies help, transparent
    ''' labels, centring and button permissions.
    ''' </summary>
    Public Sub Form_Load()

        Try

            Call funMudaHelp(MyBase.Form)
            locPrimeiraVez = True
            Call supTornaLabelTransparente(MyBase.Form)
            Call supCentralizaForm(MyBase.Form)
            Call supAtribuiPermissaoBotoes(MyBase.Form)

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try
    End Sub

    Public Sub Form_Paint()

        Try

            ' Paint can fire many times, but only the first call clears the form.
            If locPrimeiraVez = False Then Exit Sub
            locPrimeiraVez = False
            supLimpaForm(MyBase.Form)

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try
    End Sub

    ''' <summary>
    ''' Closes whichever recordsets were ever opened. Errors are passed to supTrataErro instead of
    ''' being shown directly.
    ''' </summary>
    Public Sub Form_Unload(ByRef Cancel As Short)
        Try

            'FECHAMENTO DE RECORDESETS.
            If Not snpProduto Is Nothing Then snpProduto.Close()
            If Not snpClassificacao Is Nothing Then snpClassificacao.Close()
            If Not snpProdutoOrgao Is Nothing Then snpProdutoOrgao.Close()

        Catch ex As Exception
            Call supTrataErro(Err, Nothing)

        End Try
    End Sub

    ''' <summary>
    ''' Validates the field and skips empty or unfilled input. It then reads the classification row
    ''' to show its description and store its full code for printing.
    ''' </summary>
    Public Sub mskcdClasseReduzido_Leave()

        Try

            If supValidaCampo(mskcdClasseReduzido) = False Then Exit Sub
            If mskcdClasseReduzido.Text = "" Then Exit Sub
            If supCampoPreenchido(mskcdClasseReduzido) = False Then Exit Sub

            'MONTANDO A SQL.
            locLike = False
            glbSql = "SELECT * FROM Classificacao_Obras "
            glbSql = glbSql & " WHERE cdClasseReduzido = " & CLng(Val(mskcdClasseReduzido.Text))
            If Not supCreateRecordset(glbSql, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenDynaset, glbPlataforma, snpClassificacao) Then Exit Sub
            ' An unknown code shows a warning, returns focus to the field and closes the recordset
            ' before exiting.
            If snpClassificacao.RecordCount = 0 Then
                supSMsgBox("Classificação não cadastrada!", vbExclamation)
                Call supVoltaCampo(mskcdClasseReduzido)
                snpClassificacao.Close()
                Exit Sub
            Else
                lbldsClassificacao.Caption = snpClassificacao("dsclassificacao").Value
                locClassificacao = snpClassificacao("cdClassificacao").Value
                ' Only the value "S" switches printing to a prefix match.
                If snpClassificacao("inNatureza").Value = "S" Then locLike = True
            End If
            snpClassificacao.Close()

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try
    End Sub

    ''' <summary>
    ''' Shows the product abbreviation, and an empty result is treated as invalid.
    ''' </summary>
    Public Sub mskcdProduto_Leave()

        Try

            If supValidaCampo(mskcdProduto) = False Then Exit Sub
            If mskcdProduto.Text = "" Then Exit Sub
            If supCampoPreenchido(mskcdProduto) = False Then Exit Sub

            'VERIFICA SE O PRODUTO FOI CADASTRADO.
            lbldaProduto.Caption = funProcuraDaProduto(CInt(mskcdProduto.Text), 3, 0)
            If lbldaProduto.Caption = "" Then
                supSMsgBox("Produto não cadastrado ou não é Obras e Serviços.", vbExclamation)
                Call supVoltaCampo(mskcdProduto)
            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try
    End Sub

    Private Function Parametros_Cab() As String
        'FUNCAO QUE MONTA OS PARAMETROS DO RELATORIO.
        Try

            'MONTA OS PARAMETROS.
            glbSql = "<@" & glbGenericas.NomeCliente & "@> <@"

            If optProdutoNumerico.Value = True Then
                glbSql = glbSql & "Numérica@>"
            Else
                glbSql = glbSql & "Alfabética@>"
            End If

            Parametros_Cab = glbSql

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try
    End Function

End Class
