Imports System.Text
Imports [AS].Comum.modExtension
Imports [AS].Comum.modXLIB
Imports CM.Comum.modCMLIB
Imports SULibrary.modSULIB
Imports SULibrary.modSUSQL
Imports SULibrary.modSUSTR
Imports VBLibrary

Partial Public Class clrEntregaMaterialAF
    Inherits SULibrary.SUControlador

#Region " UI - Controls "

#End Region

#Region " Funções / Procedimentos Private "

    ''' <summary>
    ''' Validação do campo nrRequisicao
    ''' </summary>
    Private Function ValidaNrRequisicao() As Boolean

        Dim SQL As New StringBuilder
        ' Every Exit Try path and the Catch leave the result False.
        ValidaNrRequisicao = False

        Try

            If supCampoPreenchido(txtnrRequisicao) Then

                ' Select de extração das informações básicas da Requisição:
                SQL.Clear()
                SQL.AppendLine("SELECT *")
                SQL.AppendLine("  FROM Requisicao")
                ' Val turns non-numeric text into 0, so an invalid warehouse code finds no
                ' requisition.
                SQL.AppendLine(" WHERE cdAlmoxarifado = {0}", CInt(Val(mskcdAlmoxarifado.Text)))
                SQL.AppendLine("   AND nrRequisicao = {0}", fugAjustaCampoSQL(txtnrRequisicao.Text, SULibrary.enuContainerDataType.sgcTexto, False))

                ' Verifica se a Requisição existe
                If supCreateRecordset(SQL.ToString, 0, glbDatabase, glbDataBaseODBC, SULibrary.TipoRecordset.Dynaset, glbPlataforma, SnpRequisicao) Then

                    If Not SnpRequisicao.EOF Then

                        ' Popula a data da Requisição:
                        mskdtRequisicao.Text = SnpRequisicao("dtRequisicao").Value

                        ' Avalia se é necessário pedir autorização concedida:
                        ' -- Verifica se a requisição é Integrada a outros Sistemas:
                        If SnpRequisicao("idOrigem").Value = 1 Then

                            supSMsgBox("Alteração não permitida." + vbCr + String.Format("Esta requisição é de responsabilidade do {0} SP.", "GOVBR"), vbExclamation)

                            ' The recordset is closed before the form is cleared, because Exit Try
                            ' skips the Close below.
                            SnpRequisicao.Close()
                            sbbButtonBar_Limpa()
                            Exit Try

                        End If

                        SnpRequisicao.Close()

                    Else

                        SnpRequisicao.Close()
                        supSMsgBox("Requisição não cadastrada.", vbExclamation)
                        supVoltaCampo(txtnrRequisicao)
                        Exit Try

                    End If
                    'Else Libera quando o RECORDSET for inexistente
                End If

                ' This runs even when the requisition query failed, so the destination system is
                ' still checked.
                If Not funSistemaDestinoReciboEntrega("AF", txtnrRequisicao.Text, mskcdAlmoxarifado.Text) Then

                    supSMsgBox(String.Format("Esta requisição se destina ao Sistema {0}.", "GOVBR CM") + vbCrLf + String.Format("Utilize a opção de Entrega de Materiais no {0}", "GOVBR CM"), vbExclamation)
                    supLimpaForm(Me.Form)
                    Exit Try

                End If

            End If

            ' Also reached when the number is empty or the recordset could not be created, so
            ' those cases pass validation.
            ValidaNrRequisicao = True

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
            Try
                SnpRequisicao.Close()
            Catch
            End Try

        End Try

    End Function

    ''' <summary>
    ''' Validação da quantidade fornecida
    ''' </summary>
    Private Function ValidaQtdeFornecida() As Boolean

        ValidaQtdeFornecida = False

        Try

            ' An empty quantity skips every check and is accepted. Unparseable text counts as 0 in
            ' the comparisons below.
            If supNumericoPreenchido(txtqtdeFornecida, False) Then

                ' Consiste se a Quantidade fornecida é maior que a Requisitado:
                If TryParseDecimal(txtqtdeFornecida.Text, 0) > TryParseDecimal(txtqtdeEntregar.Text, 0) Then
                    supSMsgBox("Quantidade fornecida não pode ser maior que a requisitada.", vbExclamation)
                    supVoltaCampo(txtqtdeFornecida)
                    Exit Try
                End If

                If (glbParInIntegradoAF And glfControleIndividual) Then
                    ' A fractional quantity differs from its CShort value, so 2.5 is rejected and
                    ' 3 passes. Values outside the Short range raise an error, which the Catch
                    ' reports, and the method returns False.
                    If TryParseDecimal(txtqtdeFornecida.Text, 0) - CShort(txtqtdeFornecida.Text) <> 0 Then
                        supSMsgBox(String.Format("O Material possui controle individual no {0}. A quantidade informada deve ser um valor inteiro.", "GOVBR AF"), vbExclamation)
                        supVoltaCampo(txtqtdeFornecida)
                        Exit Try
                    End If
                End If

                ' Verifica se o material foi integrado com o Contas a Pagar
                ' Havendo problema no Contas a Pagar, não podemos ignorar o saldo disponível.
                ' Isso permitiria estornar mais do que o valor fornecido.

                ' Inicializa Somatoria
                Dim lnSomatoriaQuantidade As Decimal
                If Not glfIntegradoCP And sbbButtonBar.Buttons("Estorna").Enabled Then
                    ' With Estorna enabled and no Accounts Payable integration, the quantity
                    ' already recorded for the selected row counts as available again. With stock
                    ' 10 and 4 recorded, up to 14 may be supplied. Otherwise only the stock
                    ' balance counts.
                    lnSomatoriaQuantidade = CDec(Val(locMaterial(trgMaterial.RowIndex).qtdeMaterialGravada))
                Else
                    lnSomatoriaQuantidade = 0
                End If

                ' Compara Quantidade Fornecida versus Somatoria de Quantidade versus Saldo disponível
                ' Quantidade fornecida > (Saldo em Estoque + Somatoria de Quantidade)
                If TryParseDecimal(txtqtdeFornecida.Text, 0) > (TryParseDecimal(txtsldQuantidade.Text, 0) + lnSomatoriaQuantidade) Then
                    supSMsgBox("Não há saldo suficiente.", vbExclamation)
                    supVoltaCampo(txtqtdeFornecida)
                    Exit Try
                End If

            End If

            ValidaQtdeFornecida = True

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Function

#End Region

#Region " Eventos "
    ''' <summary>
    ''' Validação do campo Número da Requisição
    ''' </summary>
    Public Sub txtnrRequisicao_Leave()

        Try

            ' Valida se o campo original trâs a informação:
            If Not supValidaCampo(txtnrRequisicao) Then
                Exit Try
            End If

            ' Consiste o preenchimento de Almoxarifado
            If Not supCampoPreenchido(mskcdAlmoxarifado) Then
                Exit Try
            End If

            ' On failure the field stays enabled for correction.
            If Not ValidaNrRequisicao() Then
                Exit Try
            End If

            ' The number is locked only after it validates, so it cannot change once its data is
            ' loaded.
            txtnrRequisicao.Enabled = False

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub
#End Region

End Class
