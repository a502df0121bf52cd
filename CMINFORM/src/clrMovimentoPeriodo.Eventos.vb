' Drives the filter screen for a period movement listing. Form_Load builds the checkbox list and
' raises a first-time flag, so the first Form_Paint clears the form once. The Leave handlers check
' each filter as focus leaves it: dates, material, classification and warehouse. They return focus
' to the field when a check fails. Parametros_Cab packs the header values into one string.
' subAcertoEntrada and subAcertoSaida each print one aligned line for the current snpMovimento
' row, and they share locLinha and locImprimeTitulo to decide when a section heading is printed
' again.
#Region " Imports "

Imports [AS].Comum
Imports CM.Comum
Imports SULibrary

#End Region

Partial Public Class clrMovimentoPeriodo
    Inherits SUControlador

#Region " Controls "


#End Region

#Region " Variáveis "

#End Region

#Region " Rotinas Genericas "

    ''' <summary>
    ''' Sets the filters back to their defaults. The two dates are filled only when empty, so a
    ''' period the user already typed survives a reset. Every other filter and option is cleared.
    ''' </summary>
    Public Sub sbbButtonBar_Limpa()

        Try

            If String.IsNullOrEmpty(mskdtInicial.Text) Then
                ' Mid from position 4 drops the two-digit day and its slash from today's text,
                ' leaving month/year. Prefixing "01/" gives the first day of the current month
                ' when the date text is in day/month/year form.
                mskdtInicial.Text = "01/" & Mid(Today, 4)
            End If

            If String.IsNullOrEmpty(mskdtFinal.Text) Then
                mskdtFinal.Text = Today
            End If

            mskcdMaterial.Clear()
            mskcdClasseReduzido.Clear()

            mskUnidadeGestora.Clear()
            mskUnidadeGestora.Enabled = True

            ' glfCheckboxes is built in Form_Load, so this reset must not run before it. The loop
            ' also zeroes chkTodas and the two display options, which the lines below set again.
            For Each c As SUControls.ISUCheckBox In glfCheckboxes
                c.Value = 0
            Next
            glfTemAlmoxarifadoTransferencia = False

            chkImprimeNrNFe.Enabled = False

            ' Re-checked after the loop zeroed it, so the default scope is all operations.
            chkTodas.Value = 1

            chkexibir_total_08_casas_decimais.Value = 0

            ChkExibir_Ajuste_Saldo_Lotes.Value = 0

            ' Shrinks both arrays to a single element, dropping any balances kept from a previous
            ' run.
            ReDim locSaldo(0)
            ReDim locSaldoMaterial(0)

            mskcdAlmoxarifado.Clear()
            supVoltaCampo(mskUnidadeGestora)

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err), vbCritical)
        End Try

    End Sub

#End Region

#Region " Form "

    Public Sub Form_Load()

        Try

            mskdtInicial.DataType = 2
            mskdtInicial.Mask = "DD/MM/YYYY"

            mskdtFinal.DataType = 2
            mskdtFinal.Mask = "DD/MM/YYYY"

            ' The list covers every option box on the screen, including chkTodas, so the reset
            ' loop can clear them all in one pass.
            glfCheckboxes = New List(Of SUControls.ISUCheckBox) From {chkAcertoEntrada, chkAcertoSaida, chkAplicacaoImediata, chkBaixaInserviveis, chkDevNota, chkDevRequisicao, ChkExibir_Ajuste_Saldo_Lotes, chkexibir_total_08_casas_decimais, chkImplantacaoSaldo, chkImprimeNrNFe, chkNota, chkNotaDoacao, chkRequisicao, chkTodas, chkTransferenciaEntrada, chkTransferenciaSaida}

            ' Read and cleared by Form_Paint, so the form is cleared only on the first paint and
            ' not on every repaint.
            locPrimeiraVez = True

            supTornaLabelTransparente(Form)
            supCentralizaForm(Form)

            supAtribuiPermissaoBotoes(Form)

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err), vbCritical)
        End Try

    End Sub

    Public Sub Form_Paint()

        Try

            If locPrimeiraVez = True Then
                locPrimeiraVez = False
                supLimpaForm(Form)
            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err), vbCritical)
        End Try

    End Sub

#End Region

#Region " Tabela(Label) "

#End Region

#Region " MaskEdit "

    ''' <summary>
    ''' Returns the codes of the warehouses the current user may access, joined by commas; for
    ''' example, codes 3 and 7 give "3,7". It returns an empty string when the user has no rows,
    ''' when the recordset cannot be created, or when an error occurs.
    ''' </summary>
    Private Function funAchaAlmox() As String

        Dim locSnpAlmox As VBLibrary.DAORecordset

        Dim locSQL As String = ""

        Try

            funAchaAlmox = ""

            locSQL = "SELECT cdAlmoxarifado FROM PermissaoAlmoxarifado"
            locSQL = locSQL & " WHERE cdUsuario = " & glbCdUsuario

            If Not supCreateRecordset(locSQL, 0, glbDatabase, glbDataBaseODBC,
                                      TipoRecordset.supGeneral, glbPlataforma, locSnpAlmox) Then Exit Function

            locSQL = ""

            Do While Not locSnpAlmox.EOF
                locSQL = locSQL & locSnpAlmox("cdAlmoxarifado").Value & ","
                locSnpAlmox.MoveNext()
            Loop

            If locSQL <> "" Then
                ' Cuts the trailing comma that the loop leaves after the last code.
                locSQL = Mid(locSQL, 1, VBLibrary.VB6Methods.Len6(locSQL) - 1)
            End If
            funAchaAlmox = locSQL

            locSnpAlmox.Close()

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err), vbCritical)
        End Try

    End Function

    ''' <summary>
    ''' Checks run in a fixed order: field validation, then the description lookup, then the user's
    ''' permission, then agreement with the management unit. Each failure shows a message and
    ''' returns focus. An empty field means all warehouses and skips the remaining checks.
    ''' </summary>
    Public Sub mskcdAlmoxarifado_Leave()

        On Error GoTo TrataErro

        Dim locAux As String
        locAux = ""

        If supValidaCampo(mskcdAlmoxarifado) = False Then Exit Sub

        If String.IsNullOrEmpty(mskcdAlmoxarifado.Text) Then
            mskcdAlmoxarifado.Description = "Todos"
            Exit Sub
        Else
            ' An empty description from the lookup is taken to mean the code does not exist.
            mskcdAlmoxarifado.Description = [AS].Comum.modXLIB.funProcuraDsAlmoxarifado(CShort(mskcdAlmoxarifado.Text))
            If mskcdAlmoxarifado.Description = "" Then
                supSMsgBox("Almoxarifado não cadastrado !", vbExclamation)
                supVoltaCampo(mskcdAlmoxarifado)
                Exit Sub
            End If
        End If

        If funPermissaoAlmoxarifado(CType(mskcdAlmoxarifado.Text, Short)) = False Then
            supSMsgBox("M0002 - Acesso não permitido a este almoxarifado!", vbExclamation)
            supVoltaCampo(mskcdAlmoxarifado)
            Exit Sub
        End If

        locAux = ""

        If mskUnidadeGestora.Text <> "" Then
            ' This check runs only when a management unit is filled in. locAux receives the
            ' message to show when the warehouse does not belong to that unit.
            If fugValidaAlmoxarifadoPorUGInformada(CInt(mskcdAlmoxarifado.Text), CInt(mskUnidadeGestora.Text), locAux) = False Then
                supSMsgBox(locAux, vbExclamation)
                supVoltaCampo(mskcdAlmoxarifado)
                Exit Sub
            End If
        End If

        ' Stops the successful path from falling through into the error handler below.
        Exit Sub

TrataErro:
        supSMsgBox(supRetornaErroTraduzido(Err), vbCritical)

    End Sub

    ''' <summary>
    ''' Looks up the short classification code and keeps its description and full code. It also sets
    ''' locLike when the classification's nature is "S".
    ''' </summary>
    Public Sub mskcdClasseReduzido_Leave()

        Dim locSnpClassificacao As VBLibrary.DAORecordset

        Try

            If supValidaCampo(mskcdClasseReduzido) = False Then Exit Sub

            If String.IsNullOrEmpty(mskcdClasseReduzido.Text) Then Exit Sub

            If supCampoPreenchido(mskcdClasseReduzido) = False Then Exit Sub

            ' Reset before the lookup so a previous classification with nature "S" does not carry
            ' over to this one.
            locLike = False
            glbSQL = "SELECT * FROM Classificacao "
            glbSQL = glbSQL & " WHERE cdClasseReduzido = " & CLng(mskcdClasseReduzido.Text)
            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC,
                                      TipoRecordset.supGeneral, glbPlataforma, locSnpClassificacao) Then Exit Sub

            ' No matching row: the recordset is closed before returning focus, because the normal
            ' close further down is skipped.
            If locSnpClassificacao.RecordCount = 0 Then
                locSnpClassificacao.Close()
                supSMsgBox("Classificação não cadastrada!", vbExclamation)
                supVoltaCampo(mskcdClasseReduzido)
                Exit Sub
            End If

            mskcdClasseReduzido.Description = CStr(locSnpClassificacao("dsClassificacao").Value)
            locClassificacao = CStr(locSnpClassificacao("cdClassificacao").Value)

            If locSnpClassificacao("inNatureza").Value = "S" Then locLike = True

            locSnpClassificacao.Close()

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err), vbCritical)
        End Try

    End Sub

    Public Sub mskcdMaterial_Leave()

        Try

            If supValidaCampo(mskcdMaterial) = False Then Exit Sub

            ' An empty material leaves the filter blank without a lookup.
            If String.IsNullOrEmpty(mskcdMaterial.Text) Then Exit Sub

            If supCampoPreenchido(mskcdMaterial) = False Then Exit Sub

            mskcdMaterial.Description = [AS].Comum.modXLIB.funProcuraDaProduto(CInt(mskcdMaterial.Text), 1)
            If mskcdMaterial.Description = "" Then
                supSMsgBox("Produto não cadastrado !", vbExclamation)
                supVoltaCampo(mskcdMaterial)
            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err), vbCritical)
        End Try

    End Sub

    Public Sub mskdtFinal_Leave()

        Try

            If supValidaCampo(mskdtFinal) = False Then Exit Sub

            If supCampoPreenchido(mskdtFinal) = False Then Exit Sub

            If supValidaData(mskdtFinal, locData) = False Then Exit Sub

            If mskdtInicial.Text <> "" Then
                ' DateDiff6 counts days from the final date to the initial date, so a positive
                ' result means the start falls after the end. For example, a final date on the
                ' 10th and an initial date on the 12th give +2 and the warning. Equal dates give 0
                ' and pass.
                If VBLibrary.VB6VariantMethods.DateDiff6("d", mskdtFinal.FormattedText, mskdtInicial.FormattedText) > 0 Then
                    supSMsgBox("Data Final não pode ser menor que Data Inicial.", vbExclamation)
                    supVoltaCampo(mskdtFinal)
                End If
            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err), vbCritical)
        End Try

    End Sub

    Public Sub mskdtInicial_Leave()

        Try

            If supValidaCampo(mskdtInicial) = False Then Exit Sub

            If supCampoPreenchido(mskdtInicial) = False Then Exit Sub

            If supValidaData(mskdtInicial, locData) = False Then Exit Sub

            If mskdtFinal.Text <> "" Then
                ' Uses the same argument order as the final-date check, so both fields reject the
                ' same invalid ranges from either side.
                If VBLibrary.VB6VariantMethods.DateDiff6("d", mskdtFinal.FormattedText, mskdtInicial.FormattedText) > 0 Then
                    supSMsgBox("Data Inicial não pode ser maior que Data Final.", vbExclamation)
                    supVoltaCampo(mskdtInicial)
                End If
            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err), vbCritical)
        End Try

    End Sub

#End Region

#Region " Rotinas gerais "

    ''' <summary>
    ''' Packs the header values into "&lt;@ value @&gt;" segments: client name, start date, end date
    ''' and operation scope. The string is built in the shared glbSQL, overwriting whatever it held.
    ''' On an error the function returns Nothing.
    ''' </summary>
    Private Function Parametros_Cab() As String

        Try

            glbSQL = "<@" & modRotinas.glbGenericas.NomeCliente & " @><@"
            glbSQL = glbSQL & mskdtInicial.FormattedText & " @><@"
            glbSQL = glbSQL & mskdtFinal.FormattedText & " @><@"
            glbSQL = glbSQL & If(chkTodas.Value = 1, " Todas Operações", " Operação Parcial") & " @>"
            Return glbSQL

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err), vbCritical)
        End Try

    End Function

    ''' <summary>
    ''' Prints one entry-adjustment line for the current snpMovimento row. A section heading comes
    ''' first when the operation changes or a page was skipped.
    ''' </summary>
    Private Sub subAcertoEntrada()
        Dim locprdValor As Decimal
        Dim locPrdEstado As New VBLibrary.VB6FixedString(22)
        Dim locPrdUnidade As New VBLibrary.VB6FixedString(7)
        Dim locNmMotivo As New VBLibrary.VB6FixedString(37)
        On Error GoTo TrataErro

        ' With fewer than 3 lines left on the page, a form-feed character starts a new page, so
        ' the heading and at least one line stay together.
        If glbLinhasRestantes < 3 Then
            supImprimeLinha(VBLibrary.VB6VariantMethods.Chr6(12S))
        End If

        ' locImprimeTitulo remembers the operation whose heading was printed last. A new heading
        ' appears on each change of operation and again after a page break.
        If locImprimeTitulo <> snpMovimento("Operacao").Value Or glbSaltouPagina Then

            supImprimeLinha("")
            locLinha = locLinhaData & "*(I) - ACERTO ENTRADA ..........."
            locLinha = locLinha & VBLibrary.VB6Methods.String6(85, "-")
            locImprimeTitulo = snpMovimento("Operacao").Value

            supImprimeLinha(locLinha, "<N>")
            supImprimeLinha("       MATERIAL DESCRIÇÃO                 DOCTO.        QUANTIDADE UNIDADE  MOTIVO                                     VALOR TOTAL")

        End If

        ' Builds fixed-width columns: 9 spaces, the material code zero-padded to 6 digits, then
        ' the description cut to 25 characters.
        locLinha = VBLibrary.VB6Methods.String6(9, " ")
        locLinha = locLinha & VBLibrary.VB6Methods.Format6(snpMovimento("cdMaterial").Value, "000000") & VBLibrary.VB6Methods.String6(1, " ")

        locPrdEstado.Value = [AS].Comum.modXLIB.funProcuraDaProduto(CInt(snpMovimento("cdMaterial").Value), 1)

        locLinha = locLinha & Left(locPrdEstado.Value, 25) & " "

        ' Right-aligns the document number in 9 columns. Longer numbers are printed whole, which
        ' pushes the later columns to the right.
        If VBLibrary.VB6Methods.Len6(snpMovimento("nrDocumento").Value) < 9 Then
            locLinha = locLinha & VBLibrary.VB6Methods.String6((9 - VBLibrary.VB6Methods.Len6(snpMovimento("nrDocumento").Value)), " ") & snpMovimento("nrDocumento").Value
        Else
            locLinha = locLinha & snpMovimento("nrDocumento").Value
        End If

        ' The quantity is formatted with the material quantity mask and right-aligned in an
        ' 18-column field.
        locLinha = locLinha & VBLibrary.VB6Methods.String6(18 - VBLibrary.VB6Methods.Len6(VBLibrary.VB6Methods.Format6(snpMovimento("qtdeEntrada").Value, glbMascaraQtdeMaterial.Mascara)), " ") & VBLibrary.VB6Methods.Format6(snpMovimento("qtdeEntrada").Value, glbMascaraQtdeMaterial.Mascara) & VBLibrary.VB6Methods.String6(1, " ")

        locPrdUnidade.Value = funProcuraSgUnidadeMedidaMaterial(CInt(snpMovimento("cdMaterial").Value))

        locLinha = locLinha & locPrdUnidade.Value & VBLibrary.VB6Methods.String6(2, " ")

        locNmMotivo.Value = funProcuraDsMotivo(CInt(snpMovimento("cdMotivo").Value))

        locLinha = locLinha & locNmMotivo.Value

        ' Entry value is quantity × item cost. For example, 4 × 2.5 gives 10, printed as "10.00"
        ' after 12 spaces to fill 17 columns.
        locprdValor = snpMovimento("qtdeEntrada").Value * snpMovimento("vlCustoItem").Value

        locLinha = locLinha & VBLibrary.VB6Methods.String6(17 - VBLibrary.VB6Methods.Len6(VBLibrary.VB6Methods.Format6(locprdValor, "0.00")), " ") & VBLibrary.VB6Methods.Format6(locprdValor, "0.00")

        supImprimeLinha(locLinha)

        Exit Sub

TrataErro:
        supSMsgBox(supRetornaErroTraduzido(Err), vbCritical)

    End Sub

    ''' <summary>
    ''' Same layout as subAcertoEntrada, but under the "(J)" heading and with exit quantity.
    ''' </summary>
    Private Sub subAcertoSaida()

        Dim locPrdValor As Decimal
        Dim locPrdEstado As New VBLibrary.VB6FixedString(22)
        Dim locPrdUnidade As New VBLibrary.VB6FixedString(7)
        Dim locNmMotivo As New VBLibrary.VB6FixedString(37)

        Try

            If glbLinhasRestantes < 3 Then
                supImprimeLinha(VBLibrary.VB6VariantMethods.Chr6(12S))
            End If

            If locImprimeTitulo <> snpMovimento("Operacao").Value Or glbSaltouPagina Then

                supImprimeLinha("")
                locLinha = locLinhaData & "*(J) - ACERTO SAÍDA ............."
                locLinha = locLinha & VBLibrary.VB6Methods.String6(85, "-")
                locImprimeTitulo = snpMovimento("Operacao").Value

                supImprimeLinha(locLinha, "<N>")
                supImprimeLinha("       MATERIAL DESCRIÇÃO                 DOCTO.        QUANTIDADE UNIDADE  MOTIVO                                     VALOR TOTAL")

            End If

            locLinha = VBLibrary.VB6Methods.String6(9, " ")
            locLinha = locLinha & VBLibrary.VB6Methods.Format6(snpMovimento("cdMaterial").Value, "000000") & VBLibrary.VB6Methods.String6(1, " ")

            locPrdEstado.Value = [AS].Comum.modXLIB.funProcuraDaProduto(CInt(snpMovimento("cdMaterial").Value), 1)

            locLinha = locLinha & Left(locPrdEstado.Value, 25) & " "

            If VBLibrary.VB6Methods.Len6(snpMovimento("nrDocumento").Value) < 9 Then
                locLinha = locLinha & VBLibrary.VB6Methods.String6((9 - VBLibrary.VB6Methods.Len6(snpMovimento("nrDocumento").Value)), " ") & snpMovimento("nrDocumento").Value
            Else
                locLinha = locLinha & snpMovimento("nrDocumento").Value
            End If

            locLinha = locLinha & VBLibrary.VB6Methods.String6(18 - VBLibrary.VB6Methods.Len6(VBLibrary.VB6Methods.Format6(snpMovimento("qtdeSaida").Value, glbMascaraQtdeMaterial.Mascara)), " ") & VBLibrary.VB6Methods.Format6(snpMovimento("qtdeSaida").Value, glbMascaraQtdeMaterial.Mascara) & VBLibrary.VB6Methods.String6(1, " ")

            locPrdUnidade.Value = funProcuraSgUnidadeMedidaMaterial(CInt(snpMovimento("cdMaterial").Value))

            locLinha = locLinha & locPrdUnidade.Value & VBLibrary.VB6Methods.String6(2, " ")

            locNmMotivo.Value = funProcuraDsMotivo(CInt(snpMovimento("cdMotivo").Value))

            locLinha = locLinha & locNmMotivo.Value

            ' Exit value uses average cost, not item cost as entries do. For example, 3 × 1.20
            ' gives "3.60", right-aligned in 17 columns.
            locPrdValor = snpMovimento("qtdeSaida").Value * snpMovimento("vlCustoMedio").Value

            locLinha = locLinha & VBLibrary.VB6Methods.String6(17 - VBLibrary.VB6Methods.Len6(VBLibrary.VB6Methods.Format6(locPrdValor, "0.00")), " ") & VBLibrary.VB6Methods.Format6(locPrdValor, "0.00")

            supImprimeLinha(locLinha)

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err), vbCritical)
        End Try

    End Sub

#End Region

End Class
