' Screen controller that shows each row of PARAMETROSINTEGRACAOCMCP (a dtExercicio and
' cdUnidadeGestora pair) in a grid, lets the user switch its integration with "GOVBR CP" on or
' off, and saves the flags. Loading fills tabIntegracao, which feeds the grid through Fetch, and a
' click or double click flips a row's flag in memory. Saving writes the flag to the local table in
' one transaction. For each row whose folder holds a CPODBC.INI, it also writes the flag to
' PARAMETROSINTEGRACAOCM in that accounting database, in a transaction of that database. Limpa
' resets and reloads the array, so it runs from Form_Load before the grid is used.
Option Strict Off
Option Explicit On

Imports CM.Comum
Imports SULibrary.modSULIB
Imports SUControls
Imports SULibrary.modSUSQL
Imports [AS].Comum.modXLIB
Imports CM.Comum.modCMLIB
Imports VBLibrary
Imports VisualBasic6_Support


Public Class clrIntegracaoCP
	Inherits SULibrary.SUControlador
	
	''' <summary>
	''' Index 0 is left empty by Limpa, so entries 1 to UBound line up one to one with grid rows,
	''' and the grid row index is used directly as the array index.
	''' </summary>
	Private tabIntegracao() As typIntegracao
	
    Public WithEvents sbbButtonBar As ISUButtonBar
    Public WithEvents trgIntegracao As ISUGrid
	
    ''' <summary>
    ''' Each flag is stored as 2 when active and 1 when not. The local transaction is committed
    ''' before the accounting databases are, and every exit through Saida clears the form.
    ''' </summary>
    Public Sub sbbButtonBar_Grava()

        On Error GoTo Erro2
        If Not supPermiteGravacao(Form, False, True) Then
            Exit Sub
        End If

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass

        If Not supVerificaAutorizacao(sbbButtonBar.Menu, "Grava") Then
            Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
            Exit Sub
        End If

        Dim intCont As Short
        ' The accounting databases opened in this save, keyed by their connect string. Each stays
        ' open in a transaction of its own until the save ends, so a failure undoes them too.
        Dim colBancosCP As New Collection
        Dim objBancoCP As DAODatabase

        ' A save with any active row stops here unless the parameter inAtualizouMovimento8Decimais
        ' is "-1" and no stock location is still released at 31/12/2012. No transaction is open
        ' yet, so Saida has nothing to close.
        For intCont = 1 To VB6ArrayMethods.UBound6(tabIntegracao, 1)
            If tabIntegracao(intCont).inAtivado Then
                If funLeParametro("inAtualizouMovimento8Decimais") <> "-1" Then
                    subVerificaAtualizacaoMovimento8Decimais()
                    GoTo Saida
                Else
                    If funVerificaAlmoxarifadosLiberados(VB6Methods.CDate6("31/12/2012")) Then
                        supSMsgBox("Para realizar a integração com a contabilidade é necessário que todos os Almoxarifados estejam bloqueados a partir de 12/2012. ", vbExclamation)
                        GoTo Saida
                    End If
                End If
            End If
        Next

        ' From here a failure goes to Erro1, which can retry the failing statement with Resume.
        On Error GoTo Erro1

        Call supBeginTrans()

        For intCont = 1 To VB6ArrayMethods.UBound6(tabIntegracao, 1)

            glbSQL = "UPDATE PARAMETROSINTEGRACAOCMCP SET "
            ' A row with inAtivado True gives "idIntegracao = 2", and one with False gives
            ' "idIntegracao = 1".
            glbSQL = glbSQL & "idIntegracao = " & IIf(tabIntegracao(intCont).inAtivado, 2, 1)
            glbSQL = glbSQL & " WHERE dtExercicio = " & tabIntegracao(intCont).dtExercicio
            glbSQL = glbSQL & "  AND cdUnidadeGestora = " & tabIntegracao(intCont).cdUnidadeGestora

            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, adOpenDynamic, glbPlataforma) Then
                Call supRollback()
                GoTo Saida
            End If

            Call supLogAtualizacao(String.Format("Integração {0}", "GOVBR CP"), "Caminho (" & tabIntegracao(intCont).dsCaminho & ") - inAtivo = " & IIf(tabIntegracao(intCont).inAtivado, 2, 1))
            ' A backslash is added only when the folder lacks one, so "C:\CP" and "C:\CP\" both
            ' give "C:\CP\CPODBC.INI". A row whose folder has no such file updates only the local
            ' table.
            If VB6Methods.Dir6(tabIntegracao(intCont).dsCaminho & IIf(Right(tabIntegracao(intCont).dsCaminho, 1) = "\", "", "\") & "CPODBC.INI", vbNormal) <> vbNullString Then

                ' If the INI exists but the database cannot be opened, the whole save is rolled
                ' back.
                If supAbreBancoDadosODBC(tabIntegracao(intCont).dsCaminho & IIf(Right(tabIntegracao(intCont).dsCaminho, 1) = "\", "", "\") & "CPODBC.INI", "ODBC32", glbDataBaseODBCCP) Then

                    ' A database already opened for an earlier row is used again, inside its
                    ' transaction, so rows of the same unit do not wait on each other.
                    If colBancosCP.Contains(glbDataBaseODBCCP.Connect) Then
                        ' The connection just opened is dropped in favour of the stored one, so
                        ' each connect string keeps a single connection and a single open
                        ' transaction.
                        glbDataBaseODBCCP.Close()
                        glbDataBaseODBCCP = colBancosCP(glbDataBaseODBCCP.Connect)
                    Else
                        colBancosCP.Add(glbDataBaseODBCCP, glbDataBaseODBCCP.Connect)
                        Call supCreateRecordset("BEGIN TRANSACTION", 0, glbDatabaseCP, glbDataBaseODBCCP, adOpenDynamic, glbPlataforma)
                    End If

                    glbSQL = "UPDATE PARAMETROSINTEGRACAOCM SET "
                    glbSQL = glbSQL & "idIntegracao = " & IIf(tabIntegracao(intCont).inAtivado, 2, 1)
                    glbSQL = glbSQL & " WHERE cdUnidadeGestora = " & tabIntegracao(intCont).cdUnidadeGestora

                    ' A failed accounting update rolls back the local transaction here. The
                    ' accounting transactions are undone when Saida closes their databases.
                    If Not supCreateRecordset(glbSQL, 0, glbDatabaseCP, glbDataBaseODBCCP, adOpenDynamic, glbPlataforma) Then
                        Call supRollback()
                        GoTo Saida
                    End If
                Else
                    Call supRollback()
                    GoTo Saida
                End If
            End If

        Next

        Call supCommitTrans()

        ' Each accounting database gets its own COMMIT, issued only after the local commit has
        ' run.
        For Each objBancoCP In colBancosCP
            Call supCreateRecordset("COMMIT TRANSACTION", 0, glbDatabaseCP, objBancoCP, adOpenDynamic, glbPlataforma)
        Next

        supSMsgBox("Dados gravados com sucesso.", vbInformation)

Saida:
        ' Closing an accounting database whose transaction was not committed undoes its updates.
        For Each objBancoCP In colBancosCP
            objBancoCP.Close()
        Next

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Call supLimpaForm(Form)
        Exit Sub

Erro1:
        ' A result of 1 re-runs the failing statement, and 2 clears the form before leaving.
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Form)
                Exit Sub
            Case Else
                Exit Sub
        End Select

' Reached only from the permission and pre-save checks, before any transaction starts.
Erro2:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

    End Sub
	
	''' <summary>
	''' Empties the array and grid, then reloads both from the table.
	''' </summary>
	Public Sub sbbButtonBar_Limpa()
		
		On Error GoTo Erro1
		
		' Redimenciona Array
		ReDim tabIntegracao(0)
		
		' Limpa Grid
		trgIntegracao.Rows = 0
		
		' Habilita Botão Grava
		sbbButtonBar.Buttons("Grava").Enabled = True
		
		Call subCarregaParametrizacaoIntegracao()
		
		Exit Sub
		
Erro1: 
		supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
	End Sub
	
    Public Sub Form_Load()

        On Error GoTo Erro1

        Call funMudaHelp(Form)

        Call supCentralizaForm(Form)

        Call supTornaLabelTransparente(Form)

        ' From here errors are ignored, so a failure in permissions, Limpa or the title does not
        ' stop the form from opening.
        On Error Resume Next

        ' Atribui permissões aos botões
        Call supAtribuiPermissaoBotoes(Form)

        ' Chama a procedure de limpar
        Call sbbButtonBar_Limpa()

        ' Form.Text holds a {0} placeholder that is filled with the system name.
        Form.Text = String.Format(Form.Text, "GOVBR CP") ' Acrescenta o nome do sistema ao formulário

        Exit Sub

Erro1:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
    End Sub
	
	''' <summary>
	''' Each record is appended after the current last entry, and inAtivado is True only when
	''' idIntegracao is 2. With three records the array runs from 0 to 3 and the grid gets three
	''' rows. If the query fails, the method exits and leaves the array and grid as Limpa left them.
	''' </summary>
	Private Sub subCarregaParametrizacaoIntegracao()
		
		On Error GoTo Erro1
		
		Dim rdoRecordset As DAORecordset
		
		glbSQL = "SELECT dtExercicio, dsCaminho, idIntegracao, cdUnidadeGestora "
		glbSQL = glbSQL & "FROM  PARAMETROSINTEGRACAOCMCP "
		
		If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, adOpenStatic, glbPlataforma, rdoRecordset) Then
			Exit Sub
		End If
		
		Do While Not rdoRecordset.EOF
			
			ReDim Preserve tabIntegracao(VB6ArrayMethods.UBound6(tabIntegracao, 1) + 1)
			
			tabIntegracao(VB6ArrayMethods.UBound6(tabIntegracao, 1)).cdUnidadeGestora = rdoRecordset("cdUnidadeGestora").Value
			tabIntegracao(VB6ArrayMethods.UBound6(tabIntegracao, 1)).dtExercicio = rdoRecordset("dtExercicio").Value
			tabIntegracao(VB6ArrayMethods.UBound6(tabIntegracao, 1)).dsCaminho = rdoRecordset("dsCaminho").Value
			tabIntegracao(VB6ArrayMethods.UBound6(tabIntegracao, 1)).inAtivado = (rdoRecordset("idIntegracao").Value = 2)
			
			Call rdoRecordset.MoveNext()
			
		Loop 
		
		Call rdoRecordset.Close()
		
		' Carrega o grid
		trgIntegracao.Rows = VB6ArrayMethods.UBound6(tabIntegracao, 1)
		
		' Saindo no primeiro registro
		trgIntegracao.RowIndex = VB6ArrayMethods.LBound6(tabIntegracao, 1)
		
		' Limpando o grid
		Call trgIntegracao.Refresh(0)
		
		Exit Sub
		
Erro1: 
		supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
	End Sub
	
    ''' <summary>
    ''' Selects the clicked cell and toggles it the same way a double click does.
    ''' </summary>
    Public Sub trgIntegracao_ClickOnPoint(ByVal row As Integer, ByVal col As Short, ByVal botao As Short, ByRef cancel As Boolean)

        trgIntegracao.RowIndex = row
        trgIntegracao.ColumnIndex = col

        trgIntegracao_DblClick()

    End Sub
	
    Public Sub trgIntegracao_DblClick()

        On Error GoTo Erro1

        ' Turning a row off is always allowed. Turning it on first needs
        ' inAtualizouMovimento8Decimais to be "-1", otherwise the check routine runs and the flag
        ' is left unchanged.
        If tabIntegracao(trgIntegracao.RowIndex).inAtivado = -1 Then
            tabIntegracao(trgIntegracao.RowIndex).inAtivado = False
        Else
            If funLeParametro("inAtualizouMovimento8Decimais") <> "-1" Then
                subVerificaAtualizacaoMovimento8Decimais()
                Exit Sub
            End If

            tabIntegracao(trgIntegracao.RowIndex).inAtivado = -1
        End If

        trgIntegracao.Refresh(0)

        Exit Sub

Erro1:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
    End Sub
	
	
    ''' <summary>
    ''' Supplies grid cell text straight from tabIntegracao, and column 4 shows the Boolean flag as
    ''' text.
    ''' </summary>
    Public Sub trgIntegracao_Fetch(ByRef Row As Integer, ByRef col As Short, ByRef Value As String) Handles trgIntegracao.Fetch
        On Error GoTo Erro1

        Select Case col

            ' Col = 1      cdUnidadeGestora
            Case 1
                Value = tabIntegracao(Row).cdUnidadeGestora

            ' Col = 2      dtExercicio
            Case 2
                Value = tabIntegracao(Row).dtExercicio

            ' Col = 3      dsCaminho
            Case 3
                Value = tabIntegracao(Row).dsCaminho

            ' Col = 4      inAtivado
            Case 4
                Value = tabIntegracao(Row).inAtivado
        End Select

        Exit Sub

Erro1:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
    End Sub

    Public Sub New(ByVal parForm As ISUForm)
        MyBase.New(parForm)

    End Sub
End Class
