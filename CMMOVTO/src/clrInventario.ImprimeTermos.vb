' Prints the opening and closing terms of an inventory book and the section headings of the
' inventory report through modSUPRINT line calls, and validates the warehouse code field when it
' loses focus. Both term routines print a fixed pattern of blank lines and spaced titles. They
' then read a template text and page count from snpTermo, expand its @1–@7 placeholders in
' MontaTexto from the form's mask fields, and word-wrap the result before a dated closing line.
' glfLinha, glfTexto, glfContador and locnroPaginas are shared class state, so MontaTexto only
' gives a correct text after a term routine has loaded glfTexto and locnroPaginas.
' InclusaoInventario keeps the grid's row count tied to the upper bound of locInventarioMaterial.
Imports SULibrary
Imports VBLibrary
Imports SUControls
Imports CM.Comum
Imports [AS].Comum
Imports [AS].ValidadorSefaz

Partial Public Class clrInventario
  Inherits SUControlador

  '-------------------------------------------------------
  ' - variaveis auxiliares para montagem das linhas (blocos)

  '-------------------------------------------------------
  ' - variaveis auxiliares

  Public WithEvents mskcdInventario As ISUMask

  Public WithEvents msknrLivro As ISUMask

  Public WithEvents msknrPaginaInicial As ISUMask

  Public WithEvents mskcdAlmoxarifado As ISUMask

  Public WithEvents txtnmResponsavel As ISUMask

  ''' <summary>
  ''' Supplies the day, month and year at the foot of both terms; text CDate cannot parse raises an
  ''' error that the term routine reports in a message box, and the date line is not printed.
  ''' </summary>
  Public WithEvents mskdtInicio As ISUMask

  Public WithEvents SSTab As ISUSSTab

  Public WithEvents lbldsAlmoxarifado As ISULabel

  ''' <summary>
  ''' A zero warehouse argument prints the current snpRelatorio row's warehouse code, formatted
  ''' "###0", with its description between blank lines. locOperacaoAnterior 0 to 6 then picks the
  ''' section title and column heading; any other value prints neither, only the trailing blank
  ''' line.
  ''' </summary>
  Private Sub ImprimeInventario_ImprimeCabecalho(ByVal mskcdAlmoxarifado As Short, ByVal snpRelatorio As DAORecordset, ByVal locOperacaoAnterior As Short)
    If mskcdAlmoxarifado = 0 Then
      modSUPRINT.supImprimeLinha("", "")
      modSUPRINT.supImprimeLinha("Almoxarifado: " & VB6Methods.Format6(snpRelatorio("cdAlmoxarifado").Value, "###0", 0, 0) & "  -  " & modXLIB.funProcuraDsAlmoxarifado(CShort(snpRelatorio("cdAlmoxarifado").Value)), "<N>")
      modSUPRINT.supImprimeLinha("", "")
    End If

    Select Case locOperacaoAnterior
      Case 0
        modSUPRINT.supImprimeLinha("Saldos dos Materiais ", "<N>")
        modSUPRINT.supImprimeLinha("Material                                                    Local Físico                                         Saldo", "<N>")
      Case 1
        modSUPRINT.supImprimeLinha("Operacao: Inclusões ", "<N>")
        ' Codes 1 to 3 share this column layout and differ only in title; codes 4, 5 and 6 replace
        ' the middle columns with origin and destination location, lot and expiry, or destination
        ' warehouse.
        modSUPRINT.supImprimeLinha("Material                                                    Local Físico                                    Quantidade", "<N>")
      Case 2
        modSUPRINT.supImprimeLinha("Operacao: Acertos (Acréscimo)", "<N>")
        modSUPRINT.supImprimeLinha("Material                                                    Local Físico                                    Quantidade", "<N>")
      Case 3
        modSUPRINT.supImprimeLinha("Operacao: Acertos (Baixa)", "<N>")
        modSUPRINT.supImprimeLinha("Material                                                    Local Físico                                    Quantidade", "<N>")
      Case 4
        modSUPRINT.supImprimeLinha("Operacao: Transferências de Local Físico", "<N>")
        modSUPRINT.supImprimeLinha("Material        Local Físico Origem                         Local Físico Destino                            Quantidade", "<N>")
      Case 5
        modSUPRINT.supImprimeLinha("Operação: Acertos de Validade", "<N>")
        modSUPRINT.supImprimeLinha("Material                                                    Lote                  Validade                  Quantidade", "<N>")
      Case 6
        modSUPRINT.supImprimeLinha("Operação: Transferências de Almoxarifado", "<N>")
        modSUPRINT.supImprimeLinha("Material                                                    Almoxarifado Destino                            Quantidade", "<N>")
    End Select

    modSUPRINT.supImprimeLinha("", "")
  End Sub

  Private Sub ImprimeTermoAbertura()
    Try
      Dim locI As Short

      ' The blank-line loops print " " rather than glfLinha, so they output twelve blank lines
      ' before the title whatever glfLinha holds.
      glfLinha = VB6Methods.String6(132, " ")
      For locI = 1 To 6
        modSUPRINT.supImprimeLinha(" ", "")
      Next

      glfLinha = VB6Methods.String6(84, " ")
      For locI = 1 To 6
        modSUPRINT.supImprimeLinha(" ", "")
      Next
      ' 19 is the spaced title's character count and 32 equals (84 − 19) \ 2; the subtitle below
      ' follows the same relation with 35 and 24.
      modSUPRINT.supMontaLinha(glfLinha, "I N V E N T Á R I O", 19, "E", 32)
      modSUPRINT.supImprimeLinha(glfLinha, "")

      glfLinha = VB6Methods.String6(84, " ")
      For locI = 1 To 3
        modSUPRINT.supImprimeLinha(" ", "")
      Next
      modSUPRINT.supMontaLinha(glfLinha, "T E R M O    D E    A B E R T U R A", 35, "E", 24)
      modSUPRINT.supImprimeLinha(glfLinha, "")

      glfLinha = VB6Methods.String6(84, " ")
      For locI = 1 To 6
        modSUPRINT.supImprimeLinha(" ", "")
      Next

      ' The template and page count must be loaded before MontaTexto, which rewrites glfTexto in
      ' place and reads locnroPaginas for @1 and @4.
      glfTexto = Trim(CStr(snpTermo("dsTermoAbertura").Value))
      locnroPaginas = CShort(snpTermo("nrPagina").Value)
      MontaTexto()
      modSUPRINT.supWordWrapString(glfTexto, 60, 10, True)

      glfLinha = VB6Methods.String6(84, " ")
      For locI = 1 To 3
        modSUPRINT.supImprimeLinha(" ", "")
      Next
      ' For a start date on day 5 of month 3, this builds "5 de " + trimmed funMesExtenso(3) + "
      ' de " + the year.
      modSUPRINT.supMontaLinha(glfLinha, CStr(DateAndTime.Day(CDate(mskdtInicio.FormattedText))) & " de " & Trim(funMesExtenso(CShort(Month(CDate(mskdtInicio.FormattedText))))) & " de " & CStr(Year(CDate(mskdtInicio.FormattedText))), 57, "D", 14)
      modSUPRINT.supImprimeLinha(glfLinha, "")
    Catch ex As Exception
      modSULIB.supSMsgBox(modSULIB.supRetornaErroTraduzido(Err, True), vbCritical)
    End Try
  End Sub

  Private Sub ImprimeTermoEncerramento()
    Try
      Dim locI As Short

      glfLinha = VB6Methods.String6(132, " ")
      For locI = 1 To 6
        modSUPRINT.supImprimeLinha(" ", "")
      Next

      ' Unlike the opening term, this resets glfLinha to 132 spaces, so the title below is placed
      ' in a 132-character line.
      glfLinha = VB6Methods.String6(132, " ")
      For locI = 1 To 6
        modSUPRINT.supImprimeLinha(" ", "")
      Next
      modSUPRINT.supMontaLinha(glfLinha, "I N V E N T Á R I O", 19, "E", 32)
      modSUPRINT.supImprimeLinha(glfLinha, "")

      glfLinha = VB6Methods.String6(84, " ")
      For locI = 1 To 3
        modSUPRINT.supImprimeLinha(" ", "")
      Next
      ' 43 is this subtitle's length and 20 equals (84 − 43) \ 2.
      modSUPRINT.supMontaLinha(glfLinha, "T E R M O    D E    E N C E R R A M E N T O", 43, "E", 20)
      modSUPRINT.supImprimeLinha(glfLinha, "")

      glfLinha = VB6Methods.String6(84, " ")
      For locI = 1 To 6
        modSUPRINT.supImprimeLinha(" ", "")
      Next

      glfTexto = Trim(CStr(snpTermo("dsTermoEncerramento").Value))
      locnroPaginas = CShort(snpTermo("nrPagina").Value)
      MontaTexto()
      modSUPRINT.supWordWrapString(glfTexto, 60, 10, True)

      glfLinha = VB6Methods.String6(84, " ")
      For locI = 1 To 3
        modSUPRINT.supImprimeLinha(" ", "")
      Next
      modSUPRINT.supMontaLinha(glfLinha, CStr(DateAndTime.Day(CDate(mskdtInicio.FormattedText))) & " de " & Trim(funMesExtenso(CShort(Month(CDate(mskdtInicio.FormattedText))))) & " de " & CStr(Year(CDate(mskdtInicio.FormattedText))), 57, "D", 14)
      modSUPRINT.supImprimeLinha(glfLinha, "")
    Catch ex As Exception
      modSULIB.supSMsgBox(modSULIB.supRetornaErroTraduzido(Err, True), vbCritical)
    End Try
  End Sub

  Private Sub InclusaoInventario()
    Try
      ' Grows the array by one, keeping its contents, and sets Rows to the new upper bound, so an
      ' upper bound of 3 gives 4 rows.
      ReDim Preserve locInventarioMaterial(VB6ArrayMethods.UBound6(locInventarioMaterial, 1) + 1)
      trgInventarioMaterial.Rows = VB6ArrayMethods.UBound6(locInventarioMaterial, 1)
      trgInventarioMaterial.Refresh(0)
    Catch ex As Exception
      modSULIB.supSMsgBox(modSULIB.supRetornaErroTraduzido(Err, True), vbCritical)
    End Try
  End Sub

  Private Sub MontaTexto()
    On Error GoTo TrataErro

    ' The For limit is evaluated once from the original length; the extra 1000 lets the scan reach
    ' text pushed right by substitutions, and positions past the end yield an empty Mid that
    ' matches no case.
    For glfContador = 1 To VB6Methods.Len6(glfTexto) + 1000
      ' From here on, errors are skipped instead of jumping to TrataErro, so a failing
      ' substitution leaves glfTexto as it was and the scan goes on.
      On Error Resume Next
      Select Case Mid(glfTexto, glfContador, 2)
        Case "@1"
          ' Each case joins the text before the marker, the value and the text after the
          ' two-character marker; the tail length always exceeds what is left, so Mid returns the
          ' whole remainder. The scan resumes one position later, inside the inserted value.
          glfTexto = Mid(glfTexto, 1, glfContador - 1) & Mid(Trim(VB6Methods.Str6(locnroPaginas)), 1, VB6Methods.Len6(Trim(VB6Methods.Str6(locnroPaginas)))) & Mid(glfTexto, glfContador + 2, VB6Methods.Len6(glfTexto) - glfContador + VB6Methods.Len6(Trim(VB6Methods.Str6(locnroPaginas))))
        Case "@2"
          glfTexto = Mid(glfTexto, 1, glfContador - 1) & Mid(Trim(VB6Methods.Str6(msknrLivro.Text)), 1, VB6Methods.Len6(Trim(VB6Methods.Str6(msknrLivro.Text)))) & Mid(glfTexto, glfContador + 2, VB6Methods.Len6(glfTexto) + VB6Methods.Len6(Trim(VB6Methods.Str6(msknrLivro.Text))))
        Case "@3"
          glfTexto = Mid(glfTexto, 1, glfContador - 1) & Mid(msknrPaginaInicial.Text, 1, 5) & Mid(glfTexto, glfContador + 2, VB6Methods.Len6(glfTexto) + 5)
        Case "@4"
          ' @4 pads the page count to five digits, so 12 becomes "00012", while @1 inserts it
          ' unpadded.
          glfTexto = Mid(glfTexto, 1, glfContador - 1) & Mid(Trim(VB6Methods.Format6(locnroPaginas, "00000", 0, 0)), 1, 5) & Mid(glfTexto, glfContador + 2, VB6Methods.Len6(glfTexto) + 5)
        Case "@5"
          ' Blank text is treated as 0, so an empty field and "0" both produce the general
          ' wording.
          If If(String.IsNullOrEmpty(mskcdAlmoxarifado.Text), CObj(0), mskcdAlmoxarifado.Text) = 0 Then
            glfTexto = Mid(glfTexto, 1, glfContador - 1) & Mid(Trim("Geral (Todos os Almoxarifados)"), 1, VB6Methods.Len6(Trim("Geral (Todos os Almoxarifados)"))) & Mid(glfTexto, glfContador + 2, VB6Methods.Len6(glfTexto) + VB6Methods.Len6(Trim("Geral (Todos os Almoxarifados)")))
          Else
            glfTexto = Mid(glfTexto, 1, glfContador - 1) & Mid(Trim(mskcdAlmoxarifado.Text & "-" & lbldsAlmoxarifado.Caption), 1, VB6Methods.Len6(Trim(mskcdAlmoxarifado.Text & "-" & lbldsAlmoxarifado.Caption))) & Mid(glfTexto, glfContador + 2, VB6Methods.Len6(glfTexto) + VB6Methods.Len6(Trim(mskcdAlmoxarifado.Text & "-" & lbldsAlmoxarifado.Caption)))
          End If
        Case "@6"
          glfTexto = Mid(glfTexto, 1, glfContador - 1) & Mid(Trim(txtnmResponsavel.Text), 1, VB6Methods.Len6(Trim(txtnmResponsavel.Text))) & Mid(glfTexto, glfContador + 2, VB6Methods.Len6(glfTexto) + VB6Methods.Len6(Trim(txtnmResponsavel.Text)))
        Case "@7"
          glfTexto = Mid(glfTexto, 1, glfContador - 1) & Mid(Trim(mskcdInventario.Text), 1, VB6Methods.Len6(Trim(mskcdInventario.Text))) & Mid(glfTexto, glfContador + 2, VB6Methods.Len6(glfTexto) + VB6Methods.Len6(Trim(mskcdInventario.Text)))
      End Select
    Next
    Exit Sub

TrataErro:
    modSULIB.supSMsgBox(modSULIB.supRetornaErroTraduzido(Err, True), vbCritical)
  End Sub

  Public Sub mskcdAlmox_Leave()
    On Error GoTo TrataErro

    ' Moving into the grid skips all validation, so rows can be edited without a valid warehouse
    ' code.
    If Me.Form.ActiveControl6 Is trgInventarioMaterial Then
      Exit Sub
    End If

    If Not modSULIB.supValidaCampo(mskcdAlmox) Then
      Exit Sub
    End If

    ' With the code blank and the grid's array holding elements, this switches to tab 2 and sends
    ' the Alt+C keystroke.
    If mskcdAlmox.Text = "" And VB6ArrayMethods.UBound6(locInventarioMaterial, 1) > 0 Then
      SSTab.Tab = 2
      modRotinas.SendKeys("%C", False)
      Exit Sub
    End If

    If Not modSULIB.supCampoPreenchido(mskcdAlmox) Then
      Exit Sub
    End If

    ' The description lookup doubles as the existence check: an empty result means the code is not
    ' registered.
    mskcdAlmox.Description = modXLIB.funProcuraDsAlmoxarifado(CShort(mskcdAlmox.Text))
    If mskcdAlmox.Description = "" Then
      modSULIB.supSMsgBox("Almoxarifado não cadastrado.", vbExclamation)
      modSULIB.supVoltaCampo(mskcdAlmox)
      Exit Sub
    End If

    ' A True result returns focus to mskcdAlmox.
    If modPROCURA.funAlmoxarifadoTransferencia(CShort(mskcdAlmox.Text), True) Then
      modSULIB.supVoltaCampo(mskcdAlmox)
      Exit Sub
    End If

    ' A valid code moves focus to the material field only when that field is enabled.
    If mskcdMaterial.Enabled Then
      modSULIB.supVoltaCampo(mskcdMaterial)
    End If
    Exit Sub

TrataErro:
    ' Any error is reported in a message box and the routine ends without moving focus.
    modSULIB.supSMsgBox(modSULIB.supRetornaErroTraduzido(Err, True), vbCritical)
    Exit Sub
    Resume
  End Sub
End Class
