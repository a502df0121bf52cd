' Builds and prints a repressed-demand report from snpParametro. Each row whose delivered quantity
' is below the requested quantity adds a detail line and adds the row's absolute value to running
' totals for its material, each classification level, its almoxarifado and the whole report. Lines
' collect in pRegRelat, and each subtotal line is appended after the rows it covers. The array is
' then printed from its last element back to its first, so each subtotal appears above its rows
' and the last almoxarifado in the recordset prints first. Totals are emitted only when
' almoxarifado, classification or material differs from the previous counted row, so rows must
' arrive grouped by those keys.
Imports CM.Comum
Imports VBLibrary
Imports VBLibrary.VB6Methods
Imports VBLibrary.VB6VariantMethods
Imports SULibrary.modSULIB
Imports SULibrary.modSUPRINT
Imports [AS].Comum.modXLIB
Imports [AS].Comum.modPROCURA

Partial Public Class clrRelatorioDemandaReprimida
  Inherits SULibrary.SUControlador
  ''' <summary>
  ''' Reads cdAlmoxarifado, cdClassificacao, cdMaterial, cdLocalizacao, dsLocalizacao,
  ''' cdUnidadeMedida, qtdeRequisitada, qtdeEntregue, qtdeDevolvida and Valor from each row of
  ''' snpParametro.
  ''' </summary>
  Public Sub MontaRelatorioConsumoClasseAlmoxMat(ByVal snpParametro As VBLibrary.DAORecordset, ByVal parAgrupa As String)

    Dim iNumNiveis As Short
    Dim dValorTotCust As Decimal, iTamMascClas As Short
    On Error GoTo L0
    Dim sCdClassificacao As String = "", sCdClassAnt As String = "", sCdClassLeft As String = ""
    Dim sCdClassBreak As String = ""
    ' One running subtotal per classification level: slot k sums the rows under the code cut to k
    ' levels, and slot iTamMascClas holds the full code's subtotal. Slot 0 is not summed.
    Dim nValor() As Decimal
    Dim pRegRelat() As typString

    Dim iFim As Integer, iInd As Short, s As String = "", sCab As String = ""
    Dim sValor As String = ""
    Dim sDsLocalizacao As New VBLibrary.VB6FixedString(30)
    Dim sDsClassificacao As New VBLibrary.VB6FixedString(30)
    Dim sSoLeft As String = ""
    Dim iCdMaterial As Integer, nValorTotalMaterial As Decimal
    ' lPosAlmox is the index of a blank line reserved before an almoxarifado's rows; its TOTAL
    ' line is written there once the group closes, so it prints below the group.
    Dim iCdAlmoxAnterior As Short, lPosAlmox As Integer, nValorTotalAlmoxarifado As Decimal
    ' Only the count that supTiraMascara writes into iTamMascClas is used here, to size nValor.
    ' The string result goes to glbSQL and is overwritten later.
    glbSQL = supTiraMascara(glbMascClasse, iTamMascClas)
    ReDim nValor(iTamMascClas)
    For iInd = 0 To iTamMascClas
      nValor(iInd) = 0
    Next iInd
    snpParametro.MoveFirst()
    ' The array starts as indices 0 to 2 and grows to 0 to 5. Index 1 is kept for the grand total,
    ' and of the blanks at 3, 4 and 5, index 4 becomes the first almoxarifado's TOTAL slot.
    iFim = 2
    ReDim pRegRelat(iFim)
    sSoLeft = "S"
    ReDim Preserve pRegRelat(UBound(pRegRelat) + 3)
    lPosAlmox = iFim + 2
    pRegRelat(iFim + 1).Texto = " "
    pRegRelat(iFim + 2).Texto = " "
    pRegRelat(iFim + 3).Texto = " "
    iFim = iFim + 3
    ' Seeds the previous-key trackers from the first record, even if the filter below later skips
    ' that record.
    iCdAlmoxAnterior = CShort(snpParametro("cdAlmoxarifado").Value)
    nValorTotalAlmoxarifado = 0
    iCdMaterial = CInt(snpParametro("cdMaterial").Value)
    nValorTotalMaterial = 0
    Do While Not snpParametro.EOF
      ' Only requisitions with repressed demand (entregue below requisitada) count; other rows are
      ' skipped and touch no total.
      If snpParametro("qtdeEntregue").Value < snpParametro("qtdeRequisitada").Value Then
        If glbRelatorioCancelado Then Exit Sub
        sCdClassificacao = supEditaMascara(snpParametro("cdClassificacao").Value, glbMascClasse)
        glbSQL = supTiraMascara(sCdClassificacao, iTamMascClas)
        ' Same almoxarifado, classification and material as the last counted row means no group
        ' closes, so the value only adds to the open totals.
        If sCdClassificacao = sCdClassAnt And iCdAlmoxAnterior = snpParametro("cdAlmoxarifado").Value And iCdMaterial = snpParametro("cdMaterial").Value Then
          nValorTotalAlmoxarifado = nValorTotalAlmoxarifado + Format6(Abs6(snpParametro("Valor").Value), "0.00", 0, 0)
          nValorTotalMaterial = nValorTotalMaterial + Format6(Abs6(snpParametro("Valor").Value), "0.00", 0, 0)
        Else
          ' First counted row: sCdClassAnt is still empty, so the keys differ, but nothing is open
          ' yet to close.
          If sSoLeft = "S" Then
            nValorTotalAlmoxarifado = Format6(Abs6(snpParametro("Valor").Value), "0.00", 0, 0)
            nValorTotalMaterial = Format6(Abs6(snpParametro("Valor").Value), "0.00", 0, 0)
            sSoLeft = "N"
          Else
            ' Closes the previous material. Its line is appended after its detail rows, so in the
            ' reversed print it heads them with their total.
            sValor = Format6(nValorTotalMaterial, "#,##0.00", 0, 0)
            iFim = iFim + 1
            ReDim Preserve pRegRelat(UBound(pRegRelat) + 1)
            pRegRelat(iFim).Texto = Space(136)
            supMontaLinha(pRegRelat(iFim).Texto, Mid(Format6(iCdMaterial, "000000", 0, 0) & " - " & funProcuraDaProduto(iCdMaterial, 0, 0), 1, 50), 50, "E", 8)
            supMontaLinha(pRegRelat(iFim).Texto, sValor, 17, "D", 111)
            ' A classification or almoxarifado change also closes the leaf classification, whose
            ' subtotal sits in nValor at the level count of sCdClassAnt.
            If sCdClassificacao <> sCdClassAnt Or iCdAlmoxAnterior <> snpParametro("cdAlmoxarifado").Value Then
              glbSQL = supTiraMascara(sCdClassAnt, iTamMascClas)
              sValor = Format6(nValor(iTamMascClas), "#,##0.00", 0, 0)
              iFim = iFim + 1
              ReDim Preserve pRegRelat(UBound(pRegRelat) + 1)
              pRegRelat(iFim).Texto = Space(136)
              If chkTipoProduto0.Value = 1 Then
                sDsClassificacao.Value = sCdClassAnt & " - " & funProcuradsClassificacao(supTiraMascara(sCdClassAnt, glbErro))
              ElseIf Me.chkTipoProduto1.Value = 1 Then
                sDsClassificacao.Value = sCdClassAnt & " - " & funProcuradsClassificacaoBens(supTiraMascara(sCdClassAnt, glbErro))
              Else
                sDsClassificacao.Value = sCdClassAnt & " - " & funProcuradsClassificacaoObras(supTiraMascara(sCdClassAnt, glbErro))
              End If
              supMontaLinha(pRegRelat(iFim).Texto, sDsClassificacao.Value, 32, "E", 2)
              supMontaLinha(pRegRelat(iFim).Texto, sValor, 17, "D", 111)
            End If
            ' The current row starts the new material total.
            nValorTotalMaterial = Format6(Abs6(snpParametro("Valor").Value), "0.00", 0, 0)
            If sCdClassificacao <> sCdClassAnt Or iCdAlmoxAnterior <> snpParametro("cdAlmoxarifado").Value Then
              sCdClassBreak = sCdClassificacao
              sCdClassLeft = sCdClassAnt
              glbSQL = supTiraMascara(sCdClassLeft, iNumNiveis)
              ' Both branches of the If give iNumNiveis, so the leaf slot of the previous code is
              ' cleared after the line above printed it.
              For iInd = If(iTamMascClas = iNumNiveis, iTamMascClas, iNumNiveis) To UBound(nValor)
                nValor(iInd) = 0
              Next iInd
              ' Walks up the levels and closes every ancestor whose prefix changed. Example with
              ' three levels, moving from 1.02.003 to 1.03.001: level 2 gives 1.02 against 1.03,
              ' so a 1.02 line is written and nValor(2) is cleared; level 1 gives 1 against 1, so
              ' nValor(1) keeps adding. Deeper levels are appended first, so higher levels print
              ' above them.
              For iInd = If(iTamMascClas = iNumNiveis, iTamMascClas, iNumNiveis) - 1 To 1 Step -1
                sCdClassBreak = supRetornaNNiveisMascara(sCdClassBreak, iInd)
                sCdClassLeft = supRetornaNNiveisMascara(sCdClassLeft, iInd)
                If sCdClassBreak <> sCdClassLeft Or iCdAlmoxAnterior <> snpParametro("cdAlmoxarifado").Value Then
                  sValor = Format6(nValor(iInd), "#,##0.00", 0, 0)
                  iFim = iFim + 1
                  ReDim Preserve pRegRelat(UBound(pRegRelat) + 1)
                  pRegRelat(iFim).Texto = Space(136)
                  If chkTipoProduto0.Value = 1 Then
                    sDsClassificacao.Value = sCdClassLeft & " - " & funProcuradsClassificacao(supTiraMascara(sCdClassLeft, glbErro))
                  ElseIf chkTipoProduto1.Value = 1 Then
                    sDsClassificacao.Value = sCdClassLeft & " - " & funProcuradsClassificacaoBens(supTiraMascara(sCdClassLeft, glbErro))
                  Else
                    sDsClassificacao.Value = sCdClassLeft & " - " & funProcuradsClassificacaoObras(supTiraMascara(sCdClassLeft, glbErro))
                  End If
                  supMontaLinha(pRegRelat(iFim).Texto, sDsClassificacao.Value, 32, "E", 2)
                  supMontaLinha(pRegRelat(iFim).Texto, sValor, 17, "D", 111)
                  nValor(iInd) = 0
                End If
              Next iInd
            End If
            ' On an almoxarifado change, the header and page break for the finished group are
            ' appended after all its lines, so they print before that group.
            If iCdAlmoxAnterior <> snpParametro("cdAlmoxarifado").Value Then
              ReDim Preserve pRegRelat(UBound(pRegRelat) + 4)
              pRegRelat(iFim + 1).Texto = " "
              pRegRelat(iFim + 2).Texto = "Almoxarifado: " & CStr(iCdAlmoxAnterior) & " -  " & funProcuraDsAlmoxarifado(iCdAlmoxAnterior)
              pRegRelat(iFim + 3).Texto = " "
              ' This form feed is the last line appended for the closed group, so in the reversed
              ' print it comes just before its header and starts the group on a new page.
              pRegRelat(iFim + 4).Texto = Chr6(12S)
              iFim = iFim + 4
              sValor = Format6(nValorTotalAlmoxarifado, "#,##0.00", 0, 0)
              ' If the thousands-separated amount is longer than 16 characters, it is redone
              ' without separators so it fits the 17-wide amount field.
              If Len6(sValor) > 16 Then
                sValor = Format6(nValorTotalAlmoxarifado, "0.00", 0, 0)
              End If
              pRegRelat(lPosAlmox).Texto = Space(136)
              supMontaLinha(pRegRelat(lPosAlmox).Texto, "TOTAL Almoxarifado " & CStr(iCdAlmoxAnterior) & " -  " & funProcuraDsAlmoxarifado(iCdAlmoxAnterior), 60, "E", 2)
              supMontaLinha(pRegRelat(lPosAlmox).Texto, sValor, 17, "D", 111)
              ReDim Preserve pRegRelat(UBound(pRegRelat) + 3)
              pRegRelat(iFim + 1).Texto = " "
              pRegRelat(iFim + 2).Texto = " "
              pRegRelat(iFim + 3).Texto = " "
              ' Reserves three blanks for the next group; the middle one becomes its TOTAL slot.
              lPosAlmox = iFim + 2
              iFim = iFim + 3
              ' The new almoxarifado total starts from the current row. Upper-level subtotals
              ' restart so no amount carries across almoxarifados.
              nValorTotalAlmoxarifado = Format6(Abs6(snpParametro("Valor").Value), "0.00", 0, 0)
              For iInd = iTamMascClas - 1 To 1 Step -1
                nValor(iInd) = 0
              Next iInd
            Else
              nValorTotalAlmoxarifado = nValorTotalAlmoxarifado + Format6(Abs6(snpParametro("Valor").Value), "0.00", 0, 0)
            End If
          End If
          ' Previous keys change only here. In the same-key branch above they already match.
          sCdClassAnt = sCdClassificacao
          iCdAlmoxAnterior = CShort(snpParametro("cdAlmoxarifado").Value)
        End If
        ' Rounds to two decimals first, then formats with thousands separators, matching how the
        ' value is added to every total.
        sValor = Format6(Format6(Abs6(snpParametro("Valor").Value), "0.00", 0, 0), "#,##0.00", 0, 0)
        iFim = iFim + 1
        ReDim Preserve pRegRelat(UBound(pRegRelat) + 1)
        pRegRelat(iFim).Texto = Space(136)
        sDsLocalizacao.Value = supEditaMascara(snpParametro("cdLocalizacao").Value, glbMascLocal) & " - " & snpParametro("dsLocalizacao").Value
        supMontaLinha(pRegRelat(iFim).Texto, Left(sDsLocalizacao.Value, 32), 32, "E", 10)
        supMontaLinha(pRegRelat(iFim).Texto, funProcuraSgUnidadeMedida(CInt(snpParametro("cdUnidadeMedida").Value)), 4, "E", 41)
        supMontaLinha(pRegRelat(iFim).Texto, Format6(snpParametro("qtdeRequisitada").Value, "#,##0.00", 0, 0), 15, "D", 48)
        supMontaLinha(pRegRelat(iFim).Texto, Format6(snpParametro("qtdeEntregue").Value, "#,##0.00", 0, 0), 16, "D", 63)
        ' Reprimido is requisitado minus entregue; the filter above keeps it positive.
        supMontaLinha(pRegRelat(iFim).Texto, Format6(snpParametro("qtdeRequisitada").Value - snpParametro("qtdeEntregue").Value, "#,##0.00", 0, 0), 16, "D", 79)
        supMontaLinha(pRegRelat(iFim).Texto, Format6(snpParametro("qtdeDevolvida").Value, "#,##0.00", 0, 0), 16, "D", 95)
        supMontaLinha(pRegRelat(iFim).Texto, sValor, 17, "D", 111)
        dValorTotCust = dValorTotCust + Format6(Abs6(snpParametro("Valor").Value), "0.00", 0, 0)
        glbSQL = supTiraMascara(sCdClassificacao, iTamMascClas)
        ' Adds the row to every level from 1 up to the full code, so each open ancestor subtotal
        ' includes it.
        For iInd = 1 To iTamMascClas
          nValor(iInd) = nValor(iInd) + Format6(Abs6(snpParametro("Valor").Value), "0.00", 0, 0)
        Next iInd
        ' The material is updated only for counted rows, so skipped rows never close a material
        ' group.
        iCdMaterial = CInt(snpParametro("cdMaterial").Value)
      End If
      snpParametro.MoveNext()
    Loop
    ' After the loop, closes the last material, classification chain and almoxarifado if any row
    ' was counted. Otherwise only the grand total of 0,00 and blank lines remain.
    If sSoLeft = "N" Then
    sValor = Format6(nValorTotalMaterial, "#,##0.00", 0, 0)
    iFim = iFim + 1
    ReDim Preserve pRegRelat(UBound(pRegRelat) + 1)
    pRegRelat(iFim).Texto = Space(136)
    supMontaLinha(pRegRelat(iFim).Texto, Mid(Format6(iCdMaterial, "000000", 0, 0) & " - " & funProcuraDaProduto(iCdMaterial, 0, 0), 1, 50), 50, "E", 8)
    supMontaLinha(pRegRelat(iFim).Texto, sValor, 17, "D", 111)
    sValor = Format6(nValor(iTamMascClas), "#,##0.00", 0, 0)
    iFim = iFim + 1
    ReDim Preserve pRegRelat(UBound(pRegRelat) + 1)
    pRegRelat(iFim).Texto = Space(136)
    If chkTipoProduto0.Value = 1 Then
      sDsClassificacao.Value = sCdClassAnt & " - " & funProcuradsClassificacao(supTiraMascara(sCdClassAnt, glbErro))
    ElseIf chkTipoProduto1.Value = 1 Then
      sDsClassificacao.Value = sCdClassAnt & " - " & funProcuradsClassificacaoBens(supTiraMascara(sCdClassAnt, glbErro))
    Else
      sDsClassificacao.Value = sCdClassAnt & " - " & funProcuradsClassificacaoObras(supTiraMascara(sCdClassAnt, glbErro))
    End If
    supMontaLinha(pRegRelat(iFim).Texto, sDsClassificacao.Value, 32, "E", 2)
    supMontaLinha(pRegRelat(iFim).Texto, sValor, 17, "D", 111)
    ' Every level closes at the end, so each ancestor line is written without comparing prefixes.
    ' The code is cut shorter each pass.
    For iInd = iTamMascClas - 1 To 1 Step -1
      sValor = Format6(nValor(iInd), "#,##0.00", 0, 0)
      sCdClassAnt = supRetornaNNiveisMascara(sCdClassAnt, iInd)
      iFim = iFim + 1
      ReDim Preserve pRegRelat(UBound(pRegRelat) + 1)
      pRegRelat(iFim).Texto = Space(136)
      If chkTipoProduto0.Value = 1 Then
        sDsClassificacao.Value = sCdClassAnt & " - " & funProcuradsClassificacao(supTiraMascara(sCdClassAnt, glbErro))
      ElseIf chkTipoProduto1.Value = 1 Then
        sDsClassificacao.Value = sCdClassAnt & " - " & funProcuradsClassificacaoBens(supTiraMascara(sCdClassAnt, glbErro))
      Else
        sDsClassificacao.Value = sCdClassAnt & " - " & funProcuradsClassificacaoObras(supTiraMascara(sCdClassAnt, glbErro))
      End If
      supMontaLinha(pRegRelat(iFim).Texto, sDsClassificacao.Value, 32, "E", 2)
      supMontaLinha(pRegRelat(iFim).Texto, sValor, 17, "D", 111)
    Next iInd
    ' The last group gets no form feed, since it prints first.
    ReDim Preserve pRegRelat(UBound(pRegRelat) + 3)
    pRegRelat(iFim + 1).Texto = " "
    pRegRelat(iFim + 2).Texto = "Almoxarifado: " & CStr(iCdAlmoxAnterior) & " -  " & funProcuraDsAlmoxarifado(iCdAlmoxAnterior)
    pRegRelat(iFim + 3).Texto = " "
    iFim = iFim + 3
    sValor = Format6(nValorTotalAlmoxarifado, "#,##0.00", 0, 0)
    If Len6(sValor) > 16 Then
      sValor = Format6(nValorTotalAlmoxarifado, "0.00", 0, 0)
    End If
    pRegRelat(lPosAlmox).Texto = Space(136)
    supMontaLinha(pRegRelat(lPosAlmox).Texto, "TOTAL Almoxarifado " & CStr(iCdAlmoxAnterior) & " -  " & funProcuraDsAlmoxarifado(iCdAlmoxAnterior), 60, "E", 2)
    supMontaLinha(pRegRelat(lPosAlmox).Texto, sValor, 17, "D", 111)
    End If
    ' Total Geral
    sValor = Format6(dValorTotCust, "#,##0.00", 0, 0)
    ' Index 1 holds the grand total, so it prints near the end of the report.
    pRegRelat(1).Texto = Space(136)
    supMontaLinha(pRegRelat(1).Texto, "TOTAL GERAL", 32, "E", 2)
    supMontaLinha(pRegRelat(1).Texto, sValor, 17, "D", 111)
    ' Prints from the last line back to the first, which puts headers and subtotals above their
    ' rows. Cancellation is checked on every line.
    For iFim = UBound(pRegRelat) To 0 Step -1
      If glbRelatorioCancelado Then Exit Sub
      sCab = "AGRUPADO POR CLASSIFICAÇÃO/REQUISITANTE"
      s = " CLASSIFICAÇÃO/MATERIAL/REQUISITANTE    UNID       REQUISITADO        ENTREGUE       REPRIMIDO       DEVOLVIDO            VALOR"
      If Me.optTipoValores1.Value Then
        sCab = sCab & " - VALORES MÉDIOS DO PERÍODO"
      End If
      ' The title and column headings are printed again whenever a page break has occurred.
      If glbSaltouPagina Then
        supImprimeLinha(sCab, "<N>")
        supImprimeLinha("", "")
        supImprimeLinha(s, "<N>")
      End If
      supImprimeLinha(pRegRelat(iFim).Texto, "")
    Next iFim
    Exit Sub
L0:
    ' Any runtime error shows the translated message and abandons the report without printing the
    ' rest.
    supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
    Exit Sub
    Resume

  End Sub
End Class
