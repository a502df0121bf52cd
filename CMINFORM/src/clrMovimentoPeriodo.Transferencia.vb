' Prints the detail lines of three sections of a period movement report: transfer entries (G),
' transfer exits (F) and write-offs of unserviceable items (K). Each routine reads the current
' record of snpMovimento, starts a new page when space is short, and reprints its section title
' and column header when the operation differs from locImprimeTitulo or glbSaltouPagina is set. It
' then builds one fixed-width row in locLinha and sends it to supImprimeLinha. For warehouses
' flagged for transfer, the two transfer routines call funEmTransito, which looks up the
' counterpart warehouse in TRANSFERENCIAFUTURAENVIO, and they set glfTemAlmoxarifadoTransferencia.
Imports [AS].Comum
Imports CM.Comum
Imports VBLibrary
Imports SULibrary
Imports SUControls

Partial Public Class clrMovimentoPeriodo
    Inherits SUControlador

    ''' <summary>
    ''' Prints one transfer-entry row: document number, issue date, origin warehouse, material,
    ''' received quantity, unit and item cost (vlCustoItem).
    ''' </summary>
    Private Sub subTransfEntrada()
        Dim locDsAlmoxarifado As VB6FixedString
        Dim locDsMaterial As VB6FixedString
        Dim lcCdOperacao As String

        ' The descriptions get fixed widths of 19 and 33 characters so that the following columns
        ' stay aligned under the header.
        locDsMaterial = New VB6FixedString(19)
        locDsAlmoxarifado = New VB6FixedString(33)

        Try

            ' Chr6(12) is a form feed, so a new page starts when fewer than three lines remain on
            ' the current one.
            If glbLinhasRestantes < 3 Then
                lcCdOperacao = Chr6(12)
                supImprimeLinha(lcCdOperacao, "")
            End If
            ' Records of the same operation share one title block; it is reprinted only when the
            ' operation changes or after a page break.
            If locImprimeTitulo <> snpMovimento("Operacao").Value Or glbSaltouPagina Then
                lcCdOperacao = ""
                supImprimeLinha(lcCdOperacao, "")
                locLinha = locLinhaData & "*(G) TRANSFERENCIA ENTRADA ....."
                locLinha = locLinha & String6(85, "-")
                locImprimeTitulo = snpMovimento("Operacao").Value
                supImprimeLinha(locLinha, "<N>")
                lcCdOperacao = "         NRO EMISSÃO    ALMOXARIFADO SAÍDA                   MATERIAL DESCRIÇÃO                 QUANTIDADE UN         CUSTO MÉDIO"
                supImprimeLinha(lcCdOperacao, "")
            End If

            ' Right-aligns the document number in 12 columns; for example "12345" gets 7 leading
            ' spaces. A longer number is printed whole and pushes the rest of the row to the
            ' right.
            If Len6(snpMovimento("nrDocumento").Value) > 12 Then
                locLinha = snpMovimento("nrDocumento").Value
            Else
                locLinha = String6(12 - Len6(snpMovimento("nrDocumento").Value), " ") & snpMovimento("nrDocumento").Value
            End If
            locLinha = locLinha & String6(1, " ")
            locLinha = locLinha & snpMovimento("dtEmissao").Value
            locLinha = locLinha & String6(1, " ")

            ' A nonzero inTransferencia on the origin warehouse means the origin column shows the
            ' real sending warehouse from funEmTransito, looked up by the current warehouse and
            ' document number, instead of the origin code and name.
            Dim objAlmoxaris As New clsAlmoxarifado
            objAlmoxaris.Inicializa(snpMovimento("cdAlmoxarifadoOrigem").Value)

            If objAlmoxaris.inTransferencia <> 0 Then
                glfTemAlmoxarifadoTransferencia = True
                locLinha = locLinha & funEmTransito(snpMovimento("cdAlmoxarifado").Value, ByVal6(Me.snpMovimento("nrDocumento").Value), True) & " "

            Else
                ' The code is zero-padded to three digits, so warehouse 7 prints as "007-" before
                ' its description.
                locLinha = locLinha & Format6(snpMovimento("cdAlmoxarifadoOrigem").Value, "000", 0, 0) & "-"
                locDsAlmoxarifado.Value = funProcuraDsAlmoxarifado(snpMovimento("cdAlmoxarifadoOrigem").Value)
                locLinha = locLinha & locDsAlmoxarifado.Value
            End If

            locLinha = locLinha & Format6(snpMovimento("cdMaterial").Value, "000000", 0, 0)
            locLinha = locLinha & String6(1, " ")

            locDsMaterial.Value = funProcuraDaProduto(snpMovimento("cdMaterial").Value, 1, 0)
            locLinha = locLinha & locDsMaterial.Value

            locLinha = locLinha & String6(3, " ")
            ' The quantity is formatted with the display mask and right-aligned in 16 columns; a
            ' formatted value of 8 characters gets 8 leading spaces.
            locLinha = locLinha & String6(16 - Len6(Format6(snpMovimento("qtdeEntrada").Value, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Exibicao), 0, 0)), " ") & Format6(snpMovimento("qtdeEntrada").Value, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Exibicao), 0, 0)

            locLinha = locLinha & String6(1, " ")
            ' Pads the unit abbreviation to 4 columns; "KG" gets 2 spaces. Math.Max keeps the
            ' count at zero for longer units, so they print uncut.
            locLinha = locLinha & funProcuraSgUnidadeMedidaMaterial(snpMovimento("cdMaterial").Value) & String6(Math.Max(0, 4 - Len6(funProcuraSgUnidadeMedidaMaterial(snpMovimento("cdMaterial").Value))), " ")

            ' Eight decimals are always shown. 12.5 becomes an 11-character text padded with 7
            ' spaces to 18. Anything longer than 18 keeps only its first 18 characters, so
            ' trailing decimals are dropped.
            If Len6(Format6(snpMovimento("vlCustoItem").Value, "0.00000000", 0, 0)) > 18 Then
                locLinha = locLinha & Mid(Format6(snpMovimento("vlCustoItem").Value, "0.00000000", 0, 0), 1, 18)
            Else
                locLinha = locLinha & String6(18 - Len6(Format6(snpMovimento("vlCustoItem").Value, "0.00000000", 0, 0)), " ") & Format6(snpMovimento("vlCustoItem").Value, "0.00000000", 0, 0)
            End If

            supImprimeLinha(locLinha, "")

        Catch ex As Exception
            ' On any error the translated message is shown and the row is not printed.
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
            Exit Sub
        End Try

    End Sub


    ''' <summary>
    ''' Returns "*em trânsito " plus the counterpart warehouse code and name, cut to 40 characters,
    ''' or Nothing when no matching shipment is found.
    ''' </summary>
    Private Function funEmTransito(ByVal parcdAlmoxarifado As Integer, ByRef parNrDocumento As String, Optional ByVal parRetornoOrigem As Boolean = False) As String

        Dim rs As DAORecordset
        On Error GoTo L0

        Dim lcExec As String

        ' lcExec starts as Nothing, so the built SQL text begins with a vbCr separator.
        lcExec = Nothing
        funEmTransito = Nothing

        ' Verifica qual o almoxarifado que vai retornar (ORIGEM)
        If parRetornoOrigem Then

            ' In origin mode the given warehouse is the destination, and the query returns the
            ' origin as "code - name".
            lcExec = lcExec & vbCr & " SELECT CAST(CDALMOXARIFADOORIGEM AS VARCHAR) + ' - ' + ALMOXARIFADO.DSALMOXARIFADO AS ALMOXARIFADO_DESTINO"
            lcExec = lcExec & vbCr & " FROM TRANSFERENCIAFUTURAENVIO"
            lcExec = lcExec & vbCr & " INNER JOIN ALMOXARIFADO ON ALMOXARIFADO.CDALMOXARIFADO = TRANSFERENCIAFUTURAENVIO.CDALMOXARIFADOORIGEM"
            lcExec = lcExec & vbCr & " WHERE CDALMOXARIFADODESTINO = " & parcdAlmoxarifado
            lcExec = lcExec & vbCr & "    AND NRTRANSFENVIO = " & fugAjustaCampoSQL(parNrDocumento, enuContainerDataType.Texto, True)

        Else

            ' Otherwise the given warehouse is the origin, and the query returns the destination
            ' as "code-name", without spaces.
            lcExec = lcExec & vbCr & " SELECT CAST(CDALMOXARIFADODESTINO AS VARCHAR) + '-' + ALMOXARIFADO.DSALMOXARIFADO AS ALMOXARIFADO_DESTINO"
            lcExec = lcExec & vbCr & " FROM TRANSFERENCIAFUTURAENVIO"
            lcExec = lcExec & vbCr & " INNER JOIN ALMOXARIFADO ON ALMOXARIFADO.CDALMOXARIFADO = TRANSFERENCIAFUTURAENVIO.CDALMOXARIFADODESTINO"
            lcExec = lcExec & vbCr & " WHERE CDALMOXARIFADOORIGEM = " & parcdAlmoxarifado
            lcExec = lcExec & vbCr & "    AND NRTRANSFENVIO = " & fugAjustaCampoSQL(parNrDocumento, enuContainerDataType.Texto, True)

        End If


        ' The recordset is closed and the function exits only on this success path.
        If supConsultaSQL(lcExec, 512, glbDatabase, rs) Then

            If Not rs.EOF Then
                ' Only the first row returned is used.
                funEmTransito = Mid("*em trânsito " & rs("ALMOXARIFADO_DESTINO").Value, 1, 40)
            End If

            rs.Close()
            Exit Function

        End If

' Reached on a runtime error and also when supConsultaSQL returns False, because the code falls
' through to this label.
L0:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
    End Function


    ''' <summary>
    ''' Mirrors subTransfEntrada for exits, with a 10-column document number, the destination
    ''' warehouse, qtdeSaida and vlCustoMedio.
    ''' </summary>
    Private Sub subTransfSaida()
        Dim locDsAlmoxarifado As VB6FixedString
        Dim locDsMaterial As VB6FixedString
        Dim lcCdOperacao As String

        locDsMaterial = New VB6FixedString(19)
        locDsAlmoxarifado = New VB6FixedString(33)

        Try

            If glbLinhasRestantes < 3 Then
                lcCdOperacao = Chr6(12)
                supImprimeLinha(lcCdOperacao, "")
            End If

            If locImprimeTitulo <> snpMovimento("Operacao").Value Or glbSaltouPagina Then
                lcCdOperacao = ""
                supImprimeLinha(lcCdOperacao, "")
                locLinha = locLinhaData & "*(F) TRANSFERENCIA SAIDA ......."
                locLinha = locLinha & String6(86, "-")
                locImprimeTitulo = snpMovimento("Operacao").Value
                supImprimeLinha(locLinha, "<N>")
                lcCdOperacao = "       NRO EMISSÃO    ALMOXARIFADO DESTINO                   MATERIAL DESCRIÇÃO                 QUANTIDADE UN         CUSTO MÉDIO"
                supImprimeLinha(lcCdOperacao, "")
            End If

            ' Right-aligned in 10 columns here; "12345" gets 5 leading spaces.
            If Len6(snpMovimento("nrDocumento").Value) > 10 Then
                locLinha = snpMovimento("nrDocumento").Value
            Else
                locLinha = String6(10 - Len6(snpMovimento("nrDocumento").Value), " ") & snpMovimento("nrDocumento").Value
            End If

            locLinha = locLinha & String6(1, " ")
            locLinha = locLinha & snpMovimento("dtEmissao").Value
            locLinha = locLinha & String6(1, " ")

            Dim objAlmoxaris As New clsAlmoxarifado
            ' The destination warehouse decides whether the in-transit text or the plain code and
            ' description is printed.
            objAlmoxaris.Inicializa(snpMovimento("cdAlmoxarifadoDestino").Value)

            If objAlmoxaris.inTransferencia <> 0 Then

                glfTemAlmoxarifadoTransferencia = True
                ' Without the origin flag, funEmTransito searches shipments sent from the current
                ' warehouse and returns their destination.
                locLinha = locLinha & funEmTransito(snpMovimento("cdAlmoxarifado").Value, ByVal6(Me.snpMovimento("nrDocumento").Value)) & " "

            Else
                locLinha = locLinha & Format6(snpMovimento("cdAlmoxarifadoDestino").Value, "000", 0, 0) & "-"
                locDsAlmoxarifado.Value = objAlmoxaris.dsAlmoxarifado
                locLinha = locLinha & locDsAlmoxarifado.Value

            End If

            objAlmoxaris = Nothing


            locLinha = locLinha & String6(2, " ")

            locLinha = locLinha & Format6(snpMovimento("cdMaterial").Value, "000000", 0, 0)
            locLinha = locLinha & String6(1, " ")


            locDsMaterial.Value = funProcuraDaProduto(snpMovimento("cdMaterial").Value, 1, 0)
            locLinha = locLinha & locDsMaterial.Value

            locLinha = locLinha & String6(2, " ")
            locLinha = locLinha & String6(16 - Len6(Format6(snpMovimento("qtdeSaida").Value, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Exibicao), 0, 0)), " ") & Format6(snpMovimento("qtdeSaida").Value, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Exibicao), 0, 0)

            locLinha = locLinha & String6(1, " ")
            locLinha = locLinha & funProcuraSgUnidadeMedidaMaterial(snpMovimento("cdMaterial").Value) & String6(Math.Max(0, 4 - Len6(funProcuraSgUnidadeMedidaMaterial(snpMovimento("cdMaterial").Value))), " ")

            ' Same 18-column rule as the entry cost, applied to the average cost.
            If Len6(Format6(snpMovimento("vlCustoMedio").Value, "0.00000000", 0, 0)) > 18 Then
                locLinha = locLinha & Mid(Format6(snpMovimento("vlCustoMedio").Value, "0.00000000", 0, 0), 1, 18)
            Else
                locLinha = locLinha & String6(18 - Len6(Format6(snpMovimento("vlCustoMedio").Value, "0.00000000", 0, 0)), " ") & Format6(snpMovimento("vlCustoMedio").Value, "0.00000000", 0, 0)
            End If

            supImprimeLinha(locLinha, "")

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
            Exit Sub
        End Try

    End Sub

    ''' <summary>
    ''' Prints one write-off row with the material, its physical location, quantity, unit, reason
    ''' and total value.
    ''' </summary>
    Private Sub subBaixaInservivel()
        Dim locDsMaterial As VB6FixedString
        Dim locDsLocalFisico As VB6FixedString
        Dim lcDsUnidade As VB6FixedString
        Dim lcDsMotivo As VB6FixedString

        Dim lcCdOperacao As String

        ' The widths of 22, 14, 7 and 37 characters keep the description, location, unit and
        ' reason columns aligned with the header.
        locDsMaterial = New VB6FixedString(22)
        locDsLocalFisico = New VB6FixedString(14)
        lcDsUnidade = New VB6FixedString(7)
        lcDsMotivo = New VB6FixedString(37)

        Try

            If glbLinhasRestantes < 3 Then
                lcCdOperacao = Chr6(12)
                supImprimeLinha(lcCdOperacao, "")
            End If
            If locImprimeTitulo <> snpMovimento("Operacao").Value Or glbSaltouPagina Then
                lcCdOperacao = ""
                supImprimeLinha(lcCdOperacao, "")
                locLinha = locLinhaData & "*(K) - BAIXA DE INSERVÍVEIS ....."
                locLinha = locLinha & String6(85, "-")
                locImprimeTitulo = snpMovimento("Operacao").Value
                supImprimeLinha(locLinha, "<N>")
                lcCdOperacao = "         MATERIAL DESCRIÇÃO             LOCALIZAÇÃO       QUANTIDADE UNIDADE  MOTIVO                                     VALOR TOTAL"
                supImprimeLinha(lcCdOperacao, "")
            End If
            Me.locLinha = String6(9, " ")
            Me.locLinha = Me.locLinha & Format6(snpMovimento("cdMaterial").Value, "000000", 0, 0)

            locLinha = locLinha & String6(3, " ")

            locDsMaterial.Value = funProcuraDaProduto(snpMovimento("cdMaterial").Value, 1, 0)
            locLinha = locLinha & locDsMaterial.Value

            ' The location is found in two steps: first the material's physical-location code,
            ' then that code's description.
            locDsLocalFisico.Value = funProcuraDsLocalFisico(funProcuraLocalFisicoMaterial(snpMovimento("cdMaterial").Value))
            locLinha = locLinha & locDsLocalFisico.Value

            locLinha = locLinha & String6(16 - Len6(Format6(snpMovimento("qtdeSaida").Value, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Exibicao), 0, 0)), " ") & Format6(snpMovimento("qtdeSaida").Value, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Exibicao), 0, 0)

            locLinha = locLinha & String6(1, " ")
            lcDsUnidade.Value = funProcuraDsUnidadeMaterial(snpMovimento("cdMaterial").Value)
            locLinha = locLinha & lcDsUnidade.Value

            locLinha = locLinha & String6(2, " ")

            lcDsMotivo.Value = funProcuraDsMotivo(snpMovimento("cdMotivo").Value)
            locLinha = locLinha & lcDsMotivo.Value

            ' The total is the item cost times the quantity, shown with two decimals and
            ' right-aligned in 17 columns; 2.5 × 4 gives "10.00" with 12 leading spaces, and a
            ' longer result is cut to its first 17 characters.
            If Len6(Format6(snpMovimento("vlCustoItem").Value * snpMovimento("qtdeSaida").Value, "0.00", 0, 0)) > 17 Then
                locLinha = locLinha & Mid(Format6(snpMovimento("vlCustoItem").Value * snpMovimento("qtdeSaida").Value, "0.00", 0, 0), 1, 17)
            Else
                locLinha = locLinha & String6(17 - Len6(Format6(snpMovimento("vlCustoItem").Value * snpMovimento("qtdeSaida").Value, "0.00", 0, 0)), " ") & Format6(snpMovimento("vlCustoItem").Value * snpMovimento("qtdeSaida").Value, "0.00", 0, 0)
            End If

            supImprimeLinha(locLinha, "")

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
            Exit Sub
        End Try

    End Sub


End Class
