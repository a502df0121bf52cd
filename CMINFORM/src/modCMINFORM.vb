Option Strict Off
Option Explicit On
Imports SULibrary.modSULIB
Imports SULibrary.modSUSQL
Imports SUControls
Imports SUControls.modSUCTL
Imports VBLibrary
Imports [AS].Comum.modPROCURA
Imports [AS].Comum.clsVersaoSistema
Imports [AS].Comum.modXLIB
Imports [AS].Comum.modTrataErrosCompat
Imports CM.Comum


''' <summary>
''' Starts the application and holds helpers its forms call. Main connects to the common
''' environment, moves to the application folder, reads the database path from the INI file and
''' opens the database. It then refuses to run if the executable's version is lower than the one
''' stored in Parametros, if the licence check fails, or if it was not launched through the manager.
''' After that it shows the main MDI window and loads the log flag and expiry date into globals. The
''' other members build a modal window that shows a location hierarchy, total purchase quantities
''' from the LC database, and shut the application down, all through shared glb globals.
''' </summary>
Module modCMINFORM

    ''' <summary>
    ''' Stays Nothing until the property is first read; assigning Nothing clears it so the next read
    ''' goes through AutoNewForm6 again.
    ''' </summary>
    Private glbRelatorioConsumo_lazy As frmRelatorioConsumo
    Public Property glbRelatorioConsumo As frmRelatorioConsumo
        Get
            Return VB6SpecialMethods.AutoNewForm6(Of frmRelatorioConsumo)(glbRelatorioConsumo_lazy)
        End Get
        Set(value As frmRelatorioConsumo)
            glbRelatorioConsumo_lazy = value
        End Set
    End Property
#Region "CMINFORM"
    Public Sub Main()
        Dim rstWork As DAORecordset
        ' Until the handler changes below, failures in initialization and path reading do not
        ' reach LocalErr; a failed path read exits without calling EncerraAplicacao.
        On Error Resume Next

        '### Efetua Conexão Com Ambiente Comum
        If Not glbRotinas.Inicializa("GartaTor", [AS].Comum.clsVersaoSistema.Sistema) Then
            EncerraAplicacao()
            Return
        End If
        ' Takes the drive letter with its colon, e.g. "C:" from "C:\App", so relative paths
        ' resolve against the application folder.
        ChDrive(Left(supCaminhoAplicacao(), 2))
        ChDir(supCaminhoAplicacao())
        ' Adds a backslash only when the path lacks one, so "C:\App" and "C:\App\" both give
        ' "C:\App\GartaTor.INI".
        If Not supLePathSistema("GARTATOR.MDB@NAOPOSSUIBANCOANEXADO@", supCaminhoAplicacao() & If(Right(supCaminhoAplicacao(), 1) = "\", "", "\") & "GartaTor.INI", False) Then
            Exit Sub
        End If
        On Error GoTo LocalErr
        glbPlataformaLC = 2 ' Access
        funAbreBancoDados()

        'Verifica a  versão do executável com a do banco de dados
        glbSQL = "SELECT * FROM Parametros"
        ' Only the first row's nrVersao is compared, and only when the table has rows. An empty
        ' Parametros skips the check.
        If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, sulRecordSetPadrao, glbPlataforma, rstWork) Then Exit Sub
        If rstWork.RecordCount > 0 Then
            If (Sistema < rstWork!nrVersao.Value) Then
                supSMsgBox("Versão do Modulo inferior a versão do banco de dados!", vbCritical)
                rstWork.Close()
                Exit Sub
            End If
        End If
        rstWork.Close()

        If Not supVerificaLicencaUso(False, True) Then
            Exit Sub
        End If
        ' Or evaluates both calls even when the first already fails.
        If Not supParametrosValidos() Or Not supAplicacaoAtiva("CM - Principal - " & glbGenericas.NomeCliente, True) Then
            supSMsgBox("Este módulo só pode ser executado através do módulo gerenciador da aplicação!", vbCritical)
            Exit Sub
        End If

        Dim objInicializacao As New clsInicializacao
        If Not objInicializacao.InicializarSistema("GartaTor", True) Then
            EncerraAplicacao()
            Exit Sub
        End If

        '### Exibe o aplicativo
        mdiPrincipal.Show(0, Nothing)
        glbGenericas.MDI = mdiPrincipal
        supOKSenha()
        mdiPrincipal.SetFocus()
        ' The flag is matched without regard to case anywhere in the command line, and it replaces
        ' the user code after the password prompt.
        If InStr(UCase(Command()), "#DESENVOLVIMENTO#") > 0 Then
            glbCdUsuario = 1
        End If
        objInicializacao.AjustaMenuPorClienteInformacao(mdiPrincipal, Nothing)

        ' Parametros is read again. If the table is empty, glbInUtilizacaoLog and glbDtExpiracao
        ' keep their earlier values.
        If Not supCreateRecordset("Parametros", 0, glbDatabase, glbDataBaseODBC, sulRecordSetPadrao, glbPlataforma, rstWork) Then Exit Sub

        If Not rstWork.EOF Then
            glbInUtilizacaoLog = rstWork!InUtilizacaoLog.Value
            glbDtExpiracao = rstWork!DtExpiracao.Value
        End If
        rstWork.Close()

        ' Stops normal completion from falling into the handler below.
        Exit Sub

' Any error from opening the database onward shows the exception and ends the application.
LocalErr:
        Call ExibeException(Nothing)
        EncerraAplicacao()

    End Sub

    ''' <summary>
    ''' An empty or zero code returns at once. A non-numeric code makes CInt throw, and the Catch
    ''' turns that into a message box.
    ''' </summary>
    Public Sub subRequisitanteModal(pcdOrgaoReduzido As String, pdtAno As Short)

        Dim varNiveis As String = ""
        Dim intLoc As Short

        Try

            If pcdOrgaoReduzido = "" OrElse CInt(pcdOrgaoReduzido) = 0 Then Exit Sub

            varNiveis = funProcuracdLocalizacao(pcdOrgaoReduzido, pdtAno)

            ' Conta o total de dígitos significativos
            glbSQL = supTiraMascara(supEditaMascara(varNiveis, glbMascLocal), intLoc)

            Dim intNivApont As Short
            Dim intCont As Short
            Dim locControlador As clrRequisitanteModal

            ' Armazena o nível do cargo apontado
            intNivApont = intLoc

            locControlador = supInicializaFormModal(Of frmRequisitanteModal, clrRequisitanteModal)()

            With locControlador

                ' Walks from the deepest level up to the root, so a three-level code fills labels
                ' 2, 1 and 0. Each pass writes a label and then climbs one level.
                For intCont = intLoc - 1 To 0 Step -1

                    ' Indenta as linhas de acordo com o nível
                    labelRequisitante(intCont, locControlador).Caption = VB6Methods.String6((intNivApont - 1) * 3, " ") & supEditaMascara(varNiveis, glbMascLocal) & " - " & funProcuradsLocalizacao(varNiveis, pdtAno)

                    ' Armazena o cargo do nível anterior
                    varNiveis = supDesceNivelMascara(supTiraMascara(varNiveis, intNivApont), glbMascLocal)

                    ' Calcula o total de dígitos significativos
                    glbSQL = supTiraMascara(supEditaMascara(varNiveis, glbMascLocal), intNivApont)

                Next

                ' Redimensiona e Reposiciona os objetos
                If TypeOf .Form Is SUForm Then
                    ' Each level adds 312 to a base of 1000, so three levels give 1936, and the
                    ' close button sits 950 above the bottom at 986.
                    .Form.Height = intLoc * 312 + 1000
                    .Form.CmdFecha.Top = .Form.Height - 950
                End If

                supAbreFormModal(locControlador, "", True)

            End With

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err(), True), vbCritical)
        End Try

    End Sub

    ''' <summary>
    ''' Maps indexes 0 to 11 onto the fixed labels. Any other index returns Nothing, and setting
    ''' Caption on it raises an error that the caller's Catch reports.
    ''' </summary>
    Private Function labelRequisitante(locIndice As Integer, locForm As Object) As ISULabel

        Select Case locIndice
            Case 0
                labelRequisitante = locForm.lblRequisitante0
            Case 1
                labelRequisitante = locForm.lblRequisitante1
            Case 2
                labelRequisitante = locForm.lblRequisitante2
            Case 3
                labelRequisitante = locForm.lblRequisitante3
            Case 4
                labelRequisitante = locForm.lblRequisitante4
            Case 5
                labelRequisitante = locForm.lblRequisitante5
            Case 6
                labelRequisitante = locForm.lblRequisitante6
            Case 7
                labelRequisitante = locForm.lblRequisitante7
            Case 8
                labelRequisitante = locForm.lblRequisitante8
            Case 9
                labelRequisitante = locForm.lblRequisitante9
            Case 10
                labelRequisitante = locForm.lblRequisitante10
            Case 11
                labelRequisitante = locForm.lblRequisitante11
        End Select

    End Function

    Private Sub sugCarregaParametrosUsuario(parCdUsuario As Integer)

        ' Only varNmUsuario is declared String here; varSenha is implicitly Object.
        Dim varSenha, varNmUsuario As String
        Dim rstWork As DAORecordset

        varSenha = ""

        varNmUsuario = ""

        Try

            ' Single quotes are doubled before being placed inside the SQL literals. TOP 1 keeps
            ' at most one matching user.
            If Not supConsultaSQL("SELECT TOP 1 cdUsuario, nmUsuario, nmCompletoUsuario" & _
                                  " FROM Usuario" & _
                                  " WHERE nmUsuario = '" & Replace(varNmUsuario, "'", "''") & "'" & _
                                  " AND dsSenha = '" & Replace(varSenha, "'", "''") & "'", 512, Nothing, rstWork) Then Exit Sub

            ' With no match, the user globals keep their previous values.
            If Not rstWork.EOF Then
                glbCdUsuario = rstWork!cdUsuario.Value
                glbnmCompletoUsuario = rstWork!nmCompletoUsuario.Value
                glbnmUsuario = rstWork!nmUsuario.Value
            End If

            rstWork.Close()

            ' The current glbInUtilizacaoLog is passed as the fallback value for supValorSQL.
            glbInUtilizacaoLog = supValorSQL("SELECT inUtilizacaoLog FROM Parametros", 512, Nothing, "inUtilizacaoLog", glbInUtilizacaoLog)

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err(), True), vbCritical)
        End Try

    End Sub
    ''' <summary>
    ''' Returns 0 when LC integration is off, when the query fails or returns no row, when the sum
    ''' is null, or on any exception. Otherwise it returns the summed quantity of this material in
    ''' processes with stProcesso 0.
    ''' </summary>
    Public Function funProcuraComprasLC(parcdMaterial As Integer) As Decimal 'Decimal

        Dim rstCompras As DAORecordset

        Try

            If Not glbinIntegradoLC Then
                funProcuraComprasLC = 0
                Exit Function
            End If

            ' Items are matched to their process by year, type and number, and the query runs
            ' against the LC database with the platform that Main sets.
            If Not supCreateRecordset("SELECT SUM(ItemObjeto.qtItemObjeto) as sldCompras" & _
                                      " FROM ItemObjeto, ProcessoLicitatorio" & _
                                      " WHERE ItemObjeto.dtAnoProcesso = ProcessoLicitatorio.dtAnoProcesso" & _
                                        " AND ItemObjeto.cdTipoProcesso = ProcessoLicitatorio.cdTipoProcesso" & _
                                        " AND ItemObjeto.nrProcesso = ProcessoLicitatorio.nrProcesso" & _
                                        " AND ItemObjeto.cdMaterial = " & CStr(parcdMaterial) & _
                                        " AND ProcessoLicitatorio.stProcesso = 0" _
                                      , 0, glbDataBaseLC, glbDataBaseODBCLC, sulRecordSetPadrao, glbPlataformaLC, rstCompras) Then
                funProcuraComprasLC = 0
                Exit Function
            End If

            If rstCompras.EOF Then
                funProcuraComprasLC = 0
            Else
                funProcuraComprasLC = If(IsNull(rstCompras!sldCompras), 0, rstCompras!sldCompras.Value)
            End If

            rstCompras.Close()

        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err(), True), vbCritical)
            funProcuraComprasLC = 0
        End Try

    End Function

    ''' <summary>
    ''' Only the desktop environment ends the process here; elsewhere the call returns, so callers
    ''' still need their own Exit after it.
    ''' </summary>
    Public Sub EncerraAplicacao()
        supEncerraAplicacao()
        If supAmbienteDesktop() Then
            End
        End If
    End Sub

#End Region

End Module
