Imports VBLibrary
Imports VBLibrary.VB6Database
Imports VBLibrary.VB6SpecialMethods
Imports VBLibrary.VB6VariantMethods
Imports VBLibrary.VB6Numbers
Imports VBLibrary.VB6CollectionMethods
Imports VBLibrary.VB6Literals
Imports VBLibrary.VB6StringMethods
Imports VBLibrary.VB6FileMethods
Imports System.Runtime.CompilerServices
Imports VBLibrary.VB6ErrObject
Imports VBLibrary.VB6Methods
Imports VBLibrary.VB6DateMethods
Imports VBLibrary.VB6Objects
Imports VBLibrary.VBRUN
Imports [AS].Comum
Imports SUControls
Imports SULibrary
Imports CM.Comum

Public Class clrAcertoDataValidade
    Inherits SUControlador

#Region " Evento Form "

    Private locPrimeiraVez As Boolean
    Private glfMaterial As clsMaterial
    Public Property mskcdMaterial As ISUMask
    Public Property mskNovoLote As ISUMask
    Public Property mskLote As ISUMask
    Public Property mskdtValidade As ISUMask
    Public Property mskDataFabricacaoNova As ISUMask
    Public Property sbbButtonBar As ISUButtonBar
    Public Property mskData As ISUMask
    Public Property mskDataFabricacao As ISUMask
    Public Property ocxButtonInfo As ISUCommandButton

#End Region

    Public Function fugVerificaLote() As Boolean

        'Declaração de Variáveis
        Dim rstLote As DAORecordset

        'Tratamento de erro
        On Error GoTo Trata_Erro

        'Começar por default com falso
        fugVerificaLote = False

        'Montando instruçao Select
        glbSQL = "SELECT M.nrLote FROM MaterialVencimento M"
        glbSQL = glbSQL + " WHERE M.cdMaterial = " & mskcdMaterial.Text
        glbSQL = glbSQL + "   AND M.nrLote = " & fugAjustaCampoSQL(ByVal6(mskNovoLote.Text), enuContainerDataType.Literal, False)
        glbSQL = glbSQL + " ORDER BY M.dtValidade, M.nrLote"

        'Abrindo o Recordset
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenSnapshot, glbPlataforma, rstLote) Then
            supSMsgBox("Erro de leitura nos lotes.", icoAlerta)
            Exit Function
        End If

        'Testar se o registro foi encontrado
        If Not rstLote.EOF Then
            rstLote.Close()
            supSMsgBox("Alteração não permitida." & vbNewLine & vbNewLine & "O Lote " & UCase(mskNovoLote.Text) & " já existe para o material." & vbNewLine, icoAlerta)
            Exit Function
        End If

        'Fecha o Recordset
        rstLote.Close()

        fugVerificaLote = True

        Exit Function

Trata_Erro:

        supSMsgBox(supRetornaErroTraduzido(Err, True), icoCritico)
        Exit Function

    End Function


    Public Sub subHabilitaCampos(parValor As Boolean)

        On Error GoTo Trata_Erro

        'Setando o Enalbed de vários campos
        mskLote.Enabled = parValor
        mskNovoLote.Enabled = parValor
        mskdtValidade.Enabled = parValor
        mskDataFabricacaoNova.Enabled = parValor

        Exit Sub

Trata_Erro:

        supSMsgBox(supRetornaErroTraduzido(Err, True), icoCritico)
        Exit Sub

    End Sub


    Public Sub mskCdMaterial_ButtonClick()

        On Error GoTo Trata_Erro


        sugConsultaTabelaPaginada(Me.Form, 58, False)

        If glbItemSelect <> "" Then
            mskcdMaterial.Text = glbItemSelect
            SendKeys("{TAB}", False)
        End If

        Exit Sub

Trata_Erro:

        supSMsgBox(supRetornaErroTraduzido(Err, True), icoCritico)
        Exit Sub

    End Sub


    Private Function ValidaDtValidade() As Boolean

        'Tratamento de erro
        On Error GoTo Trata_Erro

        ValidaDtValidade = False

        If Not (String.IsNullOrWhiteSpace(mskdtValidade.Text)) Then
            If Not supValidaData(mskdtValidade, ByVal6(Null6)) Then Exit Function

            If Not ValidaDatas() Then
                supVoltaCampo(mskdtValidade)
                Exit Function
            End If
        End If

        ValidaDtValidade = True

        Exit Function

Trata_Erro:

        supSMsgBox(supRetornaErroTraduzido(Err, True), icoCritico)
        Exit Function


    End Function


    Public Sub mskdtValidade_Leave()


        On Error GoTo Trata_Erro

        If Not supValidaCampo(mskdtValidade) Then Exit Sub

        If Not ValidaDtValidade() Then Exit Sub

        'Habilitando o botão de gravacao
        sbbButtonBar.Buttons("Grava").Enabled = True

        Exit Sub

Trata_Erro:

        supSMsgBox(supRetornaErroTraduzido(Err, True), icoCritico)
        Exit Sub

    End Sub


    Public Sub mskLote_ButtonClick()

        On Error GoTo Trata_Erro


        'Montando Instrução Select
        glbSQL = "SELECT M.nrLote, M.DATA_FABRICACAO, M.dtValidade, M.sldQuantidade"
        glbSQL += " FROM MaterialVencimento M"
        glbSQL += " WHERE M.cdMaterial = " & mskcdMaterial.Text
        glbSQL += "   AND M.sldQuantidade > 0"
        glbSQL += "   AND M.cdAlmoxarifado in(SELECT P.cdAlmoxarifado from PermissaoAlmoxarifado P WHERE P.cdUsuario = " & glbCdUsuario & ")"
        glbSQL += " ORDER BY M.dtValidade, M.nrLote"

        'Chamando a tabela F3
        funConsultaTabela(999, "", False)

        'Testar se algum item foi selecionado
        If Not IsNull6(glbItemSelect) Then
            mskLote.Text = supRetiraRetorno()
            SendKeys("{TAB}", False)

        End If

        Exit Sub

Trata_Erro:

        supSMsgBox(supRetornaErroTraduzido(Err, True), icoCritico)
        Exit Sub

    End Sub


    Public Sub mskLote_Leave()

        Dim rstRecordLote As DAORecordset

        'Tratamento de erro
        Try

            'Testar se há algum erro na digitação do campo Lote
            If Not supValidaCampo(mskLote) Then Exit Sub

            'Testar se o campo não é obrigatório e não foi preenchido
            If Not supCampoPreenchido(mskLote) Then Exit Sub

            'Mudar o cursor para espera
            Screen6.MousePointer = MousePointerConstants.vbHourglass

            'Montando Instrução Select
            glbSQL = "select M.dtValidade"
            glbSQL += " from MaterialVencimento M"
            glbSQL += " where M.cdMaterial = " & mskcdMaterial.Text
            glbSQL += "   and M.nrLote = '" & Replace(UCase(mskLote.Text), "'", "''") & "'"

            'Testar se o Recordset foi aberto com Sucesso
            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenSnapshot, glbPlataforma, rstRecordLote) Then Exit Sub

            'Testar se o registro nao foi encontrado
            If rstRecordLote.EOF Then
                supSMsgBox("Lote não cadastrado para este material.", icoAlerta)
                rstRecordLote.Close()
                supVoltaCampo(mskLote)
                Exit Sub
            End If
            rstRecordLote.Close()


            'Montando Instrução Select
            glbSQL = "select M.dtValidade"
            glbSQL += " from MaterialVencimento M"
            glbSQL += " where M.cdMaterial = " & mskcdMaterial.Text
            glbSQL += "   and M.nrLote = '" & Replace(UCase(mskLote.Text), "'", "''") & "'"
            glbSQL += "   and M.cdAlmoxarifado in(select P.cdAlmoxarifado from PermissaoAlmoxarifado P where P.cdUsuario = " & glbCdUsuario & ")"

            'Testar se o Recordset foi aberto com Sucesso
            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenSnapshot, glbPlataforma, rstRecordLote) Then Exit Sub

            'Testar se o registro nao foi encontrado
            If rstRecordLote.EOF Then
                supSMsgBox("Acesso não permitido a este lote.", icoAlerta)
                rstRecordLote.Close()
                supVoltaCampo(mskLote)
                Exit Sub
            End If
            rstRecordLote.Close()

            'Montando Instrução Select
            glbSQL = "select M.dtValidade, m.DATA_FABRICACAO"
            glbSQL += " from MaterialVencimento M"
            glbSQL += " where M.cdMaterial = " & mskcdMaterial.Text
            glbSQL += "   and M.nrLote = '" & Replace(UCase(mskLote.Text), "'", "''") & "'"
            glbSQL += "   and M.cdAlmoxarifado in(select P.cdAlmoxarifado from PermissaoAlmoxarifado P where P.cdUsuario = " & glbCdUsuario & ")"
            glbSQL += "   and M.sldQuantidade > 0"


            'Testar se o Recordset foi aberto com Sucesso
            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenSnapshot, glbPlataforma, rstRecordLote) Then Exit Sub

            'Testar se o registro foi encontrado
            If rstRecordLote.EOF Then
                supSMsgBox("O Lote não possuí saldo.", icoAlerta)
                rstRecordLote.Close()
                supVoltaCampo(mskLote)
                Exit Sub
            End If

            'Mostrando o campo data de validade
            mskData.Text = rstRecordLote("dtValidade").Value
            mskDataFabricacao.Text = rstRecordLote("DATA_FABRICACAO").Value

            'Desabilitando o campo lote
            mskLote.Enabled = False

            'Fechando o recordset
            rstRecordLote.Close()

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), icoCritico)

        Finally

            'Mudar o cursor para padrao
            Screen6.MousePointer = MousePointerConstants.vbDefault

        End Try

    End Sub


    Private Function ValidaCampos() As Boolean

        'tratamento de erro
        On Error GoTo Trata_Erro

        'Comecar por default com false
        ValidaCampos = False

        If Not ValidaNovoLote() Then Exit Function

        If Not ValidaDtValidade() Then Exit Function

        If Not ValidaDataFabricacaoNova(False) Then Exit Function

        ValidaCampos = True

        Exit Function

Trata_Erro:

        supSMsgBox(supRetornaErroTraduzido(Err, True), icoCritico)
        Exit Function

    End Function

    Private Function ValidaNovoLote() As Boolean

        'Tratamento de erro
        On Error GoTo Trata_Erro

        'Começar por default com falso
        ValidaNovoLote = False

        If Not fugVerificaLote() Then
            supVoltaCampo(mskNovoLote)
            Exit Function
        End If


        'Tudo foi validado
        ValidaNovoLote = True

        Exit Function

Trata_Erro:

        supSMsgBox(supRetornaErroTraduzido(Err, True), icoCritico)
        Exit Function

    End Function

    Public Sub mskNovoLote_Leave()


        Try

            'Validar o campo
            If Not supValidaCampo(mskNovoLote) Then Exit Sub

            'Mudar o cursor para espera
            Screen6.MousePointer = MousePointerConstants.vbHourglass

            Try

                If Not ValidaNovoLote() Then Exit Sub
            Finally
                'Mudar o cursor para padrao
                Screen6.MousePointer = MousePointerConstants.vbDefault

            End Try


            'Habilitando o botão de gravacao
            If Trim(mskNovoLote.Text) <> "" Then
                sbbButtonBar.Buttons("Grava").Enabled = True
            Else
                sbbButtonBar.Buttons("Grava").Enabled = False
            End If

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), icoCritico)

        End Try

    End Sub


    Public Sub ocxButtonInfo_Click()
        'Foi utilizado o ToolTip em forms (frmASToolTip), pois o componente não funciona em UserControl

        'Tratamento de erro
        On Error GoTo Trata_Erro

        Dim msg As String = ""

        msg = ""

        msg += "<br/>"
        msg += "<br/>"
        msg += "Informe no campo 'Renomear Lote' a nova descrição que o lote deverá assumir.<br/>"
        msg += "<br/><br/>"
        msg += "Caso <b>não</b> deseje alterar a descrição do Lote, deixe o campo em branco."

        msg += "<br/><br/>"
        msg += "<b>Importante:</b>"
        msg += "<ul><li>Ao se efetuar a gravação, o sistema irá atualizar todas as movimentações já realizadas para este Lote com a nova descrição e data de validade.</li></ul>"

        If supAmbienteDesktop() Then
            frmASToolTip.AtualizaTexto(msg)
            frmASToolTip.Height = 5000
            frmASToolTip.Width = 6480
            frmASToolTip.Top = (mdiPrincipal.ScaleHeight \ 2) - (frmASToolTip.Height \ 2)
            frmASToolTip.Left = (mdiPrincipal.ScaleWidth \ 2) - (frmASToolTip.Width \ 2)
            frmASToolTip.Caption = "Informação"
            frmASToolTip.Show(vbModeless, Nothing)
        Else
            supSMsgBox(msg, enuSMsgBoxTipo.icoInformacao)
        End If

        Exit Sub

Trata_Erro:

        supSMsgBox(supRetornaErroTraduzido(Err, True), icoCritico)
        Exit Sub

    End Sub


    Public Sub sbbButtonBar_Grava()

        'Tratamento de erro
        On Error GoTo Trata_Erro

        'Declaração de varíaveis
        Dim dataColumn, sqlupdate, msgConfirmacao As String
        Dim clsAcerto As New clsMaterialVencimento
        Dim dataColumnMovVenc As String = String.Empty

        If (String.IsNullOrWhiteSpace(mskNovoLote.Text) And String.IsNullOrWhiteSpace(mskdtValidade.Text) And String.IsNullOrWhiteSpace(mskDataFabricacaoNova.Text)) Then
            supSMsgBox("É obrigatório o preenchimento de ao menos um dos seguintes campos: 'Renonear Lote', 'Alterar Data de Validade' e 'Alterar Data de Fabricação'.", icoAlerta)
            Exit Sub
        End If

        'Validando novamente os dados digitados na tela
        If Not ValidaCampos() Then Exit Sub

        msgConfirmacao = "Deseja alterar:" & vbNewLine

        If Not String.IsNullOrWhiteSpace(mskNovoLote.Text) Then

            msgConfirmacao += " a decrição do Lote De: " & UCase(mskLote.Text)
            msgConfirmacao += " Para: " & UCase(mskNovoLote.Text)

            dataColumn = " nrLote = " & fugAjustaCampoSQL(ByVal6(mskNovoLote.Text), enuContainerDataType.Literal, False)

        End If

        If Not String.IsNullOrWhiteSpace(mskdtValidade.Text) Then

            If Not String.IsNullOrWhiteSpace(mskNovoLote.Text) Then
                msgConfirmacao += " e " & vbNewLine
                dataColumn += ", "
            End If

            msgConfirmacao += " a data de validade do Lote " & UCase(mskLote.Text)
            msgConfirmacao += " De: " & mskData.Text & " Para: " & mskdtValidade.FormattedText

            dataColumn += " dtValidade = " & fugAjustaCampoSQL(mskdtValidade.FormattedText, enuContainerDataType.DataHora, False)

        End If

        If Not String.IsNullOrWhiteSpace(mskDataFabricacaoNova.Text) Then

            If Not String.IsNullOrWhiteSpace(mskNovoLote.Text) OrElse Not String.IsNullOrWhiteSpace(mskdtValidade.Text) Then
                msgConfirmacao += " e " & vbNewLine
            End If

            msgConfirmacao += " a data de fabricacao do Lote " & UCase(mskLote.Text)
            msgConfirmacao += " De: " & mskDataFabricacao.Text & " Para: " & mskDataFabricacaoNova.FormattedText

            dataColumnMovVenc = " DATA_FABRICACAO = " & fugAjustaCampoSQL(mskDataFabricacaoNova.FormattedText, enuContainerDataType.DataHora, False)
        End If

        msgConfirmacao += "?"

        If supFMsgBox(msgConfirmacao, icoPergunta + vbDefaultButton2, 0) = vbYes Then

            Screen6.MousePointer = MousePointerConstants.vbHourglass

            'Iniciando uma transação
            supBeginTrans()

            'Bloqueio com with para fazer o acerto de data de validade
            If Not funBloqueioWith(0, mskcdMaterial.Text, True) Then
                supRollback()
                Screen6.MousePointer = MousePointerConstants.vbDefault
                Exit Sub
            End If


            'Verifica se o novo lote já existe para o material
            If Trim(mskNovoLote.Text) <> "" Then
                If Not fugVerificaLote() Then
                    supRollback()
                    Screen6.MousePointer = MousePointerConstants.vbDefault
                    Exit Sub
                End If
            End If


            If Trim(mskdtValidade.Text) <> String.Empty Then

                'Acerto na MaterialVencimento (Atualizando data de validade)
                If Not clsAcerto.AtualizaDataValidade(mskLote.Text, mskcdMaterial.Text, mskdtValidade.Text) Then
                    supRollback()
                    Screen6.MousePointer = MousePointerConstants.vbDefault
                    Exit Sub
                End If

            End If


            If Trim(mskDataFabricacaoNova.Text) <> String.Empty Then

                'Acerto na MaterialVencimento (Atualizando data de fabricação)
                If Not clsAcerto.AtualizaDataFabricacao(mskLote.Text, mskcdMaterial.Text, mskDataFabricacaoNova.Text) Then
                    supRollback()
                    Screen6.MousePointer = MousePointerConstants.vbDefault
                    Exit Sub
                End If

                'Acerto na MOVIMENTOVENCIMENTOINVENTARIO(Atualizando a data de fabricação)
                sqlupdate = "UPDATE MOVIMENTOVENCIMENTOINVENTARIO SET " & dataColumnMovVenc
                sqlupdate = sqlupdate & " WHERE cdMaterial = " & mskcdMaterial.Text
                sqlupdate = sqlupdate & " AND nrLote = '" & Replace(mskLote.Text, "'", "''") & "'"

                If Not supCreateRecordset(sqlupdate, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenDynaset, glbPlataforma) Then
                    supRollback()
                    Screen6.MousePointer = MousePointerConstants.vbDefault
                    Exit Sub
                End If
            End If

            'aqui, faz o uptade sem a instrução de WHERE pois, o lote ja foi alterado
            If Trim(mskNovoLote.Text) <> String.Empty Then

                'Alterar descrição do lote
                If Not clsAcerto.AtualizaLote(mskLote.Text, mskcdMaterial.Text, mskNovoLote.Text) Then
                    supRollback()
                    Screen6.MousePointer = MousePointerConstants.vbDefault
                    Exit Sub
                End If
            End If


            'Acerto no MovimentoVencimento
            If dataColumn <> String.Empty Then

                'Tabela Local
                sqlupdate = "UPDATE MovimentoVencimento SET " & dataColumn
                sqlupdate = sqlupdate & " WHERE cdMaterial = " & mskcdMaterial.Text
                sqlupdate = sqlupdate & " AND nrLote = '" & Replace(mskLote.Text, "'", "''") & "'"

                If Not supCreateRecordset(sqlupdate, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenDynaset, glbPlataforma) Then
                    supRollback()
                    Screen6.MousePointer = MousePointerConstants.vbDefault
                    Exit Sub
                End If

                'Tabela MovimentoLoteLocal
                sqlupdate = "UPDATE MOVIMENTOLOTELOCAL SET " & dataColumn
                sqlupdate = sqlupdate & " WHERE cdMaterial = " & mskcdMaterial.Text
                sqlupdate = sqlupdate & " AND nrLote = '" & Replace(mskLote.Text, "'", "''") & "'"

                If Not supCreateRecordset(sqlupdate, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenDynaset, glbPlataforma) Then
                    supRollback()
                    Screen6.MousePointer = MousePointerConstants.vbDefault
                    Exit Sub
                End If

                'Tabela MovimentoVencimentoInventario
                sqlupdate = "UPDATE MOVIMENTOVENCIMENTOINVENTARIO SET " & dataColumn
                sqlupdate = sqlupdate & " WHERE cdMaterial = " & mskcdMaterial.Text
                sqlupdate = sqlupdate & " AND nrLote = '" & Replace(mskLote.Text, "'", "''") & "'"

                If Not supCreateRecordset(sqlupdate, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenDynaset, glbPlataforma) Then
                    supRollback()
                    Screen6.MousePointer = MousePointerConstants.vbDefault
                    Exit Sub
                End If

                'Tratando se o SP estiver integrador e para atualizar o nome de lote e data de validade 
                If (glbInIntegradoSP = True) Then

                    'Tabela Lote Vacina
                    sqlupdate = "Update LoteVacina Set " & dataColumn
                    sqlupdate = sqlupdate & " Where CdMaterial = " & mskcdMaterial.Text
                    sqlupdate = sqlupdate & " and NrLote = '" & Replace(mskLote.Text, "'", "''") & "'"

                    If Not supCreateRecordset(sqlupdate, 0, glbDataBaseSP, glbDataBaseODBCSP, TipoRecordset.dbOpenDynaset, glbPlataformaSP) Then
                        supRollback()
                        Screen6.MousePointer = MousePointerConstants.vbDefault
                        Exit Sub
                    End If

                    'Tabela Vacinacao
                    sqlupdate = "Update VacCampPacXVacina Set " & dataColumn
                    sqlupdate += " Where "
                    sqlupdate = sqlupdate & " (Select Vacina.CdMaterial from Vacina Where Vacina.CdVacina = VacCampPacxVacina.CdVacina) = " & mskcdMaterial.Text
                    sqlupdate = sqlupdate & " and NrLote = '" & Replace(mskLote.Text, "'", "''") & "'"

                    If Not supCreateRecordset(sqlupdate, 0, glbDataBaseSP, glbDataBaseODBCSP, TipoRecordset.dbOpenDynaset, glbPlataformaSP) Then
                        supRollback()
                        Screen6.MousePointer = MousePointerConstants.vbDefault
                        Exit Sub
                    End If


                    'Tabela Vacinação (Campanha)
                    sqlupdate = "Update VacinacaoCampLista Set " & dataColumn
                    sqlupdate += " Where "
                    sqlupdate = sqlupdate & " (Select Vacina.CdMaterial from Vacina Where Vacina.CdVacina = VacinacaoCampLista.CdVacina) = " & mskcdMaterial.Text
                    sqlupdate = sqlupdate & " and NrLote = '" & Replace(mskLote.Text, "'", "''") & "'"

                    If Not supCreateRecordset(sqlupdate, 0, glbDataBaseSP, glbDataBaseODBCSP, TipoRecordset.dbOpenDynaset, glbPlataformaSP) Then
                        supRollback()
                        Screen6.MousePointer = MousePointerConstants.vbDefault
                        Exit Sub
                    End If

                    'Tabela Rotina
                    sqlupdate = "Update VacRotxVacina Set " & dataColumn
                    sqlupdate += " Where "
                    sqlupdate = sqlupdate & " (Select Vacina.CdMaterial from Vacina Where Vacina.CdVacina = VacRotxVacina.CdVacina) = " & mskcdMaterial.Text
                    sqlupdate = sqlupdate & " AND NrLote = '" & Replace(mskLote.Text, "'", "''") & "'"

                    If Not supCreateRecordset(sqlupdate, 0, glbDataBaseSP, glbDataBaseODBCSP, TipoRecordset.dbOpenDynaset, glbPlataformaSP) Then
                        supRollback()
                        Screen6.MousePointer = MousePointerConstants.vbDefault
                        Exit Sub
                    End If


                    'Tabela Aplicação em áreas Específicas
                    sqlupdate = "Update AplicacaoImuEspXVac Set " & dataColumn
                    sqlupdate += " Where "
                    sqlupdate = sqlupdate & " (Select Vacina.CdMaterial from Vacina Where Vacina.CdVacina = AplicacaoImuEspXVac.CdVacina) = " & mskcdMaterial.Text
                    sqlupdate = sqlupdate & " AND NrLote = '" & Replace(mskLote.Text, "'", "''") & "'"

                    If Not supCreateRecordset(sqlupdate, 0, glbDataBaseSP, glbDataBaseODBCSP, TipoRecordset.dbOpenDynaset, glbPlataformaSP) Then
                        supRollback()
                        Screen6.MousePointer = MousePointerConstants.vbDefault
                        Exit Sub
                    End If

                    'Tabela Evento Posterior
                    sqlupdate = "Update EvePosXVacina Set " & dataColumn
                    sqlupdate += " Where "
                    sqlupdate = sqlupdate & " (Select Vacina.CdMaterial from Vacina Where Vacina.CdVacina = EvePosXVacina.CdVacina) = " & mskcdMaterial.Text
                    sqlupdate = sqlupdate & " AND NrLote = '" & Replace(mskLote.Text, "'", "''") & "'"

                    If Not supCreateRecordset(sqlupdate, 0, glbDataBaseSP, glbDataBaseODBCSP, TipoRecordset.dbOpenDynaset, glbPlataformaSP) Then
                        supRollback()
                        Screen6.MousePointer = MousePointerConstants.vbDefault
                        Exit Sub
                    End If

                End If  'If (glbInIntegradoSP = True) Then
            End If ' If dataColumn <> String.Empty Then


            'Montando um log com os campos de Tabela, CDMaterial e ValorInformado
            ' -> Inclui o Lote se estiver informado
            sqlupdate = "Acerto data de validade - cdMaterial: " & mskcdMaterial.Text

            If Trim(mskNovoLote.Text) <> "" Then
                sqlupdate = sqlupdate & "; Lote Anterior: " & UCase(mskLote.Text)
                sqlupdate = sqlupdate & "; Lote: " & UCase(mskNovoLote.Text)
            Else
                sqlupdate = sqlupdate & "; Lote: " & UCase(mskLote.Text)
            End If

            If Trim(mskdtValidade.Text) <> "" Then
                sqlupdate = sqlupdate & "; dtValidade Anterior: " & mskData.Text
                sqlupdate = sqlupdate & "; dtValidade: " & mskdtValidade.FormattedText
            Else
                sqlupdate = sqlupdate & "; dtValidade: " & mskData.Text
            End If

            sqlupdate = sqlupdate & "; VersaoSistema: " & (glbVersaoRelease)

            If Not supLogAtualizacao(mdiPrincipal.mnuAcerto.Tag, sqlupdate) Then
                supRollback()
                Screen6.MousePointer = MousePointerConstants.vbDefault
                Exit Sub
            End If

            'Voltando o procedure do cursor ao estado original
            Screen6.MousePointer = MousePointerConstants.vbDefault

            'Finalizando a transação
            supCommitTrans()

        Else
            supVoltaCampo(mskdtValidade)
            Exit Sub
        End If

        'Limpando o form
        supLimpaForm(Me.Form)
        Exit Sub

Trata_Erro:

        If glbInTransacao Then supRollback()
        Screen6.MousePointer = MousePointerConstants.vbDefault
        supSMsgBox(supRetornaErroTraduzido(Err, True), icoCritico)
        Exit Sub

    End Sub


    Public Sub sbbButtonBar_Limpa()

        'Tratamento de erro
        On Error GoTo Trata_Erro

        'Zerando os componentes
        mskdtValidade.Clear()
        mskcdMaterial.Clear()
        mskLote.Clear()
        mskData.Clear()
        mskDataFabricacao.Clear()
        mskDataFabricacaoNova.Clear()
        mskNovoLote.Clear()

        'Alterando o enabled dos campos
        mskcdMaterial.Enabled = True


        'Desabilitando o botão de gravaçâo
        sbbButtonBar.Buttons("Grava").Enabled = False

        'Desabilitando os campos
        subHabilitaCampos(False)

        'atribuindo nada a glfMaterial
        glfMaterial = Nothing

        'colocando o foco no primeiro campo
        supVoltaCampo(mskcdMaterial)

        'Voltando o procedure do cursor ao estado original
        Screen6.MousePointer = MousePointerConstants.vbDefault

        Exit Sub

Trata_Erro:

        supSMsgBox(supRetornaErroTraduzido(Err, True), icoCritico)
        Exit Sub

    End Sub

    Public Sub Form_Load()

        'Tratamento de erro
        On Error GoTo Trata_Erro


        'Colocando máscara temporária em '/' no campo 'Data Validade Atual' e 'Data Validade Nova'
        mskData.DataType = SUMaskDataType.sutDataHora
        mskData.Mask = "DD/MM/YYYY"

        'Data Fabricação
        mskDataFabricacao.DataType = SUMaskDataType.sutDataHora
        mskDataFabricacao.Mask = "DD/MM/YYYY"

        'dtValidade
        mskdtValidade.DataType = SUMaskDataType.sutDataHora
        mskdtValidade.Mask = "DD/MM/YYYY"

        'Data Fabricação Nova
        mskDataFabricacaoNova.DataType = SUMaskDataType.sutDataHora
        mskDataFabricacaoNova.Mask = "DD/MM/YYYY"


        'Valor Default
        locPrimeiraVez = True

        'Atribui Permissao de Acesso aos Botoes
        supAtribuiPermissaoBotoes(Me.Form)

        'Torna Labels das Frames Transparente
        supTornaLabelTransparente(Me.Form)


        Exit Sub

Trata_Erro:

        supSMsgBox(supRetornaErroTraduzido(Err, True), icoCritico)
        Exit Sub

    End Sub

    Public Sub Form_Paint()

        On Error GoTo Trata_Erro

        'Limpando a Tela
        If locPrimeiraVez Then

            'Flag de Primeira Vez
            locPrimeiraVez = False

            'Limpando Formulario
            supLimpaForm(Me.Form)

        End If

        Exit Sub

Trata_Erro:

        supSMsgBox(supRetornaErroTraduzido(Err, True), icoCritico)
        Exit Sub

    End Sub

    Public Sub mskCdMaterial_Leave()

        On Error GoTo Trata_Erro

        'Validando o campo digitado
        If Not supValidaCampo(mskcdMaterial) Then Exit Sub

        'Testar se o campo nao foi preenchido
        If Not supCampoPreenchido(mskcdMaterial) Then Exit Sub

        ''Testar se código digitado mor maior que 6 caracteres e é numérico
        If Len6(mskcdMaterial.Text) > 6 Or Not IsNumeric6(mskcdMaterial.Text) Then

            'pega o codigo real do material
            mskcdMaterial.Text = funProcuraCdMaterialFabrica(mskcdMaterial.Text, 0)

            ''Testar se o codigo do material foi encontrado
            If String.IsNullOrEmpty(mskcdMaterial.Text) Then

                'Voltando o foco para o campo
                supVoltaCampo(mskcdMaterial)

                'Sair fora
                Exit Sub
            End If

        End If


        'Inicializando o objeto clsMaterial com a RotaFicha
        glfMaterial = New clsMaterial
        glfMaterial.Inicializa(CInt(mskcdMaterial.Text), enuTpMaterial.Consumo)

        'Testar se o material foi encontrado
        If glfMaterial.EOF Then
            supSMsgBox("Material não cadastrado.", icoAlerta)
            supVoltaCampo(mskcdMaterial)
            Exit Sub
        End If

        'Testar se é material de consumo
        If glfMaterial.tpMaterial <> 1 Then
            supSMsgBox("Este material não é um material de consumo.", icoAlerta)
            supVoltaCampo(mskcdMaterial)
            Exit Sub
        End If

        'Mostrando a descrição do material
        mskcdMaterial.Description = glfMaterial.daMaterial

        'Verificando se material controla vencimento
        If Not glfMaterial.inControleVencimento Then
            supSMsgBox("Este material não controla vencimento.", icoAlerta)
            supVoltaCampo(mskcdMaterial)
            Exit Sub
        End If

        'Desabilitando o campo digitado
        mskcdMaterial.Enabled = False

        'Habilitando os campos da tela
        subHabilitaCampos(True)

        'Colocando uma volta de campo para o proximo campo
        supVoltaCampo(mskLote)

        Exit Sub

Trata_Erro:

        supSMsgBox(supRetornaErroTraduzido(Err, True), icoCritico)
        Exit Sub

    End Sub


    Private Function ValidaDatas() As Boolean

        'Testar se o campo data validade atual nao esta preenchido
        If Not ((String.IsNullOrEmpty(mskdtValidade.Text))) Then

            'Testar se campo data de fabricacao esta preenchida
            If Not (String.IsNullOrEmpty(mskDataFabricacaoNova.Text)) Then

                'Testar se a data de fabricacao é maior que a data de validade
                If DateDiff("d", mskdtValidade.Text, mskDataFabricacaoNova.Text) > 0 Then

                    'Mostrar mensagem de erro
                    supSMsgBox("Data de fabricação não pode ser maior que a data de validadade.", icoAlerta)

                    Return False

                End If
            Else

                'Testar se o campo data de fabricacao esta preenchida e a data é maior que a data de validade
                If Not (String.IsNullOrEmpty(mskDataFabricacao.Text)) AndAlso DateDiff("d", mskdtValidade.Text, mskDataFabricacao.Text) > 0 Then

                    'Mostrar mensagem de erro
                    supSMsgBox("Data de fabricação não pode ser maior que a data de validadade.", icoAlerta)

                    Return False

                End If
            End If

        Else

            'Tratando se a data de fabricação esta preenchida
            If Not (String.IsNullOrEmpty(mskDataFabricacaoNova.Text)) Then

                'Testa a data de fabricação é maior que a data de validade
                If DateDiff("d", mskData.Text, mskDataFabricacaoNova.Text) > 0 Then

                    'Mostra uma mensagem de erro
                    supSMsgBox("Data de fabricação não pode ser maior que a data de validadade.", icoAlerta)

                    Return False

                End If
            Else

                'Testar se o campo data de fabricacao esta preenchida e a data é maior que a data de validade
                If Not (String.IsNullOrEmpty(mskDataFabricacao.Text)) AndAlso DateDiff("d", mskData.Text, mskDataFabricacao.Text) > 0 Then

                    'Mostrar mensagem de erro
                    supSMsgBox("Data de fabricação não pode ser maior que a data de validadade.", icoAlerta)

                    Return False

                End If
            End If
        End If

        Return True
    End Function


    Private Function ValidaDataFabricacaoNova(parSaidaCampo As Boolean)

        'Tratamento de erro
        On Error GoTo Trata_Erro

        'Começar por default com falso
        ValidaDataFabricacaoNova = False

        'Testar se o nao foi preenchido
        If Not ((String.IsNullOrEmpty(mskDataFabricacaoNova.Text))) Then

            'Validando o campo
            If Not supValidaData(mskDataFabricacaoNova, mskDataFabricacaoNova) Then Exit Function

            'Se for fora da saida do campo
            If parSaidaCampo Then

                'Verificando se a data de fabricação é maior que a data de vencimento
                If Not ValidaDatas() Then
                    supVoltaCampo(mskDataFabricacaoNova)
                    Exit Function
                End If

            End If

        End If

        'Tudo foi validado
        Return True

Trata_Erro:

        supSMsgBox(supRetornaErroTraduzido(Err, True), icoCritico)
        Exit Function

    End Function


    Public Sub mskDataFabricacaoNova_Leave()

        'Tratamento de erro
        On Error GoTo Trata_Erro

        'Validar o campo
        If Not supValidaCampo(mskDataFabricacaoNova) Then Exit Sub

        'Indo valiar a data de fabricacao nova
        If Not ValidaDataFabricacaoNova(True) Then Exit Sub

        'Habilitando o botão de gravacao
        sbbButtonBar.Buttons("Grava").Enabled = True

        Exit Sub

Trata_Erro:

        supSMsgBox(supRetornaErroTraduzido(Err, True), icoCritico)
        Exit Sub

    End Sub

    Public Sub New(parForm As ISUForm)

        MyBase.New(parForm)

    End Sub

End Class
