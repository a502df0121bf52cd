' Validates and loads an organ code for the quota-of-consumption screen when the user leaves the
' code field. The code is checked against the location mask glbMascLocal, and its parent level is
' checked for existence and for existing requisitions. The organ's description, reduced code and
' kind of control ("Sim"/"Não" for material and for classification) are then read. If another
' level of the same branch already has quota control, the code is rejected. Otherwise the screen
' is unlocked for editing, locResumo is filled with the quota rows of the organ and its ancestors
' for the month in cboMes, and locHistorico is filled from CotasConsumoAutorizacao. The single
' recordset snpLocalizacao is reopened for every query, so each query closes it before the next
' one runs.
Imports [AS].Comum.modXLIB
Imports SULibrary
Imports SULibrary.modSUSQL
Imports SULibrary.modSULIB
Imports SUControls
Imports CM.Comum
Imports VBLibrary.VB6Methods
Imports VBLibrary.VB6ArrayMethods

Partial Public Class clrCotasConsumo
  Inherits SULibrary.SUControlador

  ''' <summary>
  ''' Every early exit before the unlock step puts focus back on txtcdLocalizacao through
  ''' supVoltaCampo, so the user stays on the code until it passes. After the unlock step, an empty
  ''' result only ends loading and the screen stays unlocked.
  ''' </summary>
  Public Sub TxTcdLocalizacao_Leave()
'*******************************************************************************************************
' TXTCDLOCALIZACAO_LEAVE
'
'     Data....: 1999.May.03
'     Parametros.: Nenhum
'     Retorno.: Nenhum
'*******************************************************************************************************
    On Error GoTo TrataErro

    ' locDepartamentoSup keeps the organ code of the previous result row, and locDepartamento
    ' keeps the last classification code handled; both drive the grouping in the fill loop below.
    Dim locDepartamentoSup As String = ""
    Dim locDepartamento As String = ""


    ' A failed supValidaCampo or an empty field ends the routine with no message from this code
    ' and no state changed.
    If supValidaCampo(txtcdLocalizacao) = False Then
      Exit Sub
    End If

    If supCampoPreenchido(txtcdLocalizacao) = False Then
      Exit Sub
    End If


    ' The typed code is padded with "0" through supCompletaMascara before any check, so the length
    ' and character tests below see the padded text.
    txtcdLocalizacao.Text = supCompletaMascara(txtcdLocalizacao.Text, glbMascLocal, "0")

    ' After padding, a text still longer than the mask cannot match it position by position, so it
    ' is rejected here.
    If Len6(txtcdLocalizacao.Text) > Len6(glbMascLocal) Then
      supSMsgBox("Código do Órgão Requisitante não corresponde à máscara!", vbExclamation)
      supVoltaCampo(txtcdLocalizacao)
      Exit Sub
    End If


    ' Each character is matched to the mask character at the same position: "#" needs a digit, "X"
    ' a digit or uppercase letter, "A" an uppercase letter, and "." the dot itself. Any other mask
    ' character accepts anything, and lowercase letters fail the "X" and "A" tests. Exit For keeps
    ' locContador at the failing position. For example, with mask "##.##" and text "12.3A",
    ' position 5 fails, so locContador is 5.
    For locContador = 1 To Len6(txtcdLocalizacao.Text)
      Select Case Mid$(glbMascLocal, locContador, 1)
        Case "#"

          If InStr("0123456789", Mid$(txtcdLocalizacao.Text, locContador, 1)) = 0 Then
            Exit For
          End If

        Case "X"

          If InStr("0123456789ABCDEFGHIJKLMNOPQRSTUVWXYZ", Mid$(txtcdLocalizacao.Text, locContador, 1)) = 0 Then
            Exit For
          End If

        Case "A"

          If InStr("ABCDEFGHIJKLMNOPQRSTUVWXYZ", Mid$(txtcdLocalizacao.Text, locContador, 1)) = 0 Then
            Exit For
          End If

        Case "."

          If Mid$(txtcdLocalizacao.Text, locContador, 1) <> "." Then
            Exit For
          End If

      End Select
    Next

    ' A loop that completes leaves locContador at Len6 + 1, so a value within the length can only
    ' come from Exit For, meaning a character broke the mask.
    If locContador <= Len6(txtcdLocalizacao.Text) Then
      supSMsgBox("Código de Órgão Requisitante não corresponde à máscara!", vbExclamation)
      supVoltaCampo(txtcdLocalizacao)
      Exit Sub
    End If

    ' The unmasked code is passed with locNivel, whose value the later level loops use as the
    ' code's number of levels. supDesceNivelMascara then gives the code one level up, which is the
    ' parent checked next.
    locLocalizacaoPai = supTiraMascara(txtcdLocalizacao.Text, locNivel)

    locLocalizacaoPai = supDesceNivelMascara(locLocalizacaoPai, glbMascLocal)

    glbSQL = "SELECT * FROM Localizacao "
    ' Single quotes are doubled so the code stays inside the SQL string literal, and the parent
    ' must exist in the same year as mskAno.
    glbSQL = glbSQL & " WHERE Localizacao.cdLocalizacao = '" & Replace(Trim(locLocalizacaoPai), "'", "''") & "'"
    glbSQL = glbSQL & " AND dtAno = " & Val(mskAno.Text)

    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenSnapshot, glbPlataforma, snpLocalizacao) Then
      supVoltaCampo(txtcdLocalizacao)
      Exit Sub
    End If

    ' A missing parent is accepted only for a level-1 code, which has no level above it. The GoTo
    ' skips the nature test, which needs a current record.
    If snpLocalizacao.RecordCount = 0 Then
      If locNivel > 1 Then
        supSMsgBox("Nível superior não cadastrado!", vbExclamation)
        supVoltaCampo(txtcdLocalizacao)
        snpLocalizacao.Close()
        Exit Sub
      End If
      GoTo ContinuaRotina
    End If

    ' A parent with inNatureza "A" that already has requisitions for the year (PesquisaRequisicao)
    ' cannot receive a child level, so the code is refused.
    If snpLocalizacao("inNatureza").Value = "A" Then
      If PesquisaRequisicao(snpLocalizacao("cdLocalizacao").Value, mskAno.Text) Then
        supSMsgBox("Já existem requisições cadastradas para o nível superior.", vbExclamation)
        supVoltaCampo(txtcdLocalizacao)
        snpLocalizacao.Close()
        Exit Sub
      End If
    End If
' Both paths, with and without a parent row, close snpLocalizacao here before it is reopened for
' the next query.
ContinuaRotina:
    snpLocalizacao.Close()

    ' Each organ row is joined to its quota rows of the same year, and the joined values become
    ' "Sim"/"Não" flags: Material when cdMaterial > 0, Classe when cdClasseReduzido > 0. GROUP BY
    ' folds the joined rows into one row per combination of flags, and only the first row is read
    ' below.
    glbSQL = "SELECT Localizacao.cdLocalReduzido, Localizacao.cdLocalizacao, Localizacao.dsLocalizacao, "
    glbSQL = glbSQL & " IIf([cdMaterial]>0,""" & supDuplicaAspas("Sim") & """, """ & supDuplicaAspas("Não") & """) AS Material,"
    glbSQL = glbSQL & " IIf([cdClasseReduzido]>0,""" & supDuplicaAspas("Sim") & """, """ & supDuplicaAspas("Não") & """) AS Classe"
    glbSQL = glbSQL & " FROM Localizacao LEFT JOIN CotasConsumo "
    glbSQL = glbSQL & " ON (Localizacao.dtAno = CotasConsumo.nrAno) "
    glbSQL = glbSQL & " AND (Localizacao.cdLocalReduzido = CotasConsumo.cdLocalReduzido)"
    glbSQL = glbSQL & " WHERE Localizacao.dtAno = " & Val(mskAno.Text)
    glbSQL = glbSQL & " AND Localizacao.cdLocalizacao = '" & Replace(supTiraMascara(txtcdLocalizacao.Text, locNivel), "'", "''") & "'"
    glbSQL = glbSQL & " GROUP BY Localizacao.cdLocalReduzido, Localizacao.dtAno, Localizacao.cdLocalizacao, Localizacao.dsLocalizacao, "
    glbSQL = glbSQL & " IIf([cdMaterial]>0,""" & supDuplicaAspas("Sim") & """, """ & supDuplicaAspas("Não") & """), IIf([cdClasseReduzido]>0,""" & supDuplicaAspas("Sim") & """, """ & supDuplicaAspas("Não") & """)"
    glbSQL = glbSQL & " ORDER BY Localizacao.cdLocalizacao"


    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenSnapshot, glbPlataforma, snpLocalizacao) Then
      supVoltaCampo(txtcdLocalizacao)
      Exit Sub
    End If

    ' No row means the code does not exist as an organ for the chosen year.
    If snpLocalizacao.EOF Then
      supSMsgBox("Órgão requisitante não cadastrado!", vbExclamation)
      supVoltaCampo(txtcdLocalizacao)
      snpLocalizacao.Close()
      Exit Sub
    Else
      txtdsLocalizacao.Text = snpLocalizacao("dsLocalizacao").Value

      lblCodigoReduzido.Caption = Str6(snpLocalizacao("cdLocalReduzido").Value)
      lblReduzido.Visible = True
      lblCodigoReduzido.Visible = True

      lblControleMaterial.Caption = ""
      lblControleClasse.Caption = ""

      ' The field is rewritten from the stored code with the mask applied, so the following steps
      ' work from the database form of the code.
      txtcdLocalizacao.Text = supEditaMascara(snpLocalizacao("cdLocalizacao").Value, glbMascLocal)
      lblControleMaterial.Caption = snpLocalizacao("Material").Value
      lblControleClasse.Caption = snpLocalizacao("Classe").Value
      snpLocalizacao.Close()
    End If

    ' Every organ is listed with Controle = -1 when it has at least one quota row. The year filter
    ' is added only when glbInControlaOrgaoAno is set; otherwise organs from all years are
    ' scanned.
    glbSQL = "SELECT Localizacao.cdLocalizacao, Localizacao.dsLocalizacao,"
    glbSQL = glbSQL & " IIf(CotasConsumo.cdLocalReduzido Is Not Null, -1, 0) AS Controle"
    glbSQL = glbSQL & " FROM Localizacao LEFT JOIN CotasConsumo"
    glbSQL = glbSQL & " ON (Localizacao.dtAno = CotasConsumo.nrAno)"
    glbSQL = glbSQL & " AND (Localizacao.cdLocalReduzido = CotasConsumo.cdLocalReduzido)"
    If glbInControlaOrgaoAno Then
      glbSQL = glbSQL & " WHERE Localizacao.dtAno = " & Val(mskAno.Text)
    End If
    glbSQL = glbSQL & " GROUP BY Localizacao.dtAno, Localizacao.cdLocalizacao, Localizacao.dsLocalizacao, "
    glbSQL = glbSQL & " IIf(CotasConsumo.cdLocalReduzido Is Not Null, -1, 0)"
    glbSQL = glbSQL & " ORDER BY Localizacao.cdLocalizacao"

    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenSnapshot, glbPlataforma, snpLocalizacao) Then
      supVoltaCampo(txtcdLocalizacao)
      Exit Sub
    End If

    locLocal = supTiraMascara(txtcdLocalizacao.Text, locNivel)


    Do While snpLocalizacao.EOF = False

      ' Among organs with control, InStr(...) = 1 is a starts-with test. A longer code beginning
      ' with the typed one is a lower level, and a shorter code that begins the typed one is a
      ' higher level. For example, with "0102" typed, a controlled "010203" is reported as
      ' INFERIOR and a controlled "01" as SUPERIOR. Codes of equal length, including the typed
      ' code itself, pass.
      If snpLocalizacao("Controle").Value Then

        If Len6(snpLocalizacao("cdLocalizacao").Value) > Len6(locLocal) Then
          If InStr(snpLocalizacao("cdLocalizacao").Value, locLocal) = 1 Then
            ' glbSQL is used here as the text buffer for the warning. The field is then set to the
            ' conflicting organ's code.
            glbSQL = "Atenção! Já existe controle de cotas para um nível INFERIOR ao digitado." & vbCr & vbCr
            glbSQL = glbSQL & "Órgão digitado: " & supEditaMascara(locLocal, glbMascLocal)
            glbSQL = glbSQL & "         Órgão com controle: " & supEditaMascara(snpLocalizacao("cdLocalizacao").Value, glbMascLocal) & vbCr & vbCr
            glbSQL = glbSQL & "Para que seja possível controlar em outros níveis, "
            glbSQL = glbSQL & "os controles atuais para o Órgão " & supEditaMascara(snpLocalizacao("cdLocalizacao").Value, glbMascLocal) & " deverão ser excluídos antes."
            supSMsgBox(glbSQL, vbExclamation)
            txtcdLocalizacao.Text = supEditaMascara(snpLocalizacao("cdLocalizacao").Value, glbMascLocal)
            supVoltaCampo(txtcdLocalizacao)
            snpLocalizacao.Close()
            Exit Sub
          End If
        End If


        If Len6(snpLocalizacao("cdLocalizacao").Value) < Len6(locLocal) Then
          If InStr(locLocal, snpLocalizacao("cdLocalizacao").Value) = 1 Then
            glbSQL = "Atenção! Já existe controle de cotas para um nível SUPERIOR ao digitado." & vbCr & vbCr
            glbSQL = glbSQL & "Órgão digitado: " & supEditaMascara(locLocal, glbMascLocal)
            glbSQL = glbSQL & "         Órgão com controle: " & supEditaMascara(snpLocalizacao("cdLocalizacao").Value, glbMascLocal) & vbCr & vbCr
            glbSQL = glbSQL & "Para que seja possível controlar em outros níveis, "
            glbSQL = glbSQL & "os controles atuais para o Órgão " & supEditaMascara(snpLocalizacao("cdLocalizacao").Value, glbMascLocal) & " deverão ser excluídos antes."
            supSMsgBox(glbSQL, vbExclamation)
            txtcdLocalizacao.Text = supEditaMascara(snpLocalizacao("cdLocalizacao").Value, glbMascLocal)
            supVoltaCampo(txtcdLocalizacao)
            snpLocalizacao.Close()
            Exit Sub
          End If
        End If

      End If

      snpLocalizacao.MoveNext()
    Loop

    ' Once the code passes, saving and printing are enabled, the code and year are locked, and
    ' focus moves to the product field. The remaining steps only load data for display.
    snpLocalizacao.Close()
    sbbButtonBar.Buttons("Grava").Enabled = True
    sbbButtonBar.Buttons("Imprime").Enabled = True
    txtcdLocalizacao.Enabled = False
    mskAno.Enabled = False
    picPaginaPrincipal.Enabled = True
    txtDaProduto.Enabled = False
    chkTodosMaterial.Enabled = False
    TxtDsClassificacao.Enabled = False
    chkTodosClassificacao.Enabled = False
    supVoltaCampo(mskcdProduto)

    locLocal = supTiraMascara(txtcdLocalizacao.Text, locNivel)

    ' Builds an OR filter holding the typed code and each ancestor code. For locNivel 3 the result
    ' reads (code OR parent1 OR parent2), where each parent comes from another
    ' supDesceNivelMascara call. For locNivel 1 the loop does not run and the filter holds only
    ' the code.
    If locNivel > 1 Then
      locString = " (Localizacao.cdLocalizacao = """ & supDuplicaAspas(locLocal) & """ OR "
    Else
      locString = " (Localizacao.cdLocalizacao = """ & supDuplicaAspas(locLocal) & """"
    End If

    For locContador = 1 To locNivel - 1
      locLocal = supDesceNivelMascara(locLocal, glbMascLocal)


      locString = locString & " Localizacao.cdLocalizacao = """ & supDuplicaAspas(locLocal) & """"

      ' " OR " goes between ancestors but not after the last one, so the closing parenthesis added
      ' next gives a valid expression.
      If locContador < locNivel - 1 Then
        locString = locString & " OR "
      End If

    Next

    locString = locString & ")"

    ' Quota rows of the organ and its ancestors are loaded with their material and classification.
    ' The organ table drives LEFT JOINs, so organs with no quota row still appear with null quota
    ' columns. HAVING filters on grouped columns for the year and the selected month. "nrMes Is
    ' Null" keeps those organs that have no quota.
    glbSQL = "SELECT Localizacao.cdLocalReduzido, Localizacao.cdLocalizacao, Localizacao.dsLocalizacao, Produto.cdMaterial,"
    glbSQL = glbSQL & " Produto.daMaterial, CotasConsumo.qtCota, CotasConsumo.qtConsumido,"
    glbSQL = glbSQL & " Classificacao.cdClasseReduzido, Classificacao.cdClassificacao, Classificacao.dsClassificacao,"
    glbSQL = glbSQL & " CotasConsumo.vlCota, CotasConsumo.vlConsumido"
    glbSQL = glbSQL & " FROM ((Localizacao LEFT JOIN CotasConsumo ON (Localizacao.dtAno = CotasConsumo.nrAno)"
    glbSQL = glbSQL & " AND (Localizacao.cdLocalReduzido = CotasConsumo.cdLocalReduzido))"
    glbSQL = glbSQL & " LEFT JOIN Classificacao ON CotasConsumo.cdClassificacao = Classificacao.cdClassificacao)"
    glbSQL = glbSQL & " LEFT JOIN Produto ON CotasConsumo.cdMaterial = Produto.cdMaterial"
    glbSQL = glbSQL & " GROUP BY Localizacao.cdLocalReduzido, Localizacao.cdLocalizacao, Localizacao.dsLocalizacao,"
    glbSQL = glbSQL & " Produto.cdMaterial, Produto.daMaterial, CotasConsumo.qtCota,"
    glbSQL = glbSQL & " CotasConsumo.qtConsumido, Localizacao.dtAno, CotasConsumo.nrMes,"
    glbSQL = glbSQL & " Classificacao.cdClasseReduzido, Classificacao.cdClassificacao, Classificacao.dsClassificacao,"
    glbSQL = glbSQL & " CotasConsumo.vlCota, CotasConsumo.vlConsumido"
    glbSQL = glbSQL & " HAVING Localizacao.dtAno = " & Val(mskAno.Text)
    glbSQL = glbSQL & " AND " & locString
    glbSQL = glbSQL & " And (CotasConsumo.nrMes Is Null Or CotasConsumo.nrMes = " & cboMes.ItemData(cboMes.ListIndex) & ")"
    glbSQL = glbSQL & " ORDER BY Localizacao.cdLocalizacao, Produto.cdMaterial, Classificacao.cdClassificacao"


    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenSnapshot, glbPlataforma, snpLocalizacao) Then
      Exit Sub
    End If


    ' With no rows, the routine ends and locResumo and the grid keep their previous contents.
    If snpLocalizacao.RecordCount = 0 Then
      snpLocalizacao.Close()
      Exit Sub
    End If

    ' For classification control, the classification query is narrowed to every classification
    ' found in the rows, plus each of its ancestor codes, using glbMascClasse. If no row has a
    ' classification, locString stays empty and every classification is loaded.
    If lblControleClasse.Caption = "Sim" Then
      glbSQL = "SELECT Classificacao.cdClassificacao, Classificacao.dsClassificacao"
      glbSQL = glbSQL & " FROM Classificacao "

      locString = ""

      Do While snpLocalizacao.EOF = False

        If IsNull(snpLocalizacao("cdClassificacao")) = False Then

          ' The stored code is masked and then unmasked so that locNivel holds that
          ' classification's level count for the ancestor loop.
          locClasse = supEditaMascara(snpLocalizacao("cdClassificacao").Value, glbMascClasse)

          locClasse = supTiraMascara(locClasse, locNivel)


          If locNivel > 1 Then

            locString = locString & " Classificacao.cdClassificacao = """ & supDuplicaAspas(locClasse) & """ OR "

            For locContador = 1 To locNivel - 1
              locClasse = supDesceNivelMascara(locClasse, glbMascClasse)

              locString = locString & " Classificacao.cdClassificacao = """ & supDuplicaAspas(locClasse) & """"

              If locContador < locNivel - 1 Then
                locString = locString & " OR "
              End If

            Next

          Else
            locString = locString & " Classificacao.cdClassificacao = """ & supDuplicaAspas(locClasse) & """"
          End If

          ' " OR " is added only when the next row also has a classification. Rows with a null
          ' classification add nothing to the filter.
          snpLocalizacao.MoveNext()
          If snpLocalizacao.EOF = False Then
            If IsNull(snpLocalizacao("cdClassificacao")) = False Then
              locString = locString & " OR "
            End If
          End If

        Else
          snpLocalizacao.MoveNext()
        End If

      Loop

      If locString <> "" Then
        glbSQL = glbSQL & " WHERE " & locString
      End If

      glbSQL = glbSQL & " ORDER BY Classificacao.cdClassificacao"


      If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenSnapshot, glbPlataforma, snpClassificacao) Then
        Exit Sub
      End If
    End If


    ' The classification scan left snpLocalizacao at EOF, so the cursor must return to the first
    ' row before the fill loop.
    snpLocalizacao.MoveFirst()

    ' locResumo is filled from index 1, so slot 0 stays unused. The array grows by one with ReDim
    ' Preserve whenever filler rows push locContador past the upper bound.
    ReDim locResumo(snpLocalizacao.RecordCount)

    locContador = 1

    locDepartamentoSup = ""
    locDepartamento = ""

    ' An organ with neither kind of control gets only the message. Nothing is loaded and the grid
    ' is left unchanged.
    If lblControleMaterial.Caption = "Não" And lblControleClasse.Caption = "Não" Then
      lblMensagem.Caption = "Esse Órgão ainda não controla Cotas de Consumo"
      snpLocalizacao.Close()
      Exit Sub
    End If

    If snpLocalizacao.EOF = False Then
      chkTodosMeses.Enabled = False
    End If


    Do While snpLocalizacao.EOF = False

      If locContador > UBound6(locResumo, 1) Then
        ReDim Preserve locResumo(UBound6(locResumo, 1) + 1)
      End If

      ' In material mode each row becomes one "M" entry with quantities (qtCota, qtConsumido). A
      ' row with no material, meaning the organ has no quota, gets a blank code and zero amounts.
      If lblControleMaterial.Caption = "Sim" Then
        locResumo(locContador).cdLocalReduzido = snpLocalizacao("cdLocalReduzido").Value

        ' The organ code and description are written only on the first entry of each organ, so
        ' repeated rows of the same organ show blank organ columns.
        If locDepartamentoSup <> snpLocalizacao("cdLocalizacao").Value Then
          locResumo(locContador).cdLocal = snpLocalizacao("cdLocalizacao").Value
          locResumo(locContador).dsLocal = snpLocalizacao("dsLocalizacao").Value

        End If

        locResumo(locContador).tpControle = "M"
        locResumo(locContador).cdClasse = If(IsNull(snpLocalizacao("cdMaterial")) = False, snpLocalizacao("cdMaterial").Value, " ")
        locResumo(locContador).dsClasse = If(IsNull(snpLocalizacao("cdMaterial")) = False, snpLocalizacao("daMaterial").Value, " ")
        locResumo(locContador).vlClasse = If(IsNull(snpLocalizacao("cdMaterial")) = False, snpLocalizacao("qtCota").Value, 0)
        locResumo(locContador).vlConsumido = If(IsNull(snpLocalizacao("cdMaterial")) = False, snpLocalizacao("qtConsumido").Value, 0)

      Else

        ' In classification mode, a row with no classification becomes a "C" entry with a blank
        ' code and zero values. Classification entries use money values (vlCota, vlConsumido)
        ' instead of quantities.
        If IsNull(snpLocalizacao("cdClassificacao")) Then

          If locContador > UBound6(locResumo, 1) Then
            ReDim Preserve locResumo(UBound6(locResumo, 1) + 1)
          End If

          locResumo(locContador).cdLocalReduzido = snpLocalizacao("cdLocalReduzido").Value

          If locDepartamentoSup <> snpLocalizacao("cdLocalizacao").Value Then
            locResumo(locContador).cdLocal = snpLocalizacao("cdLocalizacao").Value
            locResumo(locContador).dsLocal = snpLocalizacao("dsLocalizacao").Value
          End If

          locResumo(locContador).tpControle = "C"
          locResumo(locContador).cdClasseReduzido = If(IsNull(snpLocalizacao("cdClasseReduzido")) = False, snpLocalizacao("cdClasseReduzido").Value, 0)
          locResumo(locContador).cdClasse = If(IsNull(snpLocalizacao("cdClassificacao")) = False, snpLocalizacao("cdClassificacao").Value, " ")
          locResumo(locContador).dsClasse = If(IsNull(snpLocalizacao("cdClassificacao")) = False, snpLocalizacao("dsClassificacao").Value, " ")
          locResumo(locContador).vlClasse = If(IsNull(snpLocalizacao("cdClassificacao")) = False, snpLocalizacao("vlCota").Value, 0)
          locResumo(locContador).vlConsumido = If(IsNull(snpLocalizacao("cdClassificacao")) = False, snpLocalizacao("vlConsumido").Value, 0)

        ElseIf lblControleClasse.Caption = "Sim" Then

          ' snpClassificacao is walked alongside the quota rows. Each pass either copies the
          ' current quota row and advances the classification cursor once, or, when the cursor
          ' sits on a different classification, writes a zero-valued filler entry for it and keeps
          ' looping. For example, with loaded classifications P (an ancestor) and P1, and a row
          ' for P1 at level 2: P becomes a filler entry, then P1 is copied.
          Do While snpClassificacao.EOF = False

            If locDepartamento <> snpLocalizacao("cdClassificacao").Value Then

              locClasse = supEditaMascara(snpLocalizacao("cdClassificacao").Value, glbMascClasse)

              locClasse = supTiraMascara(locClasse, locNivel)


              ' A level-1 classification has no ancestors loaded, so the row is copied directly
              ' and no filler is needed.
              If locNivel = 1 Then

                If locContador > UBound6(locResumo, 1) Then
                  ReDim Preserve locResumo(UBound6(locResumo, 1) + 1)
                End If

                locResumo(locContador).cdLocalReduzido = snpLocalizacao("cdLocalReduzido").Value


                If locDepartamentoSup <> snpLocalizacao("cdLocalizacao").Value Then
                  locResumo(locContador).cdLocal = snpLocalizacao("cdLocalizacao").Value
                  locResumo(locContador).dsLocal = snpLocalizacao("dsLocalizacao").Value
                End If

                locResumo(locContador).tpControle = "C"
                locResumo(locContador).cdClasseReduzido = If(IsNull(snpLocalizacao("cdClasseReduzido")) = False, snpLocalizacao("cdClasseReduzido").Value, 0)
                locResumo(locContador).cdClasse = If(IsNull(snpLocalizacao("cdClassificacao")) = False, snpLocalizacao("cdClassificacao").Value, " ")
                locResumo(locContador).dsClasse = If(IsNull(snpLocalizacao("cdClassificacao")) = False, snpLocalizacao("dsClassificacao").Value, " ")
                locResumo(locContador).vlClasse = If(IsNull(snpLocalizacao("cdClassificacao")) = False, snpLocalizacao("vlCota").Value, 0)
                locResumo(locContador).vlConsumido = If(IsNull(snpLocalizacao("cdClassificacao")) = False, snpLocalizacao("vlConsumido").Value, 0)

                snpClassificacao.MoveNext()

                locDepartamento = snpLocalizacao("cdClassificacao").Value

                Exit Do

              ElseIf snpClassificacao("cdClassificacao").Value = snpLocalizacao("cdClassificacao").Value Then

                If locContador > UBound6(locResumo, 1) Then
                  ReDim Preserve locResumo(UBound6(locResumo, 1) + 1)
                End If


                locResumo(locContador).cdLocalReduzido = snpLocalizacao("cdLocalReduzido").Value

                If locDepartamentoSup <> snpLocalizacao("cdLocalizacao").Value Then
                  locResumo(locContador).cdLocal = snpLocalizacao("cdLocalizacao").Value
                  locResumo(locContador).dsLocal = snpLocalizacao("dsLocalizacao").Value
                End If

                locResumo(locContador).tpControle = "C"
                locResumo(locContador).cdClasseReduzido = If(IsNull(snpLocalizacao("cdClasseReduzido")) = False, snpLocalizacao("cdClasseReduzido").Value, 0)
                locResumo(locContador).cdClasse = If(IsNull(snpLocalizacao("cdClassificacao")) = False, snpLocalizacao("cdClassificacao").Value, " ")
                locResumo(locContador).dsClasse = If(IsNull(snpLocalizacao("cdClassificacao")) = False, snpLocalizacao("dsClassificacao").Value, " ")
                locResumo(locContador).vlClasse = If(IsNull(snpLocalizacao("cdClassificacao")) = False, snpLocalizacao("vlCota").Value, 0)
                locResumo(locContador).vlConsumido = If(IsNull(snpLocalizacao("cdClassificacao")) = False, snpLocalizacao("vlConsumido").Value, 0)

                snpClassificacao.MoveNext()

                locDepartamento = snpLocalizacao("cdClassificacao").Value

                Exit Do
              Else

                If locContador > UBound6(locResumo, 1) Then
                  ReDim Preserve locResumo(UBound6(locResumo, 1) + 1)
                End If

                locResumo(locContador).cdLocalReduzido = snpLocalizacao("cdLocalReduzido").Value

                If locDepartamentoSup <> snpLocalizacao("cdLocalizacao").Value Then
                  locResumo(locContador).cdLocal = snpLocalizacao("cdLocalizacao").Value
                  locResumo(locContador).dsLocal = snpLocalizacao("dsLocalizacao").Value
                End If

                locResumo(locContador).tpControle = "C"
                locResumo(locContador).cdClasseReduzido = If(IsNull(snpLocalizacao("cdClasseReduzido")) = False, snpLocalizacao("cdClasseReduzido").Value, 0)
                ' The filler takes its code and description from the classification cursor, not
                ' from the quota row, and its values are forced to zero.
                locResumo(locContador).cdClasse = If(IsNull(snpLocalizacao("cdClassificacao")) = False, snpClassificacao("cdClassificacao").Value, " ")
                locResumo(locContador).dsClasse = If(IsNull(snpLocalizacao("cdClassificacao")) = False, snpClassificacao("dsClassificacao").Value, " ")
                locResumo(locContador).vlClasse = 0
                locResumo(locContador).vlConsumido = 0
                locDepartamento = snpClassificacao("cdClassificacao").Value
                snpClassificacao.MoveNext()

                ' The filler takes its own slot, so the counter moves on before the loop tries the
                ' same quota row against the next classification.
                locContador += 1

                locDepartamentoSup = snpLocalizacao("cdLocalizacao").Value
              End If
            Else

              ' A row that repeats the previous classification is copied as it is, without
              ' consulting the classification list.
              If locContador > UBound6(locResumo, 1) Then
                ReDim Preserve locResumo(UBound6(locResumo, 1) + 1)
              End If


              locResumo(locContador).cdLocalReduzido = snpLocalizacao("cdLocalReduzido").Value

              If locDepartamentoSup <> snpLocalizacao("cdLocalizacao").Value Then
                locResumo(locContador).cdLocal = snpLocalizacao("cdLocalizacao").Value
                locResumo(locContador).dsLocal = snpLocalizacao("dsLocalizacao").Value
              End If

              locResumo(locContador).tpControle = "C"
              locResumo(locContador).cdClasseReduzido = If(IsNull(snpLocalizacao("cdClasseReduzido")) = False, snpLocalizacao("cdClasseReduzido").Value, 0)
              locResumo(locContador).cdClasse = If(IsNull(snpLocalizacao("cdClassificacao")) = False, snpLocalizacao("cdClassificacao").Value, " ")
              locResumo(locContador).dsClasse = If(IsNull(snpLocalizacao("cdClassificacao")) = False, snpLocalizacao("dsClassificacao").Value, " ")
              locResumo(locContador).vlClasse = If(IsNull(snpLocalizacao("cdClassificacao")) = False, snpLocalizacao("vlCota").Value, 0)
              locResumo(locContador).vlConsumido = If(IsNull(snpLocalizacao("cdClassificacao")) = False, snpLocalizacao("vlConsumido").Value, 0)
              snpClassificacao.MoveNext()
              locDepartamento = snpLocalizacao("cdClassificacao").Value
              Exit Do
            End If
          Loop

        End If

      End If

      ' Every pass of the outer loop moves to the next slot and records the organ just handled,
      ' which drives the blank-organ grouping above.
      locContador += 1

      locDepartamentoSup = snpLocalizacao("cdLocalizacao").Value


      snpLocalizacao.MoveNext()

    Loop

    ' snpClassificacao is opened only in classification mode, so it is closed only in that case.
    If lblControleClasse.Caption = "Sim" Then
      snpClassificacao.Close()
    End If

    snpLocalizacao.Close()

    ' The grid's row count comes from the upper bound of locResumo, because slot 0 is not shown.
    ' Refresh then redraws the grid from the array.
    trgResumo.Rows = UBound6(locResumo, 1)

    trgResumo.Refresh(0)


    If lblControleMaterial.Caption = "Sim" Then
      lblMensagem.Caption = "Esse Órgão controla cotas por Material"
      picPaginaPrincipal.Tab = 0
    End If


    ' When both flags are "Sim", this block runs last, so the classification message and tab 1
    ' win.
    If lblControleClasse.Caption = "Sim" Then
      lblMensagem.Caption = "Esse Órgão controla cotas por Classificação"
      picPaginaPrincipal.Tab = 1
    End If

    If lblControleMaterial.Caption = "" And lblControleClasse.Caption = "" Then
      lblMensagem.Caption = "Esse Órgão ainda não controla Cotas de Consumo"
    End If

    ' Reads the audit trail for this organ and year, joined to Usuario by user code, so only
    ' entries with a matching user are listed. Movement codes "I" and "A" get labels, and anything
    ' else is labelled as an exclusion. A positive cdMaterial makes the entry a material entry,
    ' showing the material code as text and its quantity. Otherwise the classification code and
    ' value are shown.
    glbSQL = "SELECT CotasConsumoAutorizacao.nrSequencia, CotasConsumoAutorizacao.tpMovimento, CotasConsumoAutorizacao.dtMovimento,"
    glbSQL = glbSQL & " Usuario.NmUsuario,"
    glbSQL = glbSQL & " CotasConsumoAutorizacao.nrMes,"
    glbSQL = glbSQL & " IIf(tpMovimento='I','Inclusão',IIf(tpMovimento='A','Alteração','Exclusão')) AS Movimento,"
    glbSQL = glbSQL & " IIf(cdMaterial>0,'Material', 'Classificação') AS TipoControle,"
    glbSQL = glbSQL & " IIf(cdMaterial>0, CSTR(cdMaterial), cdClasse) AS Qual, "
    glbSQL = glbSQL & " IIf(cdMaterial>0, qtMaterial, vlClasse) AS Alteracao"
    glbSQL = glbSQL & " FROM CotasConsumoAutorizacao INNER JOIN Usuario "
    glbSQL = glbSQL & " ON CotasConsumoAutorizacao.cdUsuario = Usuario.CdUsuario"
    glbSQL = glbSQL & " WHERE nrAno = " & Val(mskAno.Text)
    glbSQL = glbSQL & " AND cdLocal = '" & Replace(supTiraMascara(txtcdLocalizacao.Text, locNivel), "'", "''") & "'"
    glbSQL = glbSQL & " ORDER BY CotasConsumoAutorizacao.dtMovimento, "
    glbSQL = glbSQL & " CotasConsumoAutorizacao.cdLocal, CotasConsumoAutorizacao.nrSequencia,"
    glbSQL = glbSQL & " CotasConsumoAutorizacao.cdMaterial, CotasConsumoAutorizacao.cdClasse"

    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenSnapshot, glbPlataforma, snpLocalizacao) Then
      Exit Sub
    End If

    ' With no history, the routine ends and tgrHistorico keeps its previous rows.
    If snpLocalizacao.RecordCount = 0 Then
      snpLocalizacao.Close()
      Exit Sub
    End If

    ' locHistorico uses the same record fields as locResumo with other meanings, as the inline
    ' notes show. It is filled from index 1 and sized to the record count, so the grid's row count
    ' equals the number of history entries.
    ReDim locHistorico(snpLocalizacao.RecordCount)

    locContador = 1

    Do While snpLocalizacao.EOF = False

      ' cdLocal carries the movement label built by the query (Inclusão, Alteração or Exclusão).
      locHistorico(locContador).cdLocal = snpLocalizacao("movimento").Value

      locHistorico(locContador).dsLocal = snpLocalizacao("dtMovimento").Value 'Data

      locHistorico(locContador).cdClasse = snpLocalizacao("nmUsuario").Value 'Usuário

      locHistorico(locContador).nrMes = snpLocalizacao("nrMes").Value

      locHistorico(locContador).dsClasse = snpLocalizacao("TipoControle").Value 'Tipo Controle

      locHistorico(locContador).dsMaterial = snpLocalizacao("Qual").Value 'Qual Material / Classificação

      locHistorico(locContador).vlConsumido = snpLocalizacao("Alteracao").Value 'Valor alteração

      snpLocalizacao.MoveNext()
      locContador += 1

    Loop

    snpLocalizacao.Close()

    tgrHistorico.Rows = UBound6(locHistorico, 1)

    tgrHistorico.Refresh(0)

    Exit Sub

' Any runtime error in the routine lands here. The user sees the translated error as a critical
' message, and the routine ends with whatever screen state was reached before the error.
TrataErro:
    supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
    Exit Sub
    Resume
  End Sub
End Class
