' Validates the receipt number, requisition number and invoice number/series typed on the nota
' form. Each check builds SQL in a StringBuilder, opens a DAORecordset through supCreateRecordset
' and inspects the rows. On failure it shows a message, sends focus back with supVoltaCampo and
' returns False. ValidaNrRequisicao can disable the local and projeto fields, and ValidaNrRecibo
' reads that disabled state as its cue to write the receipt into the matching locAplicacaoImediata
' entry, so the requisition must be validated before the receipt. ValidaNrSerie hands its
' recordset back through a ByRef parameter and leaves it open only when parSaidaCampo is True.
Option Explicit On

Imports [AS].Comum
Imports CM.Comum
Imports SUControls
Imports SULibrary
Imports System.Linq
Imports System.Text
Imports VBLibrary
Imports VisualBasic6_Support

Imports VB = Microsoft.VisualBasic

Partial Public Class clrNota
    Inherits SUControlador

    ''' <summary>
    ''' Returns True when the receipt field is empty or passes every check. Returns False when the
    ''' format check fails, the query cannot be opened, the receipt already exists for this
    ''' warehouse, or an exception is caught. parSaidaCampo only decides whether focus moves to the
    ''' pedido field after an entry is updated.
    ''' </summary>
    Private Function ValidaNrRecibo(ByVal parSaidaCampo As Boolean) As Boolean

        Dim strSQL As New StringBuilder
        Dim snpxRecibo As DAORecordset

        ' Starts as False so that every Exit Function below reports failure; only the assignment
        ' at the end marks success.
        ValidaNrRecibo = False

        Try

            'rotina de critica das colunas
            '--------------------------------------------
            If Not Me.txtnrRecibo.Text = "" Then

                ' The number is checked against glbinReciboGeral by funConsisteCampoNumeracaoAno
                ' before any database access.
                If Not funConsisteCampoNumeracaoAno(Me.txtnrRecibo.Text, glbinReciboGeral) Then

                    supVoltaCampo(Me.txtnrRecibo)

                    Exit Function
                End If

                'verifica se já existe o Recibo
                '--------------------------------------------
                strSQL.Clear()

                strSQL.AppendLine("SELECT nrRecibo")
                strSQL.AppendLine("  FROM Recibo")

                ' The warehouse code goes into the SQL as raw mask text, while the receipt number
                ' is formatted as text by fugAjustaCampoSQL.
                strSQL.AppendLine(" WHERE cdAlmoxarifado = {0}", Me.mskcdAlmoxarifado.Text)
                strSQL.AppendLine("   AND nrRecibo = {0}", fugAjustaCampoSQL(Me.txtnrRecibo.Text, enuContainerDataType.Texto, False))

                ' snpxRecibo is filled by reference; if the recordset cannot be opened, focus
                ' returns to the receipt field.
                If Not supCreateRecordset(strSQL.ToString, Nothing, glbDatabase, glbDataBaseODBC, TipoRecordset.Dynaset, glbPlataforma, snpxRecibo) Then

                    supVoltaCampo(Me.txtnrRecibo)

                    Exit Function
                End If

                With snpxRecibo

                    ' The Finally block closes the recordset both on the duplicate exit and on the
                    ' normal path.
                    Try
                        ' Any row means this receipt number is already registered in Recibo for
                        ' the current warehouse.
                        If Not .EOF Then

                            supSMsgBox("Recibo de Entrega já cadastrado.", MsgBoxStyle.Exclamation)

                            supVoltaCampo(Me.txtnrRecibo)

                            Exit Function
                        End If
                    Finally
                        .Close()
                    End Try
                End With


                'atualizar colecao
                If Not Me.mskcdLocalReduzido.Enabled Then
                    ' The local field is disabled only after ValidaNrRequisicao matched a
                    ' requisition already tied to a pedido. The loop runs from index 1 to UBound6
                    ' and looks for the first entry whose trimmed pedido and requisition equal the
                    ' fields, so an entry "12 " matches a field value of "12".
                    For locIndice = 1 To VB6ArrayMethods.UBound6(locAplicacaoImediata, 1)
                        If Trim(locAplicacaoImediata(locIndice).nrPedido) = Trim(Me.txtnrPedidoAplicacao.Text) And Trim(locAplicacaoImediata(locIndice).nrRequisicao) = Trim(Me.txtnrRequisicao.Text) Then
                            locAplicacaoImediata(locIndice).nrPedido = Me.txtnrPedidoAplicacao.Text
                            locAplicacaoImediata(locIndice).nrRequisicao = Me.txtnrRequisicao.Text
                            ' The requisition date and the receipt date both take the formatted
                            ' movement date.
                            locAplicacaoImediata(locIndice).dtRequisicao = Me.mskdtMovimento.FormattedText
                            locAplicacaoImediata(locIndice).nrRecibo = Me.txtnrRecibo.Text
                            locAplicacaoImediata(locIndice).dtRecibo = Me.mskdtMovimento.FormattedText
                            locAplicacaoImediata(locIndice).cdLocalReduzido = Me.mskcdLocalReduzido.Text
                            locAplicacaoImediata(locIndice).dsLocal = Me.mskcdLocalReduzido.Description
                            locAplicacaoImediata(locIndice).cdProjeto = Me.mskcdProjeto.Text
                            locAplicacaoImediata(locIndice).dsProjeto = Me.mskcdProjeto.Description
                            ' Selects the updated row and refreshes it so the grid shows the new
                            ' values.
                            Me.trgAplicacaoImediata.RowIndex = locIndice
                            Me.trgAplicacaoImediata.Refresh(locIndice)
                            ' Clears the entry fields and re-enables local, projeto and
                            ' requisition, returning the form to its state before the requisition
                            ' lock so the next entry starts fresh.
                            Me.txtnrPedidoAplicacao.Clear()
                            Me.txtnrRequisicao.Clear()
                            Me.txtnrRecibo.Clear()
                            Me.mskcdLocalReduzido.Clear()
                            Me.mskcdLocalReduzido.Description = ""
                            Me.mskcdProjeto.Clear()
                            Me.mskcdProjeto.Description = ""
                            Me.mskcdLocalReduzido.Enabled = True
                            Me.mskcdProjeto.Enabled = True
                            Me.txtnrRequisicao.Enabled = True
                            Me.txtnrRequisicao.Clear()
                            'PARA NAO CARREGAR O PEDIDO ANTERIOR
                            If parSaidaCampo Then
                                supVoltaCampo(Me.txtnrPedidoAplicacao)
                            End If
                            ' Only the first matching entry is updated.
                            Exit For
                        End If
                    Next
                End If
            End If

            ' Also reached when the receipt field is empty, so a blank receipt counts as valid.
            ValidaNrRecibo = True

        Catch ex As Exception

            ' Any exception is reported, and the function keeps its False result.
            supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)

        End Try

    End Function

    ''' <summary>
    ''' Validates only when supValidaCampo accepts the field and the Grava button is enabled; the
    ''' result of ValidaNrRecibo is ignored here. Passing True moves focus to the pedido field after
    ''' an entry is updated.
    ''' </summary>
    Sub txtnrRecibo_Leave()
        Try

            If Not supValidaCampo(Me.txtnrRecibo) Then Exit Sub

            If Not Me.sbbButtonBar.Buttons("Grava").Enabled Then Exit Sub

            ValidaNrRecibo(True)

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)

        End Try
    End Sub

    Sub txtnrRequisicao_Enter()
        Try
            ' When requisitions are linked to pedidos and no pedido has been typed, the handler
            ' does nothing.
            If locTemPedidoComRequisicao AndAlso Trim(txtnrPedidoAplicacao.Text) = "" Then
                Exit Sub
            End If

            If locTemPedidoComRequisicao Then
                locPedido.Exists(Function(x As clsPedido) x.nrPedido.Trim = txtnrPedidoAplicacao.Text.Trim And String.IsNullOrWhiteSpace(x.nrRequisicao))
            End If

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)

        End Try
    End Sub

    Sub txtnrRequisicao_KeyPress(ByRef KeyAscii As Short)
        Try
            ' KeyAscii is passed ByRef, so the value returned by funInibeCaracter replaces the
            ' typed key.
            KeyAscii = funInibeCaracter(KeyAscii)
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True when the requisition field is empty or passes the format check, the pedido
    ''' match (when locTemPedidoComRequisicao is set), the origin check and the delivered-quantity
    ''' check.
    ''' </summary>
    Private Function ValidaNrRequisicao() As Boolean

        Dim strSQL As New StringBuilder
        Dim blfExistePedido As Boolean

        ValidaNrRequisicao = False

        Try

            'rotina de critica das colunas
            '--------------------------------------------
            If Not Me.txtnrRequisicao.Text = "" Then

                If Not funConsisteCampoNumeracaoAno(Me.txtnrRequisicao.Text, glbinRequisicaoGeral) Then

                    supVoltaCampo(Me.txtnrRequisicao)

                    Exit Function
                End If

                'valida existencia de pedido

                blfExistePedido = False

                ' Entries are compared to the pedido field without Trim. An entry with a blank
                ' nrRequisicao accepts any requisition. An entry with the same requisition also
                ' stores locNrRequisicao and locks local and projeto. Example: for pedido "5", the
                ' entry {"5",""} is accepted without a lock; {"5","R1"} with field "R1" is
                ' accepted and locks; {"5","R2"} with field "R1" is not accepted.
                If locTemPedidoComRequisicao Then

                    For Each vClsPedido As clsPedido In locPedido

                        If vClsPedido.nrPedido = txtnrPedidoAplicacao.Text Then
                            If String.IsNullOrWhiteSpace(vClsPedido.nrRequisicao) Then
                                blfExistePedido = True
                                Exit For
                            Else
                                If vClsPedido.nrRequisicao = Me.txtnrRequisicao.Text Then

                                    locNrRequisicao = Me.txtnrRequisicao.Text

                                    Me.mskcdLocalReduzido.Enabled = False
                                    Me.mskcdProjeto.Enabled = False

                                    blfExistePedido = True
                                    Exit For
                                End If
                            End If
                        End If

                    Next

                    ' No entry for the pedido accepted the typed requisition.
                    If Not blfExistePedido Then
                        supSMsgBox("A requisição informada não é a mesma informada no pedido.", MsgBoxStyle.Exclamation)

                        supVoltaCampo(Me.txtnrRequisicao)

                        Exit Function
                    End If

                End If

                ' From here on the flag is reused to mean that material was already delivered
                ' beyond the requested quantity.
                blfExistePedido = False


                'verifica se já existe a Requisicao na Requisicao
                '------------------------------------------------
                strSQL.Clear()

                strSQL.AppendLine("SELECT idOrigem")
                strSQL.AppendLine("     , cdLocalReduzido")
                strSQL.AppendLine("     , cdProjeto")
                strSQL.AppendLine("     , dtMovimento")

                strSQL.AppendLine("  FROM Requisicao")

                strSQL.AppendLine(" WHERE cdAlmoxarifado = {0}", mskcdAlmoxarifado.Text)
                strSQL.AppendLine("   AND nrRequisicao = {0}", fugAjustaCampoSQL(Me.txtnrRequisicao.Text, enuContainerDataType.Texto, False))

                ' The requisition row is loaded into snpRequisicao, which is not declared in this
                ' method.
                If Not supCreateRecordset(strSQL.ToString, Nothing, glbDatabase, glbDataBaseODBC, TipoRecordset.Dynaset, glbPlataforma, snpRequisicao) Then

                    supVoltaCampo(Me.txtnrRequisicao)

                    Exit Function
                End If

                With SnpRequisicao

                    Try
                        If Not .EOF Then

                            ' A requisition with idOrigem 1 cannot be changed here; the form is
                            ' cleared through sbbButtonBar_Limpa and the function returns False.
                            If .Fields("idOrigem").Value = 1 Then
                                supSMsgBox("Alteração não permitida." & Chr(13) & String.Format("Esta requisição é de responsabilidade do {0} SP.", "SISTEMAS ALFA"), MsgBoxStyle.Exclamation)
                                Call sbbButtonBar_Limpa()
                                Exit Function
                            End If

                            ' Fills local and projeto from the stored requisition.
                            Me.mskcdLocalReduzido.Text = .Fields("cdLocalReduzido").Value
                            Me.mskcdProjeto.Text = .Fields("cdProjeto").Value
                            ' Drops the first character of the lookup result and stores it in the
                            ' shared glbSQL. The description is what follows the first space: for
                            ' "0101 ALMOX", Len is 10 and InStr is 5, so Right takes 5 characters,
                            ' giving "ALMOX".
                            glbSQL = Mid(funProcuraLocalizacao_CM(.Fields("cdLocalReduzido").Value, Year(CDate(.Fields("dtMovimento").Value)), "TODOS"), 2)
                            Me.mskcdLocalReduzido.Description = Right(glbSQL, VB6Methods.Len6(glbSQL) - InStr(glbSQL, " "))
                            Me.mskcdProjeto.Description = funProcuraDsProjeto(.Fields("cdProjeto").Value)

                            strSQL.Clear()

                            strSQL.AppendLine("SELECT cdMaterial")
                            strSQL.AppendLine("     , qtdeFornecida")
                            strSQL.AppendLine("  FROM Movimento")

                            strSQL.AppendLine(" WHERE cdAlmoxarifado = {0}", mskcdAlmoxarifado.Text)
                            ' Looks at movements with operation 1 or 2 whose document number is
                            ' this requisition.
                            strSQL.AppendLine("   AND (cdOperacao = 1 or cdOperacao = 2)")
                            strSQL.AppendLine("   AND nrDocumento = {0}", fugAjustaCampoSQL(Me.txtnrRequisicao.Text, enuContainerDataType.Texto, False))

                            If Not supCreateRecordset(strSQL.ToString, Nothing, glbDatabase, glbDataBaseODBC, TipoRecordset.Dynaset, glbPlataforma, snpMovimento) Then

                                supVoltaCampo(Me.txtnrRequisicao)

                                Exit Function
                            End If

                            blfExistePedido = False

                            With snpMovimento

                                Do While Not .EOF

                                    ' The first material whose supplied quantity is greater than
                                    ' the quantity requested on the requisition sets the flag: 10
                                    ' supplied against 8 requested flags it, while an equal
                                    ' quantity does not.
                                    If .Fields("qtdeFornecida").Value > funProcuraQtdePedidaRequisicao(mskcdAlmoxarifado.Text, .Fields("cdMaterial").Value, Me.txtnrRequisicao.Text) Then
                                        blfExistePedido = True
                                        Exit Do
                                    End If

                                    .MoveNext()
                                Loop

                                .Close()

                            End With
                        End If

                    Finally
                        ' Closes snpRequisicao on every path, including the idOrigem exit.
                        .Close()
                    End Try

                End With

                ' The flag can only be set by the movement loop above.
                If blfExistePedido Then

                    supSMsgBox("Requisição já teve Material entregue.", MsgBoxStyle.Exclamation)

                    supVoltaCampo(Me.txtnrRequisicao)

                    Exit Function
                End If


            End If

            ValidaNrRequisicao = True

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)

        End Try

    End Function

    ''' <summary>
    ''' Uses the same gating as the receipt field: validation runs only when the field is valid and
    ''' Grava is enabled.
    ''' </summary>
    Sub txtnrRequisicao_Leave()
        Try

            If Not supValidaCampo(Me.txtnrRequisicao) Then Exit Sub
            If Not Me.sbbButtonBar.Buttons("Grava").Enabled Then Exit Sub

            If Not ValidaNrRequisicao() Then Exit Sub

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)

        End Try
    End Sub

    ''' <summary>
    ''' Looks up an existing nota by number, series and supplier, and also by warehouse when
    ''' funPrefeituraUtilizaAutorizacaoComprasGlobal is true. Returns True when no row exists, or
    ''' when the existing nota is a consumption ('C') nota in the same warehouse with no devolução.
    ''' </summary>
    Private Function ValidaNrSerie(ByVal parSaidaCampo As Boolean, ByRef parRecordSet As VBLibrary.DAORecordset) As Boolean
        Dim strSQL As New StringBuilder

        ValidaNrSerie = False

        Try

            strSQL.Clear()

            ' ISNULL turns a missing NFe into 0, so through the LEFT JOIN a nota with no linked
            ' NFe still returns a row with FK_NFE2 = 0.
            strSQL.AppendLine("SELECT ISNULL(NFE.NR_NFE, 0) AS NR_NFE")
            strSQL.AppendLine("     , ISNULL(NOTAFISCAL.FK_NFE, 0) AS FK_NFE2")
            strSQL.AppendLine("     , NOTAFISCAL.*")

            strSQL.AppendLine("  FROM NOTAFISCAL")
            strSQL.AppendLine("  LEFT JOIN NFE")
            strSQL.AppendLine("    ON NOTAFISCAL.FK_NFE = NFE.PKID")

            strSQL.AppendLine(" WHERE NOTAFISCAL.nrNota = {0}", fugAjustaCampoSQL(msknrNota.Text, enuContainerDataType.Texto, False))
            ' An empty series is replaced by a single space before it is quoted, so a blank field
            ' matches a stored " " series; the movement query below does the same.
            strSQL.AppendLine("   AND nrSerie = {0}", fugAjustaCampoSQL(If(String.IsNullOrEmpty(txtnrSerie.Text), " ", txtnrSerie.Text), enuContainerDataType.Texto, False))
            strSQL.AppendLine("   AND cdFornecedor = {0}", mskcdFornecedor.Text)

            If funPrefeituraUtilizaAutorizacaoComprasGlobal() Then
                strSQL.AppendLine("   AND cdAlmoxarifado = {0}", mskcdAlmoxarifado.Text)
            End If

            ' When the query fails, the mouse pointer is reset and focus returns to the series
            ' field.
            If Not supCreateRecordset(strSQL.ToString, 512, glbDatabase, glbDataBaseODBC, TipoRecordset.Dynaset, glbPlataforma, parRecordSet) Then
                Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
                Call supVoltaCampo(txtnrSerie)
                Exit Function
            End If

            With parRecordSet
                If Not .EOF Then
                    'VERIFICA SE É NOTA DE MATERIAL DE CONSUMO

                    If .Fields("inAplicacao").Value <> "C" Then

                        ' An existing nota that is not a consumption nota is rejected: number and
                        ' series are re-enabled, the recordset is closed and focus goes back to
                        ' the number.
                        supSMsgBox("Esta nota já está cadastrada e não é de Material de consumo.", MsgBoxStyle.Exclamation)
                        Me.msknrNota.Enabled = True
                        Me.txtnrSerie.Enabled = True
                        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

                        .Close()

                        supVoltaCampo(msknrNota)

                        Exit Function
                    End If

                    ' glfPkNFe is taken from the row only while it is still 0, so a value set
                    ' earlier is kept.
                    If glfPkNFe = 0 Then
                        glfPkNFe = .Fields("FK_NFE2").Value
                    End If

                    ' The nota exists in another warehouse. If it is tied to an NFe, the whole
                    ' form is cleared; otherwise number and series are re-enabled and focus
                    ' returns to the number.
                    If .Fields("cdAlmoxarifado").Value <> Val(Me.mskcdAlmoxarifado.Text) Then
                        supSMsgBox("Esta nota já está cadastrada no almoxarifado " & VB6Methods.Format6(.Fields("cdAlmoxarifado").Value, "0000") & "-" & funProcuraDsAlmoxarifado(.Fields("cdAlmoxarifado").Value) & ".", MsgBoxStyle.Exclamation)

                        If glfPkNFe <> 0 Then

                            .Close()

                            supLimpaForm(MyBase.Form)

                            Exit Function
                        End If

                        Me.msknrNota.Enabled = True
                        Me.txtnrSerie.Enabled = True
                        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

                        .Close()

                        supVoltaCampo(msknrNota)

                        Exit Function
                    Else
                        strSQL.Clear()

                        strSQL.AppendLine("SELECT cdAlmoxarifado")
                        strSQL.AppendLine("  FROM Movimento")

                        strSQL.AppendLine(" WHERE cdAlmoxarifado = {0}", mskcdAlmoxarifado.Text)
                        ' Any operation 4 movement for the same warehouse, supplier, number and
                        ' series blocks changes and clears the form.
                        strSQL.AppendLine("   AND cdOperacao = 4")
                        strSQL.AppendLine("   AND cdFornecedor = {0}", mskcdFornecedor.Text)
                        strSQL.AppendLine("   AND nrNota = {0}", fugAjustaCampoSQL(msknrNota.Text, enuContainerDataType.Texto, False))
                        strSQL.AppendLine("   AND nrSerie = {0}", fugAjustaCampoSQL(If(String.IsNullOrEmpty(txtnrSerie.Text), " ", txtnrSerie.Text), enuContainerDataType.Texto, False))


                        If Not supCreateRecordset(strSQL.ToString, Nothing, glbDatabase, glbDataBaseODBC, TipoRecordset.Dynaset, glbPlataforma, snpxRef) Then
                            supVoltaCampo(txtnrSerie)
                            Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
                            Exit Function
                        End If

                        With snpxRef

                            If Not .EOF Then
                                supSMsgBox("Existe devolução para esta nota. A alteração e exclusão não são permitidas.", MsgBoxStyle.Exclamation)

                                .Close()

                                supLimpaForm(MyBase.Form)

                                Exit Function
                            End If

                            .Close()

                        End With

                    End If

                End If

                ' When parSaidaCampo is True, the caller receives parRecordSet still open and must
                ' close it; this also applies when no row was found.
                If Not parSaidaCampo Then
                    parRecordSet.Close()
                End If

            End With

            ValidaNrSerie = True

        Catch ex As Exception
            ' Exceptions are reported, and the function keeps its False result.
            supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)
        End Try
    End Function

End Class
