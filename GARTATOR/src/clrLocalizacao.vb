' Runs a data-entry form for the hierarchical codes kept in the Localizacao table per year, each
' optionally tied to a cost center through CENTRO_CUSTO_LOCALIZACAO. Form_Load reads the code mask
' and the per-year flag, the first Form_Paint clears the form once, and sbbButtonBar_Limpa resets
' the three private keys and the two helper objects. Leaving the code field checks the code
' against the mask and checks its parent level. If the row exists, it is loaded into the fields,
' the private keys and the open snpLocalizacao recordset. sbbButtonBar_Grava and
' sbbButtonBar_Exclui then each act on that loaded state inside one transaction, keep the parent's
' inNatureza flag in step ('S' while it has children, 'A' when it has none) and write an update
' log line.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports VBLibrary

Imports SULibrary
Imports SUControls

Imports [AS].Comum
Imports CM.Comum

Public Class clrLocalizacao
    Inherits SULibrary.SUControlador

    ''' <summary>
    ''' ID column of the loaded Localizacao row; 0 means no row is loaded, which makes Grava insert
    ''' instead of update.
    ''' </summary>
    Private _ID_LOCALIZACAO As Integer
    Private Property ID_LOCALIZACAO() As Integer
        Get
            Return _ID_LOCALIZACAO
        End Get
        Set(ByVal value As Integer)
            _ID_LOCALIZACAO = value
        End Set
    End Property

    ''' <summary>
    ''' Cost center chosen in the field or loaded with the row; 0 means none, and Grava then removes
    ''' any existing link instead of saving one.
    ''' </summary>
    Private _FK_CENTRO_CUSTO As Integer
    Private Property FK_CENTRO_CUSTO() As Integer
        Get
            Return _FK_CENTRO_CUSTO
        End Get
        Set(ByVal value As Integer)
            _FK_CENTRO_CUSTO = value
        End Set
    End Property

    ''' <summary>
    ''' ID of the CENTRO_CUSTO_LOCALIZACAO link row, or 0 when the loaded row has no link (the
    ''' COALESCE in txtcdLocalizacao_Leave); Grava hands it to glfCCLocalizacao.ID.
    ''' </summary>
    Private _ID_CC_LOCAL As Integer
    Private Property ID_CC_LOCAL() As Integer
        Get
            Return _ID_CC_LOCAL
        End Get
        Set(ByVal value As Integer)
            _ID_CC_LOCAL = value
        End Set
    End Property

    ''' <summary>
    ''' Left open by txtcdLocalizacao_Leave on the row for the typed code and year; Exclui reads
    ''' inNatureza, cdLocalizacao and cdLocalReduzido from it, and Form_Unload closes it.
    ''' </summary>
    Dim snpLocalizacao As DAORecordset
    ''' <summary>
    ''' Set to True in Form_Load so that the first Form_Paint clears the form; Form_Paint resets it,
    ''' so later repaints do nothing.
    ''' </summary>
    Dim locPrimeiraVez As Short
    ''' <summary>
    ''' Recreated by sbbButtonBar_Limpa; holds the cost-center mask read in mskDtAno_Leave and does
    ''' the cost-center lookups.
    ''' </summary>
    Dim glfCentroCusto As clsCentroCusto
    ''' <summary>
    ''' Recreated by sbbButtonBar_Limpa; loaded in txtcdLocalizacao_Leave when a link exists, then
    ''' saves or removes the link row in Grava and Exclui.
    ''' </summary>
    Dim glfCCLocalizacao As clsCentroCustoLocalizacao


    ''' <summary>
    ''' Deletes the loaded code. It refuses when the code has sub-codes ('S') or has requisitions
    ''' under its prefix, and asks before dropping linked products. Then, in one transaction, it
    ''' removes the cost-center link, the Localizacao row for the year and the ProdutoOrgao rows,
    ''' resets the parent to 'A' if it has no other child left, and logs the deletion.
    ''' </summary>
    Public Sub sbbButtonBar_Exclui()

        Dim vCdLocalAtual As Short
        Dim ssnp As DAORecordset
        Dim lrsProdutosOrgao As DAORecordset
        Dim sSQL As String

        ' Errors raised before the transaction starts only show a translated message.
        On Error GoTo trata_erro

        Dim sCdLocalizacao As String
        sCdLocalizacao = ""

        If Not supPermiteExclusao(Form, False, True) Then
            Exit Sub
        End If

        ' A refused confirmation sends focus back to the description field without clearing the
        ' form.
        If Not supConfirmaExclusao() Then
            Call supVoltaCampo(txtdsLocalizacao)
            Exit Sub
        End If

        sCdLocalizacao = supTiraMascara(txtcdLocalizacao.Text, vCdLocalAtual)

        'Verifica se há subitens cadastrados para o código a ser excluido.
        If snpLocalizacao("inNatureza").Value = "S" Then
            supSMsgBox("Existem outros órgãos requisitantes cadastradas sob este órgão requisitante!" & Chr(13) & "Não é possível excluir.", vbExclamation)
            supLimpaForm(Form)
            Exit Sub
        End If
        ' The check covers every code starting with this one, so requisitions on any sub-level
        ' also block the delete; pDtAno narrows the search only when per-year control is on.
        If PesquisaRequisicao(snpLocalizacao("cdLocalizacao").Value, mskDtAno.Text) Then
            supSMsgBox("Já existem requisições cadastradas para este Órgão Requisitante ou seus subníveis!" & Chr(13) & "Não é possível excluir.", vbExclamation)
            supLimpaForm(Form)
            Exit Sub
        End If

        ' ProdutoOrgao rows are matched by reduced code only. If the user chooses to go on, they
        ' are deleted later inside the transaction.
        sSQL = "SELECT cdLocalReduzido FROM ProdutoOrgao"
        sSQL = sSQL & (" WHERE cdLocalReduzido = " & snpLocalizacao("cdLocalReduzido").Value)

        ' No transaction is open yet, so a failed query just leaves.
        If Not supCreateRecordset(sSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenDynaset, glbPlataforma, lrsProdutosOrgao) Then
            Exit Sub
        End If

        If Not lrsProdutosOrgao.EOF Then
            If supFMsgBox("Existe(m) Produto(s) para este Órgão." & Chr(13) & "Deseja excluir mesmo assim? ", vbQuestion + vbYesNo, 0) = vbNo Then
                lrsProdutosOrgao.Close()
                supLimpaForm(Form)
                Exit Sub
            End If
        End If


        ' Reached both when no product exists and when the user answered Yes, so the recordset is
        ' closed on either path.
        lrsProdutosOrgao.Close()

        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass

        ' Verifica se o usuario tem permissao para fazer esta operacao
        ' desta rotina
        If Not supVerificaAutorizacao(sbbButtonBar.Menu, "Exclui") Then
            Exit Sub
        End If

        ' From here on, errors go to the transactional handler, which lets supVerificaErro choose
        ' between retrying the failing statement, clearing the form or just leaving.
        On Error GoTo trata_erro_transacao

        ' Every failure path below calls supRollback before leaving, so no step of the delete is
        ' kept unless all of them succeed.
        supBeginTrans()

        ' The link row is removed before the Localizacao row whose ID it holds; glfCCLocalizacao
        ' was loaded in txtcdLocalizacao_Leave only when the row had a link.
        If Not glfCCLocalizacao.Exclui(mdiPrincipal.mnuLocalizacao) Then
            supRollback()
            supLimpaForm(Form)
            Exit Sub
        End If

        'Apaga o Localizacao e o log de atualizacao.
        sSQL = "DELETE FROM Localizacao"
        ' Val turns the reduced-code caption set by txtcdLocalizacao_Leave back into a number; the
        ' year filter keeps rows of other years.
        sSQL = sSQL & " WHERE cdLocalReduzido = " & Val(lblCodigoReduzido.Caption)
        sSQL = sSQL & " AND dtAno = " & Val(mskDtAno.Text)

        If Not supCreateRecordset(sSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenSnapshot, glbPlataforma) Then
            supRollback()
            supLimpaForm(Form)
            Exit Sub
        End If

        ' Unlike the Localizacao delete, this statement has no year filter, so product rows for
        ' the reduced code are removed in every year.
        sSQL = "DELETE FROM ProdutoOrgao WHERE cdLocalReduzido = " & Val(lblCodigoReduzido.Caption)

        If Not supCreateRecordset(sSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenSnapshot, glbPlataforma) Then
            supRollback()
            supLimpaForm(Form)
            Exit Sub
        End If

        ' Verifica se o codigo nao e o primeiro nivel
        sCdLocalizacao = supDesceNivelMascara(supTiraMascara(txtcdLocalizacao.Text, vCdLocalAtual), glbMascLocal)
        sSQL = "SELECT cdLocalizacao FROM Localizacao "
        ' Seleciona o codigo do nivel superior para verificar
        ' se havera necessidade de trocar sua natureza.
        sSQL = sSQL & " WHERE cdLocalizacao = '" & Replace(Trim(sCdLocalizacao), "'", "''") & "'"
        sSQL = sSQL & " AND dtAno = " & Val(mskDtAno.Text)


        If Not supCreateRecordset(sSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenDynaset, glbPlataforma, ssnp) Then
            supRollback()
            supLimpaForm(Form)
            Exit Sub
        End If

        ' PesquisaSubItens runs after the DELETE above in the same transaction. Its count includes
        ' the parent itself, so a count of 1 means no other child remains and the parent goes back
        ' to 'A'. The parent lookup always filters by year, while PesquisaSubItens filters by year
        ' only with per-year control on.
        If ssnp.RecordCount > 0 Then
            ' Verifica se no nivel superior do codigo a ser excluido
            ' existe outro subnivel diferente do que esta sendo excluido.
            If Not PesquisaSubItens(ssnp("cdLocalizacao").Value) Then
                sSQL = "UPDATE Localizacao SET"
                ' Strings in the UPDATE and INSERT statements are enclosed in double quotes, while
                ' the lookups use single quotes with Replace doubling any embedded quote.
                sSQL = sSQL & " inNatureza = " & """" & supDuplicaAspas("A") & """"
                sSQL = sSQL & " WHERE cdLocalizacao = " & """" & supDuplicaAspas(sCdLocalizacao) & """"
                sSQL = sSQL & " AND dtAno = " & Val(mskDtAno.Text)


                If Not supCreateRecordset(sSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenSnapshot, glbPlataforma) Then
                    supRollback()
                    ssnp.Close()
                    supLimpaForm(Form)
                    Exit Sub
                End If
            End If
        End If

        ' ssnp is closed whether or not a parent was found, before the log is written.
        ssnp.Close()

        'Log de Atualizacao
        sSQL = "EXC - Ano: " & mskDtAno.Text
        sSQL = sSQL & "; Localizacao:" & txtcdLocalizacao.Text
        sSQL = sSQL & "; ID_Localizacao:" & ID_LOCALIZACAO
        sSQL = sSQL & "; Descricao:" & txtdsLocalizacao.Text
        sSQL = sSQL & "; Responsavel:" & txtdsResponsavel.Text
        sSQL = sSQL & "; Sigla:" & txtSigla.Text
        sSQL = sSQL & "; CentroCusto:" & mskCdCentroCusto.Text & "-" & mskCdCentroCusto.Description
        sSQL = sSQL & "; FK_CentroCusto: " & FK_CENTRO_CUSTO

        If Not supLogAtualizacao(mdiPrincipal.mnuLocalizacao, sSQL) Then
            supRollback()
            supLimpaForm(Form)
            Exit Sub
        End If

        ' The commit comes only after the log, so the log entry and the deletes are kept or
        ' dropped together.
        supCommitTrans()
        supLimpaForm(Form)

        Exit Sub

trata_erro_transacao:


        Select Case supVerificaErro(Err())
            Case 1
                ' Resume goes back to the very statement that raised the error and runs it again.
                Resume
            Case 2
                supLimpaForm(Form)
                Exit Sub
            Case Else
                Exit Sub
        End Select

trata_erro:

        ' Errors caught here happen before any transaction begins.
        supSMsgBox(supRetornaErroTraduzido(Err(), True), vbCritical + vbOKOnly)

    End Sub

    ''' <summary>
    ''' Saves the form. A level-2-or-deeper code needs an existing parent. Then, in one transaction,
    ''' it marks the parent 'S' and either inserts a new row (ID_LOCALIZACAO = 0) or updates the
    ''' texts of the loaded one. It also saves or removes the cost-center link and writes an INC or
    ''' ALT log line.
    ''' </summary>
    Public Sub sbbButtonBar_Grava()

        Dim vCdLocalAtual As Short
        Dim sSQL As String
        Dim ssnp As DAORecordset
        Dim ssnpIdentity As DAORecordset
        Dim bInclusao As Boolean

        On Error GoTo trata_erro

        Dim sCdLocalizacao As String
        sCdLocalizacao = ""

        'Caso o usuario esteja na inclusao e nao se tenha preenchido o
        'primeiro campo nao sera efetuado o tratamento abaixo.
        If Not supPermiteGravacao(Form, False, True) Then
            Exit Sub
        End If

        ' Verifica se os valores estao preenchidos
        If Not supCampoPreenchido(txtdsLocalizacao) Then
            Exit Sub
        End If

        ' vCdLocalAtual is set only through this supTiraMascara call and is then read as the
        ' code's level, both here and in the INSERT.
        sCdLocalizacao = supDesceNivelMascara(supTiraMascara(txtcdLocalizacao.Text, vCdLocalAtual), glbMascLocal)
        sSQL = "SELECT dtAno FROM Localizacao "

        ' Verifica se para o Codigo do nivel superior esta cadastrado.
        sSQL = sSQL & " WHERE cdLocalizacao = '" & Replace(Trim(sCdLocalizacao), "'", "''") & "'"

        ' Without per-year control a parent in any year is enough; with it, the parent must exist
        ' in the chosen year.
        If glbInControlaOrgaoAno Then
            ' Verifica se para o ano corrente tem o codigo do nivel superior.
            sSQL = sSQL & " AND dtAno = " & Val(mskDtAno.Text)
        End If

        If Not supCreateRecordset(sSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenDynaset, glbPlataforma, ssnp) Then
            Exit Sub
        End If

        ' Verifica se ambos os codigos nao estao cadastrados e se o cod.
        ' que esta sendo cadastrado eh um codigo de primeiro nivel.
        If ssnp.RecordCount = 0 Then
            If vCdLocalAtual > 1 Then
                supSMsgBox("Nível superior excluído.", vbExclamation + vbOKOnly)
                supVoltaCampo(txtdsLocalizacao)
                ssnp.Close()
                Exit Sub
            End If
        End If

        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass

        ' Verifica se o usuario tem permissao para fazer esta operacao
        ' desta rotina
        If Not supVerificaAutorizacao(sbbButtonBar.Menu, "Grava") Then
            ssnp.Close()
            Exit Sub
        End If

        On Error GoTo trata_erro_transacao

        supBeginTrans()

        ' Each save of a level-2-or-deeper code, insert or update, writes 'S' into the parent; for
        ' an existing child the value is already 'S', so nothing changes.
        If vCdLocalAtual > 1 Then
            ' Atualiza a natureza do codigo superior, 
            ' pois este agora eh um codigo sintetico.
            sSQL = "UPDATE Localizacao SET "
            sSQL = sSQL & "inNatureza = " & """" & supDuplicaAspas("S") & """"
            sSQL = sSQL & " WHERE cdLocalizacao = " & """" & supDuplicaAspas(sCdLocalizacao) & """"
            sSQL = sSQL & " AND dtAno = " & Val(mskDtAno.Text)

            If Not supCreateRecordset(sSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenSnapshot, glbPlataforma) Then
                supRollback()
                ssnp.Close()
                supLimpaForm(Form)
                Exit Sub
            End If
        End If


        ' Captured before the insert, because ID_LOCALIZACAO gets the new identity below and could
        ' no longer tell an insert from an update when the log is built.
        bInclusao = (ID_LOCALIZACAO = 0)
        ' Grava o Localizacao e o log de atualizacao
        If ID_LOCALIZACAO = 0 Then
            ' A new row starts as 'A' (no children), with nrNivel set to the level taken from the
            ' mask and cdLocalReduzido taken from FunProcuraProximoCodigo.
            sSQL = "INSERT INTO Localizacao ("
            sSQL = sSQL & "cdLocalizacao, "
            sSQL = sSQL & "CdLocalReduzido, "
            sSQL = sSQL & "inNatureza, "
            sSQL = sSQL & "nrNivel, "
            sSQL = sSQL & "dsLocalizacao, "
            sSQL = sSQL & "dsResponsavel, "
            sSQL = sSQL & "sgLocalizacao, "
            sSQL = sSQL & "dtAno) "
            sSQL = sSQL & "VALUES ("
            sSQL = sSQL & """" & supDuplicaAspas(supTiraMascara(txtcdLocalizacao.Text, vCdLocalAtual)) & """"
            ' Taken over all years: if the highest cdLocalReduzido is 41, the new row gets 42; on
            ' an empty table it gets 1.
            sSQL = sSQL & ", " & FunProcuraProximoCodigo()
            sSQL = sSQL & ", " & """" & supDuplicaAspas("A") & """"
            sSQL = sSQL & ", " & vCdLocalAtual
            sSQL = sSQL & ", " & """" & supDuplicaAspas(txtdsLocalizacao.Text) & """"
            ' Blank responsible and acronym texts are stored as a single space;
            ' txtcdLocalizacao_Leave trims them when loading.
            sSQL = sSQL & ", " & """" & supDuplicaAspas(If(Trim(txtdsResponsavel.Text) <> "", txtdsResponsavel.Text, " ")) & """"
            sSQL = sSQL & ", " & """" & supDuplicaAspas(If(Trim(txtSigla.Text) <> "", txtSigla.Text, " ")) & """"
            sSQL = sSQL & ", " & Val(mskDtAno.Text)
            sSQL = sSQL & ")"
        Else

            ' Only the three text columns change, since code, year and level stay fixed once
            ' txtcdLocalizacao_Leave locks the code and year fields.
            sSQL = "UPDATE Localizacao SET "
            sSQL = sSQL & "dsLocalizacao = " & """" & supDuplicaAspas(txtdsLocalizacao.Text) & """"
            sSQL = sSQL & ", dsResponsavel = " & """" & supDuplicaAspas(If(Trim(txtdsResponsavel.Text) <> "", txtdsResponsavel.Text, " ")) & """"
            sSQL = sSQL & ", sgLocalizacao = " & """" & supDuplicaAspas(If(Trim(txtSigla.Text) <> "", txtSigla.Text, " ")) & """"
            sSQL = sSQL & " WHERE ID = " & ID_LOCALIZACAO

        End If

        If Not supCreateRecordset(sSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenSnapshot, glbPlataforma) Then
            supRollback()
            ssnp.Close()
            supLimpaForm(Form)
            Exit Sub
        End If

        If ID_LOCALIZACAO = 0 Then
            ' @@IDENTITY gives the last identity generated on the connection, here the row just
            ' inserted, and it is read before the link row is saved.
            If Not supCreateRecordset("SELECT @@IDENTITY ID", 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenDynaset, glbPlataforma, ssnpIdentity) Then
                supRollback()
                ssnp.Close()
                supLimpaForm(Form)
                Exit Sub
            End If
            ID_LOCALIZACAO = ssnpIdentity("ID").Value
            ssnpIdentity.Close()
        End If

        ' The link object gets the link ID (0 for none), the row ID and the cost center before
        ' either branch, so the Exclui branch also knows which link to remove.
        glfCCLocalizacao.ID = ID_CC_LOCAL
        glfCCLocalizacao.FK_LOCALIZACAO = ID_LOCALIZACAO
        glfCCLocalizacao.FK_CENTRO_CUSTO = FK_CENTRO_CUSTO

        ' FK_CENTRO_CUSTO is 0 when the field was emptied in mskCdCentroCusto_Leave or never
        ' filled; in that case any existing link is removed instead of saved.
        If FK_CENTRO_CUSTO > 0 Then
            If Not glfCCLocalizacao.Grava(mdiPrincipal.mnuLocalizacao) Then
                supRollback()
                ssnp.Close()
                supLimpaForm(Form)
                Exit Sub
            End If

        Else
            If Not glfCCLocalizacao.Exclui(mdiPrincipal.mnuLocalizacao) Then
                supRollback()
                ssnp.Close()
                supLimpaForm(Form)
                Exit Sub
            End If

        End If

        'Log de Atualizacao
        sSQL = If(bInclusao, "INC", "ALT")
        sSQL = sSQL & "Ano: " & mskDtAno.Text
        sSQL = sSQL & "; Localizacao:" & txtcdLocalizacao.Text
        sSQL = sSQL & "; ID_Localizacao:" & ID_LOCALIZACAO
        sSQL = sSQL & "; Descricao:" & txtdsLocalizacao.Text
        sSQL = sSQL & "; Responsavel:" & txtdsResponsavel.Text
        sSQL = sSQL & "; Sigla:" & txtSigla.Text
        sSQL = sSQL & "; CentroCusto:" & mskCdCentroCusto.Text & "-" & mskCdCentroCusto.Description
        sSQL = sSQL & "; FK_CentroCusto: " & FK_CENTRO_CUSTO

        ' Grava o log de atualizacao
        If Not supLogAtualizacao(mdiPrincipal.mnuLocalizacao, sSQL) Then
            supRollback()
            ssnp.Close()
            supLimpaForm(Form)
            Exit Sub
        End If

        supCommitTrans()

        ' ssnp stays open through the transaction and is closed here after the commit, or on each
        ' failure path.
        ssnp.Close()
        supLimpaForm(Form)
        Exit Sub

trata_erro_transacao:

        ' Same handling as in Exclui: 1 re-runs the failing statement, 2 clears the form.
        Select Case supVerificaErro(Err())
            Case 1
                Resume
            Case 2
                supLimpaForm(Form)
                Exit Sub
            Case Else
                Exit Sub
        End Select

trata_erro:

        supSMsgBox(supRetornaErroTraduzido(Err(), True), vbCritical + vbOKOnly)

    End Sub


    ''' <summary>
    ''' glbParametro passes the chosen year to the shared lookup, and the selection comes back in
    ''' glbItemSelect. The TAB moves focus out of the field, which triggers the code field's leave
    ''' handling that validates and loads the code.
    ''' </summary>
    Public Sub txtcdLocalizacao_ButtonClick()

        Try

            glbParametro = mskDtAno.Text
            funConsultaTabela(52, "", False)

            If glbItemSelect <> "" Then

                txtcdLocalizacao.Text = supEditaMascara(glbItemSelect, glbMascLocal)
                SendKeys("{TAB}", False)

            End If

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err(), True), vbCritical + vbOKOnly)

        End Try

    End Sub

    ''' <summary>
    ''' Resets the form to its starting state. It creates fresh helper objects and zeroes the keys,
    ''' so the next Grava inserts. It also clears the fields, disables Grava and Exclui, and unlocks
    ''' the code and year fields again.
    ''' </summary>
    Public Sub sbbButtonBar_Limpa()

        Try

            ' Replacing the objects discards the cost-center mask and link data of the previous
            ' record; mskDtAno_Leave fills the mask again.
            glfCentroCusto = New clsCentroCusto
            glfCCLocalizacao = New clsCentroCustoLocalizacao

            FK_CENTRO_CUSTO = 0
            ID_LOCALIZACAO = 0
            ID_CC_LOCAL = 0

            txtcdLocalizacao.Clear()
            txtdsLocalizacao.Clear()
            txtdsResponsavel.Clear()
            txtSigla.Clear()
            mskCdCentroCusto.Clear()
            lblReduzido.Visible = False
            lblCodigoReduzido.Caption = ""
            lblCodigoReduzido.Visible = False

            sbbButtonBar.Buttons("Grava").Enabled = False
            sbbButtonBar.Buttons("Exclui").Enabled = False

            txtcdLocalizacao.Enabled = True
            lblReduzido.Enabled = True
            lblCodigoReduzido.Enabled = True
            mskDtAno.Enabled = True

            ' The year starts at the current year; focus goes to the year first only when codes
            ' are kept per year, otherwise straight to the code.
            mskDtAno.Text = glbdtAnoCorrente
            If glbInControlaOrgaoAno Then
                Call supVoltaCampo(mskDtAno)
            Else
                Call supVoltaCampo(txtcdLocalizacao)
            End If

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err(), True), vbCritical + vbOKOnly)

        End Try

    End Sub

    ''' <summary>
    ''' Loads the code mask and the per-year flag into globals that every handler reads; without a
    ''' mask the form is closed, because code entry and validation depend on it.
    ''' </summary>
    Public Sub Form_Load()

        On Error GoTo trata_erro

        supAtribuiPermissaoBotoes(Form)

        glbMascLocal = Trim(funLeParametro("dsMascaraLocalizacao"))
        glbInControlaOrgaoAno = funLeParametro("inControlaOrgaoAno")

        'Caso a mascara nao esteja preenchida em parametros finaliza.
        If glbMascLocal = "" Then
            supSMsgBox("Máscara de Órgão Requisitante não cadastrada.", vbExclamation + vbOKOnly)
            ' Form is only known as the ISUForm interface, so it is closed only when it really is
            ' a Windows Forms form.
            Dim frm As System.Windows.Forms.Form = TryCast(Form, System.Windows.Forms.Form)
            If frm Is Nothing Then Exit Sub
            frm.Close()
            Exit Sub
        End If

        supCentralizaForm(Form)

        ' Clearing is put off to the first Form_Paint rather than done here.
        locPrimeiraVez = True

        ' A hidden year field still holds the current year from the clear routine, so the queries
        ' that always filter by year keep using it.
        If Not glbInControlaOrgaoAno Then
            mskDtAno.Visible = False

        End If

        ' The cost-center field shows only when fugLicencaLanleLio returns True and per-year
        ' control is on.
        If fugLicencaLanleLio() AndAlso glbInControlaOrgaoAno Then
            mskCdCentroCusto.Visible = True
        Else
            mskCdCentroCusto.Visible = False
        End If

        'Carrega as mascaras.
        If supAmbienteDesktop() Then
            Exit Sub
        End If

        txtcdLocalizacao.Mask = glbMascLocal

        Exit Sub

trata_erro:

        supSMsgBox(supRetornaErroTraduzido(Err(), True), vbCritical + vbOKOnly)

    End Sub

    Public Sub Form_Paint()

        Try

            ' The flag is cleared before the form is cleared, so the clear runs on the first paint
            ' only.
            If locPrimeiraVez Then
                locPrimeiraVez = False
                Call supLimpaForm(Form)
            End If

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err(), True), vbCritical + vbOKOnly)

        End Try

    End Sub

    Public Sub Form_Unload(ByRef Cancel As Short)

        Try

            ' Closes the recordset left open by txtcdLocalizacao_Leave. Cancel is never set, so
            ' unloading is never blocked here.
            If Not snpLocalizacao Is Nothing Then
                snpLocalizacao.Close()
            End If

            glfCentroCusto = Nothing
            glfCCLocalizacao = Nothing

        Catch ex As Exception

            supTrataErro(Err(), Nothing)

        End Try

    End Sub

    '
    ' Function gera ultimo numero reduzido
    '
    Private Function FunProcuraProximoCodigo() As Integer

        ' Returns the highest cdLocalReduzido over all rows and years plus 1, or 1 when MAX gives
        ' Null on an empty table. The result stays 0 when the query cannot be opened or an error
        ' is raised.
        Dim snpProximoCodigo As DAORecordset

        FunProcuraProximoCodigo = 0

        Try

            ' Acha o ultimo codigo reduzido +1
            If Not supCreateRecordset("SELECT MAX(cdLocalReduzido) AS PROXIMO FROM Localizacao", 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenDynaset, glbPlataforma, snpProximoCodigo) Then

                Exit Function

            End If

            ' Se encontrou codigo pega o proximo
            If Not IsNull(snpProximoCodigo("Proximo")) Then
                ' If the maximum is 41, the function returns 42.
                FunProcuraProximoCodigo = snpProximoCodigo("Proximo").Value + 1
            Else
                FunProcuraProximoCodigo = 1
            End If

            snpProximoCodigo.Close()

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err(), True), vbCritical + vbOKOnly)

        End Try

    End Function

    '
    ' mskDtAno_Leave: recupera a mascara do Centro de Custo
    '
    Public Sub mskDtAno_Leave()

        ' Reads the cost-center mask for the entered year and stores it with its ID in
        ' glfCentroCusto; the cost-center field handlers format and filter codes with that mask,
        ' so it follows the year chosen here.
        Dim fk_mascara As New clsCentroCustoMascara

        Try

            ' Caso o campo nao seja valido
            If Not supValidaCampo(mskDtAno) Then
                Exit Sub
            End If

            ' Caso esteja nulo
            If Not supCampoPreenchido(mskDtAno) Then
                Exit Sub
            End If

            glfCentroCusto.Mascara = fk_mascara.RetornaMascara(mskDtAno.Text)
            glfCentroCusto.FK_Centro_Custo_Mascara = fk_mascara.ID

            fk_mascara = Nothing

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err(), True), vbCritical + vbOKOnly)

        End Try

    End Sub

    ''' <summary>
    ''' Returns True when any Movimento row has the reduced code as its previous or its current
    ''' location. It returns False when none does, when the query cannot be opened, or on error.
    ''' </summary>
    Private Function PesquisaMovimento(ByVal parcdReduzido As Integer) As Boolean

        Dim slrs As DAORecordset
        Dim sSQL As String

        PesquisaMovimento = False

        Try

            sSQL = "SELECT cdLocalAnterior, cdLocalAtual FROM Movimento "
            sSQL = sSQL & " WHERE cdLocalAnterior = " & parcdReduzido
            sSQL = sSQL & " OR cdLocalAtual = " & parcdReduzido

            If Not supCreateRecordset(sSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenDynaset, glbPlataforma, slrs) Then
                Exit Function
            End If

            If slrs.EOF Then
                PesquisaMovimento = False
            Else
                PesquisaMovimento = True
            End If

            slrs.Close()

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err(), True), vbCritical + vbOKOnly)

        End Try

    End Function

    Private Function PesquisaRequisicao(ByVal pLocalizacao As String, ByVal pDtAno As String) As Boolean

        Dim slrs As DAORecordset
        Dim sSQL As String

        PesquisaRequisicao = False

        Try

            ' Matches this code and every code beginning with it, using the Jet LIKE wildcard *
            ' after the prefix. With per-year control, both the Localizacao row and the
            ' requisition date must fall in pDtAno; otherwise any year matches. The result is
            ' False when nothing matches, when the query cannot be opened, or on error.
            sSQL = "SELECT Localizacao.cdLocalizacao, Localizacao.dtAno"
            sSQL = sSQL & " FROM Localizacao, Requisicao "
            sSQL = sSQL & " WHERE Localizacao.cdLocalReduzido = Requisicao.cdLocalReduzido"

            If glbInControlaOrgaoAno Then
                sSQL = sSQL & " AND Localizacao.dtAno = YEAR(Requisicao.dtRequisicao)"
                sSQL = sSQL & " AND Localizacao.dtAno = " & Val(pDtAno)
            End If

            sSQL = sSQL & " AND Localizacao.cdLocalizacao LIKE '" & Replace(pLocalizacao, "'", "''") & "*'"

            If Not supCreateRecordset(sSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenDynaset, glbPlataforma, slrs) Then
                Exit Function
            End If

            If slrs.EOF Then
                PesquisaRequisicao = False
            Else
                PesquisaRequisicao = True
            End If

            slrs.Close()

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err(), True), vbCritical + vbOKOnly)

        End Try

    End Function

    ''' <summary>
    ''' This returns True when at least one other code starts with parLocal, in the chosen year
    ''' when per-year control is on, or in any year otherwise.
    ''' </summary>
    Private Function PesquisaSubItens(ByVal parLocal As String) As Boolean

        Dim slrs As DAORecordset
        Dim sSQL As String

        ' The result stays False when the count query cannot be opened or raises an error.
        PesquisaSubItens = False

        Try

            sSQL = "SELECT Count(cdLocalizacao) AS nrFilhos FROM Localizacao "
            sSQL = sSQL & " WHERE cdLocalizacao LIKE '" & Replace(Trim(parLocal), "'", "''") & "*'"

            If glbInControlaOrgaoAno Then
                sSQL = sSQL & " AND dtAno = " & Val(mskDtAno.Text)
            End If

            If Not supCreateRecordset(sSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenDynaset, glbPlataforma, slrs) Then
                Exit Function
            End If

            ' The LIKE prefix also matches parLocal itself, so a count of 1 means the code has no
            ' children and more than 1 means at least one other code starts with it. With per-year
            ' control on, only rows of the chosen year are counted; otherwise every year is.
            If slrs("nrFilhos").Value > 1 Then
                PesquisaSubItens = True
            Else
                PesquisaSubItens = False
            End If

            slrs.Close()

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err(), True), vbCritical + vbOKOnly)

        End Try

    End Function

    ' Evento: txtcdLocalizacao_KeyDown
    ' Objetivo: Para tratar o KeyDown da mascara "txtcdLocalizacao"
    '
    Public Sub txtcdLocalizacao_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short)

        ' KeyCode is ByRef, so setting it to 0 swallows the key; both Shift+Insert and Delete are
        ' blocked in the code field.
        Try

            ' Se foi pressionado SHIFT + INSERT
            If KeyCode = vbKeyInsert And Shift = vbShiftMask Then

                ' Cancela a tecla quando apertado SHIFT + INSERT
                KeyCode = 0
                SendKeys(VB6VariantMethods.Chr6(255), False)

            End If

            If KeyCode = vbKeyDelete Then

                ' Forca a nao mudar de campo quando apertado DELETE
                KeyCode = 0
                SendKeys(VB6VariantMethods.Chr6(255), False)

            End If

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err(), True), vbCritical + vbOKOnly)

        End Try

    End Sub

    '
    ' txtcdLocalizacao_KeyPress: verifica se o caracter eh uma letra ou um digito
    '
    Public Sub txtcdLocalizacao_KeyPress(ByRef KeyAscii As Short) ' txtcdLocalizacao KeyPress

        Try

            ' Keystrokes are filtered against the code mask glbMascLocal read in Form_Load.
            supDigitaMascara(txtcdLocalizacao, KeyAscii, glbMascLocal)

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err(), True), vbCritical + vbOKOnly)

        End Try

    End Sub

    ''' <summary>
    ''' Pads the code and checks it against the mask, then checks the parent and loads the row if it
    ''' exists. It locks code and year and enables Grava, so Grava and Exclui work on the code
    ''' checked here.
    ''' </summary>
    Public Sub txtcdLocalizacao_Leave()
        ' txtcdLocalizacao_Leave:

        Dim s As Short
        Dim sTexto As String
        Dim vCdLocalAtual As Short
        Dim sParametro As String

        Dim sCdLocalizacao As String

        sCdLocalizacao = ""

        Try

            ' Caso o codigo nao esteja preenchido
            If Not supValidaCampo(txtcdLocalizacao) Then
                Exit Sub
            End If

            ' Caso esteja nulo
            If Not supCampoPreenchido(txtcdLocalizacao) Then
                Exit Sub
            End If

            ' The code is padded with '0' first, so a partly typed code is filled out before the
            ' length and character checks.
            txtcdLocalizacao.Text = supCompletaMascara(txtcdLocalizacao.Text, glbMascLocal, "0")

            ' Verifica se o tamanho do codigo eh maior que o da mascara
            If VB6Methods.Len6(txtcdLocalizacao.Text) > VB6Methods.Len6(glbMascLocal) Then

                supSMsgBox("Código do Órgão Requisitante não corresponde à máscara!", vbExclamation + vbOKOnly)
                supVoltaCampo(txtcdLocalizacao)
                Exit Sub

            End If

            ' Verifica se 'e um numero
            For s = 1 To VB6Methods.Len6(txtcdLocalizacao.Text)

                sTexto = Mid(glbMascLocal, s, 1)

                Select Case sTexto

                    Case "#"

                        If InStr("0123456789", Mid(txtcdLocalizacao.Text, s, 1)) Then
                            'numero
                        Else

                            Exit For

                        End If

                    Case "X"

                        If InStr("0123456789ABCDEFGHIJKLMNOPQRSTUVWXYZ", Mid(txtcdLocalizacao.Text, s, 1)) Then
                        Else

                            Exit For

                        End If

                    Case "A"

                        If InStr("ABCDEFGHIJKLMNOPQRSTUVWXYZ", Mid(txtcdLocalizacao.Text, s, 1)) Then

                            'letra
                        Else

                            Exit For

                        End If

                    Case "."

                        If Mid(txtcdLocalizacao.Text, s, 1) = "." Then

                        Else

                            Exit For

                        End If

                End Select

            Next s

            ' Se o numero de digitos nao confere com o definido na mascara
            If s <= VB6Methods.Len6(txtcdLocalizacao.Text) Then

                ' After a full pass s is Len+1. With mask ##.## and text 01.0A the loop stops at s
                ' = 5 on the letter, and since 5 <= 5 the code is refused.
                supSMsgBox("Código de Órgão Requisitante não corresponde à máscara.", vbExclamation + vbOKOnly)
                supVoltaCampo(txtcdLocalizacao)
                Exit Sub

            End If

            ' Verifica se o codigo eh de primeiro nivel
            sCdLocalizacao = supDesceNivelMascara(supTiraMascara(txtcdLocalizacao.Text, vCdLocalAtual), glbMascLocal)

            ' The parent row is read with all columns so its inNatureza can be checked; this
            ' lookup always filters by year, unlike the one in Grava.
            glbSQL = "SELECT * FROM Localizacao "
            ' Seleciona o codigo do nivel superior para verificar
            ' se havera necessidade de trocar sua natureza.
            glbSQL = glbSQL & " WHERE Localizacao.cdLocalizacao = '" & Replace(Trim(sCdLocalizacao), "'", "''") & "'"

            glbSQL = glbSQL & " AND dtAno = " & Val(mskDtAno.Text)

            ' The variable is reused for both queries below, so a recordset left from a previous
            ' code is closed first.
            If Not snpLocalizacao Is Nothing Then
                snpLocalizacao.Close()
                snpLocalizacao = Nothing
            End If

            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenDynaset, glbPlataforma, snpLocalizacao) Then

                supVoltaCampo(txtcdLocalizacao)
                Exit Sub

            End If

            ' Verifica se eh um codigo de primeiro nivel
            If snpLocalizacao.RecordCount = 0 Then

                ' A missing parent is accepted only for a first-level code.
                If vCdLocalAtual > 1 Then

                    supSMsgBox("Nível superior não cadastrado.", vbExclamation + vbOKOnly)
                    supVoltaCampo(txtcdLocalizacao)
                    snpLocalizacao.Close()
                    Exit Sub

                End If

                ' Caso nao seja codigo do primeiro nivel
                ' verifica se o seu superior permite abaixo dele um codigo analitico
            ElseIf snpLocalizacao("inNatureza").Value = "A" Then

                ' Se ja existirem requisicoes para o nivel superior ele nao permite
                ' um movimento de troca de codigo
                If PesquisaRequisicao(snpLocalizacao("cdLocalizacao").Value, mskDtAno.Text) Then

                    ' Only a parent still marked 'A' is checked; Grava would turn it into 'S' to
                    ' hold this child, and it already carries requisitions.
                    supSMsgBox("Já existem requisições cadastradas para o nível superior.", vbExclamation + vbOKOnly)
                    supVoltaCampo(txtcdLocalizacao)
                    snpLocalizacao.Close()
                    Exit Sub
                End If

            End If

            ' Closed before reuse; the second query below leaves snpLocalizacao open for Exclui.
            snpLocalizacao.Close()

            ' Busca o Localização / Local de custo
            glbSQL = "SELECT LO.*, COALESCE(CCL.FK_CENTRO_CUSTO,0) as FK_CENTRO_CUSTO, COALESCE(CCL.ID, 0) AS ID_CC_LOCAL  "
            glbSQL = glbSQL & " FROM LOCALIZACAO AS LO "
            glbSQL = glbSQL & "   LEFT JOIN CENTRO_CUSTO_LOCALIZACAO AS CCL"
            glbSQL = glbSQL & "     ON LO.ID = CCL.FK_LOCALIZACAO"
            glbSQL = glbSQL & " WHERE LO.cdLocalizacao = '" & Replace(supTiraMascara(txtcdLocalizacao.Text, vCdLocalAtual), "'", "''") & "'"
            glbSQL = glbSQL & " AND LO.dtAno = " & Val(mskDtAno.Text)

            If Not supCreateRecordset(glbSQL, 512, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenDynaset, glbPlataforma, snpLocalizacao) Then
                supVoltaCampo(txtcdLocalizacao)
                Exit Sub
            End If

            'Carrega os campos caso o codigo ja esteja cadastrado.
            If Not snpLocalizacao.EOF Then

                ' Only an existing row fills the fields and keys. For a new code they stay as the
                ' clear routine left them, so ID_LOCALIZACAO remains 0 and Grava inserts.
                txtdsLocalizacao.Text = snpLocalizacao("dsLocalizacao").Value
                txtdsResponsavel.Text = Trim(snpLocalizacao("dsResponsavel").Value)
                txtSigla.Text = Trim(snpLocalizacao("sgLocalizacao").Value)

                ' Habilita botao para fazer exclusão do codigo
                sbbButtonBar.Buttons("Exclui").Enabled = True
                lblCodigoReduzido.Caption = VB6Methods.Str6(snpLocalizacao("cdLocalReduzido").Value)

                ' Torna visivel o label Reduzido e o codigo reduzido vinculado.
                lblReduzido.Visible = True
                lblCodigoReduzido.Visible = True

                ' These keys drive Grava: a non-zero ID means update, and the link IDs let the
                ' existing link be updated or removed.
                ID_LOCALIZACAO = snpLocalizacao("ID").Value

                FK_CENTRO_CUSTO = snpLocalizacao("FK_CENTRO_CUSTO").Value
                ID_CC_LOCAL = snpLocalizacao("ID_CC_LOCAL").Value

                If FK_CENTRO_CUSTO > 0 Then
                    ' The cost-center field is shown with the linked cost center's own mask, not
                    ' with the one read in mskDtAno_Leave.
                    If glfCentroCusto.Inicializa_por_ID(FK_CENTRO_CUSTO) Then
                        mskCdCentroCusto.Text = supEditaMascara(glfCentroCusto.Codigo, glfCentroCusto.Mascara)
                        mskCdCentroCusto.Description = glfCentroCusto.Descricao
                    End If

                    ' glfCCLocalizacao is loaded only when a link exists; otherwise it stays as
                    ' created by the clear routine.
                    glfCCLocalizacao.Inicializa_por_Localizacao(sParametro, ID_LOCALIZACAO)

                End If

            End If

            ' Grava is enabled for both new and existing codes, Exclui only for existing ones;
            ' code and year are locked so the loaded keys stay matched to the fields until the
            ' form is cleared.
            sbbButtonBar.Buttons("Grava").Enabled = True

            txtcdLocalizacao.Enabled = False
            lblReduzido.Enabled = False
            lblCodigoReduzido.Enabled = False
            mskDtAno.Enabled = False

            Call supVoltaCampo(txtdsLocalizacao)

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err(), True), vbCritical + vbOKOnly)

        End Try

    End Sub


    Public Sub txtdsLocalizacao_Leave()
        ' txtdsLocalizacao_Leave:

        Try

            ' Caso o codigo nao esteja preenchido
            If Not supValidaCampo(txtdsLocalizacao) Then
                Exit Sub
            End If

            ' Caso esteja nulo
            If Not supCampoPreenchido(txtdsLocalizacao) Then
                Exit Sub
            End If

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err(), True), vbCritical + vbOKOnly)

        End Try

    End Sub

    Public Sub txtdsResponsavel_Leave()
        ' txtdsResponsavel_Leave:

        Try

            ' Caso o codigo nao esteja preenchido
            If Not supValidaCampo(txtdsResponsavel) Then
                Exit Sub
            End If

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err(), True), vbCritical + vbOKOnly)

        End Try

    End Sub


    Public Sub txtSigla_Leave()
        ' txtSigla_Leave:

        Try

            ' Caso o codigo nao esteja preenchido
            If Not supValidaCampo(txtSigla) Then
                Exit Sub
            End If

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err(), True), vbCritical + vbOKOnly)

        End Try

    End Sub

    Public Sub mskCdCentroCusto_ButtonClick()

        Try

            ' The lookup is filtered by year through glfCentroCusto, and the pick is shown with
            ' the cost-center mask read in mskDtAno_Leave.
            glfCentroCusto.ConsultaTabela(mskDtAno.Text)

            If glbItemSelect <> "" Then

                mskCdCentroCusto.Text = supEditaMascara(glbItemSelect, glfCentroCusto.Mascara)
                SendKeys("{TAB}", False)

            End If

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err(), True), vbCritical + vbOKOnly)

        End Try

    End Sub

    Public Sub mskCdCentroCusto_Leave()
        ' mskCdCentroCusto_Leave:

        Try

            ' Caso o codigo nao esteja preenchido
            If Not supValidaCampo(mskCdCentroCusto) Then Exit Sub

            ' FK_CENTRO_CUSTO is set only for an existing cost center of the chosen year that is
            ' not 'S'. An emptied field sets it to 0, so Grava removes the link. On a refusal it
            ' keeps its earlier value and focus returns to the field.
            If mskCdCentroCusto.Text <> "" Then
                mskCdCentroCusto.Text = supEditaMascara(mskCdCentroCusto.Text, glfCentroCusto.Mascara)

                ' A False return only sends focus back, with no message; an empty result is
                ' reported below as not registered.
                If glfCentroCusto.Inicializa(mskDtAno.Text, mskCdCentroCusto.Text) Then

                    If Not glfCentroCusto.EOF() Then

                        If glfCentroCusto.Natureza = "S" Then
                            mskCdCentroCusto.Description = ""
                            supSMsgBox("Não é possível vincular um Centro de Custo sintético.", vbExclamation + vbOKOnly)
                            supVoltaCampo(mskCdCentroCusto)
                            Exit Sub
                        End If

                        mskCdCentroCusto.Description = glfCentroCusto.Descricao
                        FK_CENTRO_CUSTO = glfCentroCusto.ID
                    Else
                        mskCdCentroCusto.Description = ""
                        supSMsgBox("Centro de Custo não cadastrado.", vbExclamation + vbOKOnly)
                        supVoltaCampo(mskCdCentroCusto)
                        Exit Sub
                    End If
                Else
                    supVoltaCampo(mskCdCentroCusto)
                    Exit Sub
                End If
            Else
                FK_CENTRO_CUSTO = 0
            End If

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err(), True), vbCritical + vbOKOnly)

        End Try

    End Sub

    '
    ' mskCdCentroCusto_KeyPress: verifica se o caracter eh um algarismo
    '
    Public Sub mskCdCentroCusto_KeyPress(ByRef keyAscii As Short)

        Try

            ' Keys are filtered against the cost-center mask kept in glfCentroCusto.
            supDigitaMascara(mskCdCentroCusto, keyAscii, glfCentroCusto.Mascara)

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err(), True), vbCritical + vbOKOnly)

        End Try

    End Sub

    Public Sub mskCdCentroCusto_KeyDown(ByRef keyCode As Short, ByRef shift As Short)

        ' Same key blocking as in the code field: Shift+Insert and Delete are swallowed by zeroing
        ' the ByRef keyCode.
        Try

            ' Se foi pressionado SHIFT + INSERT
            If keyCode = vbKeyInsert And shift = vbShiftMask Then

                ' Cancela a tecla quando apertado SHIFT + INSERT
                keyCode = 0
                SendKeys(VB6VariantMethods.Chr6(255), False)

            End If

            If keyCode = vbKeyDelete Then

                ' Forca a nao mudar de campo quando apertado DELETE
                keyCode = 0
                SendKeys(VB6VariantMethods.Chr6(255), False)

            End If

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err(), True), vbCritical + vbOKOnly)

        End Try

    End Sub

    Public Sub New(ByVal parForm As SUControls.ISUForm)
        ' The form interface goes to the SUControlador base class; the handlers refer to it as
        ' Form.
        MyBase.New(parForm)

    End Sub

    ''' <summary>
    ''' The controls are set from outside as interface properties; the handlers here only read them
    ''' and never assign them.
    ''' </summary>
    Public Property txtcdLocalizacao As SUControls.ISUMask

    Public Property txtdsLocalizacao As SUControls.ISUMask
    Public Property txtdsResponsavel As SUControls.ISUMask
    Public Property txtSigla As SUControls.ISUMask
    Public Property sbbButtonBar As SUControls.ISUButtonBar

    Public Property mskDtAno As SUControls.ISUMask
    Public Property lblCodigoReduzido As SUControls.ISULabel
    Public Property mskCdCentroCusto As SUControls.ISUMask
    Public Property lblReduzido As SUControls.ISULabel

End Class
