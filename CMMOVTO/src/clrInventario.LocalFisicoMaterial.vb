' Field-leave and field-enter handlers for an inventory screen that validate the header
' (warehouse, start and end dates, book and page) and then each material adjustment entry
' (material, current and new physical location, reason). The flow starts in MskDtInicio_Leave,
' which checks the start date against the movement date and the last closed inventory, rebuilds
' the operation combo and locks the header. mskCdMaterial_Leave then reads the material from
' Produto. For materials without location control it fills the current location, sets glbSQL to
' "<MATERIAL>" and calls mskcdLocalFisicoAtual_Leave directly, which loads the matching row of
' locInventarioMaterial into the quantity, cost and operation fields. Each handler catches
' exceptions and shows a translated error message instead of letting them escape.
Imports [AS].Comum
Imports [AS].Comum.modPROCURA
Imports [AS].Comum.modXLIB
Imports CM.Comum.modCMLIB
Imports SULibrary.modSULIB
Imports SULibrary.modSUSQL
Imports VBLibrary.VB6ArrayMethods
Imports VBLibrary.VB6Methods
Imports VBLibrary.VB6VariantMethods

Partial Public Class clrInventario
    Inherits SULibrary.SUControlador
#Region " Variáveis Locais "
#End Region
#Region " Controles "
    ''' <summary>
    ''' Declared WithEvents so these masked inputs and the button bar can raise events that this
    ''' controller handles.
    ''' </summary>
    Public WithEvents mskcdMotivo As SUControls.ISUMask
    Public WithEvents txtobsAcerto As SUControls.ISUMask
    Public WithEvents mskcdLocalFisicoNovo As SUControls.ISUMask
    Public WithEvents sbbButtonBar As SUControls.ISUButtonBar
#End Region
#Region " Entry Fields "
#End Region
#Region " Funções "

#Region " ValidationField "

    Public Sub mskcdLocalFisicoAtual_Leave()

        Dim locCount As Integer

        Try
            ' The material must be valid and filled before a location can be resolved, because the
            ' array lookup below matches on both.
            If Not supValidaCampo(mskcdMaterial) Then
                Exit Sub
            End If
            If Not supCampoPreenchido(mskcdMaterial) Then
                Exit Sub
            End If

            ' Uses And, not AndAlso, so both sides are evaluated. A failed validation is ignored
            ' when glbSQL holds the "<MATERIAL>" flag that mskCdMaterial_Leave sets before calling
            ' this handler for a location taken from the product.
            If Not supValidaCampo(mskcdLocalFisicoAtual) And glbSQL <> "<MATERIAL>" Then
                Exit Sub
            End If

            If Not supCampoPreenchido(mskcdLocalFisicoAtual) Then
                Exit Sub
            End If

            ' An empty nature means the location code was not found, and "S" marks a synthetic
            ' location; each check does its own lookup.
            If funRetornaNaturezaLocalFisico(mskcdLocalFisicoAtual.Text) = "" Then
                Call supSMsgBox("Local Físico inexistente.", vbExclamation)
                Call supVoltaCampo(mskcdLocalFisicoAtual)
                Exit Sub
            End If

            If funRetornaNaturezaLocalFisico(mskcdLocalFisicoAtual.Text) = "S" Then
                Call supSMsgBox("Local Físico é de natureza sintética, não pode ser utilizado.", vbExclamation)
                Call supVoltaCampo(mskcdLocalFisicoAtual)
                Exit Sub
            End If

            'Preenchendo o Campo Descrição do Local Físico Corrente
            mskcdLocalFisicoAtual.Description = funProcuraDsLocalFisico(CInt(mskcdLocalFisicoAtual.Text))

            'Recuperando a Quantidade de Material Existente no Cadastro de Máteria
            For locCount = 1 To UBound6(locInventarioMaterial, 1)
                ' A row must match warehouse, material and location together. The first
                ' non-transfer match ends the loop through Exit For.
                If locInventarioMaterial(locCount).cdAlmoxarifado = mskcdAlmox.Text And _
                locInventarioMaterial(locCount).cdMaterial = mskcdMaterial.Text And _
                 locInventarioMaterial(locCount).cdLocalFisico = mskcdLocalFisicoAtual.Text Then
                    txtqtdeMaterialAtual.Text = Format6(locInventarioMaterial(locCount).qtdeMaterial, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.MascaraPadrao), 0, 0).ToString

                    ' Operation code 4 is a location transfer, the fourth combo entry. Such rows
                    ' can't be edited here, so the entry fields are cleared and focus goes back to
                    ' the material.
                    If Val(locInventarioMaterial(locCount).cdOperacao) = 4 Then
                        Call supSMsgBox("Não é possível a alteração de uma transferência.", vbExclamation)
                        mskcdMaterial.Clear()
                        mskcdLocalFisicoAtual.Clear()
                        txtqtdeMaterialAtual.Clear()
                        supVoltaCampo(mskcdMaterial)
                        Exit Sub
                    Else
                        txtqtdeMaterialAtual.Text = Format6(locInventarioMaterial(locCount).qtdeMaterial, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.MascaraPadrao).ToString, 0, 0)
                        txtqtdeMaterialOperacao.Text = locInventarioMaterial(locCount).qtdeOperacao
                        txtvlCustoMedio.Text = Math.Round(CDec(locInventarioMaterial(locCount).vlCustoMedio), 4)
                        ' Converts the one-based operation code to the zero-based combo index; for
                        ' example, code 2 selects index 1, "Acerto Acrescentar".
                        cboOperacao.ListIndex = Val(locInventarioMaterial(locCount).cdOperacao) - 1
                        ' Overwrites the quantity set above with sldOriginal, so the field shows
                        ' the original balance rather than qtdeMaterial.
                        txtqtdeMaterialAtual.Text = Format6(locInventarioMaterial(locCount).sldOriginal, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.MascaraPadrao).ToString, 0, 0)
                        Exit For
                    End If
                End If
            Next

            ' These fields are locked even when no array row matched, leaving the quantity fields
            ' with whatever values they already held.
            mskcdMaterial.Enabled = False
            mskcdLocalFisicoAtual.Enabled = False
            txtqtdeMaterialAtual.Enabled = False

            'Bloqueio da alteração da quantidade a Acertar
            If Val(txtqtdeMaterialOperacao.Text) > 0 Or cboOperacao.ListIndex = 4 Then
                txtqtdeMaterialOperacao.Enabled = False
                cboOperacao.Enabled = False
                lblOperacao.Enabled = False
                cmdExcluiAcerto.Visible = True
                supVoltaCampo(trgInventarioMaterial)
            End If

        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    Public Sub mskcdLocalFisicoNovo_Leave()

        Try
            If Not supValidaCampo(mskcdLocalFisicoNovo) Then
                Exit Sub
            End If

            ' Leaving toward the clear button skips all checks, so a pending invalid value doesn't
            ' block clearing the form.
            If MyBase.Form.ActiveControl6 Is cmdLimpa Then
                Exit Sub
            End If

            'Buscando o Local Físico Novo
            If Not supCampoPreenchido(mskcdLocalFisicoNovo) Then
                Exit Sub
            End If

            ' The comparison is on the raw text, so codes must be typed the same way to count as
            ' equal; a transfer to the current location is rejected.
            If mskcdLocalFisicoNovo.Text = mskcdLocalFisicoAtual.Text Then
                Call supSMsgBox("Informe um Novo Local Físico para efetuar a Transferência.", vbExclamation)
                supVoltaCampo(mskcdLocalFisicoNovo)
                Exit Sub
            End If

            If funRetornaNaturezaLocalFisico(mskcdLocalFisicoNovo.Text) = "" Then
                Call supSMsgBox("Local Físico inexistente.", vbExclamation)
                Call supVoltaCampo(mskcdLocalFisicoNovo)
                Exit Sub
            End If

            If funRetornaNaturezaLocalFisico(mskcdLocalFisicoNovo.Text) = "S" Then
                Call supSMsgBox("Local Físico é de natureza sintética, não pode ser utilizado.", vbExclamation)
                Call supVoltaCampo(mskcdLocalFisicoNovo)
                Exit Sub
            End If

            'Preenchendo o Campo Descrição do Local Físico Novo
            mskcdLocalFisicoNovo.Description = funProcuraDsLocalFisico(CInt(mskcdLocalFisicoNovo.Text))

        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    Public Sub mskCdMaterial_Leave()

        Dim rdoTemp As VBLibrary.DAORecordset

        Try
            If Not supValidaCampo(mskcdMaterial) Then
                Exit Sub
            End If

            ' Moving to the button bar or the clear button skips validation so those actions
            ' aren't blocked by the material check.
            If MyBase.Form.ActiveControl6 Is sbbButtonBar Then
                Exit Sub
            End If
            If MyBase.Form.ActiveControl6 Is cmdLimpa Then
                Exit Sub
            End If

            'Limpando campos caso tenha LIMPO o campo Material no ENTER do SUGrid
            If String.IsNullOrEmpty(mskcdMaterial.Text) Then
                mskcdLocalFisicoAtual.Clear()
                mskcdLocalFisicoNovo.Clear()
                txtqtdeMaterialAtual.Text = "0"
                txtqtdeMaterialOperacao.Text = "0"
                txtvlCustoMedio.Text = "0"
            End If

            ' Outside the desktop environment a null active control ends the handler before any
            ' lookup.
            If Not supAmbienteDesktop() AndAlso MyBase.Form.ActiveControl6 Is Nothing Then
                Exit Sub
            End If

            If MyBase.Form.ActiveControl6 Is trgInventarioMaterial Then
                Exit Sub
            End If

            If MyBase.Form.ActiveControl6 Is SSTab Then
                Exit Sub
            End If

            If Not supCampoPreenchido(mskcdMaterial) Then
                Exit Sub
            End If

            ' Val normalizes the code, so "007" becomes "7" before it is concatenated into the SQL
            ' below.
            mskcdMaterial.Text = Val(mskcdMaterial.Text)

            'Buscando material
            If Not supCreateRecordset("SELECT damaterial, inEstocavel, inControleLocalFisico, cdLocalFisico " & _
                                  " FROM Produto WHERE cdMaterial = " & mskcdMaterial.Text & " AND tpMaterial = 1 ", _
                                  0, glbDatabase, glbDataBaseODBC, WWW_OPEN_SNAPSHOT, glbPlataforma, rdoTemp) Then
                Call supVoltaCampo(mskcdMaterial)
                Exit Sub
            End If

            'Chekando existencia do material
            If rdoTemp.EOF() Then
                rdoTemp.Close()
                Call supSMsgBox("Material não cadastrado ou não é Material de Consumo.", vbExclamation)
                Call supVoltaCampo(mskcdMaterial)
                Exit Sub
            Else
                'Verificação para mensagem na coluna "material Disponível"
                glbTotalMaterial = 0
                For locIndice = 1 To UBound6(locInventarioMaterial, 1)
                    If CDbl(mskcdMaterial.Text) = locInventarioMaterial(locIndice).cdMaterial Then
                        glbTotalMaterial = locInventarioMaterial(locIndice).sldOriginal
                    End If
                Next locIndice
                mskcdMaterial.Description = rdoTemp![daMaterial].Value

            End If

            'Verificando material especial
            If Not funVerificaMaterial(CInt(mskcdMaterial.Text)) Then
                rdoTemp.Close()
                Call supVoltaCampo(mskcdMaterial)
                Exit Sub
            End If

            'Verificando se o Material é Estocável
            If rdoTemp![inEstocavel].Value = False Then
                rdoTemp.Close()
                Call supSMsgBox("Material não é estocável.", vbExclamation)
                Call supVoltaCampo(mskcdMaterial)
                Exit Sub
            End If

            'Preenchendo o Local Físico Atual
            If rdoTemp![inControleLocalFisico].Value = 0 Then
                mskcdLocalFisicoAtual.Text = rdoTemp![cdLocalFisico].Value
                mskcdLocalFisicoAtual.Enabled = False
                glbSQL = "<MATERIAL>"

                Call mskcdLocalFisicoAtual_Leave()
            End If

            rdoTemp.Close()

            ' The current location ends up disabled either by the branch above or by
            ' mskcdLocalFisicoAtual_Leave, and in both cases focus goes straight to the operation
            ' combo.
            If Not mskcdLocalFisicoAtual.Enabled Then
                supVoltaCampo(cboOperacao)
            End If

        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    Public Sub MskcdMotivo_Leave()

        Try
            ' An empty reason is accepted without a lookup. A filled one must resolve to a
            ' description, or it is treated as nonexistent.
            If Not supValidaCampo(mskcdMotivo) Then Exit Sub
            If String.IsNullOrEmpty(mskcdMotivo.Text) Then Exit Sub

            mskcdMotivo.Description = funProcuraDsMotivo(CInt(mskcdMotivo.Text))

            If mskcdMotivo.Description = "" Then
                Call supSMsgBox("Motivo inexistente.", vbExclamation)
                Call supVoltaCampo(mskcdMotivo)
                Exit Sub
            End If

        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    Public Sub mskDtFinal_Leave()

        Dim locDtBloqueira As String = ""

        Try
            'Chekando validação do campo
            If Not supValidaCampo(mskdtFinal) Then
                Exit Sub
            End If

            'Limpa
            If String.IsNullOrEmpty(mskdtFinal.Text) Then
                mskcdMotivo.Clear()
                txtobsAcerto.Clear()
                Exit Sub
            End If

            'Chekando data válida
            If Not supValidaData(mskdtFinal, locDtBloqueira) Then
                Exit Sub
            Else
                If mskdtInicio.Text <> "" Then
                    ' Only a start later than the end is rejected, so equal start and end dates
                    ' are accepted even though the message asks for a greater end date.
                    If CDate6(mskdtInicio.FormattedText) > CDate6(mskdtFinal.FormattedText) Then
                        Call supSMsgBox("A data final deve ser maior que a data inicial.", vbExclamation)
                        Call supVoltaCampo(mskdtFinal)
                    End If
                End If
            End If

        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    Public Sub MskDtInicio_Enter()

        Try

            'Buscando Data de Movimento
            If If(String.IsNullOrEmpty(mskcdAlmoxarifado.Text), 0, mskcdAlmoxarifado.Text) = 0 Then
                If String.IsNullOrEmpty(mskdtInicio.Text) Then
                    mskdtInicio.Text = Format6(Today, "dd/mm/yyyy", 0, 0)
                End If
            Else
                If String.IsNullOrEmpty(mskdtInicio.Text) Then
                    mskdtInicio.Text = funProcuraDtMovimento(mskcdAlmoxarifado.Text)
                End If
            End If

        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    Public Sub MskDtInicio_Leave()

        Dim locDtBloqueira As String = ""
        Dim rdoTemp As VBLibrary.DAORecordset

        Try
            'Chekando validação do campo
            If Not supValidaCampo(mskdtInicio) Then
                Exit Sub
            End If

            'Chekando data válida
            If Not supValidaData(mskdtInicio, locDtBloqueira) Then
                Exit Sub
            End If

            'Chekando preenchimento do campo Almoxarifado
            If Not supCampoPreenchido(mskcdAlmoxarifado) Then
                Exit Sub
            End If

            'Chekando alteração do Almoxarifado
            If sbbButtonBar.Buttons("Exclui").Enabled Then
                Exit Sub
            End If

            'Chekando bloqueio pela data de fechamento
            If Not funVerificaDtBloqueio(mskcdAlmoxarifado.Text, CStr(CDate6(mskdtInicio.FormattedText)), True) Then
                Call supVoltaCampo(mskdtInicio)
                Exit Sub
            End If

            'Buscando Data de Movimento
            If If(String.IsNullOrEmpty(mskcdAlmoxarifado.Text), 0, mskcdAlmoxarifado.Text) = 0 Then
                locDtBloqueira = Format6(Today, "dd/mm/yyyy", 0, 0)
            Else
                locDtBloqueira = funProcuraDtMovimento(mskcdAlmoxarifado.Text)
            End If

            'Chekando se a data de inicio é menor que a atual
            If DateDiff6("d", locDtBloqueira, mskdtInicio.FormattedText, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) < 0 Then
                Call supSMsgBox("Data de início do inventário não pode ser menor ou maior que a data de movimento!", vbExclamation)
                Call supVoltaCampo(mskdtInicio)
                Exit Sub
            End If

            'Chekando data de início maior que data atual
            If funDataMaior(mskdtInicio) Then
                Exit Sub
            End If

            'Montando a SQL de acordo com o Modo de Utilização (Central ou Independente)
            If If(String.IsNullOrEmpty(mskcdAlmoxarifado.Text), 0, mskcdAlmoxarifado.Text) = 0 Then
                ' In central mode the last closing date is taken across all inventories. Otherwise
                ' it is limited to this warehouse.
                glbSQL = "SELECT MAX(dtFim) as DataFim FROM Inventario"
            Else
                glbSQL = "SELECT MAX(dtFim) as DataFim FROM Inventario WHERE cdAlmoxarifado = " & Val(mskcdAlmoxarifado.Text)
            End If

            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, WWW_OPEN_SNAPSHOT, glbPlataforma, rdoTemp) Then
                Call supVoltaCampo(mskdtInicio)
                Exit Sub
            Else

                If Not rdoTemp.EOF Then
                    If Not IsNull(rdoTemp![DataFim].Value) Then
                        ' Rejects a start before the latest dtFim. The same day gives 0 and
                        ' passes, and a null DataFim (no closed inventory) skips the check.
                        If DateDiff6("d", rdoTemp![DataFim].Value, mskdtInicio.FormattedText, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) < 0 Then
                            Call supSMsgBox("Data de início do inventário não pode ser menor que a data de encerramento do último inventário deste almoxarifado!", vbExclamation)
                            rdoTemp.Close()
                            Call supVoltaCampo(mskdtInicio)
                            Exit Sub
                        End If
                    End If
                End If

            End If

            ' Reached only when the recordset was created, because the failure branch above exits
            ' before this Close.
            rdoTemp.Close()

            ' The combo is rebuilt on each pass. "Transferir Almoxarifado" is added only in
            ' central mode, which moves "Alterar Saldo" from index 5 to index 6, so any code
            ' mapping index to operation depends on the mode.
            cboOperacao.Clear() '11.09.2013
            cboOperacao.AddItem("Incluir Material", -1)
            cboOperacao.AddItem("Acerto Acrescentar", -1)
            cboOperacao.AddItem("Acerto Baixar", -1)
            cboOperacao.AddItem("Transferir Local Físico", -1)
            cboOperacao.AddItem("Alterar Saldo entre Lotes", -1)
            If If(String.IsNullOrEmpty(mskcdAlmoxarifado.Text), 0, mskcdAlmoxarifado.Text) = 0 Then '11.09.2013
                cboOperacao.AddItem("Transferir Almoxarifado", -1)
            End If
            cboOperacao.AddItem("Alterar Saldo", -1)

            ' Locking warehouse and start date fixes the inventory header before materials are
            ' entered.
            mskcdAlmoxarifado.Enabled = False
            mskdtInicio.Enabled = False

        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    Public Sub msknrLivro_Leave()

        Try
            If Not supValidaCampo(msknrLivro) Then
                Exit Sub
            End If
            ' The return value isn't used, so the handler ends the same way whether or not the
            ' book number is filled.
            supCampoPreenchido(msknrLivro)

        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    Public Sub msknrPaginaInicial_Leave()

        Try
            If Not supValidaCampo(msknrPaginaInicial) Then
                Exit Sub
            End If
            ' As with the book number, the result of the filled check is ignored here.
            supCampoPreenchido(msknrPaginaInicial)

        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

#End Region

#End Region

End Class
