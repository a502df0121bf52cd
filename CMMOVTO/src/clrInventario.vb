' Keeps a list of pending stock adjustments per almoxarifado, material and local físico, edits
' them from the screen fields and later applies them. The two subIncluiOperacao routines find the
' entry matching the almoxarifado, material and local físico typed in the masks, then rewrite its
' quantity and operation code. AcertosMateriais walks the whole list and, for each entry, writes a
' log line before running the stock routine chosen by its operation code. subMontaTelaSaldoAtual
' lays out the screen for this adjustment mode by showing the adjustment panel and hiding both
' transfer panels. Entries are read from index 1, so index 0 is never visited by these loops.
Imports CM.Comum
Imports SULibrary
Imports SUControls
Imports VBLibrary
Imports [AS].Comum

Partial Public Class clrInventario
    Inherits SUControlador

    Private snpRelatorio As DAORecordset
    Private snpTermo As DAORecordset

    Private dynInventario As DAORecordset
    Private loctabitens() As String
    Private loccdOperacao As Short
    Private glfContador As Short
    Private glfEncerrado As Short
    Private glfSalvaGrava As Short
    Private glfSalvaExclui As Short

    Private locnroPaginas As Short


    Private locMaterialVencimento() As [AS].Comum.glbTabMaterial
    ''' <summary>
    ''' Pending adjustments, walked from index 1 to UBound6. Several members are compared or filled
    ''' as text, which is why the loops convert them with Val and CDec. cdOperacao selects the
    ''' action AcertosMateriais applies, from 1 to 6.
    ''' </summary>
    Private locInventarioMaterial() As typInventarioMaterial
    Private locIndice As Integer
    Private locsldQuantidade As Decimal
    Private locSldValor As Decimal
    Private locBloqueado As Short
    Private locnrAutorizacaoGeral As Integer
    Private glbVerificaFoco As Boolean
    Private loctpOperacaoMaterial As Integer
    Private locQuantidadeLote As Decimal

    Private locLoteLocal() As [AS].Comum.glbTabMaterial

    ''' <summary>
    ''' The almoxarifado, material and current local físico mask texts form the key used to find the
    ''' entry being edited. txtvlCustoMedio supplies the average cost copied into that entry.
    ''' </summary>
    Public WithEvents mskcdAlmox As ISUMask
    Public WithEvents mskcdLocalFisicoAtual As ISUMask
    Public WithEvents txtqtdeMaterialAtual As ISUMask
    Public WithEvents txtvlCustoMedio As ISUMask
    Public WithEvents mskcdMaterial As ISUMask
    Public WithEvents txtqtdeMaterialOperacao As ISUMask
    Public WithEvents picAcerto As ISUPictureBox
    Public WithEvents picTransferenciaAlmox As ISUPictureBox
    Public WithEvents picTransferencia As ISUPictureBox
    Public WithEvents trgInventarioMaterial As ISUGrid


    ''' <summary>
    ''' Applies the entries in list order and returns -1 when all succeed. At the first failing log
    ''' write or stock routine it returns the function's default value of 0 at once. Earlier entries
    ''' stay applied and later ones are untouched. An exception shows a translated message and also
    ''' yields 0.
    ''' </summary>
    Private Function AcertosMateriais() As Short
        Try
            Dim locQtdeAtualizacaoAcerto As Decimal

            Dim i As Integer
            ' Operation codes outside 1 to 6 match no Case and are passed over without logging.
            For i = 1 To UBound6(locInventarioMaterial, 1)
                Select Case Val(locInventarioMaterial(i).cdOperacao)
                    Case 1 'Acerto Operação = Acrescentar
                        ' For code 1, when funProcuraImplantacao returns False for this
                        ' almoxarifado and material, a zero balance is recorded before the
                        ' increase is logged and applied.
                        If Not funProcuraImplantacao(locInventarioMaterial(i).cdAlmoxarifado, locInventarioMaterial(i).cdMaterial) Then
                            If Not subGravaSaldoZero(locInventarioMaterial(i).cdAlmoxarifado, locInventarioMaterial(i).cdMaterial, CType(locInventarioMaterial(i).cdLocalFisico, Short)) Then Return AcertosMateriais
                        End If
                        If Not supLogAtualizacao(mdiPrincipal.mnuInventarioAlmoxarifado, "INC MOVIMENTO ACERTO ACRESCENTAR-cdAlmoxarifado:" & locInventarioMaterial(i).cdAlmoxarifado & ";cdMaterial:" & locInventarioMaterial(i).cdMaterial & ";cdLocalFisico:" & Val(locInventarioMaterial(i).cdLocalFisico) & ";QtdeOperacao:" & CDec(locInventarioMaterial(i).qtdeOperacao) & ";nrVersao:" & [AS].Comum.clsVersaoSistema.CompletaFormatada) Then Return AcertosMateriais
                        ' Val(cdOperacao) is passed along, so subAcertoAcrescentar receives 1 here
                        ' and 2 in the next Case.
                        If Not subAcertoAcrescentar(locInventarioMaterial(i).cdAlmoxarifado, locInventarioMaterial(i).cdMaterial, Val(locInventarioMaterial(i).cdLocalFisico), locInventarioMaterial(i).qtdeOperacao, Val(locInventarioMaterial(i).cdOperacao), locInventarioMaterial(i).vlCustoMedio, locInventarioMaterial(i).qtdeMaterial) Then Return AcertosMateriais
                    ' Code 2 is the value set by subIncluiOperacaoAcertoAcrescentar. It runs the
                    ' same log and increase as code 1 but without the zero-balance check.
                    Case 2  'Acerto Operação = Acrescentar
                        If Not supLogAtualizacao(mdiPrincipal.mnuInventarioAlmoxarifado, "INC MOVIMENTO ACERTO ACRESCENTAR-cdAlmoxarifado:" & locInventarioMaterial(i).cdAlmoxarifado & ";cdMaterial:" & locInventarioMaterial(i).cdMaterial & ";cdLocalFisico:" & Val(locInventarioMaterial(i).cdLocalFisico) & ";QtdeOperacao:" & CDec(locInventarioMaterial(i).qtdeOperacao) & ";nrVersao:" & [AS].Comum.clsVersaoSistema.CompletaFormatada) Then Return AcertosMateriais
                        If Not subAcertoAcrescentar(locInventarioMaterial(i).cdAlmoxarifado, locInventarioMaterial(i).cdMaterial, Val(locInventarioMaterial(i).cdLocalFisico), locInventarioMaterial(i).qtdeOperacao, Val(locInventarioMaterial(i).cdOperacao), locInventarioMaterial(i).vlCustoMedio, locInventarioMaterial(i).qtdeMaterial) Then Return AcertosMateriais
                    Case 3  'Acerto Operação = Baixar
                        If Not supLogAtualizacao(mdiPrincipal.mnuInventarioAlmoxarifado, "INC MOVIMENTO ACERTO BAIXAR-cdAlmoxarifado:" & locInventarioMaterial(i).cdAlmoxarifado & ";cdMaterial:" & locInventarioMaterial(i).cdMaterial & ";cdLocalFisico:" & Val(locInventarioMaterial(i).cdLocalFisico) & ";QtdeOperacao:" & CDec(locInventarioMaterial(i).qtdeOperacao) & ";nrVersao:" & [AS].Comum.clsVersaoSistema.CompletaFormatada) Then Return AcertosMateriais
                        If Not subAcertoBaixar(locInventarioMaterial(i).cdAlmoxarifado, locInventarioMaterial(i).cdMaterial, Val(locInventarioMaterial(i).cdLocalFisico), locInventarioMaterial(i).qtdeOperacao, locInventarioMaterial(i).qtdeMaterial) Then Return AcertosMateriais
                    Case 4  'Acerto Operação = Transferir LocalFisico
                        ' A transfer with no new local físico is skipped before logging. The jump
                        ' lands at the end of this Case, so processing moves on to the next entry.
                        If locInventarioMaterial(i).cdLocalFisicoNovo = "" Then
                            GoTo skipTRANSFERENCIALOCALFISICO
                        End If
                        If Not supLogAtualizacao(mdiPrincipal.mnuInventarioAlmoxarifado, "INC TRANSFERENCIALOCALFISICO-cdAlmoxarifado:" & locInventarioMaterial(i).cdAlmoxarifado & ";cdMaterial:" & locInventarioMaterial(i).cdMaterial & ";cdLocalFisico:" & Val(locInventarioMaterial(i).cdLocalFisico) & ";cdLocalFisicoNovo:" & Val(locInventarioMaterial(i).cdLocalFisicoNovo) & ";QtdeOperacao:" & CDec(locInventarioMaterial(i).qtdeOperacao) & ";nrVersao:" & [AS].Comum.clsVersaoSistema.CompletaFormatada) Then Return AcertosMateriais
                        ' Quantity and cost are converted with CDec before this call, unlike the
                        ' increase and decrease calls, which pass them as stored.
                        If Not subTransferencia(locInventarioMaterial(i).cdAlmoxarifado, locInventarioMaterial(i).cdMaterial, Val(locInventarioMaterial(i).cdLocalFisico), Val(locInventarioMaterial(i).cdLocalFisicoNovo), CDec(locInventarioMaterial(i).qtdeOperacao), CDec(locInventarioMaterial(i).vlCustoMedio)) Then Return AcertosMateriais
skipTRANSFERENCIALOCALFISICO:
                    Case 5 'Acerto Operação = Acerto Validade
                        If Not supLogAtualizacao(mdiPrincipal.mnuInventarioAlmoxarifado, "INC ACERTOVALIDADE-cdAlmoxarifado:" & locInventarioMaterial(i).cdAlmoxarifado & ";cdMaterial:" & locInventarioMaterial(i).cdMaterial & ";cdLocalFisico:" & Val(locInventarioMaterial(i).cdLocalFisico) & ";nrVersao:" & [AS].Comum.clsVersaoSistema.CompletaFormatada) Then Return AcertosMateriais
                        If Not subAcertoValidade(locInventarioMaterial(i).cdAlmoxarifado, locInventarioMaterial(i).cdMaterial, Val(locInventarioMaterial(i).cdLocalFisico)) Then Return AcertosMateriais
                    ' The transfer between almoxarifados passes cdLocalFisico and qtdeOperacao as
                    ' stored, without Val or CDec.
                    Case 6 'Acerto Operação = Transferencia entre almoxarifados
                        If Not supLogAtualizacao(mdiPrincipal.mnuInventarioAlmoxarifado, "INC TRANSFERENCIAALMOXARIFADO-cdAlmoxarifadoOrigem:" & locInventarioMaterial(i).cdAlmoxarifado & ";cdAlmoxarifadoDestino:" & locInventarioMaterial(i).cdAlmoxarifadoNovo & ";cdMaterial:" & locInventarioMaterial(i).cdMaterial & ";qtdeOperacao:" & locInventarioMaterial(i).qtdeOperacao & ";nrVersao:" & [AS].Comum.clsVersaoSistema.CompletaFormatada) Then Return AcertosMateriais
                        If Not subTransferenciaAlmox(locInventarioMaterial(i).cdAlmoxarifado, locInventarioMaterial(i).cdAlmoxarifadoNovo, locInventarioMaterial(i).cdMaterial, locInventarioMaterial(i).cdLocalFisico, locInventarioMaterial(i).qtdeOperacao) Then Return AcertosMateriais
                End Select
            Next

            ' -1 is the Short form of True and marks success; the failure paths return 0.
            Return -1


        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Function


    ''' <summary>
    ''' Records an increase for the entry shown on screen. Only the first entry whose three keys
    ''' match is updated. If none matches, nothing changes and no message is shown.
    ''' </summary>
    Sub subIncluiOperacaoAcertoAcrescentar(parValorAcrescentar As Decimal)

        Try

            Dim i As Integer

            For i = 1 To UBound6(locInventarioMaterial, 1)
                If locInventarioMaterial(i).cdAlmoxarifado = mskcdAlmox.Text And locInventarioMaterial(i).cdMaterial = mskcdMaterial.Text And locInventarioMaterial(i).cdLocalFisico = mskcdLocalFisicoAtual.Text Then
                    locInventarioMaterial(i).cdLocalFisicoNovo = ""
                    ' The previous operation quantity is taken out before the new one is added, so
                    ' re-entering an increase replaces it instead of stacking. For example,
                    ' qtdeMaterial 10 with an earlier qtdeOperacao of 3 and a new value of 5 gives
                    ' 10 - 3 + 5 = 12.
                    locInventarioMaterial(i).qtdeMaterial = Val(locInventarioMaterial(i).qtdeMaterial) - Val(locInventarioMaterial(i).qtdeOperacao) + parValorAcrescentar
                    locInventarioMaterial(i).cdOperacao = 2
                    ' Stored as text formatted with the quantity mask, which is why later reads go
                    ' through Val or CDec.
                    locInventarioMaterial(i).qtdeOperacao = Format6(parValorAcrescentar, glbMascaraQtdeMaterial.Mascara(2), False, False)
                    locInventarioMaterial(i).vlCustoMedio = txtvlCustoMedio.Text
                    Exit For
                End If
            Next

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub


    ''' <summary>
    ''' Records a decrease for the entry shown on screen and refuses a quantity above the current
    ''' balance.
    ''' </summary>
    Sub subIncluiOperacaoAcertoBaixar(parValorBaixar As Decimal)

        Try

            Dim i As Integer

            ' CDec on a blank or non-numeric current quantity throws, so the Catch shows the error
            ' instead.
            If parValorBaixar > CDec(txtqtdeMaterialAtual.Text) Then
                supSMsgBox("Quantidade não pode ser maior que a quantidade atual.", vbExclamation)
                ' On rejection the screen is reset and focus returns to the material field, and
                ' the entry list is left unchanged.
                subInicializaTela()
                supVoltaCampo(mskcdMaterial)
                Exit Sub
            End If

            For i = 1 To UBound6(locInventarioMaterial, 1)
                If locInventarioMaterial(i).cdAlmoxarifado = mskcdAlmox.Text And locInventarioMaterial(i).cdMaterial = mskcdMaterial.Text And locInventarioMaterial(i).cdLocalFisico = mskcdLocalFisicoAtual.Text Then
                    locInventarioMaterial(i).cdLocalFisicoNovo = ""
                    ' Mirror of the increase: the earlier decrease is added back before the new
                    ' one is taken off. For example, qtdeMaterial 8 after an earlier decrease of
                    ' 2, with a new decrease of 4, gives 8 + 2 - 4 = 6.
                    locInventarioMaterial(i).qtdeMaterial = Val(locInventarioMaterial(i).qtdeMaterial) + Val(locInventarioMaterial(i).qtdeOperacao) - parValorBaixar
                    locInventarioMaterial(i).cdOperacao = 3
                    locInventarioMaterial(i).qtdeOperacao = Format6(parValorBaixar, glbMascaraQtdeMaterial.Mascara(2), False, False)
                    locInventarioMaterial(i).vlCustoMedio = txtvlCustoMedio.Text
                    Exit For
                End If
            Next

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub


    ''' <summary>
    ''' Switches the screen to the current-balance adjustment layout.
    ''' </summary>
    Private Sub subMontaTelaSaldoAtual()

        Dim habilita_saldovalor As Boolean
        Dim habilita_saldoquantidade As Boolean

        ' The Enabled states are captured before the panel is changed, because the non-desktop
        ' branch below uses them.
        habilita_saldovalor = txtvlCustoMedio.Enabled
        habilita_saldoquantidade = txtqtdeMaterialAtual.Enabled

        Try
            ' Position, size and border are set through subFazSeForTipo typed to SUPictureBox and
            ' SUGrid, because the fields themselves are declared as interfaces.
            subFazSeForTipo(Of SUPictureBox)(picAcerto, Sub(x)
                                                            x.Left = 80
                                                            x.Top = 1770
                                                            x.BorderStyle = 0
                                                        End Sub)
            subFazSeForTipo(Of SUGrid)(trgInventarioMaterial, Sub(x)
                                                                  x.Top = 2110
                                                                  x.Height = 3210
                                                              End Sub)
            picAcerto.Visible = True
            picAcerto.Enabled = True

            ' Outside the desktop environment, a field that was disabled on entry is set disabled
            ' again after the panel is enabled. Fields that were enabled are not touched.
            If Not supAmbienteDesktop() Then
                If Not habilita_saldovalor Then txtvlCustoMedio.Enabled = False
                If Not habilita_saldoquantidade Then txtqtdeMaterialAtual.Enabled = False
            End If

            ' The operation quantity field is relabelled as the current balance for this mode.
            txtqtdeMaterialOperacao.Caption = "Saldo Atual:"

            ' Both transfer panels are hidden and disabled, leaving the adjustment panel as the
            ' visible input area.
            picTransferencia.Visible = False
            picTransferencia.Enabled = False
            picTransferenciaAlmox.Visible = False
            picTransferenciaAlmox.Enabled = False

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub


End Class
