' Lets the user pick one lookup table from a fixed list and shows its rows in a grid. Form_Load
' fills cmbTabelas with display names, each carrying a numeric ItemData key from 0 to 16. On its
' first run, Form_Paint selects the entry whose key equals the form's Tag, shows or hides the unit
' and year frames, and sets the caption and help context. sbbButtonBar_Consulta switches twice on
' that key, first to shape the grid columns and then to build the SELECT, its ORDER BY and the
' column-to-field bindings, before passing the query to funDataGridRefresh. sbbButtonBar_Limpa
' re-enables the controls the query locked and marks the form with "#LIMPAR#", which
' cmbTabelas_Enter reads; trgConsulta_FetchUnBound formats the masked code column for keys 3, 5,
' 15 and 16.
Option Explicit On

Imports SULibrary.SUControlador
Imports SULibrary.modSULIB
Imports SULibrary.modSUSQL
Imports SULibrary.SUTrava
Imports [AS].Comum.modXLIB
Imports CM.Comum.modXCMSQL
Imports CM.Comum.modCMUG
Imports VBLibrary.VG
Imports VBLibrary.VBRUN
Imports VBLibrary.GlobalsModule
Imports VBLibrary.VariaveisCompListagem

''' <summary>
''' Every table-specific decision (columns, SQL, sort, help, masking, visible frames) branches on
''' the ItemData key of the selected combo entry, never on its position, so reordering the combo
''' entries is harmless but changing a key means updating every Select Case that uses it.
''' </summary>
Public Class clrConsultaTabelas
    Inherits SULibrary.SUControlador

    ''' <summary>
    ''' Each entry's ItemData holds the table key that drives the query; its Tag is set to "Drop
    ''' Down" by cmbTabelas_DropDown and cleared by cmbTabelas_Enter, which lets the Enter handler
    ''' avoid opening the list twice.
    ''' </summary>
    Public WithEvents cmbTabelas As SUControls.ISUComboBox
    ''' <summary>
    ''' Result grid; its column count, types, widths, headers and field bindings are rebuilt by each
    ''' query, and sbbButtonBar_Limpa sets Columns to 0 so nothing of the previous table's layout
    ''' survives.
    ''' </summary>
    Public WithEvents trgConsulta As SUControls.ISUGrid
    ''' <summary>
    ''' Unit code used only by the Almoxarifado query (key 0); it is required there, checked against
    ''' the user's permissions on leaving, and its Description is filled from the unit lookup.
    ''' </summary>
    Public WithEvents mskUnidadeGestora As SUControls.ISUMask
    Public WithEvents sbbButtonBar As SUControls.ISUButtonBar
    ''' <summary>
    ''' Year used to filter the Localizacao query (key 5) when glbInControlaOrgaoAno is set; Limpa
    ''' resets it to glbdtAnoCorrente.
    ''' </summary>
    Public WithEvents mskDtAno As SUControls.ISUMask
    ''' <summary>
    ''' Frame around the year field, visible only for key 5 when glbInControlaOrgaoAno is set.
    ''' </summary>
    Public WithEvents picAno As SUControls.ISUPictureBox
    ''' <summary>
    ''' Frame around the unit field, visible only when the form opens with key 0.
    ''' </summary>
    Public WithEvents picUnidadeGestora As SUControls.ISUFrame
    Public WithEvents lblClassificar As SUControls.ISULabel
    Public WithEvents PicPercentual As SUControls.ISUPictureBox
    Public WithEvents lbltabela As SUControls.ISULabel
    ''' <summary>
    ''' Option pair for the sort order: chkClassificacao0 (the default after Limpa) orders by code,
    ''' chkClassificacao1 orders by description or name.
    ''' </summary>
    Public WithEvents chkClassificacao0 As SUControls.ISUOptionButton
    Public WithEvents chkClassificacao1 As SUControls.ISUOptionButton

    ''' <summary>
    ''' First-paint flag: Form_Load sets it to True (stored as -1 in this Int16) and Form_Paint sets
    ''' it to 0 after doing its one-time setup, so later paints skip that setup.
    ''' </summary>
    Public Property locPrimeiraVez As Int16
    ''' <summary>
    ''' Help topic for the selected table, set by MudaHelp before funMudaHelp is called; 0 when no
    ''' table is selected.
    ''' </summary>
    Public Property formHelpContextID As Int32

    ''' <summary>
    ''' Passes the hosting form to the base controller, which exposes it as Me.Form for the handlers
    ''' below.
    ''' </summary>
    Public Sub New(ByVal parForm As SUControls.ISUForm)
        MyBase.New(parForm)
    End Sub

#Region "Eventos do Controle"
    ''' <summary>
    ''' Marks the combo as already dropped so the next cmbTabelas_Enter does not send another F4 to
    ''' open it.
    ''' </summary>
    Public Sub cmbTabelas_DropDown()
        Try
            ' Any non-empty text works here; cmbTabelas_Enter only checks whether the Tag is
            ' empty.
            cmbTabelas.Tag = "Drop Down"
        Catch e As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbSMsgBoxCritical)
        End Try
    End Sub

    ''' <summary>
    ''' After a clear, opens the table list automatically when the combo receives focus, unless the
    ''' user already dropped it.
    ''' </summary>
    Public Sub cmbTabelas_Enter()
        Try
            ' The form Tag holds "#LIMPAR#" only after sbbButtonBar_Limpa has run; before that it
            ' still holds the numeric table key read by Form_Paint.
            If Me.Form.Tag = "#LIMPAR#" Then
                ' An empty Tag means the list was not dropped since the last Enter; "Drop Down"
                ' (set by the DropDown handler) suppresses the extra F4.
                If cmbTabelas.Tag = "" Then
                    ' F4 opens the combo's list, as if the user pressed the key.
                    modRotinas.SendKeys("{F4}", True)
                End If
                ' Resetting the Tag here means each later Enter opens the list again, as long as
                ' the form Tag still reads "#LIMPAR#".
                cmbTabelas.Tag = ""
            End If
        Catch e As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbSMsgBoxCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Runs the shared field validation when focus leaves the table combo; its result is not used
    ''' here.
    ''' </summary>
    Public Sub cmbTabelas_Leave()
        Try
            supValidaCampo(cmbTabelas)

        Catch e As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbSMsgBoxCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Validates the unit field in three stages and returns focus to it on failure: generic
    ''' validation, a non-empty check, then the user's permission for the unit.
    ''' </summary>
    Public Sub mskUnidadeGestora_Leave()
        Try

            ' The remaining checks run only if the generic validation passes; otherwise this
            ' handler leaves focus as supValidaCampo left it.
            If supValidaCampo(mskUnidadeGestora) Then
                ' The Almoxarifado query cannot run without a unit, so an empty field is rejected
                ' here as well as in sbbButtonBar_Consulta.
                If String.IsNullOrEmpty(mskUnidadeGestora.Text) Then
                    supSMsgBox("Este campo tem conteúdo obrigatório.", vbSMsgBoxExclamation)
                    supVoltaCampo(mskUnidadeGestora)
                Else
                    ' Checks glbCdUsuario against the trimmed unit code; True as the third
                    ' argument is passed through unchanged, and a False result keeps focus in the
                    ' field.
                    If fugValidaPermissaoUG(glbCdUsuario, Trim(mskUnidadeGestora.Text), True) = False Then
                        supVoltaCampo(mskUnidadeGestora)
                    Else
                        ' Only a permitted unit gets its description looked up and shown next to
                        ' the code.
                        mskUnidadeGestora.Description = FunRetornaDsUnidadeGestora(Me.mskUnidadeGestora.Text)
                    End If
                End If
            End If
        Catch e As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbSMsgBoxCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Builds and runs the query for the selected table: it validates the selection, locks the
    ''' criteria controls, lays out the grid columns for the table key, builds the SQL and field
    ''' bindings for the same key, then fills the grid through funDataGridRefresh.
    ''' </summary>
    Public Sub sbbButtonBar_Consulta()

        ' ORDER BY clause, appended after strSql; it starts with a space so the concatenation
        ' stays valid SQL.
        Dim strOrder As String = ""
        ' Holds -1 (True) when sorting by description and 0 (False) when sorting by code; the
        ' If(...) calls below treat any non-zero value as True.
        Dim intClassificar As Int16
        Dim strSql As String = ""

        ' Unstructured handler: any runtime error, such as CDbl on a non-numeric unit code, jumps
        ' to ProcErro, which restores the mouse pointer before showing the message.
        On Error GoTo ProcErro


        ' ListIndex -1 means no table is selected, and ItemData(-1) below would fail, so the query
        ' stops here.
        If cmbTabelas.ListIndex = -1 Then
            supSMsgBox("Tabela para consulta não informada!", vbSMsgBoxExclamation)

            Exit Sub

        End If

        ' The second option chooses description order; for example, Categoria then sorts by
        ' dsCategoria instead of cdCategoria.
        If Me.chkClassificacao1.Value = True Then
            intClassificar = True
        Else
            intClassificar = False
        End If

        ' ------------------------------------------------------------
        '  Desabilitando controles
        ' ------------------------------------------------------------
        Me.sbbButtonBar.Buttons.Item("Consulta").Enabled = False
        ' The selection and sort controls, the Consulta button and the unit field stay locked
        ' while the grid shows a result, so the grid always matches the criteria that produced it;
        ' sbbButtonBar_Limpa re-enables the button, the options and the unit field.
        cmbTabelas.Enabled = False
        chkClassificacao0.Enabled = False
        chkClassificacao1.Enabled = False
        Me.mskUnidadeGestora.Enabled = False
        ' The grid itself is enabled for browsing the result; Limpa disables it again.
        Me.trgConsulta.Enabled = True

        ' Empties the grid and redraws it before the column layout changes, so no rows from the
        ' previous table are drawn with the new layout.
        trgConsulta.Rows = 0
        trgConsulta.Refresh(0)
        ' ------------------------------------------------------------
        '  Formatando o GRID com o numero de colunas e o tamanho do
        '  texto de acordo com o campo.
        ' ------------------------------------------------------------
        Select Case cmbTabelas.ItemData(cmbTabelas.ListIndex)
            ' Two-column layout (code, description) shared by tables 0, 2, 4, 8 and 11; their SQL
            ' cases below bind column 1 to the code field and column 2 to the description field.
            Case 0, 2, 4, 8, 11
                trgConsulta.Columns = 2
                ' Local Físico (key 4) uses a plain text code column 23 wide; the other keys in
                ' this group use a lookup-styled column 9 wide.
                If cmbTabelas.ItemData(cmbTabelas.ListIndex) = 4 Then
                    trgConsulta.Column(1).ColumnType = SUControls.SUGridColumnType.tipoTexto
                    trgConsulta.ColumnStyle(1) = SUControls.SUGridStyle.gsDefault
                    trgConsulta.Column(1).Width = 23
                Else
                    trgConsulta.Column(1).ColumnType = SUControls.SUGridColumnType.tipoTexto
                    trgConsulta.ColumnStyle(1) = SUControls.SUGridStyle.gsLookUP
                    trgConsulta.Column(1).Width = 9
                End If
                trgConsulta.Column(2).ColumnType = SUControls.SUGridColumnType.tipoTexto
                trgConsulta.ColumnStyle(2) = SUControls.SUGridStyle.gsDefault
                trgConsulta.Column(2).Width = 40
                trgConsulta.Column(1).Header = "Código"
                trgConsulta.Column(2).Header = "Descrição"

            ' Bairro: code plus the district name and the municipality, state and country columns
            ' that come from the joined tables in the SQL case below.
            Case 1
                trgConsulta.Columns = 5
                trgConsulta.Column(1).ColumnType = SUControls.SUGridColumnType.tipoTexto
                trgConsulta.ColumnStyle(1) = SUControls.SUGridStyle.gsLookUP
                trgConsulta.Column(1).Width = 9
                trgConsulta.Column(1).Alignment = SUControls.SUGridAlignment.AlignCenter
                trgConsulta.Column(1).HeaderAlign = SUControls.SUGridAlignment.AlignCenter
                trgConsulta.Column(2).ColumnType = SUControls.SUGridColumnType.tipoTexto
                trgConsulta.ColumnStyle(2) = SUControls.SUGridStyle.gsDefault
                trgConsulta.Column(2).Width = 40
                trgConsulta.Column(2).HeaderAlign = SUControls.SUGridAlignment.AlignLeft
                trgConsulta.Column(3).ColumnType = SUControls.SUGridColumnType.tipoTexto
                trgConsulta.ColumnStyle(3) = SUControls.SUGridStyle.gsDefault
                trgConsulta.Column(3).Width = 40
                trgConsulta.Column(3).HeaderAlign = SUControls.SUGridAlignment.AlignLeft
                trgConsulta.Column(4).ColumnType = SUControls.SUGridColumnType.tipoTexto
                trgConsulta.ColumnStyle(4) = SUControls.SUGridStyle.gsDefault
                trgConsulta.Column(4).Width = 10
                trgConsulta.Column(4).HeaderAlign = SUControls.SUGridAlignment.AlignLeft
                trgConsulta.Column(5).ColumnType = SUControls.SUGridColumnType.tipoTexto
                trgConsulta.ColumnStyle(5) = SUControls.SUGridStyle.gsDefault
                trgConsulta.Column(5).Width = 10
                trgConsulta.Column(5).HeaderAlign = SUControls.SUGridAlignment.AlignLeft
                trgConsulta.Column(1).Header = "Código"
                trgConsulta.Column(2).Header = "Descrição"
                trgConsulta.Column(3).Header = "Município"
                trgConsulta.Column(4).Header = "UF"
                trgConsulta.Column(5).Header = "País"

            ' Classification tables (keys 3, 15 and 16) share one layout: a hidden raw-code
            ' column, a masked code column, the reduced code and the description.
            Case 3, 15, 16
                trgConsulta.Columns = 4
                trgConsulta.Column(1).ColumnType = SUControls.SUGridColumnType.tipoTexto
                ' Column 1 holds the raw code read by trgConsulta_FetchUnBound; it is hidden so
                ' only the masked form in column 2 is shown.
                trgConsulta.Column(1).Visible = False
                trgConsulta.Column(1).Alignment = SUControls.SUGridAlignment.AlignCenter
                trgConsulta.Column(1).HeaderAlign = SUControls.SUGridAlignment.AlignCenter
                ' Column 2 is bound to the field name "2" in the SQL cases, and its text is
                ' supplied by trgConsulta_FetchUnBound from column 1.
                trgConsulta.Column(2).ColumnType = SUControls.SUGridColumnType.tipoMáscara
                trgConsulta.ColumnStyle(2) = SUControls.SUGridStyle.gsDefault
                trgConsulta.Column(2).Width = 23
                trgConsulta.Column(2).HeaderAlign = SUControls.SUGridAlignment.AlignLeft
                trgConsulta.Column(3).ColumnType = SUControls.SUGridColumnType.tipoTexto
                trgConsulta.ColumnStyle(3) = SUControls.SUGridStyle.gsLookUP
                trgConsulta.Column(3).Width = 9
                trgConsulta.Column(3).HeaderAlign = SUControls.SUGridAlignment.AlignLeft
                trgConsulta.Column(4).ColumnType = SUControls.SUGridColumnType.tipoTexto
                trgConsulta.ColumnStyle(4) = SUControls.SUGridStyle.gsDefault
                trgConsulta.Column(4).Width = 40
                trgConsulta.Column(4).HeaderAlign = SUControls.SUGridAlignment.AlignLeft
                trgConsulta.Column(2).Header = "Código"
                trgConsulta.Column(3).Header = "Reduzido"
                trgConsulta.Column(4).Header = "Descrição"

            ' Localizacao (key 5) uses the classification layout plus the responsible-person and
            ' abbreviation columns; columns 1 and 2 work as in keys 3, 15 and 16.
            Case 5
                trgConsulta.Columns = 6
                trgConsulta.Column(1).ColumnType = SUControls.SUGridColumnType.tipoTexto
                trgConsulta.Column(1).Visible = False
                trgConsulta.Column(1).Alignment = SUControls.SUGridAlignment.AlignCenter
                trgConsulta.Column(1).HeaderAlign = SUControls.SUGridAlignment.AlignCenter
                trgConsulta.Column(2).ColumnType = SUControls.SUGridColumnType.tipoMáscara
                trgConsulta.ColumnStyle(2) = SUControls.SUGridStyle.gsDefault
                trgConsulta.Column(2).Width = 23
                trgConsulta.Column(2).HeaderAlign = SUControls.SUGridAlignment.AlignLeft
                trgConsulta.Column(3).ColumnType = SUControls.SUGridColumnType.tipoTexto
                trgConsulta.ColumnStyle(3) = SUControls.SUGridStyle.gsLookUP
                trgConsulta.Column(3).Width = 9
                trgConsulta.Column(3).HeaderAlign = SUControls.SUGridAlignment.AlignLeft
                trgConsulta.Column(4).ColumnType = SUControls.SUGridColumnType.tipoTexto
                trgConsulta.ColumnStyle(4) = SUControls.SUGridStyle.gsDefault
                trgConsulta.Column(4).Width = 40
                trgConsulta.Column(4).HeaderAlign = SUControls.SUGridAlignment.AlignLeft
                trgConsulta.Column(5).ColumnType = SUControls.SUGridColumnType.tipoTexto
                trgConsulta.ColumnStyle(5) = SUControls.SUGridStyle.gsDefault
                trgConsulta.Column(5).Width = 40
                trgConsulta.Column(5).HeaderAlign = SUControls.SUGridAlignment.AlignLeft
                trgConsulta.Column(6).ColumnType = SUControls.SUGridColumnType.tipoTexto
                trgConsulta.ColumnStyle(6) = SUControls.SUGridStyle.gsDefault
                trgConsulta.Column(6).Width = 10
                trgConsulta.Column(6).HeaderAlign = SUControls.SUGridAlignment.AlignLeft
                trgConsulta.Column(2).Header = "Código"
                trgConsulta.Column(3).Header = "Reduzido"
                trgConsulta.Column(4).Header = "Descrição"
                trgConsulta.Column(5).Header = "Responsável"
                trgConsulta.Column(6).Header = "Sigla"

            ' Logradouro: code, name, short name and the municipality, state and country from the
            ' joins, six columns in all.
            Case 6
                trgConsulta.Columns = 6
                trgConsulta.Column(1).ColumnType = SUControls.SUGridColumnType.tipoTexto
                trgConsulta.ColumnStyle(1) = SUControls.SUGridStyle.gsLookUP
                trgConsulta.Column(1).Width = 9
                trgConsulta.Column(1).Alignment = SUControls.SUGridAlignment.AlignCenter
                trgConsulta.Column(1).HeaderAlign = SUControls.SUGridAlignment.AlignCenter
                trgConsulta.Column(2).ColumnType = SUControls.SUGridColumnType.tipoTexto
                trgConsulta.ColumnStyle(2) = SUControls.SUGridStyle.gsDefault
                trgConsulta.Column(2).Width = 40
                trgConsulta.Column(2).HeaderAlign = SUControls.SUGridAlignment.AlignLeft
                trgConsulta.Column(3).ColumnType = SUControls.SUGridColumnType.tipoTexto
                trgConsulta.ColumnStyle(3) = SUControls.SUGridStyle.gsDefault
                trgConsulta.Column(3).Width = 40
                trgConsulta.Column(3).HeaderAlign = SUControls.SUGridAlignment.AlignLeft
                trgConsulta.Column(4).ColumnType = SUControls.SUGridColumnType.tipoTexto
                trgConsulta.ColumnStyle(4) = SUControls.SUGridStyle.gsDefault
                trgConsulta.Column(4).Width = 40
                trgConsulta.Column(4).HeaderAlign = SUControls.SUGridAlignment.AlignLeft
                trgConsulta.Column(5).ColumnType = SUControls.SUGridColumnType.tipoTexto
                trgConsulta.ColumnStyle(5) = SUControls.SUGridStyle.gsDefault
                trgConsulta.Column(5).Width = 10
                trgConsulta.Column(5).HeaderAlign = SUControls.SUGridAlignment.AlignLeft
                trgConsulta.Column(6).ColumnType = SUControls.SUGridColumnType.tipoTexto
                trgConsulta.ColumnStyle(6) = SUControls.SUGridStyle.gsDefault
                trgConsulta.Column(6).Width = 10
                trgConsulta.Column(6).HeaderAlign = SUControls.SUGridAlignment.AlignLeft
                trgConsulta.Column(1).Header = "Código"
                trgConsulta.Column(2).Header = "Descrição"
                trgConsulta.Column(3).Header = "Nome Abreviado"
                trgConsulta.Column(4).Header = "Município"
                trgConsulta.Column(5).Header = "UF"
                trgConsulta.Column(6).Header = "País"

            ' Posição do Logradouro: nine columns, one for each field selected by the seven-table
            ' join in the SQL case below.
            Case 7
                trgConsulta.Columns = 9
                trgConsulta.Column(1).ColumnType = SUControls.SUGridColumnType.tipoTexto
                trgConsulta.ColumnStyle(1) = SUControls.SUGridStyle.gsLookUP
                trgConsulta.Column(1).Width = 9
                trgConsulta.Column(1).Alignment = SUControls.SUGridAlignment.AlignCenter
                trgConsulta.Column(1).HeaderAlign = SUControls.SUGridAlignment.AlignCenter
                trgConsulta.Column(2).ColumnType = SUControls.SUGridColumnType.tipoTexto
                trgConsulta.ColumnStyle(2) = SUControls.SUGridStyle.gsDefault
                trgConsulta.Column(2).Width = 20
                trgConsulta.Column(2).HeaderAlign = SUControls.SUGridAlignment.AlignLeft
                trgConsulta.Column(3).ColumnType = SUControls.SUGridColumnType.tipoTexto
                trgConsulta.ColumnStyle(3) = SUControls.SUGridStyle.gsDefault
                trgConsulta.Column(3).Width = 20
                trgConsulta.Column(3).HeaderAlign = SUControls.SUGridAlignment.AlignLeft
                trgConsulta.Column(4).ColumnType = SUControls.SUGridColumnType.tipoTexto
                trgConsulta.ColumnStyle(4) = SUControls.SUGridStyle.gsDefault
                trgConsulta.Column(4).Width = 20
                trgConsulta.Column(4).HeaderAlign = SUControls.SUGridAlignment.AlignLeft
                trgConsulta.Column(5).ColumnType = SUControls.SUGridColumnType.tipoTexto
                trgConsulta.ColumnStyle(5) = SUControls.SUGridStyle.gsDefault
                trgConsulta.Column(5).Width = 20
                trgConsulta.Column(5).HeaderAlign = SUControls.SUGridAlignment.AlignLeft
                trgConsulta.Column(6).ColumnType = SUControls.SUGridColumnType.tipoTexto
                trgConsulta.ColumnStyle(6) = SUControls.SUGridStyle.gsDefault
                trgConsulta.Column(6).Width = 10
                trgConsulta.Column(6).HeaderAlign = SUControls.SUGridAlignment.AlignLeft
                trgConsulta.Column(7).ColumnType = SUControls.SUGridColumnType.tipoTexto
                trgConsulta.ColumnStyle(7) = SUControls.SUGridStyle.gsDefault
                trgConsulta.Column(7).Width = 20
                trgConsulta.Column(7).HeaderAlign = SUControls.SUGridAlignment.AlignLeft
                trgConsulta.Column(8).ColumnType = SUControls.SUGridColumnType.tipoTexto
                trgConsulta.ColumnStyle(8) = SUControls.SUGridStyle.gsDefault
                trgConsulta.Column(8).Width = 5
                trgConsulta.Column(8).HeaderAlign = SUControls.SUGridAlignment.AlignLeft
                trgConsulta.Column(9).ColumnType = SUControls.SUGridColumnType.tipoTexto
                trgConsulta.ColumnStyle(9) = SUControls.SUGridStyle.gsDefault
                trgConsulta.Column(9).Width = 5
                trgConsulta.Column(9).HeaderAlign = SUControls.SUGridAlignment.AlignLeft
                trgConsulta.Column(1).Header = "Nro. Segmento"
                trgConsulta.Column(2).Header = "Tipo de Logradouro"
                trgConsulta.Column(3).Header = "Logradouro"
                trgConsulta.Column(4).Header = "Descrição"
                trgConsulta.Column(5).Header = "Bairro"
                trgConsulta.Column(6).Header = "CEP"
                trgConsulta.Column(7).Header = "Município"
                trgConsulta.Column(8).Header = "UF"
                trgConsulta.Column(9).Header = "País"

            ' Município: code, name, abbreviation, state and country.
            Case 9
                trgConsulta.Columns = 5
                trgConsulta.Column(1).ColumnType = SUControls.SUGridColumnType.tipoTexto
                trgConsulta.ColumnStyle(1) = SUControls.SUGridStyle.gsLookUP
                trgConsulta.Column(1).Width = 9
                trgConsulta.Column(1).Alignment = SUControls.SUGridAlignment.AlignCenter
                trgConsulta.Column(1).HeaderAlign = SUControls.SUGridAlignment.AlignCenter
                trgConsulta.Column(2).ColumnType = SUControls.SUGridColumnType.tipoTexto
                trgConsulta.ColumnStyle(2) = SUControls.SUGridStyle.gsDefault
                trgConsulta.Column(2).Width = 40
                trgConsulta.Column(2).HeaderAlign = SUControls.SUGridAlignment.AlignLeft
                trgConsulta.Column(3).ColumnType = SUControls.SUGridColumnType.tipoTexto
                trgConsulta.ColumnStyle(3) = SUControls.SUGridStyle.gsDefault
                trgConsulta.Column(3).Width = 10
                trgConsulta.Column(3).HeaderAlign = SUControls.SUGridAlignment.AlignLeft
                trgConsulta.Column(4).ColumnType = SUControls.SUGridColumnType.tipoTexto
                trgConsulta.ColumnStyle(4) = SUControls.SUGridStyle.gsDefault
                trgConsulta.Column(4).Width = 10
                trgConsulta.Column(4).HeaderAlign = SUControls.SUGridAlignment.AlignLeft
                trgConsulta.Column(5).ColumnType = SUControls.SUGridColumnType.tipoTexto
                trgConsulta.ColumnStyle(5) = SUControls.SUGridStyle.gsDefault
                trgConsulta.Column(5).Width = 10
                trgConsulta.Column(5).HeaderAlign = SUControls.SUGridAlignment.AlignLeft
                trgConsulta.Column(1).Header = "Código"
                trgConsulta.Column(2).Header = "Descrição"
                trgConsulta.Column(3).Header = "Sigla"
                trgConsulta.Column(4).Header = "UF"
                trgConsulta.Column(5).Header = "País"

            ' País (key 10) and Unidade de Medida (key 14) share a code, description and
            ' abbreviation layout.
            Case 10, 14
                trgConsulta.Columns = 3
                trgConsulta.Column(1).ColumnType = SUControls.SUGridColumnType.tipoTexto
                trgConsulta.ColumnStyle(1) = SUControls.SUGridStyle.gsLookUP
                trgConsulta.Column(1).Width = 9
                trgConsulta.Column(1).Alignment = SUControls.SUGridAlignment.AlignCenter
                trgConsulta.Column(1).HeaderAlign = SUControls.SUGridAlignment.AlignCenter
                trgConsulta.Column(2).ColumnType = SUControls.SUGridColumnType.tipoTexto
                trgConsulta.ColumnStyle(2) = SUControls.SUGridStyle.gsDefault
                trgConsulta.Column(2).Width = 40
                trgConsulta.Column(2).HeaderAlign = SUControls.SUGridAlignment.AlignLeft
                trgConsulta.Column(3).ColumnType = SUControls.SUGridColumnType.tipoTexto
                trgConsulta.ColumnStyle(3) = SUControls.SUGridStyle.gsDefault
                trgConsulta.Column(3).Width = 10
                trgConsulta.Column(3).HeaderAlign = SUControls.SUGridAlignment.AlignLeft
                trgConsulta.Column(1).Header = "Código"
                trgConsulta.Column(2).Header = "Descrição"
                trgConsulta.Column(3).Header = "Sigla"

            ' Tipo do Logradouro: code, a 20-wide name and a 5-wide abbreviation.
            Case 12
                trgConsulta.Columns = 3
                trgConsulta.Column(1).ColumnType = SUControls.SUGridColumnType.tipoTexto
                trgConsulta.ColumnStyle(1) = SUControls.SUGridStyle.gsLookUP
                trgConsulta.Column(1).Width = 9
                trgConsulta.Column(1).Alignment = SUControls.SUGridAlignment.AlignCenter
                trgConsulta.Column(1).HeaderAlign = SUControls.SUGridAlignment.AlignCenter
                trgConsulta.Column(2).ColumnType = SUControls.SUGridColumnType.tipoTexto
                trgConsulta.ColumnStyle(2) = SUControls.SUGridStyle.gsDefault
                trgConsulta.Column(2).Width = 20
                trgConsulta.Column(2).HeaderAlign = SUControls.SUGridAlignment.AlignLeft
                trgConsulta.Column(3).ColumnType = SUControls.SUGridColumnType.tipoTexto
                trgConsulta.ColumnStyle(3) = SUControls.SUGridStyle.gsDefault
                trgConsulta.Column(3).Width = 5
                trgConsulta.Column(3).HeaderAlign = SUControls.SUGridAlignment.AlignLeft
                trgConsulta.Column(1).Header = "Código"
                trgConsulta.Column(2).Header = "Descrição"
                trgConsulta.Column(3).Header = "Abreviação"

            ' Unidade Federativa: code, name, abbreviation and the country abbreviation from the
            ' join with Pais.
            Case 13
                trgConsulta.Columns = 4
                trgConsulta.Column(1).ColumnType = SUControls.SUGridColumnType.tipoTexto
                trgConsulta.ColumnStyle(1) = SUControls.SUGridStyle.gsLookUP
                trgConsulta.Column(1).Width = 9
                trgConsulta.Column(1).Alignment = SUControls.SUGridAlignment.AlignCenter
                trgConsulta.Column(1).HeaderAlign = SUControls.SUGridAlignment.AlignCenter
                trgConsulta.Column(2).ColumnType = SUControls.SUGridColumnType.tipoTexto
                trgConsulta.ColumnStyle(2) = SUControls.SUGridStyle.gsDefault
                trgConsulta.Column(2).Width = 40
                trgConsulta.Column(2).HeaderAlign = SUControls.SUGridAlignment.AlignLeft
                trgConsulta.Column(3).ColumnType = SUControls.SUGridColumnType.tipoTexto
                trgConsulta.ColumnStyle(3) = SUControls.SUGridStyle.gsDefault
                trgConsulta.Column(3).Width = 10
                trgConsulta.Column(3).HeaderAlign = SUControls.SUGridAlignment.AlignLeft
                trgConsulta.Column(4).ColumnType = SUControls.SUGridColumnType.tipoTexto
                trgConsulta.ColumnStyle(4) = SUControls.SUGridStyle.gsDefault
                trgConsulta.Column(4).Width = 10
                trgConsulta.Column(4).HeaderAlign = SUControls.SUGridAlignment.AlignLeft
                trgConsulta.Column(1).Header = "Código"
                trgConsulta.Column(2).Header = "Descrição"
                trgConsulta.Column(3).Header = "Sigla"
                trgConsulta.Column(4).Header = "País"


        End Select

        ' --------------------------------------------
        '  Formatando campos que serao pesquisados
        ' --------------------------------------------

        Select Case cmbTabelas.ItemData(cmbTabelas.ListIndex)
            ' Almoxarifado needs the unit code; without it the form is cleared and the query stops
            ' before any SQL runs.
            Case 0
                ' This check runs after the controls were locked and the grid reformatted, so the
                ' clearing call is what leaves the form usable again.
                If String.IsNullOrEmpty(mskUnidadeGestora.Text) Then
                    supLimpaForm(Me.Form)
                    supSMsgBox("Este campo tem conteúdo obrigatório", vbSMsgBoxExclamation)
                    Exit Sub
                End If
                ' Limits the list to storerooms the current user has a permission row for in
                ' PermissaoAlmoxarifado.
                strSql = "SELECT * FROM Almoxarifado "
                strSql = strSql & " WHERE Almoxarifado.cdAlmoxarifado IN"
                strSql = strSql & " (SELECT cdAlmoxarifado FROM PermissaoAlmoxarifado"
                strSql = strSql & " WHERE cdUsuario = " & glbCdUsuario & ")"

                ' Unit codes below 9990 add a second filter through UNIDADEGESTORAxALMOXARIFADO;
                ' for example, unit 12 yields "... AND Almoxarifado.cdAlmoxarifado IN (SELECT ...
                ' WHERE ...cdUnidadeGestora = 12)", while 9990 or above keeps only the permission
                ' filter.
                If CDbl(mskUnidadeGestora.Text) < 9990 Then
                    strSql = strSql & " AND Almoxarifado.cdAlmoxarifado IN"
                    strSql = strSql & " (SELECT cdAlmoxarifado FROM UNIDADEGESTORAxALMOXARIFADO"
                    strSql = strSql & " WHERE UNIDADEGESTORAxALMOXARIFADO.cdUnidadeGestora = " & CInt(mskUnidadeGestora.Text) & ")"
                End If
                strOrder = " ORDER BY "

                ' Example: with description order selected the full clause becomes " ORDER BY
                ' dsAlmoxarifado", otherwise " ORDER BY cdAlmoxarifado".
                strOrder = strOrder & If(intClassificar, "dsAlmoxarifado", "cdAlmoxarifado")

                trgConsulta.Column(1).Field = "cdAlmoxarifado"
                trgConsulta.Column(2).Field = "dsAlmoxarifado"

            ' Joins Bairro to Municipio on the three-part key (municipality, state, country) and
            ' Municipio to UnidadeFederacao and Pais, so each district row carries its
            ' municipality name and the state and country abbreviations.
            Case 1
                strSql = "SELECT Bairro.cdBairro, Bairro.nmBairro,"
                strSql = strSql & " Municipio.nmMunicipio, UnidadeFederacao.sgUF, Pais.sgPais"
                strSql = strSql & " FROM Bairro, Municipio, UnidadeFederacao, Pais "
                strSql = strSql & " WHERE Municipio.cdPais = UnidadeFederacao.cdPais"
                strSql = strSql & " AND Municipio.cdUF = UnidadeFederacao.cdUF "
                strSql = strSql & " AND UnidadeFederacao.cdPais = Pais.cdPais"
                strSql = strSql & " AND Bairro.cdMunicipio = Municipio.cdMunicipio"
                strSql = strSql & " AND Bairro.cdUF = Municipio.cdUF"
                strSql = strSql & " AND Bairro.cdPais = Municipio.cdPais"
                strOrder = " ORDER BY "

                ' Code order is hierarchical (country, state, municipality, district code) because
                ' district codes are only meaningful within their municipality key; name order
                ' uses nmBairro alone.
                strOrder = strOrder & If(intClassificar, "nmBairro", "Pais.sgPais, UnidadeFederacao.sgUF, Municipio.cdMunicipio, cdBairro")


                trgConsulta.Column(1).Field = "cdBairro"
                trgConsulta.Column(2).Field = "nmBairro"
                trgConsulta.Column(3).Field = "nmMunicipio"
                trgConsulta.Column(4).Field = "sgUF"
                trgConsulta.Column(5).Field = "sgPais"

            ' Single-table case; the grid's two columns bind to the code and description fields
            ' returned by SELECT *.
            Case 2
                strSql = "SELECT * FROM Categoria"

                strOrder = " ORDER BY "

                strOrder = strOrder & If(intClassificar, "dsCategoria", "cdCategoria")


                trgConsulta.Column(1).Field = "cdCategoria"
                trgConsulta.Column(2).Field = "dsCategoria"

            ' Classificacao feeds the masked layout: column 1 gets the raw cdClassificacao, column
            ' 2 gets its text from trgConsulta_FetchUnBound using glbMascClasse.
            Case 3
                strSql = "SELECT * FROM Classificacao"

                strOrder = " ORDER BY "

                strOrder = strOrder & If(intClassificar, "dsClassificacao", "cdClassificacao")


                trgConsulta.Column(1).Field = "cdClassificacao"
                ' "2" is not a field of this table; it only ties column 2 to the unbound value
                ' filled in by trgConsulta_FetchUnBound.
                trgConsulta.Column(2).Field = "2"
                trgConsulta.Column(3).Field = "cdClasseReduzido"
                trgConsulta.Column(4).Field = "dsClassificacao"

            Case 4
                strSql = "SELECT * FROM LocalFisico"

                strOrder = " ORDER BY "

                strOrder = strOrder & If(intClassificar, "dsLocalFisico", "cdLocalFisico")

                trgConsulta.Column(1).Field = "cdLocalFisico"
                trgConsulta.Column(2).Field = "dsLocalFisico"

            ' Localizacao rows can be restricted to one year; the code column is masked with
            ' glbMascLocal by trgConsulta_FetchUnBound.
            Case 5
                strSql = "SELECT * FROM Localizacao"

                ' Val turns the year text into a number and yields 0 for empty or non-numeric
                ' text, so an empty year field filters on dtAno = 0 rather than raising an error.
                If glbInControlaOrgaoAno Then
                    strSql = strSql & " WHERE dtAno = " & Val(mskDtAno.Text)
                End If

                strOrder = " ORDER BY "

                strOrder = strOrder & If(intClassificar, "dsLocalizacao", "cdLocalizacao")

                trgConsulta.Column(1).Field = "cdLocalizacao"
                trgConsulta.Column(2).Field = "2"
                trgConsulta.Column(3).Field = "cdLocalReduzido"
                trgConsulta.Column(4).Field = "dsLocalizacao"
                trgConsulta.Column(5).Field = "dsResponsavel"
                trgConsulta.Column(6).Field = "sgLocalizacao"

            ' Joins Logradouro through Municipio and UnidadeFederacao to Pais, each on the parts
            ' of the key they share, to show location abbreviations next to each street.
            Case 6
                strSql = "SELECT Logradouro.cdLogradouro, Logradouro.nmLogradouro, "
                strSql = strSql & " Logradouro.naLogradouro, Municipio.nmMunicipio, "
                strSql = strSql & " UnidadeFederacao.sgUF, Pais.sgPais "
                strSql = strSql & " FROM Logradouro, Municipio, UnidadeFederacao, Pais"
                strSql = strSql & " WHERE Logradouro.cdPais = Municipio.cdPais"
                strSql = strSql & " AND Logradouro.cdUF = Municipio.cdUF"
                strSql = strSql & " AND Logradouro.cdMunicipio = Municipio.cdMunicipio"
                strSql = strSql & " AND Municipio.cdPais = UnidadeFederacao.cdPais"
                strSql = strSql & " AND Municipio.cdUF = UnidadeFederacao.cdUF"
                strSql = strSql & " AND UnidadeFederacao.cdPais = Pais.cdPais"

                strOrder = " ORDER BY "

                ' Code order groups streets by country, state and municipality before the street
                ' code; name order uses nmLogradouro only.
                strOrder = strOrder & If(intClassificar, "nmLogradouro", "Pais.sgPais, UnidadeFederacao.sgUF, Municipio.cdMunicipio, cdLogradouro")

                trgConsulta.Column(1).Field = "cdLogradouro"
                trgConsulta.Column(2).Field = "nmLogradouro"
                trgConsulta.Column(3).Field = "naLogradouro"
                trgConsulta.Column(4).Field = "nmMunicipio"
                trgConsulta.Column(5).Field = "sgUF"
                trgConsulta.Column(6).Field = "sgPais"


            ' Segment rows are joined to their street, district and street type on the full
            ' municipality, state and country key, so a segment appears only if all six related
            ' rows exist.
            Case 7
                strSql = "SELECT PosicaoLogradouro.nrSegmento, "
                strSql = strSql & " PosicaoLogradouro.dsSegmento, "
                strSql = strSql & " Logradouro.nmLogradouro, "
                strSql = strSql & " TipoLogradouro.nmTipoLogradouro, "
                strSql = strSql & " Bairro.nmBairro, PosicaoLogradouro.cdCEP, "
                strSql = strSql & " Municipio.nmMunicipio, UnidadeFederacao.sgUF, "
                strSql = strSql & " Pais.sgPais "
                strSql = strSql & " FROM PosicaoLogradouro, Logradouro, Municipio, UnidadeFederacao, Pais, Bairro, TipoLogradouro"
                strSql = strSql & " WHERE PosicaoLogradouro.cdLogradouro = Logradouro.cdLogradouro"
                strSql = strSql & " AND PosicaoLogradouro.cdMunicipio = Logradouro.cdMunicipio"
                strSql = strSql & " AND PosicaoLogradouro.cdUF = Logradouro.cdUF"
                strSql = strSql & " AND PosicaoLogradouro.cdPais = Logradouro.cdPais"
                strSql = strSql & " AND Logradouro.cdMunicipio = Municipio.cdMunicipio"
                strSql = strSql & " AND Logradouro.cdUF = Municipio.cdUF"
                strSql = strSql & " AND Logradouro.cdPais = Municipio.cdPais"
                strSql = strSql & " AND Municipio.cdUF = UnidadeFederacao.cdUF"
                strSql = strSql & " AND Municipio.cdPais = UnidadeFederacao.cdPais"
                strSql = strSql & " AND UnidadeFederacao.cdPais = Pais.cdPais"
                strSql = strSql & " AND PosicaoLogradouro.cdBairro = Bairro.cdBairro"
                strSql = strSql & " AND PosicaoLogradouro.cdMunicipio = Bairro.cdMunicipio"
                strSql = strSql & " AND PosicaoLogradouro.cdUF = Bairro.cdUF"
                strSql = strSql & " AND PosicaoLogradouro.cdPais = Bairro.cdPais"
                strSql = strSql & " AND PosicaoLogradouro.cdTipoLogradouro = TipoLogradouro.cdTipoLogradouro"

                strOrder = " ORDER BY "

                ' Name order sorts by street name and then segment description; code order follows
                ' the location hierarchy down to street code and segment number.
                strOrder = strOrder & If(intClassificar, "Logradouro.nmLogradouro, dsSegmento", "Pais.sgPais, UnidadeFederacao.sgUF, Municipio.cdMunicipio, PosicaoLogradouro.cdLogradouro, PosicaoLogradouro.nrSegmento")


                trgConsulta.Column(1).Field = "nrSegmento"
                trgConsulta.Column(2).Field = "nmTipoLogradouro"
                trgConsulta.Column(3).Field = "nmLogradouro"
                trgConsulta.Column(4).Field = "dsSegmento"
                trgConsulta.Column(5).Field = "nmBairro"
                trgConsulta.Column(6).Field = "cdCEP"
                trgConsulta.Column(7).Field = "nmMunicipio"
                trgConsulta.Column(8).Field = "sgUF"
                trgConsulta.Column(9).Field = "sgPais"

            Case 8
                strSql = "SELECT * FROM Motivo"

                strOrder = " ORDER BY "

                strOrder = strOrder & If(intClassificar, "dsMotivo", "cdMotivo")

                trgConsulta.Column(1).Field = "cdMotivo"
                trgConsulta.Column(2).Field = "dsMotivo"

            ' Municipalities are listed with the state and country abbreviations of their
            ' UnidadeFederacao and Pais rows.
            Case 9
                strSql = "SELECT Municipio.cdMunicipio, Municipio.nmMunicipio,"
                strSql = strSql & " Municipio.sgMunicipio, UnidadeFederacao.sgUF, Pais.sgPais"
                strSql = strSql & " FROM Municipio, UnidadeFederacao, Pais"
                strSql = strSql & " WHERE Municipio.cdPais = UnidadeFederacao.cdPais"
                strSql = strSql & " AND Municipio.cdUF = UnidadeFederacao.cdUF"
                strSql = strSql & " AND UnidadeFederacao.cdPais = Pais.cdPais"

                strOrder = " ORDER BY "

                ' Code order is country, state, then municipality code, since municipality codes
                ' are grouped under their state.
                strOrder = strOrder & If(intClassificar, "nmMunicipio", "Pais.sgPais, UnidadeFederacao.sgUF, cdMunicipio")

                trgConsulta.Column(1).Field = "cdMunicipio"
                trgConsulta.Column(2).Field = "nmMunicipio"
                trgConsulta.Column(3).Field = "sgMunicipio"
                trgConsulta.Column(4).Field = "sgUF"
                trgConsulta.Column(5).Field = "sgPais"

            Case 10
                strSql = "SELECT * FROM Pais"

                strOrder = " ORDER BY "

                strOrder = strOrder & If(intClassificar, "nmPais", "cdPais")

                trgConsulta.Column(1).Field = "cdPais"
                trgConsulta.Column(2).Field = "nmPais"
                trgConsulta.Column(3).Field = "sgPais"

            Case 11
                strSql = "SELECT * FROM Projeto"

                strOrder = " ORDER BY "

                strOrder = strOrder & If(intClassificar, "dsProjeto", "cdProjeto")

                trgConsulta.Column(1).Field = "cdProjeto"
                trgConsulta.Column(2).Field = "dsProjeto"


            Case 12
                strSql = "SELECT * FROM TipoLogradouro"

                strOrder = " ORDER BY "

                strOrder = strOrder & If(intClassificar, "nmTipoLogradouro", "cdTipoLogradouro")

                trgConsulta.Column(1).Field = "cdTipoLogradouro"
                trgConsulta.Column(2).Field = "nmTipoLogradouro"
                trgConsulta.Column(3).Field = "naTipoLogradouro"

            ' States are joined to Pais only to show the country abbreviation; code order sorts by
            ' country abbreviation first, then cdUF.
            Case 13
                strSql = "SELECT UnidadeFederacao.cdUF, UnidadeFederacao.nmUF, UnidadeFederacao.sgUF, Pais.sgPais"
                strSql = strSql & " FROM UnidadeFederacao, Pais"
                strSql = strSql & " WHERE UnidadeFederacao.cdPais = Pais.cdPais"

                strOrder = " ORDER BY "

                strOrder = strOrder & If(intClassificar, "nmUF", "Pais.sgPais, cdUF")

                trgConsulta.Column(1).Field = "cdUF"
                trgConsulta.Column(2).Field = "nmUF"
                trgConsulta.Column(3).Field = "sgUF"
                trgConsulta.Column(4).Field = "sgPais"

            Case 14
                strSql = "SELECT * FROM UnidadeMedida"

                strOrder = " ORDER BY "

                strOrder = strOrder & If(intClassificar, "dsUnidadeMedida", "cdUnidadeMedida")

                trgConsulta.Column(1).Field = "cdUnidadeMedida"
                trgConsulta.Column(2).Field = "dsUnidadeMedida"
                trgConsulta.Column(3).Field = "sgUnidadeMedida"

            ' Same layout and field bindings as key 3, read from Classificacao_Bens;
            ' trgConsulta_FetchUnBound masks the code with glbMascClasseBens.
            Case 15

                strSql = "SELECT * FROM Classificacao_Bens"

                strOrder = " ORDER BY "

                strOrder = strOrder & If(intClassificar, "dsClassificacao", "cdClassificacao")

                trgConsulta.Column(1).Field = "cdClassificacao"
                trgConsulta.Column(2).Field = "2"
                trgConsulta.Column(3).Field = "cdClasseReduzido"
                trgConsulta.Column(4).Field = "dsClassificacao"

            ' Same layout and field bindings as key 3, read from Classificacao_Obras;
            ' trgConsulta_FetchUnBound masks the code with glbMascClasseObras.
            Case 16

                strSql = "SELECT * FROM Classificacao_Obras"

                strOrder = " ORDER BY "

                strOrder = strOrder & If(intClassificar, "dsClassificacao", "cdClassificacao")

                trgConsulta.Column(1).Field = "cdClassificacao"
                trgConsulta.Column(2).Field = "2"
                trgConsulta.Column(3).Field = "cdClasseReduzido"
                trgConsulta.Column(4).Field = "dsClassificacao"

        End Select

        ' The hourglass stays on for the duration of the grid load; every exit path below,
        ' including ProcErro, sets it back to the default.
        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbHourglass

        ' The final statement goes into glbSQL; for example, Categoria in code order gives "SELECT
        ' * FROM Categoria ORDER BY cdCategoria".
        glbSQL = strSql & strOrder

        ' funDataGridRefresh runs glbSQL on glbDataBaseODBC and fills trgConsulta; a False result
        ' is reported with the table's display name, and the form is cleared.
        If Not funDataGridRefresh(glbSQL, glbDataBaseODBC, trgConsulta) Then
            supSMsgBox("A tabela " & cmbTabelas.List(cmbTabelas.ListIndex) & " não possui registros a serem consultados!", vbSMsgBoxExclamation)
            supLimpaForm(Me.Form)
            VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
            Exit Sub
        End If
        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
        Exit Sub

' Reached from On Error GoTo; the pointer is reset first so a failed query does not leave the
' hourglass showing.
ProcErro:
        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbSMsgBoxCritical)
        Exit Sub
        Resume

    End Sub

    ''' <summary>
    ''' Resets the form for a new query: clears the unit field, reopens the controls locked by the
    ''' query, restores code order, empties and disables the grid, and sets the form Tag that
    ''' cmbTabelas_Enter checks.
    ''' </summary>
    Public Sub sbbButtonBar_Limpa()

        On Error GoTo ProcErro

        ' The unit field is cleared for every table, even when its frame is hidden.
        mskUnidadeGestora.Clear()

        ' ------------------------------------------------------------
        '  Habilitando controles
        ' ------------------------------------------------------------
        Me.sbbButtonBar.Buttons.Item("Consulta").Enabled = True

        ' Restores the default code order, so a query run right after a clear sorts by code.
        chkClassificacao0.Value = True
        chkClassificacao1.Value = False

        chkClassificacao0.Enabled = True
        chkClassificacao1.Enabled = True

        Me.mskUnidadeGestora.Enabled = True

        ' Detaching the recordset and setting Columns and RowIndex to 0 before Clear leaves no
        ' binding or column layout from the last table for the next query to inherit.
        trgConsulta.Recordset = Nothing
        trgConsulta.Columns = 0
        trgConsulta.RowIndex = 0
        trgConsulta.Clear()

        ' From here on the form Tag is "#LIMPAR#" instead of the table key; Form_Paint only reads
        ' the key on its first run, so this does not change the selected table.
        Me.Form.Tag = "#LIMPAR#"
        Me.trgConsulta.Enabled = False
        ' The year field is reset to the current year, which the key 5 query uses when
        ' glbInControlaOrgaoAno is set.
        Me.mskDtAno.Text = glbdtAnoCorrente

        ' ListIndex 0 is the first entry added in Form_Load, Almoxarifado (key 0), the only table
        ' that needs the unit field, so focus goes there; otherwise it goes to the button bar.
        If cmbTabelas.ListIndex = 0 Then
            supVoltaCampo(Me.mskUnidadeGestora)
        Else
            supVoltaCampo(Me.sbbButtonBar)
        End If
        Exit Sub

ProcErro:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbSMsgBoxCritical)
        Exit Sub
        Resume

    End Sub

    ''' <summary>
    ''' Centers the form, applies button permissions, arms the first-paint flag and fills the table
    ''' combo; the selection itself happens in Form_Paint.
    ''' </summary>
    Public Sub Form_Load()
        Try

            supCentralizaForm(Me.Form)
            supAtribuiPermissaoBotoes(Me.Form)

            ' Setting the flag here makes the next Form_Paint run its one-time setup.
            locPrimeiraVez = True

            '------------------------------------
            'Preenche a combo de tabelas
            '------------------------------------

            cmbTabelas.AddItem("Almoxarifado", -1)
            ' Each entry is added and then given its key through NewIndex, the index of the item
            ' just added; keys 0 to 16 are each used once across the 17 entries, and the Select
            ' Case blocks in this class depend on them.
            cmbTabelas.ItemData(cmbTabelas.NewIndex) = 0
            cmbTabelas.AddItem("Bairro", -1)
            cmbTabelas.ItemData(cmbTabelas.NewIndex) = 1
            cmbTabelas.AddItem("Categoria", -1)
            cmbTabelas.ItemData(cmbTabelas.NewIndex) = 2
            cmbTabelas.AddItem("Classificação - Bens Patrimoniais", -1)
            cmbTabelas.ItemData(cmbTabelas.NewIndex) = 15
            cmbTabelas.AddItem("Classificação - Materiais de Consumo", -1)
            cmbTabelas.ItemData(cmbTabelas.NewIndex) = 3
            cmbTabelas.AddItem("Classificação - Obras e Serviços", -1)
            cmbTabelas.ItemData(cmbTabelas.NewIndex) = 16
            cmbTabelas.AddItem("Local Físico", -1)
            cmbTabelas.ItemData(cmbTabelas.NewIndex) = 4
            cmbTabelas.AddItem("Logradouro", -1)
            cmbTabelas.ItemData(cmbTabelas.NewIndex) = 6
            cmbTabelas.AddItem("Motivo da Movimentação", -1)
            cmbTabelas.ItemData(cmbTabelas.NewIndex) = 8
            cmbTabelas.AddItem("Município", -1)
            cmbTabelas.ItemData(cmbTabelas.NewIndex) = 9
            cmbTabelas.AddItem("Órgão Requisitante", -1)
            cmbTabelas.ItemData(cmbTabelas.NewIndex) = 5
            cmbTabelas.AddItem("País", -1)
            cmbTabelas.ItemData(cmbTabelas.NewIndex) = 10
            cmbTabelas.AddItem("Posição do Logradouro", -1)
            cmbTabelas.ItemData(cmbTabelas.NewIndex) = 7
            cmbTabelas.AddItem("Projeto", -1)
            cmbTabelas.ItemData(cmbTabelas.NewIndex) = 11
            cmbTabelas.AddItem("Tipo do Logradouro", -1)
            cmbTabelas.ItemData(cmbTabelas.NewIndex) = 12
            cmbTabelas.AddItem("Unidade de Medida", -1)
            cmbTabelas.ItemData(cmbTabelas.NewIndex) = 14
            cmbTabelas.AddItem("Unidade Federativa", -1)
            cmbTabelas.ItemData(cmbTabelas.NewIndex) = 13


        Catch e As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbSMsgBoxCritical)
        End Try
    End Sub

    ''' <summary>
    ''' One-time setup on the first paint: selects the table given by the form Tag, adjusts the
    ''' visible frames, sets the caption and help, then clears the form.
    ''' </summary>
    Public Sub Form_Paint()
        Try
            ' Only the first paint after Form_Load runs this block; afterwards the Tag may hold
            ' "#LIMPAR#", whose Val is 0 and would reselect Almoxarifado if this ran again.
            If locPrimeiraVez Then

                '------------------------------------
                'Define o nova(ou anterior) tabela que será consultada
                '------------------------------------

                If Me.Form.Tag = 0 Then
                    ' The unit frame appears only when the form was opened for Almoxarifado (key
                    ' 0), the only query that reads the unit field.
                    Me.picUnidadeGestora.Visible = True
                Else
                    Me.picUnidadeGestora.Visible = False
                End If

                ' Looks for the entry whose key equals the Tag's numeric value; for example, Tag 9
                ' selects "Município" even though it is the tenth entry, and if no key matches
                ' ListIndex is left unchanged.
                For I As Int16 = 0 To cmbTabelas.ListCount - 1
                    If cmbTabelas.ItemData(I) = Val(Me.Form.Tag) Then
                        cmbTabelas.ListIndex = I
                        Exit For
                    End If
                Next I

                ' The year frame is shown for Localizacao (key 5) only when glbInControlaOrgaoAno
                ' is set, matching the only case where the query filters on dtAno.
                If Me.Form.Tag = 5 AndAlso glbInControlaOrgaoAno Then
                    Me.picAno.Visible = True
                Else
                    Me.picAno.Visible = False
                End If


                ' The caption takes the selected table's display name, and MudaHelp sets the help
                ' topic from the same selection.
                Me.Form.Text = cmbTabelas.Text
                MudaHelp()


                ' The flag is cleared before supLimpaForm runs, so the one-time setup is already
                ' marked done while the form is cleared.
                locPrimeiraVez = False

                ' Clears the form for the first query once the table selection is in place.
                supLimpaForm(Me.Form)

            End If
        Catch e As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbSMsgBoxCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Sets formHelpContextID from the selected table's key, then asks funMudaHelp to apply it to
    ''' the form.
    ''' </summary>
    Private Sub MudaHelp()
        Try
            ' Starting from 0 means a key with no case below, or no selection at all, leaves the
            ' help ID at 0.
            formHelpContextID = 0
            ' With no selection the method returns before funMudaHelp, so the form's help is left
            ' untouched.
            If cmbTabelas.ListIndex = -1 Then
                Exit Sub
            End If

            ' Several keys share one help ID: 1, 6, 7, 9, 10, 12 and 13 map to the same topic, as
            ' do the three classification keys 3, 15 and 16.
            Select Case cmbTabelas.ItemData(cmbTabelas.ListIndex)
                Case 0
                    formHelpContextID = 301010000
                Case 1
                    formHelpContextID = 301091000
                Case 2
                    formHelpContextID = 301080000
                Case 3
                    formHelpContextID = 301020100
                Case 4
                    formHelpContextID = 301040000
                Case 5
                    formHelpContextID = 301030000
                Case 6
                    formHelpContextID = 301091000
                Case 7
                    formHelpContextID = 301091000
                Case 8
                    formHelpContextID = 301060000
                Case 9
                    formHelpContextID = 301091000
                Case 10
                    formHelpContextID = 301091000
                Case 11
                    formHelpContextID = 301070000
                Case 12
                    formHelpContextID = 301091000
                Case 13
                    formHelpContextID = 301091000
                Case 14
                    formHelpContextID = 301050000
                Case 15
                    formHelpContextID = 301020100
                Case 16
                    formHelpContextID = 301020100
            End Select

            ' Called after the property is set, so funMudaHelp sees the new value for this table.
            funMudaHelp(Me.Form)
        Catch e As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbSMsgBoxCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Runs the shared field validation when focus leaves the grid; its result is not used here.
    ''' </summary>
    Public Sub trgConsulta_Leave()
        Try
            supValidaCampo(trgConsulta)
        Catch e As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbSMsgBoxCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the text of the unbound masked code column through the ByRef Value, formatting the
    ''' raw code from the hidden column 1 with the mask for the current table.
    ''' </summary>
    Public Sub trgConsulta_FetchUnBound(ByRef Row As Int32, ByRef col As Int16, ByRef Bookmark As Object, ByRef Value As String) Handles trgConsulta.FetchUnBound

        Try
            ' Only keys 5, 3, 15 and 16 use the masked layout; for any other key Value is returned
            ' unchanged, and each of these keys uses its own global mask.
            If cmbTabelas.ItemData(cmbTabelas.ListIndex) = 5 Then
                Value = supEditaMascara(trgConsulta.ColumnText(1), glbMascLocal)
            ElseIf cmbTabelas.ItemData(cmbTabelas.ListIndex) = 3 Then
                Value = supEditaMascara(trgConsulta.ColumnText(1), glbMascClasse)
            ElseIf cmbTabelas.ItemData(cmbTabelas.ListIndex) = 15 Then
                Value = supEditaMascara(trgConsulta.ColumnText(1), glbMascClasseBens)
            ElseIf cmbTabelas.ItemData(cmbTabelas.ListIndex) = 16 Then
                Value = supEditaMascara(trgConsulta.ColumnText(1), glbMascClasseObras)
            End If

        Catch e As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbSMsgBoxCritical)
        End Try

    End Sub

#End Region

End Class
