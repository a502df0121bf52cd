' Baixa de Material Inservível: the recording that frmBaixaInservivel's Grava button calls and
' the first commit's controller lacks, and subPreencheNumeroLancamentoMaterialInservivel, which
' its reversal calls. Written from the controller around them: a write-off is a BAIXAINSERVIVEL
' row and one Movimento row of operation 15 per material of the grid (the reversal and
' mskNrBaixa_Leave read them back: qtdeDevolvida, vlCustoMedioContabilizado, vlCustoMedio,
' dsJustificativaBaixa), with the quantity leaving its physical locations and lots.
Imports [AS].Comum
Imports CM.Comum
Imports SULibrary
Imports SULibrary.modSUSQL
Imports SUControls
Imports VBLibrary

Partial Public Class clrBaixaInservivel

    ''' <summary>
    ''' Records a whole write-off in one transaction: it checks the accounts, locks the storeroom
    ''' and numbers the write-off if needed, then inserts the header and processes each grid
    ''' material in turn. Every failed step jumps to Desfaz, so the write-off is stored either
    ''' completely or not at all.
    ''' </summary>
    Public Sub sbbButtonBar_Grava()
        Dim locAlmoxarifado As Short
        Dim locDtMovimento As Date
        Dim locNrLanc As Integer
        Dim rs As DAORecordset = Nothing

        Try
            If Not ValidaCampos() Then Exit Sub
            ' The material lines start at index 1, as every loop here shows, so an upper bound of
            ' 0 means the grid holds no material.
            If UBound(locMaterialInservivel) = 0 Then
                supSMsgBox("Nenhum material informado para a baixa.", vbExclamation)
                supVoltaCampo(mskcdMaterial)
                Exit Sub
            End If
            If Not supVerificaAutorizacao(sbbButtonBar.Menu, "Grava") Then Exit Sub

            locAlmoxarifado = CShort(mskcdAlmoxarifado.Text)
            ' The typed date is reduced to its date part, so the numbering year, the accounting
            ' year and the movement date all come from this one value.
            locDtMovimento = CDate(mskdtMovimento.FormattedText).Date
            locCdUg = funProcuraUGAlmoxarifado(locAlmoxarifado, locMensagem)

            ' The accounting entries of the write-off are checked before anything is written.
            If glfEngrenagemCM.funNBCaspAtivo(Year(locDtMovimento)) Then
                glfEngrenagemCM.InicializaLancamentos()
                For locIndice = 1 To UBound(locMaterialInservivel)
                    ' One entry per material is queued in validation mode. ValidaContasLancamentos
                    ' below checks only those entries, and nothing is posted at this point.
                    glfEngrenagemCM.InsereLancamento(Enum_TipoOperacao.BaixaInservivel, locAlmoxarifado, funProcuraClassificacaoMaterial(locMaterialInservivel(locIndice).cdMaterial),
                                                     0.01D, locDtMovimento, locCdUg, BAIXA_INSERVIVEL, 0, -1, 0, enumTipoExecucao_DLL.Validacao, 0)
                Next
                glfEngrenagemCM.Conectar(Year(locDtMovimento))
                If Not glfEngrenagemCM.ValidaContasLancamentos() Then
                    ' The engine is disconnected on both the failing and the passing path, so it
                    ' never stays connected after validation.
                    glfEngrenagemCM.Desconectar()
                    supSMsgBox(glfEngrenagemCM.MsgRetorno, vbExclamation + vbOKOnly)
                    Exit Sub
                End If
                glfEngrenagemCM.Desconectar()
            End If

            VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass
            supBeginTrans()
            ' The lock is taken inside the transaction and before the next number is read, so that
            ' read and the insert both happen while the storeroom's lock is held.
            If Not supBloqueiaTabela(glbDataBaseODBC, "CTRLMULTIUSUARIO" & locAlmoxarifado, glbPlataforma) Then GoTo Desfaz

            ' A new write-off takes the next number of the storeroom in the year ("n/yyyy").
            If Trim(msknrBaixa.Text) = "" Then
                Dim locUltimo As Integer = 0
                If Not supCreateRecordsetParametros("SELECT nrBaixaInservivel FROM BaixaInservivel WHERE cdAlmoxarifado = @p0 AND nrBaixaInservivel LIKE @p1",
                                                    rs, locAlmoxarifado, "%/" & Year(locDtMovimento)) Then GoTo Desfaz
                While Not rs.EOF
                    ' Val reads only the leading digits, and the maximum is kept, so the order of
                    ' the rows does not matter. For example, numbers 3/year and 12/year give 12,
                    ' and the new write-off becomes 13/year. With no rows it becomes 1/year.
                    locUltimo = Math.Max(locUltimo, CInt(Val(rs("nrBaixaInservivel").Value & "")))
                    rs.MoveNext()
                End While
                rs.Close()
                ' The number is written back to the field so the insert, every movement, the log
                ' and the final message all use it.
                msknrBaixa.Text = (locUltimo + 1) & "/" & Year(locDtMovimento)
            End If

            supExecutaParametros("INSERT INTO BaixaInservivel (nrBaixaInservivel, cdAlmoxarifado, dtMovimento, cdMotivo) VALUES (@p0, @p1, @p2, @p3)",
                                 msknrBaixa.Text, locAlmoxarifado, locDtMovimento, CInt(Val(mskcdMotivo.Text)))

            For locIndice = 1 To UBound(locMaterialInservivel)
                With locMaterialInservivel(locIndice)
                    ' The launch number returned here ties the follow-up update, the location and
                    ' lot movements, the lot-location record and the log to this material's
                    ' Movimento row.
                    locNrLanc = funInsereMovimento(locAlmoxarifado, Enum_TipoOperacao.BaixaInservivel, msknrBaixa.Text, .cdMaterial, locDtMovimento, .vlCustoMedio, .vlCustoMedio,
                                                   0, .qtdMaterial, cdMotivo:=CInt(Val(mskcdMotivo.Text)), qtdeDevolvida:=.qtdMaterial)
                    ' Appending "" turns a missing justification into an empty string before it is
                    ' stored.
                    supExecutaParametros("UPDATE Movimento SET nrBaixaInservivel = @p0, vlCustoMedioContabilizado = @p1, dsJustificativaBaixa = @p2 WHERE nrLancamento = @p3",
                                         msknrBaixa.Text, .vlLiquido, .dsJustificativa & "", locNrLanc)
                    subPreencheNumeroLancamentoMaterialInservivel(locMaterialInservivel, .cdMaterial, locNrLanc)

                    ' Location lines of other materials are skipped, and so are lines with a blank
                    ' quantity. Trim of the value with "" appended treats Nothing as blank.
                    For i As Integer = 1 To UBound(locMaterialLocalFisico)
                        If locMaterialLocalFisico(i).cdMaterial = .cdMaterial AndAlso Trim(locMaterialLocalFisico(i).qtdeMaterial & "") <> "" Then
                            subMovimentaLocalFisico(locAlmoxarifado, .cdMaterial, CInt(Val(locMaterialLocalFisico(i).cdLocalFisicoReduzido & "")), locDtMovimento, locNrLanc,
                                                    .vlCustoMedio, CDec(locMaterialLocalFisico(i).qtdeMaterial), False)
                        End If
                    Next
                    For i As Integer = 1 To UBound(locMaterialVencimento)
                        If locMaterialVencimento(i).cdMaterial = .cdMaterial Then
                            ' A blank lot quantity becomes 0 through Val. Any lot that fails to
                            ' move aborts the whole write-off.
                            If Not funMovimentaLote(locAlmoxarifado, .cdMaterial, locMaterialVencimento(i).lote, locMaterialVencimento(i).dtValidade, locDtMovimento,
                                                    locNrLanc, CDec(Val(locMaterialVencimento(i).qtdeMaterial & "")), False, Enum_TipoOperacao.BaixaInservivel) Then GoTo Desfaz
                        End If
                    Next
                    Dim dados As typMovimentoLoteLocal
                    dados.inAlteracao = False
                    dados.cdAlmoxarifado = locAlmoxarifado
                    dados.cdMaterial = .cdMaterial
                    dados.nrLancamento = locNrLanc
                    ' The formatted text of the date field is stored here, not the locDtMovimento
                    ' value used elsewhere.
                    dados.dtMovimento = mskdtMovimento.FormattedText
                    dados.cdOperacao = Enum_TipoOperacao.BaixaInservivel
                    If Not funGravaMovimentoLoteLocal(dados, locLoteLocal) Then GoTo Desfaz

                    ' The material is recalculated only after its location and lot movements are
                    ' written.
                    If Not funRecalcula(locAlmoxarifado, .cdMaterial, locDtMovimento, BAIXA_INSERVIVEL) Then GoTo Desfaz
                    If Not supLogAtualizacao(mdiPrincipal.mnuBaixaInservivel, "INC MOVIMENTO BAIXA INSERVÍVEL-cdAlmoxarifado:" & locAlmoxarifado & ";cdMaterial:" & .cdMaterial &
                                             ";QtdeOperacao:" & .qtdMaterial & ";nrBaixa:" & msknrBaixa.Text & ";nrLancamento:" & locNrLanc) Then GoTo Desfaz
                End With
            Next

            supCommitTrans()
            VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
            supSMsgBox("Baixa de inservível número " & msknrBaixa.Text & " gravada.", vbInformation)
            supLimpaForm(Form)
            Exit Sub
' This label is reached only by GoTo from a failed step. The Exit Sub above keeps the successful
' path out of it, and this rollback undoes the header and every material written so far.
Desfaz:
            supRollback()
            VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Catch ex As Exception
            supRollback()
            VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try
    End Sub

    ''' <summary>The launch number of the material's write-off row, kept in its grid line.</summary>
    Private Sub subPreencheNumeroLancamentoMaterialInservivel(ByRef parMaterial() As typMaterialInservivel, ByVal parcdMaterial As Integer, ByVal parNrLancamento As Integer)
        ' Every grid line with this material code gets the number, so a material listed twice ends
        ' with the launch number of its last insert.
        For i As Integer = 1 To UBound(parMaterial)
            If parMaterial(i).cdMaterial = parcdMaterial Then parMaterial(i).nrLancamento = parNrLancamento
        Next
    End Sub

End Class
