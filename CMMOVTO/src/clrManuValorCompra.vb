' Loads materials into a grid, lets the user edit each material's last purchase date and value,
' and writes those values back to the produto table. cmdImporta_Click fills the shared locMaterial
' array in one of two ways: it queries produto using code, classification and description filters,
' or it reads a fixed-width import file checked against produto. The grid's Fetch, CellValidate
' and RowDelete handlers read and edit that array by row number. sbbButtonBar_Grava saves the rows
' whose value is not zero. The option handlers and sbbButtonBar_Limpa reset the array and the
' grid, and switch which input fields are enabled.
Imports SULibrary
Imports SULibrary.modSULIB
Imports SULibrary.modSUSQL
Imports SULibrary.modSUFORMS
Imports SULibrary.modSIACAM
Imports [AS].Comum.modXLIB
Imports SULibrary.modSUCOMSERV
Imports SUControls
Imports [AS].Comum
Imports CM.Comum
Imports System.IO
Imports VBLibrary
Imports VBLibrary.VB6FileMethods
Imports VBLibrary.VB6ArrayMethods
Imports VBLibrary.VB6Methods
Imports VisualBasic6_Support

Public Class clrManuValorCompra
    Inherits SUControlador

    Public WithEvents cmdImporta As ISUCommandButton
    Public WithEvents optDigManual As ISUOptionButton
    Public WithEvents mskCodigo As ISUMask
    Public WithEvents mskAte As ISUMask
    Public WithEvents mskClassificacao As ISUMask
    Public WithEvents mskDescricao As ISUMask
    Public WithEvents trgMaterial As ISUGrid
    Public WithEvents sbbButtonBar As ISUButtonBar
    Public WithEvents optValorCompra As ISUOptionButton
    Public WithEvents mskImportacao As ISUMask
    Public WithEvents tabManutencao As ISUSSTab
    Public WithEvents lblClassificacao As ISULabel
    ''' <summary>
    ''' Rows are kept from index 1 to UBound. Element 0 is a placeholder created by every ReDim
    ''' locMaterial(0). The grid's row count is set to UBound, so grid row N reads element N.
    ''' </summary>
    Private locMaterial() As typValorMaterial
    ''' <summary>
    ''' File number returned by FreeFile6 for the import file. File number 1 is used directly for
    ''' the inconsistency log and the update report.
    ''' </summary>
    Private locNumeroAquivo As Short
    ''' <summary>
    ''' The first line of the import file, after trimming, must equal this text, or the import
    ''' stops.
    ''' </summary>
    Private Const VersaoArq As String = "0001"

    Public Sub New(ByVal parForm As ISUForm)
        MyBase.New(parForm)
    End Sub

    ''' <summary>
    ''' Val reads only the leading numeric part of the text, and "R" with the invariant culture
    ''' formats it with a dot as the decimal separator. The result is therefore always a bare number
    ''' literal. For example, "12a" gives "12" and an empty field gives "0".
    ''' </summary>
    Private Function NumeroSQL(ByVal parTexto As String) As String
        Return Val(parTexto).ToString("R", System.Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Runs the load that matches the selected option. In both modes the grid is refilled from
    ''' locMaterial and the Grava button is enabled.
    ''' </summary>
    Public Sub cmdImporta_Click()

        Dim locRstMaterial As DAORecordset
        Dim locRow As Integer
        Dim locCDErro As String = ""
        Dim locDSErro As String = ""
        Dim locTotalInconsistencia As Short
        Dim locCDMaterial As String = ""
        Dim locSQL As String = ""
        Dim locDSMaterialArqTXT As String = ""

        On Error GoTo TrataErro

        Screen6.MousePointer = vbHourglass

        If optDigManual.Value = True Then

            glbSQL = "Select * from produto"
            ' Filter choice: only "from" gives an equality on it, and only "to" gives an equality
            ' on "to". When both are filled, the query uses a range, so 10 and 20 give "between 10
            ' And 20".
            If Not String.IsNullOrEmpty(mskCodigo.Text) And String.IsNullOrEmpty(mskAte.Text) Then
                glbSQL = glbSQL & " where cdMaterial = " & NumeroSQL(mskCodigo.Text)
            ElseIf String.IsNullOrEmpty(mskCodigo.Text) And Not String.IsNullOrEmpty(mskAte.Text) Then
                glbSQL = glbSQL & " where cdMaterial = " & NumeroSQL(mskAte.Text)
            ElseIf Not String.IsNullOrEmpty(mskCodigo.Text) And Not String.IsNullOrEmpty(mskAte.Text) Then
                glbSQL = glbSQL & " where cdMaterial between " & NumeroSQL(mskCodigo.Text) & " And " & NumeroSQL(mskAte.Text)
            End If
            ' The keyword is "where" only when neither code field was used. Otherwise the
            ' condition joins the code filter with "and".
            If Not String.IsNullOrEmpty(mskClassificacao.Text) Then
                If String.IsNullOrEmpty(mskCodigo.Text) And String.IsNullOrEmpty(mskAte.Text) Then
                    glbSQL = glbSQL & " where cdClasseReduzido = " & NumeroSQL(mskClassificacao.Text)
                Else
                    glbSQL = glbSQL & " and cdClasseReduzido = " & NumeroSQL(mskClassificacao.Text)
                End If
            End If
            If Not String.IsNullOrEmpty(mskDescricao.Text) Then
                If String.IsNullOrEmpty(mskCodigo.Text) And String.IsNullOrEmpty(mskAte.Text) Then
                    ' Single quotes are doubled inside the literal, and the trailing % makes this
                    ' a prefix match on the description.
                    glbSQL = glbSQL & " where dsMaterial like '" & Replace(mskDescricao.Text, "'", "''") & "%'"
                Else
                    glbSQL = glbSQL & " and dsMaterial like '" & Replace(mskDescricao.Text, "'", "''") & "%'"
                End If
            End If

            glbSQL = glbSQL & " ORDER BY CDMATERIAL"

            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, RSTRO, glbPlataforma, locRstMaterial) Then Exit Sub

            If locRstMaterial.EOF Then
                supSMsgBox("Material não encontrado!", MB_ICONEXCLAMATION)
                locRstMaterial.Close()
                Screen6.MousePointer = vbDefault
                Exit Sub
            End If

            ' The array is reset to the placeholder and grown by one for each record, so the first
            ' record lands at index 1. The loop relies on RecordCount giving the full record
            ' count.
            ReDim locMaterial(0)
            For locRow = 1 To locRstMaterial.RecordCount
                ReDim Preserve locMaterial(UBound6(locMaterial, 1) + 1)
                locMaterial(UBound6(locMaterial, 1)).Codigo = locRstMaterial("cdMaterial").Value
                locMaterial(UBound6(locMaterial, 1)).Desc = locRstMaterial("dsMaterial").Value
                locRstMaterial.MoveNext()
            Next locRow
            locRstMaterial.Close()

            ' Refresh makes the grid pull its cells through trgMaterial_Fetch, which reads the
            ' array just filled.
            trgMaterial.Rows = UBound6(locMaterial, 1)
            trgMaterial.Refresh(0)
            trgMaterial.RowIndex = 1
            sbbButtonBar.Buttons("Grava").Enabled = True
        End If

        If optValorCompra.Value = True Then

            If String.IsNullOrEmpty(mskImportacao.Text) Then
                supSMsgBox("Preenchimento do campo Arquivo de Importação é obrigatório!", MB_ICONEXCLAMATION)
                Screen6.MousePointer = vbDefault
                supVoltaCampo(mskImportacao)
                Exit Sub
            End If

            ' Header of the inconsistency log. Each rejected line is written below it with MOTIVO1
            ' or MOTIVO2.
            locTotalInconsistencia = 0
            locCDErro = "MOTIVO   CODIGO   DESCRICAO"
            locDSErro = "-------  ------   -----------"

            ' The log is opened for output on file number 1 in the application folder, so each
            ' import overwrites the previous log.
            Dim caminhoCompleto As String = Path.Combine(supCaminhoAplicacao(), "Inconsistencia.log")
            FileOpen6(1, caminhoCompleto, OpenMode.Output, OpenAccess.Default, OpenShare.Default, -1)
            FilePrintLine6(1, locCDErro)
            FilePrintLine6(1, locDSErro)
            ' Called after file 1 is open, so the number returned differs from the log's.
            locNumeroAquivo = FreeFile6(0)

            ' Resume Next lets an open failure be tested through Err.Number. On that path the log
            ' is closed and focus returns to the path field.
            On Error Resume Next
            FileOpen6(locNumeroAquivo, mskImportacao.Text, OpenMode.Input, OpenAccess.Default, OpenShare.Default, -1)
            If Err.Number <> 0 Then
                supSMsgBox("Erro na abertura do arquivo de Importação. Verifique se o caminho informado está correto!", MB_ICONEXCLAMATION)
                FileClose6(1)
                Screen6.MousePointer = vbDefault
                supVoltaCampo(mskImportacao)
                Exit Sub
            End If

            ReDim locMaterial(0)
            ' From here on, errors are no longer routed to TrataErro and propagate to the caller.
            On Error GoTo 0

            glbSQL = FileLineInput6(locNumeroAquivo)
            glbSQL = Trim(glbSQL)
            If glbSQL <> VersaoArq Then
                supSMsgBox("Versão do Arquivo de importação não está compatível com a versão do sistema!", MB_ICONEXCLAMATION)
                FileClose6(locNumeroAquivo)
                FileClose6(1)
                Screen6.MousePointer = vbDefault
                Exit Sub
            End If

            ' Record layout: columns 1-6 hold the code, 7-256 the description, 257-266 the date,
            ' and 267-276 the value in ten-thousandths. Blank lines are skipped.
            While Not EOF6(locNumeroAquivo)
                glbSQL = FileLineInput6(locNumeroAquivo)
                glbSQL = Trim(glbSQL)
                If glbSQL <> "" Then
                    ' Val drops leading zeros, so "000123" becomes "123" for the lookup query. The
                    ' array still stores the raw six characters.
                    locCDMaterial = Val(Mid(glbSQL, 1, 6))
                    locDSMaterialArqTXT = Trim(Mid(glbSQL, 7, 250))
                    ' This call is made without a recordset argument, and the lines below read its
                    ' result from glbSnapShot.
                    locSQL = "select dsMaterial, damaterial from Produto where cdMaterial = " & locCDMaterial
                    If Not supCreateRecordset(locSQL, 0, glbDatabase, glbDataBaseODBC, RSTRO, glbPlataforma) Then
                        FileClose6(locNumeroAquivo)
                        FileClose6(1)
                        Screen6.MousePointer = vbDefault
                        Exit Sub
                    End If
                    If Not glbSnapShot.EOF Then
                        ' A line is rejected as MOTIVO1 when its description matches neither
                        ' dsMaterial nor daMaterial, compared without regard to case. A rejected
                        ' line is not added to the array.
                        If UCase(glbSnapShot("dsMaterial").Value) <> UCase(locDSMaterialArqTXT) And UCase(glbSnapShot("daMaterial").Value) <> UCase(locDSMaterialArqTXT) Then
                            FilePrintLine6(1, "MOTIVO1  " & Mid(glbSQL, 1, 6) & " - " & Mid(glbSQL, 7, 250))
                            locTotalInconsistencia = locTotalInconsistencia + 1
                            GoTo ConNovoArquivo
                        ElseIf glbSQL <> "" Then
                            ReDim Preserve locMaterial(UBound6(locMaterial, 1) + 1)
                        End If
                        locMaterial(UBound6(locMaterial, 1)).Codigo = Mid(glbSQL, 1, 6)
                        locMaterial(UBound6(locMaterial, 1)).Desc = Mid(glbSQL, 7, 250)
                        locMaterial(UBound6(locMaterial, 1)).DtUltCompra = Mid(glbSQL, 257, 10)
                        ' The value field is divided by 10000. For example, "0000125000" becomes
                        ' 125000 / 10000 = 12.5.
                        locMaterial(UBound6(locMaterial, 1)).VlUltCompra = CDec(CDbl(Mid(glbSQL, 267, 10)) / 10000)
                        If EOF6(locNumeroAquivo) Then Exit While
                        GoTo ConNovoArquivo
                    Else
                        ' A code that is not found in produto is logged as MOTIVO2.
                        FilePrintLine6(1, "MOTIVO2  " & Mid(glbSQL, 1, 6) & " - " & Mid(glbSQL, 7, 250))
                        locTotalInconsistencia = locTotalInconsistencia + 1
                        GoTo ConNovoArquivo
                    End If
                End If
ConNovoArquivo:
            End While
            FileClose6(locNumeroAquivo)
            ' Three blank lines, then a legend explaining MOTIVO1 and MOTIVO2, close the log.
            FilePrintLine6(1, "")
            FilePrintLine6(1, "")
            FilePrintLine6(1, "")
            FilePrintLine6(1, String.Format("MOTIVO1 = Descrição do material não confere com o cadastrado no sistema {0}.", "GARMETIX CM"))
            FilePrintLine6(1, String.Format("MOTIVO2 = Material não cadastrado no sistema {0}.", "GARMETIX CM"))

            FileClose6(1)
            glbSnapShot.Close()

            trgMaterial.Rows = UBound6(locMaterial, 1)
            trgMaterial.Refresh(0)
            trgMaterial.RowIndex = 1
            sbbButtonBar.Buttons("Grava").Enabled = True

            ' If any line was rejected, the log is kept, and outside the desktop environment it is
            ' opened for the user. If none was rejected, the log is deleted.
            If locTotalInconsistencia > 0 Then
                supSMsgBox("Durante a importação do arquivo alguns materiais não puderam ser importados devido inconsistência na sua descrição.", MB_ICONEXCLAMATION)
                If Not supAmbienteDesktop() Then supAbreArquivo(Form, caminhoCompleto)
            Else
                Kill(caminhoCompleto)
            End If

        End If

        ' After either kind of load, the form switches to the tab that holds the grid.
        tabManutencao.Tab = 1

        Screen6.MousePointer = vbDefault
        Exit Sub

TrataErro:
        supSMsgBox(supRetornaErroTraduzido(Err, True), MB_ICONSTOP)
        Screen6.MousePointer = vbDefault
    End Sub

    ''' <summary>
    ''' Ends with sbbButtonBar_Limpa, so the form always opens in manual mode with Grava disabled.
    ''' </summary>
    Public Sub Form_Load()

        Try

            supAtribuiPermissaoBotoes(Form)
            supTornaLabelTransparente(Form)

            tabManutencao.Tab = 0

            ' When glbcdUF is 11, the form caption and the file option text get an extra suffix.
            If glbcdUF = 11 Then
                Form.Text &= " IPEAD"
                optValorCompra.Text &= " IPEAD"
            End If

            supCentralizaForm(Form)
            sbbButtonBar_Limpa()

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), MB_ICONSTOP)
        End Try

    End Sub

    ''' <summary>
    ''' Opens the paginated lookup 67, the same one used for mskCodigo. A chosen item fills the
    ''' field, and the TAB moves focus on so the field is validated on leaving.
    ''' </summary>
    Public Sub mskAte_ButtonClick()

        Try

            sugConsultaTabelaPaginada(Form, 67, False)
            If glbItemSelect <> "" Then
                mskAte.Text = glbItemSelect
                modRotinas.SendKeys("{TAB}", False)
            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), MB_ICONSTOP)
        End Try

    End Sub

    Public Sub mskAte_Leave()

        Try

            supValidaCampo(Me.mskAte)

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), MB_ICONSTOP)
        End Try

    End Sub

    Public Sub mskClassificacao_ButtonClick()

        Try

            funConsultaTabela(68, "", False)
            If glbItemSelect <> "" Then
                mskClassificacao.Text = glbItemSelect
                modRotinas.SendKeys("{TAB}", False)
            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), MB_ICONSTOP)
        End Try

    End Sub

    ''' <summary>
    ''' Shows the classification description for the code typed in. An unknown code clears the
    ''' label, shows a message and returns focus to the field. An empty field only clears the label.
    ''' </summary>
    Public Sub mskClassificacao_Leave()

        Dim locRstClassificacao As DAORecordset

        Try

            If mskClassificacao.Text <> "" Then
                glbSQL = "Select cdClasseReduzido, dsClassificacao from Classificacao"
                glbSQL = glbSQL & " where cdClasseReduzido = " & NumeroSQL(mskClassificacao.Text)
                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, RSTRO, glbPlataforma, locRstClassificacao) Then Exit Sub
                If Not locRstClassificacao.EOF Then
                    lblClassificacao.Caption = locRstClassificacao("dsClassificacao").Value
                Else
                    supSMsgBox("Classificação não encontrada!", MB_ICONEXCLAMATION)
                    lblClassificacao.Caption = ""
                    supVoltaCampo(mskClassificacao)
                End If
                locRstClassificacao.Close()
            Else
                lblClassificacao.Caption = ""
            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), MB_ICONSTOP)
        End Try

    End Sub

    Public Sub mskCodigo_ButtonClick()

        Try

            sugConsultaTabelaPaginada(Form, 67, False)
            If glbItemSelect <> "" Then
                mskCodigo.Text = glbItemSelect
                modRotinas.SendKeys("{TAB}", False)
            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), MB_ICONSTOP)
        End Try

    End Sub

    Public Sub mskCodigo_Leave()

        Try

            supValidaCampo(Me.mskCodigo)

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), MB_ICONSTOP)
        End Try

    End Sub

    ''' <summary>
    ''' Only in the desktop environment. The dialog lists names matching "Mater????.txt", meaning
    ''' "Mater" plus any four characters. The chosen folder and file are joined into the import
    ''' path.
    ''' </summary>
    Public Sub mskImportacao_ButtonClick()

        If supAmbienteDesktop() = True Then
            Load6(frmCaminhoArquivo)
            frmCaminhoArquivo.filArquivo.Pattern = "Mater????.txt"
            frmCaminhoArquivo.Caption = "Localização do arquivo de importação"
            frmCaminhoArquivo.lblArquivo.Enabled = True
            frmCaminhoArquivo.filArquivo.Enabled = True
            frmCaminhoArquivo.lblNmArquivo.Text = ""
            frmCaminhoArquivo.Show(1, Nothing)
            mskImportacao.Text = Trim(frmCaminhoArquivo.dirDiretorio.Path) & "\" & frmCaminhoArquivo.filArquivo.FileName
            supVoltaCampo(mskImportacao)
            supFechaForm(frmCaminhoArquivo)
        End If

    End Sub

    ''' <summary>
    ''' Switches to database mode: clears the import path and the grid, and enables the filter
    ''' fields.
    ''' </summary>
    Public Sub optDigManual_Click()

        mskImportacao.Clear()
        ReDim locMaterial(0)
        trgMaterial.Rows = 0
        trgMaterial.Refresh(0)
        mskCodigo.Enabled = True
        mskAte.Enabled = True
        mskClassificacao.Enabled = True
        lblClassificacao.Caption = ""
        mskDescricao.Enabled = True
        mskImportacao.Enabled = False
        cmdImporta.Text = "Carrega Informações Manuais"
        supVoltaCampo(mskCodigo)

    End Sub

    ''' <summary>
    ''' Switches to file mode: clears the filters and the grid, and proposes Material.txt in the
    ''' application folder as the default path.
    ''' </summary>
    Public Sub optValorCompra_Click()

        mskCodigo.Clear()
        mskAte.Clear()
        mskClassificacao.Clear()
        lblClassificacao.Caption = ""
        mskDescricao.Clear()
        ReDim locMaterial(0)
        trgMaterial.Rows = 0
        trgMaterial.Refresh(0)
        mskCodigo.Enabled = False
        mskAte.Enabled = False
        mskClassificacao.Enabled = False
        mskDescricao.Enabled = False
        mskImportacao.Enabled = True
        mskImportacao.Text = supCaminhoAplicacao() & "\" & "Material.txt"
        cmdImporta.Text = "Carrega Informações do Arquivo"
        supVoltaCampo(mskImportacao)

    End Sub

    ''' <summary>
    ''' Saves each row whose value is not 0. For each one it runs an UPDATE on produto, records an
    ''' audit entry and writes a line to Atualizado.txt. Rows with value 0 are skipped.
    ''' </summary>
    Public Sub sbbButtonBar_Grava()

        Dim locRowControl As Short
        Dim locQtRegistroAtualizado As Short
        ' A fixed 250-character string pads or truncates the description, which keeps the report
        ' columns aligned.
        Dim locDSMaterial As New VB6FixedString(250)

        Dim caminhoCompleto As String

        Try

            caminhoCompleto = Path.Combine(supCaminhoAplicacao(), "Atualizado.txt")
            FileOpen6(1, caminhoCompleto, OpenMode.Output, OpenAccess.Default, OpenShare.Default, -1)
            FilePrintLine6(1, "CODIGO        DESCRICAO                                                                                                                                                                                                                                               DT_ULTIMA_COMPRA VL_ULTIMA_COMPRA")
            FilePrintLine6(1, "------        ---------                                                                                                                                                                                                                                               ---------------- ----------------")
            For locRowControl = 1 To UBound6(locMaterial, 1)
                If locMaterial(locRowControl).VlUltCompra <> 0 Then
                    locDSMaterial.Value = locMaterial(locRowControl).Desc
                    Using locQuery As New clsQuery("", Nothing)
                        ' CDate converts the date text stored in the array, from the file or from
                        ' a grid edit, before it is formatted for SQL.
                        locQuery.Append(String.Format("UPDATE PRODUTO SET DtUltimaCompra = {0}", clsSQL.DataHoraToSQL(CDate(locMaterial(locRowControl).DtUltCompra))))
                        locQuery.Append(String.Format(", vlUltimaCompra = {0}", clsSQL.ValorToSQL(locMaterial(locRowControl).VlUltCompra)))
                        locQuery.Append(String.Format(" WHERE cdMaterial = {0}", NumeroSQL(locMaterial(locRowControl).Codigo)))
                        locQuery.Execute("")
                    End Using
                    ' If the audit log call returns False, the report is closed and the method
                    ' stops. Rows already updated in the loop stay updated.
                    If supLogAtualizacao(mdiPrincipal.mnuManutValor, "Manutenção de Valor - Material=" & locMaterial(locRowControl).Codigo & "-" & _
                                         locMaterial(locRowControl).Desc & "; Valor de Compra=" & clsSQL.ValorToSQL(locMaterial(locRowControl).VlUltCompra) & _
                                         "; DtUltimaCompra=" & clsSQL.DataToSQL(CDate(locMaterial(locRowControl).DtUltCompra))) = False Then FileClose6(1) : Exit Sub
                    FilePrintLine6(1, locMaterial(locRowControl).Codigo, TAB(), locDSMaterial.Value, TAB(), locMaterial(locRowControl).DtUltCompra, TAB(), Format6(locMaterial(locRowControl).VlUltCompra, "0.###0", 0, 0))
                    locQtRegistroAtualizado = locQtRegistroAtualizado + 1
                End If
            Next locRowControl
            FileClose6(1)

            ' When nothing was saved, the form is reset and the empty report is deleted.
            ' Otherwise, outside the desktop environment, the report is opened for the user.
            If locQtRegistroAtualizado > 0 Then
                supSMsgBox("Registro alterado com sucesso.", MB_ICONINFORMATION)
                If Not supAmbienteDesktop() Then supAbreArquivo(Form, caminhoCompleto)
            Else
                supSMsgBox("Nenhum registro foi alterado.", MB_ICONEXCLAMATION)
                sbbButtonBar_Limpa()
                Kill(caminhoCompleto)
            End If

        Catch ex As Exception
            FileClose6(1)
            supSMsgBox(supRetornaErroTraduzido(Err, True), MB_ICONSTOP)
        End Try

    End Sub

    ''' <summary>
    ''' Returns the form to its starting state: manual mode, every field empty, empty array and
    ''' grid, Grava disabled, first tab shown.
    ''' </summary>
    Public Sub sbbButtonBar_Limpa()

        Try

            sbbButtonBar.Buttons("Grava").Enabled = False
            optDigManual.Value = True
            optValorCompra.Value = False
            ReDim locMaterial(0)
            trgMaterial.Rows = 0
            trgMaterial.Refresh(0)
            mskCodigo.Clear()
            mskAte.Clear()
            mskClassificacao.Clear()
            mskDescricao.Clear()
            mskImportacao.Clear()
            lblClassificacao.Caption = ""
            mskCodigo.Enabled = True
            mskAte.Enabled = True
            mskClassificacao.Enabled = True
            mskDescricao.Enabled = True
            mskImportacao.Enabled = False
            cmdImporta.Text = "Carrega Informações Manuais"
            tabManutencao.Tab = 0
            supVoltaCampo(mskCodigo)

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), MB_ICONSTOP)
        End Try

    End Sub

    ''' <summary>
    ''' Shifts the elements after the grid's current RowIndex down by one and shrinks the array. For
    ''' example, with UBound 5 and RowIndex 2, elements 3-5 move to 2-4 and UBound becomes 4. The
    ''' Row argument is not used, and the last row is selected afterwards.
    ''' </summary>
    Public Sub trgMaterial_RowDelete(ByVal Row As Integer)

        Dim locRow As Integer

        For locRow = trgMaterial.RowIndex To UBound6(locMaterial, 1) - 1
            locMaterial(locRow) = locMaterial(locRow + 1)
        Next locRow
        ReDim Preserve locMaterial(UBound6(locMaterial, 1) - 1)

        trgMaterial.Rows = UBound6(locMaterial, 1)
        trgMaterial.Refresh(0)
        trgMaterial.RowIndex = trgMaterial.Rows

    End Sub

    ''' <summary>
    ''' Called by the grid for each cell. Columns 1 to 4 map to code, description, date and value of
    ''' element Row, and any other column leaves Value unchanged.
    ''' </summary>
    Public Sub trgMaterial_Fetch(ByRef Row As Integer, ByRef col As Short, ByRef Value As String) Handles trgMaterial.Fetch

        On Error GoTo TrataErro

        Select Case col

            Case 1
                Value = locMaterial(Row).Codigo

            Case 2
                Value = locMaterial(Row).Desc

            Case 3
                If locMaterial(Row).DtUltCompra = "" Then
                    Value = ""
                Else
                    Value = locMaterial(Row).DtUltCompra
                End If

            Case 4
                Value = locMaterial(Row).VlUltCompra

        End Select

        Exit Sub

TrataErro:
        supSMsgBox(supRetornaErroTraduzido(Err, True), MB_ICONSTOP)
        Exit Sub
        Resume

    End Sub

    ''' <summary>
    ''' Shows the full description as the tooltip for column 2, whose cells may be too narrow for
    ''' it.
    ''' </summary>
    Public Sub trgMaterial_FetchToolTip(ByVal Row As Integer, ByVal col As Short, ByVal ColumnText As String, ByRef Value As String)

        Select Case col

            Case 2
                Value = locMaterial(Row).Desc

        End Select

    End Sub

    ''' <summary>
    ''' Column 3 rejects a date later than now, and setting Cancel keeps the user in the cell. An
    ''' empty date is not stored, so the previous date stays.
    ''' </summary>
    Public Sub trgMaterial_CellValidate(ByRef Row As Integer, ByRef col As Short, ByRef Value As String, ByRef Cancel As Boolean) Handles trgMaterial.CellValidate

        Select Case col

            Case 3
                If Value <> "" Then
                    If CDate6(Value) > Now Then
                        supSMsgBox("Data informada não pode ser maior que a data atual!", MB_ICONEXCLAMATION)
                        modRotinas.SendKeys("{HOME}", False)
                        Cancel = True
                        Exit Sub
                    End If
                    locMaterial(Row).DtUltCompra = Value
                End If

            ' A value above 0 on a row with no date is refused: the value is reset to 0 and the
            ' edit is cancelled. For example, an empty date with value "15" ends with 0. Otherwise
            ' the value is stored as Decimal.
            Case 4
                If Value > 0 And locMaterial(Row).DtUltCompra = "" Then
                    supSMsgBox("A data deve ser preenchida!", MB_ICONEXCLAMATION)
                    locMaterial(Row).VlUltCompra = 0
                    trgMaterial.Refresh(0)
                    trgMaterial.ColumnText(4) = "0"
                    Cancel = True
                    supVoltaCampo(trgMaterial)
                    Exit Sub
                End If
                locMaterial(Row).VlUltCompra = CDec(Value)
                trgMaterial.Refresh(0)

        End Select

    End Sub

End Class
