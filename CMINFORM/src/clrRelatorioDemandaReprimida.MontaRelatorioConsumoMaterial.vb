' Builds and prints a repressed-demand report from snpParametro. Only rows whose delivered
' quantity is below the requested quantity are kept, and they are grouped either by material or by
' requisitioning location, as parAgrupa selects. One pass over the recordset collects fixed-width
' text lines in lin, appending a total line after each group's detail lines. In location mode it
' also appends total lines for each shorter prefix level of the location code, using the per-level
' sums in dblTotalNivel. The array is then printed from its last element back to the first, so
' every total appears above the lines it sums and the grand total in lin(1) comes at the end. Any
' runtime error shows a translated message and ends the routine.
Imports VB = Microsoft.VisualBasic

Imports SULibrary.modSULIB
Imports SULibrary.modSUPRINT

Imports [AS].Comum.modXLIB
Imports [AS].Comum.modPROCURA

Imports VBLibrary.VB6Methods
Imports VBLibrary.VB6ArrayMethods

Imports coCadastrosComuns = CM.Comum.modCadastrosComuns
Imports coPlanejamento = CM.Comum.modPlanejamento

Partial Public Class clrRelatorioDemandaReprimida
  Inherits SULibrary.SUControlador


  ''' <summary>
  ''' snpParametro must arrive ordered by the grouping code, because a group ends only when a listed
  ''' row's code differs from the previous listed row's code; a code that reappears later opens a
  ''' second group.
  ''' </summary>
  Public Sub MontaRelatorioConsumoMaterial(ByVal snpParametro As VBLibrary.DAORecordset _
                                         , ByVal parAgrupa As String)

    On Error GoTo TrataErro

    Dim intTamanhoArray As Integer

    Dim Código As String
    Dim CódigoAnterior As String

    Dim CódigoAuxiliar As String
    Dim CódigoAuxiliarAnterior As String

    Dim lin() As Global.CM.Comum.typString
    Dim strTitulo As String
    Dim strCabecalho As String

    Dim dsLocalizacao As New VBLibrary.VB6FixedString(30)
    Dim dsMaterial As New VBLibrary.VB6FixedString(24)
    Dim cdMaterial As New VBLibrary.VB6FixedString(6)
    Dim strValor As String

    Dim intAno As Integer

    Dim decValor As Decimal
    Dim decTotValor As Decimal

    Dim dblTotqtdeRequisitada As Decimal
    Dim dblTotqtdeEntregue As Decimal
    Dim dblTotqtdeDevolvida As Decimal
    Dim vbTipo As Short
    Dim iTam As Short
    Dim i As Short

    ' Running value sums indexed by level count of the location code; a code with n levels adds to
    ' indexes n down to 1, so index 0 never receives a value.
    Dim dblTotalNivel() As Decimal
    Dim iTamAnterior As Short

    Código = ""
    CódigoAnterior = ""
    CódigoAuxiliar = ""
    CódigoAuxiliarAnterior = ""
    strTitulo = ""
    strCabecalho = ""
    strValor = ""

    If parAgrupa = "REQUISITANTE" Then
      ' The mask itself is passed so that iTam is left at the mask's full depth, which sizes
      ' dblTotalNivel for the deepest possible code; only iTam is used afterwards.
      glbSQL = supTiraMascara(glbMascLocal, iTam)
      ReDim dblTotalNivel(iTam)

      'CRIA ARRAY PARA ARMAZENAR TOTALIZADOR POR REQUISITANTE COM UM NÍVEL A MENOS
      For i = 0 To iTam
        dblTotalNivel(i) = 0
      Next
    End If

    snpParametro.MoveFirst()

    ' Elements 0 to 2 are reserved, report lines are appended from index 3, and lin(1) later
    ' receives the grand total.
    intTamanhoArray = 2
    ReDim lin(intTamanhoArray)

    Dim bytControladorLinha As Boolean

    bytControladorLinha = True

    ' In location mode this year is replaced by each listed row's dtAno, so the closing lookups
    ' use the last listed row's year.
    intAno = Year(CDate(mskdtInicial.FormattedText))

    Do While Not snpParametro.EOF

      ' Rows fully delivered are skipped entirely: not listed, not added to any total, and they
      ' never open or close a group.
      If snpParametro("qtdeEntregue").Value < snpParametro("qtdeRequisitada").Value Then

        '=== ROLAGEM DO RELATÓRIO
        If glbRelatorioCancelado Then Exit Sub

        If parAgrupa = "MATERIAL" Then
          'CONTROLE PARA OPÇÃO TOTALIZADO POR MATERIAL
          Código = Format6(snpParametro("cdMaterial").Value, "000000", 0, 0)
        Else
          'CONTROLE PARA OPÇÃO TOTALIZADO POR REQUISITANTE
          Código = supEditaMascara(snpParametro("cdLocalizacao").Value, glbMascLocal)
          intAno = snpParametro("dtAno").Value
        End If


        ' Same code as the previous listed row: material mode only adds to the group sums here,
        ' while location mode adds to its level sums further down for every listed row.
        If Código = CódigoAnterior Then
          If parAgrupa <> "REQUISITANTE" Then
            ' Values are made absolute and rounded to two decimals through Format6 before summing,
            ' as for the grand total and level sums, so group and grand totals agree.
            decValor = decValor + Format6(Abs6(snpParametro("Valor").Value), "0.00", 0, 0)

            dblTotqtdeRequisitada = dblTotqtdeRequisitada + CDec(snpParametro("qtdeRequisitada").Value)
            dblTotqtdeEntregue = dblTotqtdeEntregue + CDec(snpParametro("qtdeEntregue").Value)
            dblTotqtdeDevolvida = dblTotqtdeDevolvida + CDec(snpParametro("qtdeDevolvida").Value)
          End If
        Else
          ' Still True at the first listed row: no group is open yet, so sums start without
          ' writing a total line.
          If bytControladorLinha Then

            ' In REQUISITANTE mode quantities are not summed; group lines there show only the
            ' value, taken from dblTotalNivel.
            If parAgrupa <> "REQUISITANTE" Then
              decValor = CDec(Format6(Abs6(snpParametro("Valor").Value), "0.00", 0, 0))
              dblTotqtdeRequisitada = snpParametro("qtdeRequisitada").Value
              dblTotqtdeEntregue = snpParametro("qtdeEntregue").Value
              dblTotqtdeDevolvida = snpParametro("qtdeDevolvida").Value
            End If

            bytControladorLinha = False
          Else
            If parAgrupa = "REQUISITANTE" Then
              ' iTam is recomputed from the code being closed, so dblTotalNivel(iTam) is that
              ' code's own sum.
              glbSQL = supTiraMascara(CódigoAnterior, iTam)
              strValor = Format6(dblTotalNivel(iTam), "#,##0.00", 0, 0)
            Else
              strValor = Format6(decValor, "#,##0.00", 0, 0)
            End If

            ' The closed group's total line goes after its detail lines; the reversed printing
            ' puts it above them.
            intTamanhoArray = intTamanhoArray + 1
            ReDim Preserve lin(UBound6(lin, 1) + 1)
            lin(intTamanhoArray).Texto = Space(136)

            If parAgrupa = "MATERIAL" Then
              dsMaterial.Value = funProcuraDaProduto(CInt(Val(CódigoAnterior)), 0, 0)
              cdMaterial.Value = CódigoAnterior
              supMontaLinha(lin(intTamanhoArray).Texto, cdMaterial.Value & "  " & dsMaterial.Value, 32, "E", 2)

              ' Numeric fields sit end to end, 48+15=63, 63+16=79, 79+16=95, 95+16=111,
              ' 111+17=128, the same columns the detail lines use.
              supMontaLinha(lin(intTamanhoArray).Texto, Format6(dblTotqtdeRequisitada, "#,##0.00", 0, 0), 15, "D", 48)
              supMontaLinha(lin(intTamanhoArray).Texto, Format6(dblTotqtdeEntregue, "#,##0.00", 0, 0), 16, "D", 63)
              ' Repressed quantity is requested minus delivered.
              supMontaLinha(lin(intTamanhoArray).Texto, Format6(dblTotqtdeRequisitada - dblTotqtdeEntregue, "#,##0.00", 0, 0), 16, "D", 79)
              supMontaLinha(lin(intTamanhoArray).Texto, Format6(dblTotqtdeDevolvida, "#,##0.00", 0, 0), 16, "D", 95)
            Else
              ' The year passed is that of the current row, the one opening the new group.
              dsLocalizacao.Value = CódigoAnterior & " - " & funProcuradsLocalizacao(supTiraMascara(CódigoAnterior, glbErro), snpParametro("dtAno").Value)

              supMontaLinha(lin(intTamanhoArray).Texto, dsLocalizacao.Value, 32, "E", 2)
            End If
            supMontaLinha(lin(intTamanhoArray).Texto, strValor, 17, "D", 111)

            If parAgrupa = "REQUISITANTE" Then
              glbSQL = supTiraMascara(Código, iTam)
            Else
              ' Material sums restart from the row that opens the new group.
              decValor = CDec(Format6(Abs6(snpParametro("Valor").Value), "0.00", 0, 0))
              dblTotqtdeRequisitada = snpParametro("qtdeRequisitada").Value
              dblTotqtdeEntregue = snpParametro("qtdeEntregue").Value
              dblTotqtdeDevolvida = snpParametro("qtdeDevolvida").Value
            End If

            If parAgrupa = "REQUISITANTE" Then
              CódigoAuxiliar = Código
              CódigoAuxiliarAnterior = CódigoAnterior
              glbSQL = supTiraMascara(CódigoAnterior, iTamAnterior)
              ' Both branches give iTamAnterior, the depth of the code being closed.
              vbTipo = If(iTam = iTamAnterior, iTam, iTamAnterior)
              ' The closed code's own level and any deeper level are zeroed so the new code starts
              ' from nothing there.
              For i = vbTipo To UBound6(dblTotalNivel, 1)
                dblTotalNivel(i) = 0
              Next

              'ESCREVE TOTALIZADOR DO REQUISITANTE/ALMOXARIFADO COM UM NÍVEL A MENOS
              For i = (If(iTam = iTamAnterior, iTam, iTamAnterior) - 1) To 1 Step -1
                ' Both codes are cut to i levels, one level shallower each pass; where the
                ' prefixes differ, that ancestor has ended, so its total line is written and its
                ' sum zeroed. Example: a closed 3-level code sharing only level 1 with the new
                ' code gets level 3 zeroed above, level 2 written and zeroed here, and level 1
                ' left accumulating.
                CódigoAuxiliar = supRetornaNNiveisMascara(CódigoAuxiliar, i)
                CódigoAuxiliarAnterior = supRetornaNNiveisMascara(CódigoAuxiliarAnterior, i)
                If CódigoAuxiliar <> CódigoAuxiliarAnterior Then
                  dsLocalizacao.Value = CódigoAuxiliarAnterior & " - " & funProcuradsLocalizacao(supTiraMascara(CódigoAuxiliarAnterior, glbErro), CShort(Val(snpParametro("dtAno").Value)))
                  strValor = Format6(dblTotalNivel(i), "#,##0.00", 0, 0)
                  intTamanhoArray = intTamanhoArray + 1
                  ReDim Preserve lin(UBound6(lin, 1) + 1)
                  lin(intTamanhoArray).Texto = Space(136)
                  supMontaLinha(lin(intTamanhoArray).Texto, dsLocalizacao.Value, 32, "E", 2)
                  supMontaLinha(lin(intTamanhoArray).Texto, strValor, 17, "D", 111)
                  dblTotalNivel(i) = 0
                End If
              Next i
            End If
          End If
          'MATERIAL NOVO ENCONTRADO. (OBS: ESCREVER AO FINAL DO CÓDIGO)
          CódigoAnterior = Código
        End If

        ' Rounded to two decimals first, then formatted with thousands separators for the detail
        ' line.
        strValor = Format6(Format6(Abs6(snpParametro("Valor").Value), "0.00", 0, 0), "#,##0.00", 0, 0)

        intTamanhoArray = intTamanhoArray + 1
        ReDim Preserve lin(UBound6(lin, 1) + 1)
        lin(intTamanhoArray).Texto = Space(136)

        ' Detail lines show the other dimension: locations under a material, or materials under a
        ' location.
        If parAgrupa = "MATERIAL" Then
          dsLocalizacao.Value = supEditaMascara(snpParametro("cdLocalizacao").Value, glbMascLocal) & " - " _
                              & snpParametro("dsLocalizacao").Value
          supMontaLinha(lin(intTamanhoArray).Texto, Left(dsLocalizacao.Value, 32), 32, "E", 10)
        Else
          cdMaterial.Value = Format6(snpParametro("cdMaterial").Value, "000000", 0, 0)
          dsMaterial.Value = snpParametro("daMaterial").Value
          supMontaLinha(lin(intTamanhoArray).Texto, cdMaterial.Value & "  " & Left(dsMaterial.Value, 32), 32, "E", 10)
        End If

        supMontaLinha(lin(intTamanhoArray).Texto, funProcuraSgUnidadeMedida(CInt(snpParametro("cdUnidadeMedida").Value)), 4, "E", 41)
        supMontaLinha(lin(intTamanhoArray).Texto, Format6(snpParametro("qtdeRequisitada").Value, "#,##0.00", 0, 0), 15, "D", 48)
        supMontaLinha(lin(intTamanhoArray).Texto, Format6(snpParametro("qtdeEntregue").Value, "#,##0.00", 0, 0), 16, "D", 63)
        supMontaLinha(lin(intTamanhoArray).Texto, Format6(snpParametro("qtdeRequisitada").Value - snpParametro("qtdeEntregue").Value, "#,##0.00", 0, 0), 16, "D", 79)
        supMontaLinha(lin(intTamanhoArray).Texto, Format6(snpParametro("qtdeDevolvida").Value, "#,##0.00", 0, 0), 16, "D", 95)
        supMontaLinha(lin(intTamanhoArray).Texto, strValor, 17, "D", 111)

        ' The grand total adds every listed row in both modes.
        decTotValor = decTotValor + Format6(Abs6(snpParametro("Valor").Value), "0.00", 0, 0)

        'TOTALIZA 
        If parAgrupa = "REQUISITANTE" Then
          'RETIRA MÁSCARA
          glbSQL = supTiraMascara(Código, iTam)

          'REALIZA TOTALIZADOR DO MATERIAL POR REQUISITANTE
          For i = iTam To 1 Step -1
            ' The row's value is added to every level from its code's depth up to level 1, so a
            ' parent level sums all its children until its prefix changes.
            dblTotalNivel(i) = dblTotalNivel(i) + Format6(Abs6(snpParametro("Valor").Value), "0.00", 0, 0)
          Next i
        End If

      End If

      'PASSA PARA O PRÓXIMO REGISTRO
      snpParametro.MoveNext()

    Loop

    'ESCREVE TOTALIZADOR DO ULTIMO AGRUPAMENTO. (POR REQUISITANTE OU POR MATERIAL)
    If parAgrupa = "REQUISITANTE" Then
      ' iTam still holds the depth of the last listed code, set while that row was totalled.
      strValor = Format6(dblTotalNivel(iTam), "#,##0.00", 0, 0)
    Else
      strValor = Format6(decValor, "#,##0.00", 0, 0)
    End If

    ' The last group is closed here. If no row was listed, there is no group to close and no
    ' line is built.
    If Not bytControladorLinha Then
    intTamanhoArray = intTamanhoArray + 1
    ReDim Preserve lin(UBound6(lin, 1) + 1)
    lin(intTamanhoArray).Texto = Space(136)

    If parAgrupa = "MATERIAL" Then
      cdMaterial.Value = CódigoAnterior
      dsMaterial.Value = funProcuraDaProduto(CInt(Val(CódigoAnterior)), 0, 0)
      supMontaLinha(lin(intTamanhoArray).Texto, cdMaterial.Value & "  " & dsMaterial.Value, 32, "E", 2)
      supMontaLinha(lin(intTamanhoArray).Texto, Format6(dblTotqtdeRequisitada, "#,##0.00", 0, 0), 15, "D", 48)
      supMontaLinha(lin(intTamanhoArray).Texto, Format6(dblTotqtdeEntregue, "#,##0.00", 0, 0), 16, "D", 63)
      supMontaLinha(lin(intTamanhoArray).Texto, Format6(dblTotqtdeRequisitada - dblTotqtdeEntregue, "#,##0.00", 0, 0), 16, "D", 79)
      supMontaLinha(lin(intTamanhoArray).Texto, Format6(dblTotqtdeDevolvida, "#,##0.00", 0, 0), 16, "D", 95)
    Else
      dsLocalizacao.Value = CódigoAnterior & " - " & funProcuradsLocalizacao(supTiraMascara(CódigoAnterior, glbErro), CShort(intAno))
      supMontaLinha(lin(intTamanhoArray).Texto, dsLocalizacao.Value, 32, "E", 2)
    End If
    supMontaLinha(lin(intTamanhoArray).Texto, strValor, 17, "D", 111)

    'IMPRIME TOTALIZADOR DE REQUISITANTES DE OUTROS NÍVEIS
    If parAgrupa = "REQUISITANTE" Then
      ' At the end every ancestor closes, so each level from iTam-1 to 1 is written without
      ' comparing prefixes.
      For i = (iTam - 1) To 1 Step -1
        CódigoAnterior = supRetornaNNiveisMascara(CódigoAnterior, i)
        dsLocalizacao.Value = CódigoAnterior & " - " & funProcuradsLocalizacao(supTiraMascara(CódigoAnterior, glbErro), CShort(intAno))
        strValor = Format6(dblTotalNivel(i), "#,##0.00", 0, 0)
        intTamanhoArray = intTamanhoArray + 1
        ReDim Preserve lin(UBound6(lin, 1) + 1)
        lin(intTamanhoArray).Texto = Space(136)
        supMontaLinha(lin(intTamanhoArray).Texto, dsLocalizacao.Value, 32, "E", 2)
        supMontaLinha(lin(intTamanhoArray).Texto, strValor, 17, "D", 111)
      Next i
    End If
    End If

    'MONTA LINHA MOSTRANDO TOTALIZADOR GERAL
    strValor = Format6(decTotValor, "#,##0.00", 0, 0)
    ' Placed in reserved lin(1), which the backward printing reaches after every group line.
    lin(1).Texto = Space(136)
    supMontaLinha(lin(1).Texto, "TOTAL GERAL", 32, "E", 2)
    supMontaLinha(lin(1).Texto, strValor, 17, "D", 111)

    'IMPRIME AS LINHAS DO RELATÓRIO
    For intTamanhoArray = UBound6(lin, 1) To 0 Step -1

      '=== ROLAGEM DO RELATÓRIO
      If glbRelatorioCancelado Then
        Exit Sub
      End If

      If parAgrupa = "REQUISITANTE" Then
        strTitulo = "AGRUPADO POR REQUISITANTE/MATERIAL"
        strCabecalho = " REQUISITANTE/MATERIAL                  UNID       REQUISITADO        ENTREGUE       REPRIMIDO       DEVOLVIDO            VALOR"
      Else
        strTitulo = "AGRUPADO POR MATERIAL/REQUISITANTE"
        strCabecalho = " MATERIAL/REQUISITANTE                  UNID       REQUISITADO        ENTREGUE       REPRIMIDO       DEVOLVIDO            VALOR"
      End If

      If optTipoValores1.Value Then
        strTitulo = strTitulo & " - VALORES MÉDIOS DO PERÍODO"
      End If

      ' Title, blank line and column header are printed again before the next line whenever
      ' glbSaltouPagina is set.
      If glbSaltouPagina Then
        supImprimeLinha(strTitulo, "<N>")
        supImprimeLinha("", "")
        supImprimeLinha(strCabecalho, "<N>")
      End If

      ' Printing from the highest index down reverses build order: each total comes before its
      ' details, and details appear in reverse recordset order.
      supImprimeLinha(lin(intTamanhoArray).Texto, "")
    Next

    Exit Sub

TrataErro:

    ' After the message the routine exits, so lines not yet printed are dropped.
    supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
    Exit Sub

    Resume

  End Sub
End Class
