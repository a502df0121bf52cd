' Drives a stock-movement report form: users pick a warehouse (almoxarifado), classification,
' material and a date range, and the controller prints each movement grouped by warehouse and then
' material. Leave handlers check each typed code against its table and show its description in the
' matching label; the lookup buttons fill a code from a selection list. The print button validates
' the dates, builds one shared FROM/WHERE clause and runs it against DAO recordsets, then clears
' the form. The default warehouse is filled whenever the warehouse field is empty on entry or
' after clearing. Most methods pass SQL through the shared glbSQL global, so each query must be
' built and run before the next one overwrites it.
Option Explicit On

Imports [AS].Comum.modXLIB
Imports CM.Comum.modCMLIB
Imports SULibrary
Imports SULibrary.modSULIB
Imports SULibrary.modSUSQL
Imports SULibrary.modSUPRINT
Imports SUControls
Imports VBLibrary

''' <summary>
''' Controller bound to an ISUForm; the public Sub names pair a control with its event (Form_Load,
''' mskX_Leave, sbbButtonBar_Imprime) and work on the control properties declared at the end of the
''' class.
''' </summary>
Public Class clrFichaMovimentoTCMCE
    Inherits SUControlador

    Public Sub New(ByVal parForm As ISUForm)
        MyBase.New(parForm)
    End Sub

    ''' <summary>
    ''' First-paint flag: Form_Load sets it to -1 (non-zero, so True in the If test) and Form_Paint
    ''' sets it to 0 after clearing the form once.
    ''' </summary>
    Dim locPrimeiraVez As Int16

    Public Sub Form_Load()
        On Error GoTo Trata_Erro

        ' Arms the one-time clear in Form_Paint; later repaints skip it because the flag is then
        ' 0.
        locPrimeiraVez = -1

        mskDtInicial.DataType = SUMaskDataType.SUDataShortDate
        mskDtInicial.Mask = "DD/MM/YYYY"
        mskDtFinal.DataType = SUMaskDataType.SUDataShortDate
        mskDtFinal.Mask = "DD/MM/YYYY"

        funMudaHelp(Form)

        supCentralizaForm(Form)

        Exit Sub

Trata_Erro:
        supSMsgBox(supRetornaErroTraduzido(Err, False), vbExclamation + vbOKOnly)
    End Sub

    Public Sub Form_Paint()
        On Error GoTo Trata_Erro

        ' Clears the form only on the first paint, so a repaint never wipes what the user has
        ' typed.
        If locPrimeiraVez Then
            locPrimeiraVez = 0
            supLimpaForm(Form)
        End If

        Exit Sub

Trata_Erro:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbOKOnly + vbCritical)
    End Sub

    Public Sub mskCdAlmoxarifado_ButtonClick()
        On Error GoTo Trata_Erro

        ' The lookup puts the chosen code in the global glbItemSelect; an empty value means
        ' nothing was chosen.
        funConsultaTabela(16, "", False)

        If glbItemSelect <> "" Then
            mskCdAlmoxarifado.Text = glbItemSelect
            ' Resets the global so a later lookup on another field cannot pick up this selection;
            ' the TAB then moves focus on, which runs this field's Leave handling and fills the
            ' description.
            glbItemSelect = VB6VariantMethods.Null6
            modRotinas.SendKeys("{TAB}", False)
        End If

        Exit Sub

Trata_Erro:
        supSMsgBox(supRetornaErroTraduzido(Err, False), vbExclamation + vbOKOnly)
    End Sub

    ''' <summary>
    ''' Returns the description of the typed warehouse code, or "" when the field is empty, the
    ''' recordset cannot be opened, or the code is not found (then it also shows a message and puts
    ''' focus back on the field). Errors are re-raised with a prefixed message for the caller's
    ''' handler to show.
    ''' </summary>
    Private Function funBuscaDsAlmoxarifado() As String
        On Error GoTo Trata_Erro

        Dim locRS As DAORecordset

        funBuscaDsAlmoxarifado = ""

        If mskCdAlmoxarifado.Text = "" Then
            funBuscaDsAlmoxarifado = ""
            Exit Function
        End If

        ' funNumeroSQL turns the typed text into an invariant-culture number, so the code goes
        ' into the SQL as a plain numeric literal; text that is not a number raises an error here.
        glbSQL = "SELECT dsAlmoxarifado FROM Almoxarifado WHERE cdAlmoxarifado = " & funNumeroSQL(mskCdAlmoxarifado.Text)
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenDynaset, glbPlataforma, locRS) Then Exit Function

        If locRS.EOF Then
            supSMsgBox("Almoxarifado não cadastrado.", vbExclamation + vbOKOnly)
            supVoltaCampo(mskCdAlmoxarifado)
            locRS.Close()
            Exit Function
        Else
            funBuscaDsAlmoxarifado = locRS("dsAlmoxarifado").Value
        End If
        locRS.Close()

        Exit Function

Trata_Erro:
        Err.Raise(Err.Number, Err.Source, "Erro ao retornar a descrição do almoxarifado: " & Err.Description)
    End Function
    ''' <summary>
    ''' Entering the warehouse field offers the user's default warehouse when the field is still
    ''' empty.
    ''' </summary>
    Public Sub mskCdAlmoxarifado_Enter()
        On Error GoTo Trata_Erro

        subPreencheAlmoxarifadoPadrao()

        Exit Sub

Trata_Erro:
        supSMsgBox(supRetornaErroTraduzido(Err, False), vbExclamation + vbOKOnly)
    End Sub

    ''' <summary>
    ''' Fills the warehouse field from the ParametrosGerais entry keyed cdAlmoxarifadoPadrao, but
    ''' only when the current user has a PermissaoAlmoxarifado row for that warehouse; otherwise the
    ''' join returns no row and the field stays empty. An existing value is never overwritten.
    ''' </summary>
    Private Sub subPreencheAlmoxarifadoPadrao()
        On Error GoTo Trata_Erro

        Dim locRS As DAORecordset

        If mskCdAlmoxarifado.Text = "" Then
            glbSQL = "SELECT * "
            glbSQL = glbSQL & "FROM ParametrosGerais "
            glbSQL = glbSQL & "INNER JOIN PermissaoAlmoxarifado "
            glbSQL = glbSQL & " ON ParametrosGerais.dsValor = PermissaoAlmoxarifado.cdAlmoxarifado "
            glbSQL = glbSQL & " AND ParametrosGerais.dsChave = 'cdAlmoxarifadoPadrao' "
            glbSQL = glbSQL & "WHERE PermissaoAlmoxarifado.cdUsuario = " & glbCdUsuario

            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenDynaset, glbPlataforma, locRS) Then Exit Sub
            ' No row means there is no default or the user lacks permission for it; the field is
            ' left empty.
            If locRS.EOF Then
            Else
                mskCdAlmoxarifado.Text = locRS("dsValor").Value
            End If
            locRS.Close()
        End If

        Exit Sub

Trata_Erro:
        Err.Raise(Err.Number)
    End Sub


    Public Sub mskCdAlmoxarifado_Leave()
        On Error GoTo Trata_Erro

        ' Stops when supValidaCampo rejects the field, so the label keeps its old text.
        If Not supValidaCampo(mskCdAlmoxarifado) Then Exit Sub

        ' Invalid or missing codes make the lookup return "", which blanks the label.
        lbldsAlmoxarifado.Caption = funBuscaDsAlmoxarifado()

        Exit Sub

Trata_Erro:
        supSMsgBox(supRetornaErroTraduzido(Err, False), vbExclamation + vbOKOnly)
    End Sub

    Public Sub mskCdMaterial_ButtonClick()
        On Error GoTo Trata_Erro

        Dim locRS As DAORecordset

        ' Sets glbConnect for the paged lookup; with glbPlataforma = 1 it is empty, otherwise it
        ' takes the ODBC database's connect string.
        If glbPlataforma = 1 Then
            glbConnect = ""
        Else
            glbConnect = glbDataBaseODBC.Connect
        End If

        sugConsultaTabelaPaginada(Form, 58, False)

        ' Copies the selection only when the paged lookup left a non-Null value in glbItemSelect.
        If Not IsNull(glbItemSelect) Then
            mskCdMaterial.Text = glbItemSelect
        End If

        ' An empty field just clears the label; otherwise the material must exist and must not be
        ' blocked.
        If mskCdMaterial.Text = "" Then
            lblDsMaterial.Caption = ""
        Else
            glbSQL = "SELECT dsMaterial, inBloqueio FROM Produto WHERE cdMaterial = " & funNumeroSQL(mskCdMaterial.Text)
            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenDynaset, glbPlataforma, locRS) Then Exit Sub
            If locRS.EOF Then
                supSMsgBox("Material não cadastrado.", vbExclamation + vbOKOnly)
                supVoltaCampo(mskCdMaterial)
                locRS.Close()
                Exit Sub
            ElseIf locRS("inBloqueio").Value = -1 Then
                supSMsgBox("O material está bloqueado.", vbExclamation + vbOKOnly)
                supVoltaCampo(mskCdMaterial)
                locRS.Close()
                Exit Sub
            Else
                lblDsMaterial.Caption = locRS("dsMaterial").Value
            End If
            locRS.Close()
        End If

        ' After a selection the description is fetched again through funBuscaDsMaterial and focus
        ' jumps straight to the initial date.
        If Not IsNull(glbItemSelect) Then
            lblDsMaterial.Caption = funBuscaDsMaterial()
            supVoltaCampo(mskDtInicial)
        End If

        Exit Sub

Trata_Erro:
        supSMsgBox(supRetornaErroTraduzido(Err, False), vbExclamation + vbOKOnly)
    End Sub

    ''' <summary>
    ''' Returns the material's description, or "" when the field is empty (also blanking the label),
    ''' the code is unknown, or the material is blocked (inBloqueio = -1); the last two show a
    ''' message and return focus to the field. Errors are re-raised to the caller.
    ''' </summary>
    Public Function funBuscaDsMaterial() As String
        On Error GoTo Trata_Erro

        Dim locRS As DAORecordset

        funBuscaDsMaterial = ""

        If mskCdMaterial.Text = "" Then
            lblDsMaterial.Caption = ""
            Exit Function
        End If

        glbSQL = "SELECT dsMaterial, inBloqueio FROM Produto WHERE cdMaterial = " & funNumeroSQL(mskCdMaterial.Text)
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenDynaset, glbPlataforma, locRS) Then Exit Function
        If locRS.EOF Then
            supSMsgBox("Material não cadastrado.", vbExclamation + vbOKOnly)
            supVoltaCampo(mskCdMaterial)
            locRS.Close()
            Exit Function
        ElseIf locRS("inBloqueio").Value = -1 Then
            supSMsgBox("O material está bloqueado.", vbExclamation + vbOKOnly)
            supVoltaCampo(mskCdMaterial)
            locRS.Close()
            Exit Function
        Else
            funBuscaDsMaterial = locRS("dsMaterial").Value
        End If
        locRS.Close()

        Exit Function

Trata_Erro:
        Err.Raise(Err.Number)
    End Function

    Public Sub mskCdMaterial_Leave()
        On Error GoTo Trata_Erro

        If Not supValidaCampo(mskCdMaterial) Then Exit Sub

        lblDsMaterial.Caption = funBuscaDsMaterial()

        Exit Sub

Trata_Erro:
        supSMsgBox(supRetornaErroTraduzido(Err, False), vbExclamation + vbOKOnly)
    End Sub
    ''' <summary>
    ''' Same lookup pattern as the warehouse button, using the classification list; the TAB leads
    ''' into the classification Leave handling.
    ''' </summary>
    Public Sub mskClassificacao_ButtonClick()
        On Error GoTo Trata_Erro

        funConsultaTabela(6, "", False)

        If glbItemSelect <> "" Then
            mskClassificacao.Text = glbItemSelect
            glbItemSelect = VB6VariantMethods.Null6
            modRotinas.SendKeys("{TAB}", False)
        End If

        Exit Sub

Trata_Erro:
        supSMsgBox(supRetornaErroTraduzido(Err, False), vbExclamation + vbOKOnly)
    End Sub

    ''' <summary>
    ''' Looks a classification up by cdClasseReduzido and returns its description, or "" when empty,
    ''' missing or the query fails; errors go back to mskClassificacao_Leave.
    ''' </summary>
    Private Function funBuscaDsClassificacao() As String
        Dim locRS As DAORecordset

        On Error GoTo Trata_Erro

        funBuscaDsClassificacao = ""

        If mskClassificacao.Text = "" Then
            funBuscaDsClassificacao = ""
            Exit Function
        End If

        glbSQL = "SELECT dsClassificacao FROM Classificacao WHERE cdClasseReduzido = " & funNumeroSQL(mskClassificacao.Text)
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenDynaset, glbPlataforma, locRS) Then Exit Function
        If locRS.EOF Then
            supSMsgBox("Classificação não cadastrada.", vbExclamation + vbOKOnly)
            supVoltaCampo(mskClassificacao)
            locRS.Close()
            Exit Function
        Else
            funBuscaDsClassificacao = locRS("dsClassificacao").Value
        End If
        locRS.Close()

        Exit Function

Trata_Erro:
        Err.Raise(Err.Number)
    End Function
    Public Sub mskClassificacao_Leave()
        On Error GoTo Trata_Erro

        If Not supValidaCampo(mskClassificacao) Then Exit Sub

        lblDsClassificacao.Caption = funBuscaDsClassificacao()

        Exit Sub

Trata_Erro:
        supSMsgBox(supRetornaErroTraduzido(Err, False), vbExclamation + vbOKOnly)
    End Sub

    Public Sub mskDtFinal_Leave()
        On Error GoTo Trata_Erro

        Dim locDtFinal As Date

        If Not supValidaCampo(mskDtFinal) Then Exit Sub

        ' When an initial date exists, the final date is required; supCampoPreenchido is expected
        ' to report an empty field, and focus is sent back.
        If mskDtInicial.Text <> "" Then
            If Not supCampoPreenchido(mskDtFinal) Then
                supVoltaCampo(mskDtFinal)
            End If
        End If

        If mskDtFinal.Text = "" Then Exit Sub

        If Not supValidaData(mskDtFinal, locDtFinal) Then Exit Sub

        ' DateDiff counts days from the final date to now, so a negative result means a future
        ' date: a final date two days after today gives -2 and is rejected.
        If VB6VariantMethods.DateDiff6("d", mskDtFinal.Text, Now, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) < 0 Then
            supSMsgBox("A data final não pode ser maior que a data corrente.", vbExclamation + vbOKOnly)
            supVoltaCampo(mskDtFinal)
            Exit Sub
        End If

        Exit Sub

Trata_Erro:
        supSMsgBox(supRetornaErroTraduzido(Err, False), vbExclamation + vbOKOnly)
    End Sub

    Public Sub mskDtInicial_Leave()
        On Error GoTo Trata_Erro

        Dim locDtInicial As Date

        If Not supValidaCampo(mskDtInicial) Then Exit Sub

        ' An empty initial date is allowed; the report then takes its period from the data.
        If mskDtInicial.Text = "" Then Exit Sub

        If Not supValidaData(mskDtInicial, locDtInicial) Then Exit Sub

        ' Same future-date check as the final date: DateDiff from the typed date to now below zero
        ' means the date is after today.
        If VB6VariantMethods.DateDiff6("d", mskDtInicial.Text, Now, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) < 0 Then
            supSMsgBox("A data inicial não pode ser maior que a data corrente.", vbExclamation + vbOKOnly)
            supVoltaCampo(mskDtInicial)
            Exit Sub
        End If

        Exit Sub
Trata_Erro:
        supSMsgBox(supRetornaErroTraduzido(Err, False), vbExclamation + vbOKOnly)
    End Sub

    ''' <summary>
    ''' Print button: validates the date pair, prints, then clears the form. After these checks the
    ''' dates are either both empty or both filled, which subImprimeRelatorio relies on when it
    ''' builds its BETWEEN filter.
    ''' </summary>
    Public Sub sbbButtonBar_Imprime()
        On Error GoTo Trata_Erro

        If mskDtInicial.Text <> "" Then
            If Not supCampoPreenchido(mskDtFinal) Then
                Exit Sub
            End If
        End If

        If mskDtInicial.Text <> "" And mskDtFinal.Text <> "" Then
            ' DateDiff from initial to final below zero means the range is reversed; an initial
            ' date on the 10th and a final date on the 5th of the same month gives -5 and is
            ' refused.
            If VB6VariantMethods.DateDiff6("d", mskDtInicial.Text, mskDtFinal.Text, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) < 0 Then
                supSMsgBox("A data inicial não pode ser maior que a data final.", vbExclamation + vbOKOnly)
                supVoltaCampo(mskDtInicial)
                Exit Sub
            End If
        End If

        ' A final date alone is refused, since the report filters dates only when the initial date
        ' is set.
        If mskDtInicial.Text = "" And mskDtFinal.Text <> "" Then
            supSMsgBox("Não é permitida a emissão do relatório somente com a data final preenchida.", vbExclamation + vbOKOnly)
            supVoltaCampo(mskDtInicial)
            Exit Sub
        End If

        ' If printing raises an error, the handler below shows it and the form is not cleared; an
        ' early exit for "no movements" still falls through to the clear.
        subImprimeRelatorio()

        sbbButtonBar_Limpa()

        Exit Sub
Trata_Erro:
        supSMsgBox(supRetornaErroTraduzido(Err, False), vbExclamation + vbOKOnly)
    End Sub


    ''' <summary>
    ''' Resets every filter and label, re-enables the inputs, puts focus on the warehouse field and
    ''' then refills the default warehouse, so after each print or clear the user starts from the
    ''' default again.
    ''' </summary>
    Public Sub sbbButtonBar_Limpa()
        On Error GoTo Trata_Erro

        mskCdAlmoxarifado.Clear()
        lbldsAlmoxarifado.Caption = ""

        mskClassificacao.Clear()
        lblDsClassificacao.Caption = ""

        mskCdMaterial.Clear()
        lblDsMaterial.Caption = ""

        mskDtInicial.Clear()
        mskDtFinal.Clear()

        mskCdAlmoxarifado.Enabled = True
        mskClassificacao.Enabled = True
        mskCdMaterial.Enabled = True
        mskDtInicial.Enabled = True
        mskDtFinal.Enabled = True

        supVoltaCampo(mskCdAlmoxarifado)

        ' The field was just cleared, so this refill normally runs; it goes through the same
        ' permission check as on entry.
        If mskCdAlmoxarifado.Text = "" Then
            subPreencheAlmoxarifadoPadrao()
        End If

        Exit Sub
Trata_Erro:
        supSMsgBox(supRetornaErroTraduzido(Err, False), vbExclamation + vbOKOnly)
    End Sub

    ''' <summary>
    ''' Builds and prints the report. The FROM/WHERE text in glbSQL is shared by an optional MIN/MAX
    ''' query for the period header and by the detail query. Rows are sorted by warehouse, material,
    ''' date and entry number so the loop can detect group changes by comparing against the previous
    ''' codes. If any error occurs, the handler marks the report cancelled, finalizes it and
    ''' re-raises.
    ''' </summary>
    Private Sub subImprimeRelatorio()
        On Error GoTo Trata_Erro

        Dim locRS As DAORecordset
        Dim locItemRelatorio As String = ""
        Dim locCdAlmoxarifado As Int16
        Dim locCdMaterial As Integer
        Dim locTextoCabec1 As String = ""
        Dim locTextoSQL2 As String = ""
        Dim locTextoSQL1 As String = ""
        Dim locDtInicial As Date
        Dim locDtFinal As Date
        Dim locOperacoes As Object
        Dim locDecodificaOperacoes As Object
        Dim locNmCampo As String
        Dim locSldValor As Decimal
        Dim locsldQuantidade As Decimal


        ' Maps each cdOperacao (as a string key) to "E" or "S"; this choice decides whether the
        ' entry or the exit quantity and value columns are printed.
        locOperacoes = VB6Methods.CreateObject6("Scripting.Dictionary", "")
        locOperacoes.Add("0", "E") 'Inventário
        locOperacoes.Add("3", "E") 'Devolução da requisição
        locOperacoes.Add("6", "E") 'Transferência Entrada
        locOperacoes.Add("7", "E") 'Nota Fiscal
        locOperacoes.Add("8", "E") 'Acerto de Inventário
        locOperacoes.Add("1", "S") 'Requisição
        locOperacoes.Add("2", "S") 'Aplicação Direta
        locOperacoes.Add("4", "S") 'Devolução da NF
        locOperacoes.Add("5", "S") 'Transferência Saída
        locOperacoes.Add("9", "S") 'Acerto de Inventário

        ' Maps the same codes to the printed operation names; 5 and 6 share "Transferência" and 8
        ' and 9 share "Acerto de Inventário", so only the E/S column tells them apart.
        locDecodificaOperacoes = VB6Methods.CreateObject6("Scripting.Dictionary", "")
        locDecodificaOperacoes.Add("0", "Implantação de Saldo")   'Inventário
        locDecodificaOperacoes.Add("3", "Devolução de requisição")   'Devol.Requisição
        locDecodificaOperacoes.Add("6", "Transferência")   'Transferência
        locDecodificaOperacoes.Add("7", "Nota Fiscal")   'Nota Fiscal
        locDecodificaOperacoes.Add("8", "Acerto de Inventário")   'Acerto de Inventário
        locDecodificaOperacoes.Add("1", "Requisição")   'Requisição
        locDecodificaOperacoes.Add("2", "Aplicação Imediata")   'Aplicação Imediata
        locDecodificaOperacoes.Add("4", "Devolução de Nota")   'Devolução de Nota
        locDecodificaOperacoes.Add("5", "Transferência")   'Transferência
        locDecodificaOperacoes.Add("9", "Acerto de Inventário")   'Acerto de Inventário

        ' Zero acts as "no current group", so the first row always prints the warehouse and
        ' material headers.
        locCdAlmoxarifado = 0
        locCdMaterial = 0

        locTextoSQL1 = ""
        locTextoSQL1 = locTextoSQL1 & " Fornecedor.nmFornecedor, "
        locTextoSQL1 = locTextoSQL1 & " Localizacao.dsLocalizacao, "
        locTextoSQL1 = locTextoSQL1 & " AlmoxarifadoDestino.dsAlmoxarifado AS AlmoxarifadoDestino, "
        locTextoSQL1 = locTextoSQL1 & " AlmoxarifadoOrigem.dsAlmoxarifado AS AlmoxarifadoOrigem, "
        locTextoSQL1 = locTextoSQL1 & " Almoxarifado.cdalmoxarifado, "
        locTextoSQL1 = locTextoSQL1 & " Almoxarifado.dsAlmoxarifado, "
        locTextoSQL1 = locTextoSQL1 & " Produto.cdMaterial, "
        locTextoSQL1 = locTextoSQL1 & " Produto.dsMaterial, "
        locTextoSQL1 = locTextoSQL1 & " Movimento.sldQuantidade, "
        locTextoSQL1 = locTextoSQL1 & " Movimento.dtMovimento, "
        locTextoSQL1 = locTextoSQL1 & " Movimento.cdOperacao, "
        locTextoSQL1 = locTextoSQL1 & " Movimento.qtdeEntrada, "
        locTextoSQL1 = locTextoSQL1 & " Movimento.qtdeSaida, "
        ' Values are computed per row as quantity times average cost; only the side that matches
        ' the operation's E/S flag is printed.
        locTextoSQL1 = locTextoSQL1 & " (Movimento.qtdeEntrada * Movimento.vlCustoMedio) as ValorEntrada, "
        locTextoSQL1 = locTextoSQL1 & " (Movimento.qtdeSaida * Movimento.vlCustoMedio) as ValorSaida, "
        locTextoSQL1 = locTextoSQL1 & " Movimento.nrDocumento, "
        locTextoSQL1 = locTextoSQL1 & " Movimento.sldValor "


        glbSQL = ""
        glbSQL = glbSQL & " FROM Almoxarifado "
        glbSQL = glbSQL & " INNER JOIN Movimento "
        glbSQL = glbSQL & " ON Movimento.cdAlmoxarifado = Almoxarifado.cdAlmoxarifado "
        glbSQL = glbSQL & " INNER JOIN Produto "
        glbSQL = glbSQL & " ON Produto.cdMaterial = Movimento.cdMaterial "
        glbSQL = glbSQL & " LEFT JOIN Fornecedor "
        glbSQL = glbSQL & " ON Fornecedor.cdFornecedor = Movimento.cdFornecedor "
        glbSQL = glbSQL & " LEFT JOIN Localizacao "
        ' Requisitions and returns link to Localizacao through cdOrgaoReduzido; that description
        ' is printed as the requisitioner.
        glbSQL = glbSQL & " ON Localizacao.cdLocalReduzido = Movimento.cdOrgaoReduzido "
        ' The two extra aliases of Almoxarifado supply the other warehouse of a transfer; they are
        ' LEFT joins, so movements without one are kept.
        glbSQL = glbSQL & " LEFT JOIN Almoxarifado AS AlmoxarifadoDestino "
        glbSQL = glbSQL & " ON AlmoxarifadoDestino.cdAlmoxarifado = Movimento.cdAlmoxarifadoDestino "
        glbSQL = glbSQL & " LEFT JOIN Almoxarifado AS AlmoxarifadoOrigem "
        glbSQL = glbSQL & " ON AlmoxarifadoOrigem.cdAlmoxarifado = Movimento.cdAlmoxarifadoOrigem "

        'Permissão para acessar somente o almoxarifado permitido ao usuário logado
        glbSQL = glbSQL & "INNER JOIN PermissaoAlmoxarifado "
        glbSQL = glbSQL & "   ON PermissaoAlmoxarifado.cdAlmoxarifado = Almoxarifado.cdAlmoxarifado "
        glbSQL = glbSQL & "  AND PermissaoAlmoxarifado.cdUsuario = " & glbCdUsuario

        ' WHERE 1 = 1 lets each optional filter below be appended with " AND" without checking
        ' whether it is the first.
        glbSQL = glbSQL & " WHERE 1 = 1"


        If mskCdAlmoxarifado.Text <> "" Then
            glbSQL = glbSQL & " AND Movimento.cdAlmoxarifado = " & funNumeroSQL(mskCdAlmoxarifado.Text)
        End If

        If mskClassificacao.Text <> "" Then
            glbSQL = glbSQL & " AND Produto.cdClasseReduzido = " & funNumeroSQL(mskClassificacao.Text)
        End If

        If mskCdMaterial.Text <> "" Then
            glbSQL = glbSQL & " AND Produto.cdMaterial = " & funNumeroSQL(mskCdMaterial.Text)
        End If

        If mskDtInicial.Text <> "" Then
            ' Jet date literals inside #...# are read month-first, so the typed dd/mm dates are
            ' reformatted as mm/dd/yyyy; BETWEEN includes both ends.
            glbSQL = glbSQL & " AND Movimento.dtMovimento BETWEEN #" & VB6Methods.Format6(mskDtInicial.Text, "mm/dd/yyyy", 0, 0) & "# AND #" & VB6Methods.Format6(mskDtFinal.Text, "mm/dd/yyyy", 0, 0) & "# "
        End If

        ' Without a date range, the earliest and latest movement dates matching the same filters
        ' become the period shown in the header.
        If mskDtInicial.Text = "" Then
            locTextoSQL2 = "SELECT "
            locTextoSQL2 = locTextoSQL2 & " MIN(Movimento.dtMovimento) AS Inicio, "
            locTextoSQL2 = locTextoSQL2 & " MAX(Movimento.dtMovimento) AS Fim "
            locTextoSQL2 = locTextoSQL2 & glbSQL
            If Not supCreateRecordset(locTextoSQL2, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenDynaset, glbPlataforma, locRS) Then Exit Sub

            If Not locRS.EOF Then
                locDtInicial = locRS("Inicio").Value
                locDtFinal = locRS("fim").Value
                locRS.Close()
            Else
                supSMsgBox("Não existem movimentações a serem listadas.", vbExclamation + vbOKOnly)
                Exit Sub
            End If
        Else
            locDtInicial = CDate(mskDtInicial.Text)
            locDtFinal = CDate(mskDtFinal.Text)
        End If

        locTextoSQL2 = "SELECT "
        locTextoSQL2 = locTextoSQL2 & locTextoSQL1
        locTextoSQL2 = locTextoSQL2 & glbSQL
        ' Ordering by warehouse, material, date and nrLancamento gives chronological order inside
        ' each material, so the last row of a group carries the closing balance.
        locTextoSQL2 = locTextoSQL2 & " ORDER BY Almoxarifado.cdAlmoxarifado, Produto.cdMaterial, Movimento.dtMovimento, Movimento.nrLancamento "


        If Not supCreateRecordset(locTextoSQL2, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenDynaset, glbPlataforma, locRS) Then Exit Sub
        If locRS.EOF Then
            supSMsgBox("Não existem movimentações a serem listadas.", vbExclamation + vbOKOnly)
            locRS.Close()
            Exit Sub
        End If

        ' The client name is uppercased and padded or cut to exactly 42 characters, and each
        ' header segment is wrapped in <@ and @> for supInicializaRelatorio.
        locTextoCabec1 = "<@" & Microsoft.VisualBasic.Left((UCase(modRotinas.glbGenericas.NomeCliente) & VB6Methods.String6(42, " ")), 42) & "@>"
        locTextoCabec1 = locTextoCabec1 & "<@Período de: " & VB6Methods.Format6(locDtInicial, "dd/mm/yyyy", 0, 0) & " até: " & VB6Methods.Format6(locDtFinal, "dd/mm/yyyy", 0, 0) & "@>"

        '' Inicializa 
        If Not supInicializaRelatorio(104, locTextoCabec1, Nothing) Then Exit Sub

        Do While Not locRS.EOF
            ' Checked once per row so a cancel takes effect between lines; the report is still
            ' finalized before leaving.
            If glbRelatorioCancelado = True Then
                locRS.Close()
                supFinalizaRelatorio(Nothing)
                '' Sai
                Exit Sub
            End If

            If locCdAlmoxarifado <> locRS("cdAlmoxarifado").Value Then
                locCdAlmoxarifado = locRS("cdAlmoxarifado").Value
                ' A new warehouse forces the material header too, even when the next material has
                ' the same code as the last one printed.
                locCdMaterial = 0
                locItemRelatorio = "Almoxarifado " & locRS("dsAlmoxarifado").Value

                ' Imprime linha 
                supImprimeLinha(locItemRelatorio, 0)

                locTextoCabec1 = " "
                supImprimeLinha(locTextoCabec1, 0)
            End If

            If locCdMaterial <> locRS("cdMaterial").Value Then
                locCdMaterial = locRS("cdMaterial").Value
                locItemRelatorio = "Material - "
                locItemRelatorio = locItemRelatorio & Microsoft.VisualBasic.Left((locRS("cdMaterial").Value & " " & locRS("dsMaterial").Value & VB6Methods.String6(50, " ")), 50)

                ' Imprime linha 
                supImprimeLinha(locItemRelatorio, 0)

                ' The opening balance is the running balance from the latest movement dated before
                ' this material's first listed row; a material with no earlier movement opens at
                ' 0.
                locItemRelatorio = "Saldo Inicial Quantidade: " & VB6Methods.Format6(funSldInicialQtdeMaterial(locRS("cdMaterial").Value, locRS("cdAlmoxarifado").Value, locRS("dtMovimento").Value), "########,##0.00", 0, 0)
                locItemRelatorio = locItemRelatorio & VB6Methods.String6(6, " ") & "Valor: " & VB6Methods.Format6(funSldInicialVlrMaterial(locRS("cdMaterial").Value, locRS("cdAlmoxarifado").Value, locRS("dtMovimento").Value), "########,##0.00", 0, 0)
                supImprimeLinha(locItemRelatorio, 0)

                locTextoCabec1 = " "
                supImprimeLinha(locTextoCabec1, 0)

                locTextoCabec1 = "  Data      E/S     Quantidade         Valor      Operação        Nr.Documento Requisitante/Fornecedor/Almoxarifado"

                supImprimeLinha(locTextoCabec1, 0)
            End If

            locItemRelatorio = locRS("dtMovimento").Value & VB6Methods.String6(3, " ")

            ' Looking the code up with CStr matches the string keys added above.
            locItemRelatorio = locItemRelatorio & (locOperacoes.Item(CStr(locRS("cdOperacao").Value)) & VB6Methods.String6(3, " "))

            If locOperacoes.Item(CStr(locRS("cdOperacao").Value)) = "E" Then
                ' Prefixing 13 spaces and keeping the rightmost 13 characters right-aligns the
                ' number in a 13-character column; an 8-character value gets 5 leading spaces.
                locItemRelatorio = locItemRelatorio & Microsoft.VisualBasic.Right((VB6Methods.String6(13, " ") & VB6Methods.Format6(locRS("qtdeEntrada").Value, "########,##0.00", 0, 0)), 13)
            Else
                locItemRelatorio = locItemRelatorio & Microsoft.VisualBasic.Right((VB6Methods.String6(13, " ") & VB6Methods.Format6(locRS("qtdeSaida").Value, "########,##0.00", 0, 0)), 13)
            End If

            locItemRelatorio = locItemRelatorio & " "

            If locOperacoes.Item(CStr(locRS("cdOperacao").Value)) = "E" Then
                locItemRelatorio = locItemRelatorio & Microsoft.VisualBasic.Right(VB6Methods.String6(13, " ") & VB6Methods.Format6(locRS("ValorEntrada").Value, "########,##0.00", 0, 0), 13)
            Else
                locItemRelatorio = locItemRelatorio & Microsoft.VisualBasic.Right(VB6Methods.String6(13, " ") & VB6Methods.Format6(locRS("ValorSaida").Value, "########,##0.00", 0, 0), 13)
            End If
            locItemRelatorio = locItemRelatorio & " "

            ' Operation names are padded or cut to 20 characters so the following columns line up.
            locItemRelatorio = locItemRelatorio & Microsoft.VisualBasic.Left((locDecodificaOperacoes.Item(CStr(locRS("cdOperacao").Value)) & VB6Methods.String6(20, " ")), 20)
            locItemRelatorio = locItemRelatorio & VB6Methods.String6(2, " ")
            locItemRelatorio = locItemRelatorio & Microsoft.VisualBasic.Right((VB6Methods.String6(11, " ") & locRS("nrDocumento").Value), 11) & " "

            ' Picks the counterpart shown in the last column: the warehouse itself for inventory
            ' codes, the location for requisitions, direct application and requisition returns,
            ' the supplier for invoices and invoice returns, and the other warehouse for
            ' transfers.
            Select Case locRS("cdOperacao").Value
                Case 0 'Inventário
                    locNmCampo = locRS("dsAlmoxarifado").Value
                Case 3 'Devolução da requisição
                    locNmCampo = locRS("dsLocalizacao").Value
                Case 6 'Transferência Entrada
                    locNmCampo = locRS("AlmoxarifadoOrigem").Value
                Case 7 'Nota Fiscal
                    locNmCampo = locRS("nmFornecedor").Value
                Case 8 'Acerto de Inventário
                    locNmCampo = locRS("dsAlmoxarifado").Value
                Case 7 'Nota Fiscal
                    locNmCampo = locRS("nmFornecedor").Value
                Case 1 'Requisição
                    locNmCampo = locRS("dsLocalizacao").Value
                Case 2 'Aplicação Direta
                    locNmCampo = locRS("dsLocalizacao").Value
                Case 4 'Devolução da NF
                    locNmCampo = locRS("nmFornecedor").Value
                Case 5 'Transferência Saída
                    locNmCampo = locRS("AlmoxarifadoDestino").Value
                Case 9 'Acerto de Inventário
                    locNmCampo = locRS("dsAlmoxarifado").Value
            End Select

            locItemRelatorio = locItemRelatorio & locNmCampo

            supImprimeLinha(locItemRelatorio, 0)

            ' Keeps the running balances of the row just printed; after MoveNext they are the only
            ' record of the group's last row and become its closing balance.
            locSldValor = CDec(locRS("sldValor").Value)
            locsldQuantidade = CDec(locRS("sldQuantidade").Value)

            '' Lê 
            locRS.MoveNext()

            'Fim do material
            If locRS.EOF OrElse (locRS("cdMaterial").Value <> locCdMaterial Or locRS("cdAlmoxarifado").Value <> locCdAlmoxarifado) Then
                locTextoCabec1 = " "
                ' Imprime uma linha 
                supImprimeLinha(locTextoCabec1, 0)

                locItemRelatorio = "Saldo Final Quantidade: " & VB6Methods.Format6(locsldQuantidade, "########,##0.00", 0, 0) & VB6Methods.String6(6, " ")
                locItemRelatorio = locItemRelatorio & "Valor: " & VB6Methods.Format6(locSldValor, "########,##0.00", 0, 0)
                supImprimeLinha(locItemRelatorio, 0)

                locTextoCabec1 = " "
                ' Imprime uma linha 
                supImprimeLinha(locTextoCabec1, 0)
            End If

        Loop
        ' Normal completion: close the recordset, then finalize the report.
        locRS.Close()

        ' Finaliza relatório 
        supFinalizaRelatorio(Nothing)

        Exit Sub
Trata_Erro:
        ' Marks the report cancelled before finalizing, then re-raises so sbbButtonBar_Imprime
        ' shows the error and skips clearing the form.
        glbRelatorioCancelado = True

        ' Finaliza relatório 
        supFinalizaRelatorio(Nothing)

        Err.Raise(Err.Number)
    End Sub

    ''' <summary>
    ''' Returns sldQuantidade from the most recent movement of the material in the warehouse
    ''' strictly before the given date; descending date and entry-number order puts that movement
    ''' first. No earlier movement, or a failed query, yields 0.
    ''' </summary>
    Private Function funSldInicialQtdeMaterial(ByVal parcdMaterial As String, ByVal parcdAlmoxarifado As Int16, ByVal pardtMovimento As Date) As Double
        On Error GoTo Trata_Erro

        Dim locRS As DAORecordset

        funSldInicialQtdeMaterial = 0

        glbSQL = "SELECT * "
        glbSQL = glbSQL & "FROM Movimento "
        ' The comparison is strictly less than the day, so movements on the first listed date are
        ' excluded from the opening balance.
        glbSQL = glbSQL & "WHERE dtMovimento < #" & VB6Methods.Format6(pardtMovimento, "mm/dd/yyyy", 0, 0) & "# "
        glbSQL = glbSQL & "  AND cdAlmoxarifado =  " & parcdAlmoxarifado
        glbSQL = glbSQL & "  AND cdMaterial =  " & parcdMaterial
        glbSQL = glbSQL & "ORDER BY dtMovimento DESC, nrLancamento DESC "
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenDynaset, glbPlataforma, locRS) Then Exit Function
        If locRS.EOF Then
            funSldInicialQtdeMaterial = 0
        Else
            funSldInicialQtdeMaterial = locRS("sldQuantidade").Value
        End If
        locRS.Close()

        Exit Function

Trata_Erro:
        Err.Raise(Err.Number)
    End Function

    ''' <summary>
    ''' Same query as funSldInicialQtdeMaterial but returns the running value sldValor, or 0 when
    ''' there is no earlier movement.
    ''' </summary>
    Private Function funSldInicialVlrMaterial(ByVal parcdMaterial As String, ByVal parcdAlmoxarifado As Int16, ByVal pardtMovimento As Date) As Decimal
        On Error GoTo Trata_Erro

        Dim locRS As DAORecordset

        funSldInicialVlrMaterial = 0

        glbSQL = "SELECT * "
        glbSQL = glbSQL & "FROM Movimento "
        glbSQL = glbSQL & "WHERE dtMovimento < #" & VB6Methods.Format6(pardtMovimento, "mm/dd/yyyy", 0, 0) & "# "
        glbSQL = glbSQL & "  AND cdAlmoxarifado =  " & parcdAlmoxarifado
        glbSQL = glbSQL & "  AND cdMaterial =  " & parcdMaterial
        glbSQL = glbSQL & "ORDER BY dtMovimento DESC, nrLancamento DESC "
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenDynaset, glbPlataforma, locRS) Then Exit Function
        If locRS.EOF Then
            funSldInicialVlrMaterial = 0
        Else
            funSldInicialVlrMaterial = locRS("sldValor").Value
        End If
        locRS.Close()

        Exit Function

Trata_Erro:
        Err.Raise(Err.Number)
    End Function

    ''' <summary>
    ''' Parses text with the current culture and writes it back in invariant form for SQL; with a
    ''' comma decimal culture "1,5" becomes "1.5", and non-numeric text raises an error.
    ''' </summary>
    Private Function funNumeroSQL(ByVal parTexto As String) As String
        Return CDec(parTexto).ToString(System.Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Form controls handed to the controller; every handler above reads and writes the form only
    ''' through these properties.
    ''' </summary>
    Public Property mskCdAlmoxarifado As ISUMask

    Public Property lbldsAlmoxarifado As ISULabel

    Public Property mskCdMaterial As ISUMask

    Public Property lblDsMaterial As ISULabel

    Public Property mskDtInicial As ISUMask

    Public Property mskClassificacao As ISUMask

    Public Property lblDsClassificacao As ISULabel

    Public Property mskDtFinal As ISUMask

    Public Property sbbButtonBar As ISUButtonBar
End Class
