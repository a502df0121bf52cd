' Edits the PERMISSAOALMOXARIFADO rows of one user, each pairing a warehouse code with a
' one-letter S/N flag. Leaving the user field checks that the user exists and loads that user's
' stored rows into the glfAlmoxarife container. Leaving the warehouse field looks up its
' description, its stored flag and the caption of its linked UNIDADEGESTORA. Leaving the check box
' then appends the entered warehouse to the container. The grid holds no data of its own: it reads
' every cell from the container through trgAlmoxarife_Fetch, so each change to the container is
' followed by resetting Rows to Count and refreshing. Saving deletes all stored rows for the user
' and reinserts the container contents in one transaction, so the user must be entered before any
' warehouse.
Imports SULibrary
Imports SUControls
Imports [AS].Comum
Imports [AS].Comum.modXLIB
Imports VBLibrary
Imports VisualBasic6_Support

Partial Public Class clrPermissaoAcesso
    Inherits SULibrary.SUControlador
#Region " Tipos "
    ''' <summary>
    ''' Grid column numbers start at 1; trgAlmoxarife_Fetch uses them to pick the container field
    ''' for each cell.
    ''' </summary>
    Public Enum enuColunas As Integer
        Codigo = 1
        Descricao = 2
        Almoxarife = 3
    End Enum
#End Region
#Region " Variáveis "
    ''' <summary>
    ''' In-memory list of the current user's warehouse rows. It is replaced by Limpa and by every
    ''' user lookup, read by the grid, edited by the Click, Leave and RowDelete handlers, and
    ''' written back in full by Grava.
    ''' </summary>
    Dim glfAlmoxarife As clsContainer
    ''' <summary>
    ''' Makes Form_Paint clear the form on the first paint only.
    ''' </summary>
    Dim locPrimeiraVez As Boolean = True

#End Region

    Public Sub New(parForm As ISUForm)
        MyBase.New(parForm)
    End Sub

#Region " Eventos de Objetos da Forma "


    ''' <summary>
    ''' Finds the entered warehouse code by walking the container from its first row and sets that
    ''' row's flag text from the check box. If the code is not in the list, no row changes, but the
    ''' grid is still redrawn.
    ''' </summary>
    Public Sub chkUsuarioAlmoxarife_Click()
        On Error GoTo trata_erro

        glfAlmoxarife.MoveFirst()
        For locContador = 1 To glfAlmoxarife.Count
            If glfAlmoxarife.FieldByName("cdAlmoxarifado").AsString = mskcdAlmoxarifado.Text Then
                If chkUsuarioAlmoxarife.Value = 1 Then
                    glfAlmoxarife.FieldByName("INALMOXARIFE").AsString = "Sim"
                Else
                    glfAlmoxarife.FieldByName("INALMOXARIFE").AsString = "Não"
                End If
                ' A match leaves the loop here, and the grid reset below runs in every case.
                Exit For
            End If
            glfAlmoxarife.MoveNext()
        Next

        ' Rows is set to zero and then back to the container count, with a refresh each time, so
        ' the grid fetches its cells again and shows the changed flag.
        trgAlmoxarife.Rows = 0
        trgAlmoxarife.Refresh(0)

        trgAlmoxarife.Rows = glfAlmoxarife.Count
        trgAlmoxarife.Refresh(0)
        Exit Sub

trata_erro:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
    End Sub

    ''' <summary>
    ''' Adds the entered warehouse to the list when focus leaves the check box. The mask Description
    ''' is filled only by a successful mskcdAlmoxarifado_Leave lookup or by a grid double-click, so
    ''' an empty Description sends focus back to the warehouse field.
    ''' </summary>
    Public Sub chkUsuarioAlmoxarife_Leave()
        Dim rs As DAORecordset

        On Error GoTo trata_erro

        If String.IsNullOrEmpty(mskcdAlmoxarifado.Description) Then
            supVoltaCampo(mskcdAlmoxarifado)
            Exit Sub
        End If

        ' Looks for a stored grant for this user and warehouse; Val turns non-numeric text into 0.
        If Not supCreateRecordset("SELECT * FROM PERMISSAOALMOXARIFADO" & _
                                " WHERE cdUsuario = " & Val(mskcdUsuario.Text) & _
                                " AND cdAlmoxarifado = " & Val(mskcdAlmoxarifado.Text), 0, _
                               glbDatabase, glbDataBaseODBC, TipoRecordset.Snapshot, _
                                glbPlataforma, rs) Then

            rs.Close()
            Exit Sub
        End If


        ' A warehouse is added when it is not already in the list, even if a stored grant exists.
        ' Locate also keeps duplicate codes out of the list.
        If rs.EOF OrElse Not glfAlmoxarife.Locate("cdAlmoxarifado", mskcdAlmoxarifado.Text) Then
            ' Stores the full word, but Grava saves only its first letter, so "Sim" becomes 'S'
            ' and "Não" becomes 'N'.
            If chkUsuarioAlmoxarife.Value = 1 Then
                locAlmoxarife = "Sim"
            Else
                locAlmoxarife = "Não"
            End If

            If Not glfAlmoxarife.Locate("cdAlmoxarifado", mskcdAlmoxarifado.Text) Then
                glfAlmoxarife.Insert()
                glfAlmoxarife.FieldByName("cdUsuario").AsString = mskcdUsuario.Text
                glfAlmoxarife.FieldByName("cdAlmoxarifado").AsString = mskcdAlmoxarifado.Text
                glfAlmoxarife.FieldByName("INALMOXARIFE").AsString = locAlmoxarife
                ' The description comes from the mask, as set by the warehouse lookup.
                glfAlmoxarife.FieldByName("dsAlmoxarifado").AsString = mskcdAlmoxarifado.Description
                trgAlmoxarife.Rows = glfAlmoxarife.Count
                trgAlmoxarife.Refresh(0)
            End If
        End If
        rs.Close()

        ' Clears the warehouse entry and the check box, then returns focus to the warehouse field
        ' for the next entry.
        mskcdAlmoxarifado.Clear()
        chkUsuarioAlmoxarife.Checked = False
        supVoltaCampo(mskcdAlmoxarifado)

        Exit Sub

trata_erro:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

    End Sub

    ''' <summary>
    ''' Fills the global lookup parameters read by supConsultaTabela2 and passes an explicit ordered
    ''' SQL, which is why the table name is left empty. A selected code is written to the mask, and
    ''' the TAB moves focus on, so mskcdAlmoxarifado_Leave validates it.
    ''' </summary>
    Public Sub mskcdAlmoxarifado_ButtonClick()

        On Error GoTo trata_erro

        glbTituloConsulta = "Almoxarifado"
        glbNomeTabela = ""
        glbCampo = "cdAlmoxarifado dsAlmoxarifado"
        glbNomeColunas = "[Código] [Descrição]"
        glbTamanhoColunas = ""
        glbRetorno = "cdAlmoxarifado"

        glbSQL = "SELECT * FROM Almoxarifado "
        glbSQL += " ORDER BY dsAlmoxarifado "
        ' The connect string stays empty for the Outra platform; every other platform uses the
        ' ODBC connection's string.
        If (glbPlataforma = TipoPlataformaDB.Outra) Then
            glbConnect = ""
        Else
            glbConnect = glbDataBaseODBC.Connect
        End If
        supConsultaTabela2("", glbSQL, 0, Nothing)
        If glbItemSelect <> "" Then
            mskcdAlmoxarifado.Text = glbItemSelect
            SendKeys("{TAB}", False)
        End If
        Exit Sub

trata_erro:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

    End Sub

    ''' <summary>
    ''' Entering the warehouse field first checks that the user code is filled.
    ''' </summary>
    Public Sub mskcdAlmoxarifado_Enter()

        supCampoPreenchido(mskcdUsuario)

    End Sub

    ''' <summary>
    ''' Opens the user lookup by table name with no SQL, then puts the chosen code in the mask and
    ''' tabs on so mskcdUsuario_Leave validates it. glbItemSelect is reset afterwards, so a later
    ''' lookup does not reuse this selection.
    ''' </summary>
    Public Sub mskcdUsuario_ButtonClick()

        On Error GoTo trata_erro

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass

        glbTituloConsulta = "Usuários"
        glbNomeTabela = "Usuario"
        glbCampo = "CdUsuario NmUsuario"
        glbRetorno = "CdUsuario"
        glbSQL = ""
        glbNomeColunas = "[Código] [Nome]"

        If (glbPlataforma = TipoPlataformaDB.Outra) Then
            glbConnect = ""
        Else
            glbConnect = glbDataBaseODBC.Connect
        End If

        supConsultaTabela("", Nothing)

        If (glbItemSelect <> "") Then
            mskcdUsuario.Text = glbItemSelect
            SendKeys("{TAB}", False)
            glbItemSelect = VB6VariantMethods.Null6
        End If

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Exit Sub
trata_erro:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

    End Sub

    ''' <summary>
    ''' Saves in this order: write permission, filled user code and menu authorization, then one
    ''' transaction. Any failed statement or log entry rolls the whole transaction back and jumps to
    ''' fim, which clears the form as a successful save does.
    ''' </summary>
    Public Sub sbbButtonBar_Grava()

        Dim SQL As String

        If Not supPermiteGravacao(Form, False, True) Then Exit Sub
        ' Verifica se o conteúdo do primeiro campo indexador foi preenchido
        If Not supCampoPreenchido(mskcdUsuario) Then Exit Sub

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass
        If Not supVerificaAutorizacao(sbbButtonBar.Menu, "Grava") Then
            Exit Sub
        End If
        On Error GoTo trata_erro
        supBeginTrans()
        ' Delete-then-insert makes the container the complete list, so rows removed from the grid
        ' disappear from the table. Example: user 12 with warehouses 3 (Sim) and 7 (Não) gives
        ' DELETE for user 12, then INSERT (12, 3, 'S') and INSERT (12, 7, 'N').
        SQL = "DELETE FROM PERMISSAOALMOXARIFADO WHERE cdUsuario = " & Val(mskcdUsuario.Text)
        If Not supCreateRecordset(SQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.Inserir, glbPlataforma) Then
            supRollback()
            GoTo fim
        End If

        glfAlmoxarife.MoveFirst()
        For locContador = 1 To glfAlmoxarife.Count

            SQL = "INSERT INTO PERMISSAOALMOXARIFADO ("
            SQL += "CdUsuario, "
            SQL += "cdAlmoxarifado, "
            SQL += "inAlmoxarife)"

            SQL += "VALUES ("
            SQL += CStr(Val(mskcdUsuario.Text))  'CdUsuario
            SQL += ", " & Val(glfAlmoxarife.FieldByName("cdAlmoxarifado").AsString) 'cdAlmoxarifado
            ' Only the first letter of the flag text is stored, passed to fugAjustaCampoSQL as a
            ' string value.
            SQL += ", " & fugAjustaCampoSQL(Mid(glfAlmoxarife.FieldByName("INALMOXARIFE").AsString, 1, 1), enuContainerDataType.ctvtString, False)
            SQL += ")"
            If Not supCreateRecordset(SQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.Inserir, glbPlataforma) Then
                supRollback()
                GoTo fim
            End If

            ' Each inserted row is logged; a failed log entry undoes the whole save.
            If Not supLogAtualizacao(mdiPrincipal.mnuPermissaoAcesso, "INC PermissaoAcesso - Usuario:" & mskcdUsuario.Text & "; Almoxarifado:" & glfAlmoxarife.FieldByName("cdAlmoxarifado").AsString & "; Almoxarife:" & glfAlmoxarife.FieldByName("INALMOXARIFE").AsString) Then
                supRollback()
                GoTo fim
            End If

            glfAlmoxarife.MoveNext()
        Next
        supCommitTrans()
fim:
        supLimpaForm(Form)

        Exit Sub

trata_erro:
        ' supVerificaErro code 1 retries the failing statement, code 2 clears the form, and any
        ' other error shows a message, rolls back and continues at fim.
        Select Case supVerificaErro(Err)

            Case 1 'Erro entre redes corrigido pela rotina Lock
                Resume

            Case 2

                supLimpaForm(Form)

            Case Else
                supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
                supRollback()
                Resume fim
        End Select
    End Sub

    ''' <summary>
    ''' Resets every entry control and replaces the container with a new, empty one that has no
    ''' fields until a user is loaded.
    ''' </summary>
    Public Sub sbbButtonBar_Limpa()

        On Error GoTo trata_erro

        lblnmUnidadeGestora.Caption = ""
        mskcdUsuario.Clear()
        mskcdAlmoxarifado.Clear()
        chkUsuarioAlmoxarife.Value = 0
        glfAlmoxarife = New clsContainer
        trgAlmoxarife.Rows = 0
        trgAlmoxarife.Refresh(0)
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        supVoltaCampo(mskcdUsuario)
        Exit Sub

trata_erro:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

    End Sub

    ''' <summary>
    ''' Centres the form, makes its labels transparent, sets its help and applies the button
    ''' permissions.
    ''' </summary>
    Public Sub Form_Load()

        On Error GoTo trata_erro

        supCentralizaForm(Form)
        supTornaLabelTransparente(Form)
        funMudaHelp(Form)
        supAtribuiPermissaoBotoes(Form)
        Exit Sub

trata_erro:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

    End Sub

    ''' <summary>
    ''' Clears the form once, on the first paint only.
    ''' </summary>
    Public Sub Form_Paint()

        On Error GoTo trata_erro

        If locPrimeiraVez Then
            locPrimeiraVez = False
            supLimpaForm(Form)
        End If
        Exit Sub

trata_erro:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

    End Sub

    ''' <summary>
    ''' Validates the warehouse code and, when the user code is filled, loads its description, the
    ''' user's stored flag and the linked unit caption. It returns early when focus has moved to the
    ''' button bar, so the bar's actions run without this lookup.
    ''' </summary>
    Public Sub mskcdAlmoxarifado_Leave()

        Dim rs As DAORecordset
        Dim sql As New System.Text.StringBuilder

        On Error GoTo trata_erro

        If Not supValidaCampo(mskcdAlmoxarifado) Then Exit Sub
        If Me.Form.ActiveControl6 Is sbbButtonBar Then Exit Sub

        If Not supCampoPreenchido(mskcdAlmoxarifado) Then Exit Sub

        ' Verifica se o conteúdo do primeiro campo indexador foi preenchido
        If Not supCampoPreenchido(mskcdUsuario) Then Exit Sub

        sql.Clear()
        sql.AppendLine("SELECT A.dsAlmoxarifado")
        sql.AppendLine("     , PA.inAlmoxarife")
        sql.AppendLine("  FROM ALMOXARIFADO A")
        ' The LEFT JOIN returns the warehouse even when the user has no stored row for it, so EOF
        ' here means the code is not in ALMOXARIFADO.
        sql.AppendLine("  LEFT JOIN PERMISSAOALMOXARIFADO PA")
        sql.AppendLine("    ON PA.cdAlmoxarifado = A.cdAlmoxarifado")
        sql.AppendLine("   AND PA.cdUsuario = {0}", Val(mskcdUsuario.Text))
        sql.AppendLine(" WHERE A.cdAlmoxarifado = {0}", Val(mskcdAlmoxarifado.Text))

        If Not supConsultaSQL(sql.ToString(), 0, glbDataBaseODBC, rs) Then

            rs.Close()
            Exit Sub

        End If

        If Not rs.EOF Then
            mskcdAlmoxarifado.Description = rs("dsAlmoxarifado").Value
            ' The check box is ticked only when the stored flag is "S".
            chkUsuarioAlmoxarife.Checked = rs("inAlmoxarife").Value = "S"
        Else
            supSMsgBox("Almoxarifado não cadastrado.", vbExclamation)
            supVoltaCampo(mskcdAlmoxarifado)
            rs.Close()
            Exit Sub
        End If

        rs.Close()
        sql.Clear()

        ' Left-pads the unit code to four digits; for example, 25 becomes '0025'.
        sql.AppendLine(" SELECT RIGHT ('0000' + Cast ( UG.cdunidadegestora AS VARCHAR ( 4 ) ), 4) AS cdUnidadeGestora")
        sql.AppendLine("      , UG.dsUnidadeGestora")
        sql.AppendLine("   FROM UNIDADEGESTORAxALMOXARIFADO UGA")
        sql.AppendLine("  INNER JOIN UNIDADEGESTORA UG")
        sql.AppendLine("     ON UG.cdUnidadeGestora = UGA.cdUnidadeGestora")
        sql.AppendLine("  WHERE UGA.cdAlmoxarifado = {0}", Val(mskcdAlmoxarifado.Text))
        ' Rows come in ascending DTVIGENCIA order, and the caption is built from the first row.
        sql.AppendLine("  ORDER BY UGA.DTVIGENCIA")

        If Not supCreateRecordset(sql.ToString(), 0, glbDatabase, glbDataBaseODBC, TipoRecordset.Snapshot, glbPlataforma, rs) Then

            rs.Close()
            Exit Sub

        End If

        ' With no linked unit the caption is cleared.
        If Not rs.EOF Then
            lblnmUnidadeGestora.Caption = rs("cdUnidadeGestora").Value & " - " & rs("dsUnidadeGestora").Value
        Else
            lblnmUnidadeGestora.Caption = ""
        End If

        rs.Close()

        Exit Sub

trata_erro:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

    End Sub

    ''' <summary>
    ''' Checks that the user exists and shows the name, then rebuilds the container from that user's
    ''' stored rows joined to ALMOXARIFADO for their descriptions. Focus returns to the user field
    ''' when a query fails.
    ''' </summary>
    Public Sub mskcdUsuario_Leave()
        Dim rs As DAORecordset, rsPermissaoAlmoxarifado As DAORecordset

        On Error GoTo trata_erro

        If Not supValidaCampo(mskcdUsuario) Then Exit Sub
        If Not supCampoPreenchido(mskcdUsuario) Then Exit Sub
        If Form.ActiveControl6 Is sbbButtonBar Then Exit Sub
        If Not supCreateRecordset("SELECT nmUsuario FROM Usuario" & _
                               " WHERE cdUsuario = " & Val(mskcdUsuario.Text), 0, _
                               glbDatabase, glbDataBaseODBC, TipoRecordset.Snapshot, _
                               glbPlataforma, rs) Then

            supVoltaCampo(mskcdUsuario)
            Exit Sub
        End If
        If rs.EOF Then
            supSMsgBox("Usuário não cadastrado.", vbExclamation)
            supVoltaCampo(mskcdUsuario)
            rs.Close()
            Exit Sub
        End If

        mskcdUsuario.Description = rs("nmUsuario").Value
        rs.Close()

        If Not supCreateRecordset("SELECT PER.CDUSUARIO, PER.CDALMOXARIFADO, " & _
                                     "PER.INALMOXARIFE, ALM.DSALMOXARIFADO " & _
                                " FROM PERMISSAOALMOXARIFADO PER INNER JOIN ALMOXARIFADO ALM " & _
                                  "   ON PER.CDALMOXARIFADO = ALM.CDALMOXARIFADO" & _
                                " WHERE PER.CDUSUARIO = " & Val(mskcdUsuario.Text) & _
                                " ORDER BY PER.CDALMOXARIFADO ", 0, glbDatabase, glbDataBaseODBC, TipoRecordset.Snapshot, glbPlataforma, rsPermissaoAlmoxarifado) Then
            supVoltaCampo(mskcdUsuario)
            Exit Sub
        End If

        ' When the user has no stored rows, an empty container is built with the same four fields
        ' the join returns, so later Insert and FieldByName calls work in both cases.
        If (Not rsPermissaoAlmoxarifado.EOF) Then
            glfAlmoxarife = New clsContainer
            glfAlmoxarife.LoadFromRecordset(rsPermissaoAlmoxarifado, False)
            trgAlmoxarife.Rows = glfAlmoxarife.Count
            trgAlmoxarife.Refresh(0)

            rsPermissaoAlmoxarifado.MoveFirst()
            Do While Not rsPermissaoAlmoxarifado.EOF
                If rsPermissaoAlmoxarifado("inAlmoxarife").Value = "N" Then
                    locAlmoxarife = "Não"
                Else
                    locAlmoxarife = "Sim"
                End If
                rsPermissaoAlmoxarifado.MoveNext()
            Loop
        Else
            glfAlmoxarife = New clsContainer
            glfAlmoxarife.AddField("CDUSUARIO", enuContainerDataType.ctvtString)
            glfAlmoxarife.AddField("CDALMOXARIFADO", enuContainerDataType.ctvtString)
            glfAlmoxarife.AddField("INALMOXARIFE", enuContainerDataType.ctvtString)
            glfAlmoxarife.AddField("DSALMOXARIFADO", enuContainerDataType.ctvtString)
            trgAlmoxarife.Rows = glfAlmoxarife.Count
            trgAlmoxarife.Refresh(0)
        End If
        rsPermissaoAlmoxarifado.Close()
        Exit Sub

trata_erro:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

    End Sub
#End Region
#Region " Eventos de Objetos Customizados do SULibrary "

#End Region
#Region " Eventos de Objetos SUGrid "

    ''' <summary>
    ''' The grid calls this for each cell it shows. It moves the container to Row and returns the
    ''' column's text. The flag column shows "Não" only when the first letter is N; any other value,
    ''' including empty, shows "Sim".
    ''' </summary>
    Public Sub trgAlmoxarife_Fetch(ByRef Row As Integer, ByRef Col As Short, ByRef Value As String) Handles trgAlmoxarife.Fetch

        On Error GoTo trata_erro
        glfAlmoxarife.Index = Row
        Select Case Col
            Case enuColunas.Codigo
                Value = glfAlmoxarife.FieldByName("cdAlmoxarifado").AsString
            Case enuColunas.Descricao
                Value = glfAlmoxarife.FieldByName("dsAlmoxarifado").AsString
            Case enuColunas.Almoxarife
                If Mid(glfAlmoxarife.FieldByName("inAlmoxarife").AsString, 1, 1) = "N" Then
                    Value = "Não"
                Else
                    Value = "Sim"
                End If

        End Select
        Exit Sub

trata_erro:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

    End Sub

    ''' <summary>
    ''' Copies the clicked row back into the entry fields. Because that code is already in the list,
    ''' leaving the check box will not add it again, and clicking the check box updates the row's
    ''' flag.
    ''' </summary>
    Public Sub trgAlmoxarife_DblClick()

        On Error GoTo trata_erro

        glfAlmoxarife.Index = trgAlmoxarife.RowIndex
        mskcdAlmoxarifado.Text = glfAlmoxarife.FieldByName("cdAlmoxarifado").AsString
        mskcdAlmoxarifado.Description = glfAlmoxarife.FieldByName("dsAlmoxarifado").AsString

        ' The check box is ticked only for a leading "S".
        If Mid(glfAlmoxarife.FieldByName("INALMOXARIFE").AsString, 1, 1) = "S" Then
            chkUsuarioAlmoxarife.Value = 1
        Else
            chkUsuarioAlmoxarife.Value = 0
        End If

        Exit Sub

trata_erro:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

    End Sub

    ''' <summary>
    ''' Removes the container row at Row and resizes the grid. Since Grava rewrites the whole list,
    ''' the grant is removed from the table on the next save.
    ''' </summary>
    Public Sub trgAlmoxarife_RowDelete(Row As Integer)
        On Error GoTo trata_erro

        glfAlmoxarife.Index = Row
        glfAlmoxarife.Delete()
        trgAlmoxarife.Rows = glfAlmoxarife.Count
        trgAlmoxarife.Refresh(0)

        Exit Sub

trata_erro:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

    End Sub

#End Region

End Class
