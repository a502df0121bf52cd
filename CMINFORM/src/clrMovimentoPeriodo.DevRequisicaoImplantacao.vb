' Prints two sections of a movement-period report, one for requisitioner returns and one for
' balance implantations, each writing detail lines for the current snpMovimento record. Each
' routine first starts a new page when fewer than three lines remain. It prints the section
' heading and column captions only when the operation differs from the last heading printed or a
' page was just skipped. It then builds fixed-width lines by concatenating padded fields.
' locImprimeTitulo and locLinha are class state shared by both routines, so the heading check
' depends on records arriving grouped by operation.
Imports SULibrary
Imports VBLibrary
Imports [AS].Comum

Partial Public Class clrMovimentoPeriodo
    Inherits SUControlador

    Private Sub subDevRequisicao()

        Dim lcLocalizacao As String
        Dim locDsMaterial As New VB6FixedString(20)
        lcLocalizacao = ""

        Try
            ' Character 12 is a form feed, sent when fewer than three lines are left on the page.
            If glbLinhasRestantes < 3 Then
                supImprimeLinha(Chr6(12))
            End If

            ' Storing the operation in locImprimeTitulo makes later rows of the same operation
            ' skip the heading until glbSaltouPagina reports a new page.
            If locImprimeTitulo <> snpMovimento("Operacao").Value Or glbSaltouPagina Then
                supImprimeLinha("")
                locLinha = locLinhaData _
                & "*(E) DEVOLUÇÃO DO REQUISITANTE ." & (String6(86, "-"))
                locImprimeTitulo = snpMovimento("Operacao").Value

                supImprimeLinha(locLinha, "<N>")
                supImprimeLinha("                NRO  ÓRGAO                                                    DATA EMISSÃO")
                supImprimeLinha("                                  REQUIS.     MATERIAL   DESCRIÇÃO                     QUANTIDADE  UN                 CUSTO MÉDIO")
            End If

            locLinha = Space(4)
            ' Right-aligns the document number in 15 columns, e.g. "123" becomes 12 spaces
            ' followed by "123".
            locLinha += Right(Space(15) & snpMovimento("nrDocumento").Value, 15)
            locLinha += Space(2)
            lcLocalizacao = funProcuraLocalizacao_CM(snpMovimento("cdOrgaoReduzido").Value, Year(snpMovimento("dtMovimento").Value), "TODOS")
            ' Mid from position 2 drops the first character of the location text. The next line
            ' pads it to 52 columns, and Math.Max keeps the count at zero when the text is longer.
            locLinha += Mid(lcLocalizacao, 2)
            locLinha += Space(Math.Max(0, 52 - Len6(Mid(lcLocalizacao, 2)))) + Space(5)
            locLinha &= snpMovimento("dtEmissao").Value

            supImprimeLinha(locLinha)

            locLinha = String6(25, " ")
            locLinha &= String6(15 - Len6(snpMovimento("nrRequisicao").Value), " ") & (snpMovimento("nrRequisicao").Value)
            locLinha += String6(8, " ")
            locLinha += Format6(snpMovimento("cdMaterial").Value, "000000")
            locLinha += String6(3, " ")
            ' Assigning to the 20-length fixed string sets the width of the description column.
            locDsMaterial.Value = funProcuraDaProduto(snpMovimento("cdMaterial").Value, 1)
            locLinha += locDsMaterial.Value
            locLinha += String6(4, " ")
            locLinha += String6(16 - Len6(Format6(snpMovimento("qtdeEntrada").Value, glbMascaraQtdeMaterial.Mascara)), " ") + Format6(snpMovimento("qtdeEntrada").Value, glbMascaraQtdeMaterial.Mascara)
            locLinha += String6(2, " ")
            locLinha += funProcuraSgUnidadeMedidaMaterial(snpMovimento("cdMaterial").Value) + String6(13 - Len6(funProcuraSgUnidadeMedidaMaterial(snpMovimento("cdMaterial").Value)), " ")
            ' Cost is formatted with eight decimals and cut to 17 characters if longer. Otherwise
            ' it is right-aligned in 17 columns, e.g. 12.5 gives "12.50000000" (11 chars) after 6
            ' spaces.
            If Len6(Format6(snpMovimento("vlCustoItem").Value, "0.00000000")) > 17 Then
                locLinha += Mid(Format6(snpMovimento("vlCustoItem").Value, "0.00000000"), 1, 17)
            Else
                locLinha += String6(17 - Len6(Format6(snpMovimento("vlCustoItem").Value, "0.00000000")), " ") + Format6(snpMovimento("vlCustoItem").Value, "0.00000000")
            End If
            supImprimeLinha(locLinha)
        Catch ex As Exception
            ' Any failure shows the translated error and abandons this record's remaining output,
            ' without rethrowing to the caller.
            supSMsgBox(supRetornaErroTraduzido(Err), vbCritical)
        End Try

    End Sub
    Private Sub subImplantacaoSaldo()
        ' The fixed lengths of these strings set the widths of the description, location, unit and
        ' motive columns.
        Dim locDsMaterial As New VB6FixedString(22)
        Dim locDsLocalFisico As New VB6FixedString(14)
        Dim locDsUnidadeMedida As New VB6FixedString(7)
        Dim locDsMotivo As New VB6FixedString(37)

        Try
            If glbLinhasRestantes < 3 Then
                supImprimeLinha(Chr6(12))
            End If

            If locImprimeTitulo <> snpMovimento("Operacao").Value Or glbSaltouPagina Then
                supImprimeLinha("")
                locLinha = locLinhaData _
                & "*(A) - IMPLANTACAO DE SALDO ....." & String6(85, "-")
                locImprimeTitulo = snpMovimento("Operacao").Value
                supImprimeLinha(locLinha, "<N>")
                supImprimeLinha("         MATERIAL DESCRIÇÃO             LOCALIZAÇÃO         QUANTIDADE UNIDADE  MOTIVO                                  VALOR TOTAL")
            End If
            locLinha = String6(9, " ")
            locLinha += Format6(snpMovimento("cdMaterial").Value, "000000")
            locLinha += String6(3, " ")
            locDsMaterial.Value = funProcuraDaProduto(snpMovimento("cdMaterial").Value, 1)
            locLinha += locDsMaterial.Value
            ' The physical location description is found in two steps, from material code to
            ' location code to description.
            locDsLocalFisico.Value = funProcuraDsLocalFisico(funProcuraLocalFisicoMaterial(snpMovimento("cdMaterial").Value))
            locLinha += locDsLocalFisico.Value
            locLinha += String6(16 - Len6(Format6(snpMovimento("qtdeEntrada").Value, glbMascaraQtdeMaterial.Mascara)), " ") + Format6(snpMovimento("qtdeEntrada").Value, glbMascaraQtdeMaterial.Mascara)
            locLinha += String6(1, " ")
            locDsUnidadeMedida.Value = funProcuraDsUnidadeMaterial(snpMovimento("cdMaterial").Value)
            locLinha += locDsUnidadeMedida.Value
            locLinha += String6(2, " ")
            locDsMotivo.Value = funProcuraDsMotivo(snpMovimento("cdMotivo").Value)
            ' Only the first 34 of the 37 motive characters are printed.
            locLinha += Mid(locDsMotivo.Value, 1, 34)

            ' Total value is right-aligned in 17 columns with two decimals, e.g. 1500 becomes
            ' "1500.00" after 10 spaces.
            locLinha += String6(17 - Len6(Format6(snpMovimento("sldValor").Value, "0.00")), " ") + Format6(snpMovimento("sldValor").Value, "0.00")
            supImprimeLinha(locLinha)
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err), vbCritical)
        End Try

    End Sub
End Class
