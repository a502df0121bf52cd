Option Strict Off
Option Explicit On

Imports CM.Comum
Imports SULibrary.SUDateRoutines
Imports [AS].Comum.modTrataErrosCompat
Imports [AS].Comum.modFormatacao
Imports [AS].Comum.modx00141
Imports SULibrary
Imports SULibrary.modAbrangencia
Imports SUControls.modFuncoesFormularios
Imports [AS].Comum
Imports SULibrary.SUFind
Imports SUControls
Imports SULibrary.modMensagemCodigo
Imports SULibrary.modSULIB
Imports SULibrary.subAplicacaoSULIB
Imports VBLibrary.VB6Methods
Imports VBLibrary.VB6ArrayMethods

Partial Public Class clrNotaObras
    Inherits SULibrary.SUControlador



    'Object: txtvlBaseDesconto
    Public Sub txtvlBaseDesconto_Leave()

        'Analisando a situação da linha, podemos verificar que a mesma está posicionada em uma coluna,
        'e que não possui nenhuma relação com outra linha ou coluna, portanto não podemos tratar coluna,
        'nem Grupo de Colunas.

        'UPGRADE_WARNING: Evento txtvlBaseDesconto.Leave trocou de maneira. Clique aqui para obter mais informações: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="2EED02CB-5C0E-4DC1-AE94-4FAA3A30F51A"'
        Try

            'Validando o campo de acordo com a linha da tabela UVW_CONFIGURACAO_CAMPOS

            If Not supValidaCampo(txtvlBaseDesconto) Then
                Exit Sub
            End If

            'Tratando campo com numerico
            If txtvlBaseDesconto.Text = "" Then
                ' An empty field becomes zero, so the CDec conversions further down get numeric
                ' text rather than empty text.
                txtvlBaseDesconto.Text = Val(txtvlBaseDesconto.Text)
            End If

            'Preenchimento obrigatorio - numerico
            If Not supNumericoPreenchido(txtvlBaseDesconto, True) Then
                Exit Sub
            End If

            locDiferenca = 0

            ' Only items flagged "S" form the discount base. For example, 2 × 10.50 + 1 × 3.25 =
            ' 24.25 when both are flagged.
            For locIndice = 1 To UBound6(locMaterial, 1)
                'UPGRADE_WARNING: Arrays em estrutura locMaterial podem precisar de inicialização adicional. Clique aqui para obter mais informações: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="8E1D21CD-2B79-45CC-A762-E0D89690B91A"'
                If locMaterial(locIndice).inDesconto.Value = "S" Then
                    'UPGRADE_WARNING: Arrays em estrutura locMaterial podem precisar de inicialização adicional. Clique aqui para obter mais informações: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="8E1D21CD-2B79-45CC-A762-E0D89690B91A"'
                    'UPGRADE_WARNING: Arrays em estrutura locMaterial podem precisar de inicialização adicional. Clique aqui para obter mais informações: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="8E1D21CD-2B79-45CC-A762-E0D89690B91A"'
                    locDiferenca = locDiferenca + (CDec(locMaterial(locIndice).vlPrecoUnitario) * CDec(locMaterial(locIndice).qtdeMaterial))
                End If
            Next

            ' The discount base must match exactly. Unlike the product and note totals, no
            ' rounding tolerance is allowed here.
            If Format6(locDiferenca, "0.00", 0, 0) <> CDec(txtvlBaseDesconto.Text) Then
                supSMsgBox("Valor da base do desconto não confere com o calculado.", vbOKOnly + vbExclamation)
                ' Focus goes back to the field after tab 2 of tabAbas is selected, so the user
                ' sees the rejected value.
                supVoltaCampoComSSTab(tabAbas, txtvlBaseDesconto, 2)
                Exit Sub
            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbOKOnly + vbCritical)
        End Try
    End Sub

    'Object: txtvlBaseIPI
    Public Sub txtvlBaseIPI_Leave()

        'Analisando a situação da linha, podemos verificar que a mesma está posicionada em uma coluna,
        'e que não possui nenhuma relação com outra linha ou coluna, portanto não podemos tratar coluna,
        'nem Grupo de Colunas.

        'UPGRADE_WARNING: Evento txtvlBaseIPI.Leave trocou de maneira. Clique aqui para obter mais informações: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="2EED02CB-5C0E-4DC1-AE94-4FAA3A30F51A"'
        Try

            'Validando o campo de acordo com a linha da tabela UVW_CONFIGURACAO_CAMPOS

            If Not supValidaCampo(txtvlBaseIPI) Then
                Exit Sub
            End If

            'Tratando campo com numerico
            If txtvlBaseIPI.Text = "" Then
                txtvlBaseIPI.Text = Val(txtvlBaseIPI.Text)
            End If

            'Preenchimento obrigatorio - numerico
            If Not supNumericoPreenchido(txtvlBaseIPI, True) Then
                Exit Sub
            End If

            locDiferenca = 0

            ' Only items with a nonzero IPI rate form the base. An unparsable rate reads as 0, so
            ' that item is left out of the base.
            For locIndice = 1 To UBound6(locMaterial, 1)
                'UPGRADE_WARNING: Arrays em estrutura locMaterial podem precisar de inicialização adicional. Clique aqui para obter mais informações: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="8E1D21CD-2B79-45CC-A762-E0D89690B91A"'
                If TryParseDecimal(locMaterial(locIndice).perIPI, 0) <> 0 Then
                    'UPGRADE_WARNING: Arrays em estrutura locMaterial podem precisar de inicialização adicional. Clique aqui para obter mais informações: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="8E1D21CD-2B79-45CC-A762-E0D89690B91A"'
                    'UPGRADE_WARNING: Arrays em estrutura locMaterial podem precisar de inicialização adicional. Clique aqui para obter mais informações: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="8E1D21CD-2B79-45CC-A762-E0D89690B91A"'
                    locDiferenca = locDiferenca + (CDec(locMaterial(locIndice).vlPrecoUnitario) * CDec(locMaterial(locIndice).qtdeMaterial))
                End If
            Next

            If Format6(locDiferenca, "0.00", 0, 0) <> CDec(txtvlBaseIPI.Text) Then
                supSMsgBox("Valor da base do IPI não confere com o calculado.", vbOKOnly + vbExclamation)
                ' The base IPI field is refocused directly, without selecting a tab first.
                supVoltaCampo(txtvlBaseIPI)
                Exit Sub
            End If

            ' Focus moves to sbbButtonBar only when the base IPI matches.
            supVoltaCampo(sbbButtonBar)

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbOKOnly + vbCritical)
        End Try
    End Sub

    'Object: txtvlDesconto
    Public Sub txtvlDesconto_Leave()
        'Analisando a situação da linha, podemos verificar que a mesma está posicionada em uma coluna,
        'e que não possui nenhuma relação com outra linha ou coluna, portanto não podemos tratar coluna,
        'nem Grupo de Colunas.

        'UPGRADE_WARNING: Evento txtvlDesconto.Leave trocou de maneira. Clique aqui para obter mais informações: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="2EED02CB-5C0E-4DC1-AE94-4FAA3A30F51A"'
        Try

            'Validando o campo de acordo com a linha da tabela UVW_CONFIGURACAO_CAMPOS

            If Not supValidaCampo(txtvlDesconto) Then
                Exit Sub
            End If

            'Tratando campo com numerico
            If txtvlDesconto.Text = "" Then
                txtvlDesconto.Text = Val(txtvlDesconto.Text)
            End If

            'Preenchimento obrigatorio - numerico
            If Not supNumericoPreenchido(txtvlDesconto, True) Then
                Exit Sub
            End If

            ' The product total is checked first. The tighter limit, the discount base, is checked
            ' below and also applied in subRecalculaTotalProduto.
            If CDec(txtvlDesconto.Text) > CDec(txtvlTotalProduto.Text) Then
                supSMsgBox("O desconto não pode ser maior que o total de produtos.", vbOKOnly + vbExclamation)
                supVoltaCampoComSSTab(tabAbas, txtvlDesconto, 2)
                Exit Sub
            End If

            ' The flag stays 1 only when no item has inDesconto "S". A positive discount is then
            ' rejected, while a zero discount skips the search entirely.
            locDiferenca = 1 ' Variável darah usada para estar iniciando o loop a seguir, para verificar se não existe produto com diferença.

            If CDec(txtvlDesconto.Text) > 0 Then
                For locIndice = 1 To UBound6(locMaterial, 1)
                    'UPGRADE_WARNING: Arrays em estrutura locMaterial podem precisar de inicialização adicional. Clique aqui para obter mais informações: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="8E1D21CD-2B79-45CC-A762-E0D89690B91A"'
                    If locMaterial(locIndice).inDesconto.Value = "S" Then
                        locDiferenca = 0
                        Exit For
                    End If
                Next

                If locDiferenca > 0 Then
                    supSMsgBox("Não existe Produto com desconto.", vbOKOnly + vbExclamation)
                    supVoltaCampoComSSTab(tabAbas, txtvlDesconto, 2)
                    Exit Sub
                End If
            End If

            If CDec(txtvlDesconto.Text) > TryParseDecimal(txtvlBaseDesconto.Text, 0) Then
                supSMsgBox("O desconto não pode ser maior que a base do desconto.", vbOKOnly + vbExclamation)
                supVoltaCampoComSSTab(tabAbas, txtvlDesconto, 2)
                Exit Sub
            End If

            ' The note total is recalculated only after every check passes, so a rejected value
            ' leaves the total as it was.
            subRecalculaTotalNota()

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbOKOnly + vbCritical)
        End Try
    End Sub

    'Object: txtvlDespesa
    Public Sub txtvlDespesa_Leave()

        'Analisando a situação da linha, podemos verificar que a mesma está posicionada em uma coluna,
        'e que não possui nenhuma relação com outra linha ou coluna, portanto não podemos tratar coluna,
        'nem Grupo de Colunas.

        'UPGRADE_WARNING: Evento txtvlDespesa.Leave trocou de maneira. Clique aqui para obter mais informações: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="2EED02CB-5C0E-4DC1-AE94-4FAA3A30F51A"'
        Try

            'Validando o campo de acordo com a linha da tabela UVW_CONFIGURACAO_CAMPOS

            If Not supValidaCampo(txtvlDespesa) Then
                Exit Sub
            End If

            'Tratando campo com numerico
            If txtvlDespesa.Text = "" Then
                txtvlDespesa.Text = Val(txtvlDespesa.Text)
            End If

            'Preenchimento obrigatorio - numerico
            If Not supNumericoPreenchido(txtvlDespesa, True) Then
                Exit Sub
            End If

            subRecalculaTotalNota()

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbOKOnly + vbCritical)
        End Try
    End Sub

    'Object: txtvlFrete
    Public Sub txtvlFrete_Leave()

        'Analisando a situação da linha, podemos verificar que a mesma está posicionada em uma coluna,
        'e que não possui nenhuma relação com outra linha ou coluna, portanto não podemos tratar coluna,
        'nem Grupo de Colunas.

        'UPGRADE_WARNING: Evento txtvlFrete.Leave trocou de maneira. Clique aqui para obter mais informações: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="2EED02CB-5C0E-4DC1-AE94-4FAA3A30F51A"'
        Try

            'Validando o campo de acordo com a linha da tabela UVW_CONFIGURACAO_CAMPOS

            If Not supValidaCampo(txtvlFrete) Then
                Exit Sub
            End If

            'Tratando campo com numerico
            If txtvlFrete.Text = "" Then
                txtvlFrete.Text = Val(txtvlFrete.Text)
            End If

            'Preenchimento obrigatorio - numerico
            If Not supNumericoPreenchido(txtvlFrete, True) Then
                Exit Sub
            End If

            subRecalculaTotalNota()

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbOKOnly + vbCritical)
        End Try
    End Sub

    'Object: txtvlIPI
    Public Sub txtvlIPI_Leave()

        'Analisando a situação da linha, podemos verificar que a mesma está posicionada em uma coluna,
        'e que não possui nenhuma relação com outra linha ou coluna, portanto não podemos tratar coluna,
        'nem Grupo de Colunas.

        'UPGRADE_WARNING: Evento txtvlIPI.Leave trocou de maneira. Clique aqui para obter mais informações: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="2EED02CB-5C0E-4DC1-AE94-4FAA3A30F51A"'
        Try

            'Validando o campo de acordo com a linha da tabela UVW_CONFIGURACAO_CAMPOS

            If Not supValidaCampo(txtvlIPI) Then
                Exit Sub
            End If

            'Tratando campo com numerico
            If txtvlIPI.Text = "" Then
                txtvlIPI.Text = Val(txtvlIPI.Text)
            End If

            'Preenchimento obrigatorio - numerico
            If Not supNumericoPreenchido(txtvlIPI, True) Then
                Exit Sub
            End If

            locDiferenca = 0

            ' IPI per item is price times quantity times rate divided by 100, for example 10 ×
            ' 12.50 × 5 / 100 = 6.25. Items with a zero rate add nothing, so all items are summed.
            For locIndice = 1 To UBound6(locMaterial, 1)
                'UPGRADE_WARNING: Arrays em estrutura locMaterial podem precisar de inicialização adicional. Clique aqui para obter mais informações: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="8E1D21CD-2B79-45CC-A762-E0D89690B91A"'
                'UPGRADE_WARNING: Arrays em estrutura locMaterial podem precisar de inicialização adicional. Clique aqui para obter mais informações: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="8E1D21CD-2B79-45CC-A762-E0D89690B91A"'
                'UPGRADE_WARNING: Arrays em estrutura locMaterial podem precisar de inicialização adicional. Clique aqui para obter mais informações: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="8E1D21CD-2B79-45CC-A762-E0D89690B91A"'
                locDiferenca = locDiferenca + (((CDec(locMaterial(locIndice).vlPrecoUnitario) * CDec(locMaterial(locIndice).qtdeMaterial)) * TryParseDecimal(locMaterial(locIndice).perIPI, 0)) / 100)
            Next

            ' The value is rounded to three decimals and then to two, the same way
            ' subRecalculaTotalProduto fills txtvlIPI. Both must stay identical, or an IPI value
            ' the screen fills itself would fail this check.
            If Format6(Format6(locDiferenca, "0.000", 0, 0), "0.00", 0, 0) <> CDec(txtvlIPI.Text) Then
                supSMsgBox("Valor do IPI não confere com os percentuais.", vbOKOnly + vbExclamation)
                supVoltaCampoComSSTab(tabAbas, txtvlIPI, 2)
                Exit Sub
            End If

            subRecalculaTotalNota()

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbOKOnly + vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True only when txtvlPrecoUnitario passes supNumericoPreenchido. Any failure or
    ''' exception leaves the result False.
    ''' </summary>
    Private Function ValidaVlPrecoUnitario() As Boolean


        ValidaVlPrecoUnitario = False


        Try

            If Not supNumericoPreenchido(txtvlPrecoUnitario, False) Then
                Exit Function
            End If


        ValidaVlPrecoUnitario = True


        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbOKOnly + vbCritical)
        End Try
    End Function

    'Object: txtvlPrecoUnitario    'Analisando a situação da linha, podemos verificar que a mesma está posicionada em uma coluna,
    'e que não possui nenhuma relação com outra linha ou coluna, portanto não podemos tratar coluna,
    'nem Grupo de Colunas.

    'UPGRADE_WARNING: Evento txtvlPrecoUnitario.Leave trocou de maneira. Clique aqui para obter mais informações: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="2EED02CB-5C0E-4DC1-AE94-4FAA3A30F51A"'
    Public Sub txtvlPrecoUnitario_Leave()
        Try

            'Validando o campo de acordo com a linha da tabela UVW_CONFIGURACAO_CAMPOS

            If Not supValidaCampo(txtvlPrecoUnitario) Then
                Exit Sub
            End If

            ValidaVlPrecoUnitario()


        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbOKOnly + vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Note total = products − discount + IPI + freight + expenses. For example, 1000.00 − 50.00 +
    ''' 47.50 + 20.00 + 5.00 = 1022.50. A field that does not parse counts as 0.
    ''' </summary>
    Public Sub subRecalculaTotalNota()

        Try

            txtvlTotalNota.Text = (TryParseDecimal(txtvlTotalProduto.Text, 0) - _
                                   TryParseDecimal(txtvlDesconto.Text, 0) + _
                                   TryParseDecimal(txtvlIPI.Text, 0) + _
                                   TryParseDecimal(txtvlFrete.Text, 0) + _
                                   TryParseDecimal(txtvlDespesa.Text, 0))


            txtvlTotalNota.Text = Format6(txtvlTotalNota.Text, "0.00", 0, 0)

            ' Any rounding recorded earlier is discarded on every recalculation, because a freshly
            ' computed total has no difference. txtvlTotalNota_Leave records it again when the
            ' typed total differs.
            txtVlArredondamentoNota.Clear()

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbOKOnly + vbCritical)
        End Try
    End Sub

    'Object: txtvlTotalNota
    Public Sub txtvlTotalNota_Leave()

        'Analisando a situação da linha, podemos verificar que a mesma está posicionada em uma coluna,
        'e que não possui nenhuma relação com outra linha ou coluna, portanto não podemos tratar coluna,
        'nem Grupo de Colunas.

        'UPGRADE_WARNING: Evento txtvlTotalNota.Leave trocou de maneira. Clique aqui para obter mais informações: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="2EED02CB-5C0E-4DC1-AE94-4FAA3A30F51A"'
        Try

            'Validando o campo de acordo com a linha da tabela UVW_CONFIGURACAO_CAMPOS

            If Not supValidaCampo(txtvlTotalNota) Then
                Exit Sub
            End If

            If Not supNumericoPreenchido(txtvlTotalNota, True) Then
                Exit Sub
            End If

            Dim locTotalMaterial As Decimal = 0

            'Calculando o total do produto
            For locIndice = 1 To UBound6(locMaterial, 1)
                'UPGRADE_WARNING: Arrays em estrutura locMaterial podem precisar de inicialização adicional. Clique aqui para obter mais informações: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="8E1D21CD-2B79-45CC-A762-E0D89690B91A"'
                'UPGRADE_WARNING: Arrays em estrutura locMaterial podem precisar de inicialização adicional. Clique aqui para obter mais informações: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="8E1D21CD-2B79-45CC-A762-E0D89690B91A"'
                locTotalMaterial = locTotalMaterial + (CDec(locMaterial(locIndice).vlPrecoUnitario) * CDec(locMaterial(locIndice).qtdeMaterial))
                'UPGRADE_WARNING: Arrays em estrutura locMaterial podem precisar de inicialização adicional. Clique aqui para obter mais informações: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="8E1D21CD-2B79-45CC-A762-E0D89690B91A"'
            Next

            locDiferenca = 0



            ' Empty value fields are set to zero before the CDec sum, which would otherwise throw
            ' and end in the error message.
            If txtvlDesconto.Text = "" Then
                txtvlDesconto.Text = Val(txtvlDesconto.Text)
            End If

            If txtvlIPI.Text = "" Then
                txtvlIPI.Text = Val(txtvlIPI.Text)
            End If

            If txtvlFrete.Text = "" Then
                txtvlFrete.Text = Val(txtvlFrete.Text)
            End If

            If txtvlDespesa.Text = "" Then
                txtvlDespesa.Text = Val(txtvlDespesa.Text)
            End If

            ' This is the same formula as subRecalculaTotalNota, but a nonnumeric field throws
            ' here instead of counting as 0.
            locDiferenca = CDec(txtvlTotalProduto.Text) - CDec(txtvlDesconto.Text) + CDec(txtvlIPI.Text) + CDec(txtvlFrete.Text) + CDec(txtvlDespesa.Text)


            If Format6(locDiferenca, "0.00", 0, 0) <> CDec(txtvlTotalNota.Text) Then


                ' A mismatch up to glbvlArredondamentoNota is accepted, and a difference exactly
                ' equal to it also passes. For example, with a tolerance of 0.05, a computed
                ' 1022.50 and a typed 1022.53 pass.
                If Abs6(CDec(txtvlTotalNota.Text) - Format6(locDiferenca, "0.00", 0, 0)) > glbvlArredondamentoNota Then

                    supSMsgBox("Valor total da nota não confere.", vbOKOnly + vbExclamation)

                    supVoltaCampoComSSTab(tabAbas, txtvlTotalNota, 2)

                    Exit Sub

                Else


                    txtVlArredondamentoNota.Clear()

                    ' The rounding keeps its sign as typed minus computed, so it is positive when
                    ' the typed total is higher. In the example above it records 0.03.
                    txtVlArredondamentoNota.Text = Format6(CDec(txtvlTotalNota.Text) - Format6(locDiferenca, "0.00", 0, 0), "0.00", 0, 0)
                End If

            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbOKOnly + vbCritical)
        End Try
    End Sub


    ''' <summary>
    ''' Rebuilds every summary field from locMaterial. TryParseDecimal makes an unparsable price,
    ''' quantity or rate count as 0 instead of throwing, unlike the CDec calls in the leave
    ''' handlers.
    ''' </summary>
    Public Sub subRecalculaTotalProduto()

        Try


            Dim locTotProd As Decimal : locTotProd = 0
            Dim locTotDesc As Decimal : locTotDesc = 0
            Dim locTotIPI As Decimal : locTotIPI = 0
            Dim locTotVlIPI As Decimal : locTotVlIPI = 0 'Decimal
            ' This local shadows the class field locIndice, so recalculating does not move the
            ' index the leave handlers use.
            Dim locIndice As Short

            For locIndice = 1 To UBound6(locMaterial, 1)

                'UPGRADE_WARNING: Arrays em estrutura locMaterial podem precisar de inicialização adicional. Clique aqui para obter mais informações: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="8E1D21CD-2B79-45CC-A762-E0D89690B91A"'
                'UPGRADE_WARNING: Arrays em estrutura locMaterial podem precisar de inicialização adicional. Clique aqui para obter mais informações: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="8E1D21CD-2B79-45CC-A762-E0D89690B91A"'
                locTotProd = locTotProd + (TryParseDecimal(locMaterial(locIndice).vlPrecoUnitario, 0) * TryParseDecimal(locMaterial(locIndice).qtdeMaterial, 0))

                'UPGRADE_WARNING: Arrays em estrutura locMaterial podem precisar de inicialização adicional. Clique aqui para obter mais informações: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="8E1D21CD-2B79-45CC-A762-E0D89690B91A"'
                If locMaterial(locIndice).inDesconto.Value = "S" Then

                    'UPGRADE_WARNING: Arrays em estrutura locMaterial podem precisar de inicialização adicional. Clique aqui para obter mais informações: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="8E1D21CD-2B79-45CC-A762-E0D89690B91A"'
                    'UPGRADE_WARNING: Arrays em estrutura locMaterial podem precisar de inicialização adicional. Clique aqui para obter mais informações: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="8E1D21CD-2B79-45CC-A762-E0D89690B91A"'
                    locTotDesc = locTotDesc + (TryParseDecimal(locMaterial(locIndice).vlPrecoUnitario, 0) * TryParseDecimal(locMaterial(locIndice).qtdeMaterial, 0))
                End If

                'UPGRADE_WARNING: Arrays em estrutura locMaterial podem precisar de inicialização adicional. Clique aqui para obter mais informações: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="8E1D21CD-2B79-45CC-A762-E0D89690B91A"'
                If TryParseDecimal(locMaterial(locIndice).perIPI, 0) <> 0 Then
                    'UPGRADE_WARNING: Arrays em estrutura locMaterial podem precisar de inicialização adicional. Clique aqui para obter mais informações: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="8E1D21CD-2B79-45CC-A762-E0D89690B91A"'
                    'UPGRADE_WARNING: Arrays em estrutura locMaterial podem precisar de inicialização adicional. Clique aqui para obter mais informações: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="8E1D21CD-2B79-45CC-A762-E0D89690B91A"'
                    locTotIPI += TryParseDecimal(locMaterial(locIndice).vlPrecoUnitario, 0) * TryParseDecimal(locMaterial(locIndice).qtdeMaterial, 0)
                End If
                'UPGRADE_WARNING: Arrays em estrutura locMaterial podem precisar de inicialização adicional. Clique aqui para obter mais informações: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="8E1D21CD-2B79-45CC-A762-E0D89690B91A"'
                'UPGRADE_WARNING: Arrays em estrutura locMaterial podem precisar de inicialização adicional. Clique aqui para obter mais informações: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="8E1D21CD-2B79-45CC-A762-E0D89690B91A"'
                'UPGRADE_WARNING: Arrays em estrutura locMaterial podem precisar de inicialização adicional. Clique aqui para obter mais informações: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="8E1D21CD-2B79-45CC-A762-E0D89690B91A"'
                locTotVlIPI = locTotVlIPI + TryParseDecimal(locMaterial(locIndice).vlPrecoUnitario, 0) * TryParseDecimal(locMaterial(locIndice).qtdeMaterial, 0) * TryParseDecimal(locMaterial(locIndice).perIPI, 0) / 100
            Next

            txtvlTotalProduto.Text = Format6(locTotProd, "0.00", 0, 0)
            txtvlBaseDesconto.Text = Format6(locTotDesc, "0.00", 0, 0)
            ' The discount is capped at the new discount base. For example, if the base drops to
            ' 80.00 while the discount is 100.00, the discount becomes 80.00.
            If TryParseDecimal(txtvlDesconto.Text, 0) > TryParseDecimal(txtvlBaseDesconto.Text, 0) Then
                txtvlDesconto.Text = txtvlBaseDesconto.Text
            End If

            txtvlBaseIPI.Text = Format6(locTotIPI, "0.00", 0, 0)
            txtvlIPI.Text = Format6(Format6(locTotVlIPI, "0.000", 0, 0), "0.00", 0, 0)

            subRecalculaTotalNota()


        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbOKOnly + vbCritical)
        End Try
    End Sub

    'Object: txtvlTotalProduto
    Public Sub txtvlTotalProduto_Leave()

        'Analisando a situação da linha, podemos verificar que a mesma está posicionada em uma coluna,
        'e que não possui nenhuma relação com outra linha ou coluna, portanto não podemos tratar coluna,
        'nem Grupo de Colunas.

        'UPGRADE_WARNING: Evento txtvlTotalProduto.Leave trocou de maneira. Clique aqui para obter mais informações: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="2EED02CB-5C0E-4DC1-AE94-4FAA3A30F51A"'
        Try

            'Validando o campo de acordo com a linha da tabela UVW_CONFIGURACAO_CAMPOS

            If Not supValidaCampo(txtvlTotalProduto) Then
                Exit Sub
            End If

            'Caso tab seja o controle ativo, não fazer as lógicas abaixo.
            If Me.Form.ActiveControl6 Is tabAbas Then
                Exit Sub
            End If

            If Not supNumericoPreenchido(txtvlTotalProduto, True) Then
                Exit Sub
            End If

            locDiferenca = 0

            For locIndice = 1 To UBound6(locMaterial, 1)
                'UPGRADE_WARNING: Arrays em estrutura locMaterial podem precisar de inicialização adicional. Clique aqui para obter mais informações: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="8E1D21CD-2B79-45CC-A762-E0D89690B91A"'
                locDiferenca = locDiferenca + (CDec(locMaterial(locIndice).vlPrecoUnitario) * CDec(locMaterial(locIndice).qtdeMaterial))
            Next

            If Format6(locDiferenca, "0.00", 0, 0) <> CDec(txtvlTotalProduto.Text) Then


                ' A product total differing from the item sum by no more than
                ' glbvlArredondamentoNota is accepted, and the difference is written to the
                ' rounding field.
                If Abs6(CDec(txtvlTotalProduto.Text) - Format6(locDiferenca, "0.00", 0, 0)) > glbvlArredondamentoNota Then

                    supSMsgBox("Preço total do produto não confere com o calculado.", vbOKOnly + vbExclamation)

                    supVoltaCampoComSSTab(tabAbas, txtvlTotalProduto, 2)

                    Exit Sub

                Else


                    subRecalculaTotalNota()
                    txtVlArredondamentoNota.Text = Format6(CDec(txtvlTotalProduto.Text) - Format6(locDiferenca, "0.00", 0, 0), "0.00", 0, 0)
                    Exit Sub
                End If

            End If


            subRecalculaTotalNota()

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbOKOnly + vbCritical)
        End Try
    End Sub

    Public Sub cmdCadFornecedor_Click()

        'Analisando a situação do controle, podemos verificar que o mesmo está posicionado em um
        'form, e que o mesmo possui itens de menu, portanto não podemos tratar form, menu nem sub-menu

        Try

            ' A backslash is added only when the application path lacks a trailing one, so the
            ' executable path never gets a doubled separator.
            supChamaModulo(supCaminhoAplicacao() & If(Microsoft.VisualBasic.Right(supCaminhoAplicacao(), 1) = "\", "", "\") & "CADASTRO.EXE", "CM - Cadastros - " & glbGenericas.NomeCliente, "@" & glbGenericas.CodigoIdentificadorSistema & "@CadastroFornecedor")

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbOKOnly + vbCritical)
        End Try
    End Sub

    'Object: chkCarregaItens
    Public Sub chkCarregaItens_Click()

        'Analizando a situação da linha, podemos verificar que a mesma está posicionada em uma coluna,
        'e que não possui nenhuma relação com outra linha ou coluna, portanto não podemos tratar coluna,
        'nem Grupo de Colunas.

        If chkCarregaItens.Value = vbChecked Then
            glfQuestionaMaterial = True
        Else
            glfQuestionaMaterial = False
        End If
    End Sub

    'Object: chkCarregaItens
    Public Sub chkCarregaItens_Leave()
        ' Only loading mode 1 moves focus on to the authorization year. In any other mode leaving
        ' the checkbox does nothing.
        Select Case glfFormaCarregamento

            Case 1
                If supValidaCampo(chkCarregaItens) Then
                    supVoltaCampo(mskAnoAutorizacao)
                End If
        End Select
    End Sub

    'Object: mskAnoAutorizacao
    Public Sub mskAnoAutorizacao_Enter()

        'Analizando a situação da linha, podemos verificar que a mesma está posicionada em uma coluna,
        'e que não possui nenhuma relação com outra linha ou coluna, portanto não podemos tratar coluna, nem Grupo de Colunas.

        'UPGRADE_WARNING: Evento mskAnoAutorizacao.Enter trocou de maneira. Clique aqui para obter mais informações: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="2EED02CB-5C0E-4DC1-AE94-4FAA3A30F51A"'
        Try

            ' Without an emission date the year field is left as it is.
            If Not supCampoPreenchido(mskdtEmissao) Then
                Exit Sub
            End If

            ' Every entry into the field overwrites its text with the emission date's year. A text
            ' that cannot be read as a date throws and goes to ExibeException.
            mskAnoAutorizacao.Text = Year(mskdtEmissao.Text)

            'Atribuindo o ano de competência

        Catch
            Call ExibeException(Nothing)
        End Try

    End Sub

    'Object: mskAnoAutorizacao
    Public Sub mskAnoAutorizacao_Leave()

        'Analizando a situação da linha, podemos verificar que a mesma está posicionada em uma coluna,
        'e que não possui nenhuma relação com outra linha ou coluna, portanto não podemos tratar coluna,
        'nem Grupo de Colunas.

        'UPGRADE_WARNING: Evento mskAnoAutorizacao.Leave trocou de maneira. Clique aqui para obter mais informações: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="2EED02CB-5C0E-4DC1-AE94-4FAA3A30F51A"'
        Try

            If Not supValidaCampo(mskAnoAutorizacao) Then
                Exit Sub
            End If

            ' The year is mandatory. A filled value needs no further check here.
            If Not supCampoPreenchido(mskAnoAutorizacao) Then
                Exit Sub
            End If

            'Preenchimento obrigatorio

        Catch
            Call ExibeException(Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' Column numbers must match the order of the purchase-order grid's data. Column 4 gets the
    ''' wide width, and columns 5 to 7 share the narrow one.
    ''' </summary>
    Private Sub ConfiguraGridPedidoCompra()


        trgPedido.Column(1).Visible = True

        trgPedido.Column(2).Header = "Data"
        trgPedido.Column(2).Alignment = SUGridAlignment.AlignLeft

        trgPedido.Column(3).Header = "Requisição"
        trgPedido.Column(3).Alignment = SUGridAlignment.Right

        trgPedido.Column(5).Header = "Qtde.Pedida"

        trgPedido.Column(7).Header = "Pendente"

        trgPedido.Column(4).Width = 41

        trgPedido.Column(5).Width = 13

        trgPedido.Column(6).Width = 13

        trgPedido.Column(7).Width = 13

    End Sub

End Class
