' Controls a form that records a commission by ordinance number, with its publication date,
' validity start and end, name, and a grid of members, each with a member code and a position
' code. The form opens with the grid disabled and the save and delete buttons hidden. Leaving the
' ordinance field either loads an existing commission or keeps the number for a new one, then
' locks that field and enables editing. Grid cells read from and write to the member list of the
' single glfComissao object, so the list's current Index acts as a cursor shared by every handler
' here. Saving checks dates and members, copies the header fields into glfComissao, and calls
' sbbButtonBar_Limpa to reset the form after success.
Imports CM.Comum
Imports SULibrary
Imports VB = Microsoft.VisualBasic

Public Class clrComissaoInventario
    Inherits SULibrary.SUControlador

#Region " Declarações "

    Public WithEvents sbbButtonBar As SUControls.ISUButtonBar
    Public WithEvents tgrIntegranteComissao As SUControls.ISUGrid
    Public WithEvents mskNrPortaria As SUControls.ISUMask
    Public WithEvents mskDtPublicacao As SUControls.ISUMask
    Public WithEvents mskdtInicio As SUControls.ISUMask
    Public WithEvents mskdtFinal As SUControls.ISUMask
    Public WithEvents mskNomeComissao As SUControls.ISUMask

    ''' <summary>
    ''' Kept for the life of the form; sbbButtonBar_Limpa resets its ID, number and members instead
    ''' of creating a new object. Any code that reads member properties must first set
    ''' Membros.Index, because Fetch, CellValidate and funValidaMembros all move it.
    ''' </summary>
    Dim glfComissao As New clsComissaoInvetario
    ''' <summary>
    ''' Lets Form_Paint clear the form only on the first paint, not on every repaint.
    ''' </summary>
    Dim locPrimeiraVez As Boolean = True

#End Region

    Public Sub New(ByVal parForm As SUControls.ISUForm)
        MyBase.New(parForm)
    End Sub

#Region " Formulário "

    ''' <summary>
    ''' Starts from Inicializa(0), an empty record, and keeps delete, save and the grid unavailable
    ''' until an ordinance number has been handled in mskNrPortaria_Leave.
    ''' </summary>
    Public Sub Form_Load()
        Try
            glfComissao.Inicializa(0)
            [AS].Comum.modXLIB.funMudaHelp(Form)
            modSULIB.supTornaLabelTransparente(Form)
            modSULIB.supAtribuiPermissaoBotoes(Form)
            Me.sbbButtonBar.Buttons("Exclui").Visible = False
            Me.sbbButtonBar.Buttons("Grava").Visible = False
            modSULIB.supCentralizaForm(Form)
            tgrIntegranteComissao.RowIndex = 0
            tgrIntegranteComissao.Refresh(0)
            tgrIntegranteComissao.Enabled = False
        Catch e As Exception
            modSULIB.supSMsgBox(modSULIB.supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)
        End Try
    End Sub
    Public Sub Form_Paint()
        Try
            If locPrimeiraVez Then
                locPrimeiraVez = False
                modSULIB.supLimpaForm(Form)
            End If
        Catch e As Exception
            modSULIB.supSMsgBox(modSULIB.supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)
        End Try
    End Sub
#End Region

#Region " Número da Portaria "

    ''' <summary>
    ''' An empty string from the F2 lookup means nothing was chosen, so the field keeps its current
    ''' text.
    ''' </summary>
    Public Sub mskNrPortaria_ButtonClick()
        Dim locNrPortaria As String
        locNrPortaria = glfComissao.ConsultaF2()
        If locNrPortaria <> String.Empty Then
            mskNrPortaria.Text = locNrPortaria
        End If
    End Sub

    ''' <summary>
    ''' Runs only for a valid, filled field. When Inicializa succeeds for the ID found, the existing
    ''' record is shown and delete is offered. Otherwise the typed number is stored for a new
    ''' record. Either way the number is locked until sbbButtonBar_Limpa, so the key cannot change
    ''' while members are edited.
    ''' </summary>
    Public Sub mskNrPortaria_Leave()
        If modSULIB.supValidaCampo(mskNrPortaria) AndAlso modSULIB.supCampoPreenchido(mskNrPortaria) Then
            If glfComissao.Inicializa(glfComissao.RetornaID(mskNrPortaria.Text)) Then
                mskDtPublicacao.Text = glfComissao.DataPublicacao
                mskdtInicio.Text = glfComissao.DataInicioVigencia
                mskdtFinal.Text = glfComissao.DataFinalVigencia
                mskNomeComissao.Text = glfComissao.NomeComissao
                ' With no members the grid's row count is left as it is.
                If glfComissao.Membros.Count > 0 Then
                    tgrIntegranteComissao.Rows = glfComissao.Membros.Count
                    tgrIntegranteComissao.Refresh(0)
                End If
                Me.sbbButtonBar.Buttons("Exclui").Visible = True
            ElseIf Not String.IsNullOrEmpty(mskNrPortaria.Text) Then
                glfComissao.NumeroPortaria = mskNrPortaria.Text
            End If
            mskNrPortaria.Enabled = False
            tgrIntegranteComissao.Enabled = True
            Me.sbbButtonBar.Buttons("Grava").Visible = True
        End If
    End Sub

#End Region


#Region " Barra de Botões "

    ''' <summary>
    ''' On a failed delete the form keeps its data so the user can retry.
    ''' </summary>
    Public Sub sbbButtonBar_Exclui()
        Try
            If glfComissao.Exclui() Then
                sbbButtonBar_Limpa()
            End If
        Catch e As Exception
            modSULIB.supSMsgBox(modSULIB.supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Publication, start and final dates must be filled. The name is copied into the record but is
    ''' not checked here.
    ''' </summary>
    Public Sub sbbButtonBar_Grava()
        Try
            If Not modSULIB.supCampoPreenchido(mskDtPublicacao) Then Exit Sub
            If Not modSULIB.supCampoPreenchido(mskdtInicio) Then Exit Sub
            If Not modSULIB.supCampoPreenchido(mskdtFinal) Then Exit Sub

            ' DateDiff6 counts days from start to final, so a start of 10/03 and a final of 05/03
            ' gives -5 and is rejected. Equal dates give 0 and pass.
            If VBLibrary.VB6VariantMethods.DateDiff6("d", mskdtInicio.FormattedText, mskdtFinal.FormattedText, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) < 0 Then
                modSULIB.supSMsgBox("Data de início da vigência não pode ser maior que final da vigência.", MsgBoxStyle.Exclamation)
                modSULIB.supVoltaCampo(Me.mskdtInicio)
                Exit Sub
            End If
            ' Both date messages send focus back to the start date field.
            If VBLibrary.VB6VariantMethods.DateDiff6("d", mskdtFinal.FormattedText, mskdtInicio.FormattedText, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) > 0 Then
                modSULIB.supSMsgBox("Data final da vigência não pode ser menor que o início da vigência.", MsgBoxStyle.Exclamation)
                modSULIB.supVoltaCampo(Me.mskdtInicio)
                Exit Sub
            End If

            ' Members are checked before any header field is copied, so a rejected save leaves
            ' glfComissao's dates and name unchanged.
            If Not funValidaMembros() Then
                Exit Sub
            End If

            ' Only header fields are copied; member data is already in Membros because
            ' CellValidate writes to it directly.
            glfComissao.DataPublicacao = mskDtPublicacao.Text
            glfComissao.DataInicioVigencia = mskdtInicio.Text
            glfComissao.DataFinalVigencia = mskdtFinal.Text
            glfComissao.NomeComissao = mskNomeComissao.Text

            If glfComissao.Grava() Then
                sbbButtonBar_Limpa()
            End If
        Catch e As Exception
            modSULIB.supSMsgBox(modSULIB.supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Puts the form back in its post-load state: save and delete hidden, number field enabled and
    ''' empty, members removed, grid empty and disabled, focus on the number.
    ''' </summary>
    Public Sub sbbButtonBar_Limpa()

        Me.sbbButtonBar.Buttons("Grava").Visible = False
        Me.sbbButtonBar.Buttons("Exclui").Visible = False

        mskNrPortaria.Enabled = True
        mskNrPortaria.Clear()
        mskNomeComissao.Clear()
        mskDtPublicacao.Clear()
        mskdtInicio.Clear()
        mskdtFinal.Clear()

        glfComissao.ID = 0
        glfComissao.NumeroPortaria = ""
        glfComissao.Membros.DeleteAll()

        ' The grid row pointer is moved to 0 before clearing and shrinking the grid to zero rows.
        tgrIntegranteComissao.RowIndex = 0
        tgrIntegranteComissao.Clear()
        tgrIntegranteComissao.Rows = 0
        tgrIntegranteComissao.Refresh(0)
        tgrIntegranteComissao.Enabled = False

        modSULIB.supVoltaCampo(mskNrPortaria)
    End Sub

#End Region

#Region " Integrante da Comissão "

    Public Sub tgrIntegranteComissao_RowInsert(ByVal Row As Integer)
        tgrIntegranteComissao_InserirLinha()
    End Sub

    Public Sub tgrIntegranteComissao_RowDelete(ByVal Row As Integer)
        tgrIntegranteComissao_ExcluirLinha()
    End Sub

    ''' <summary>
    ''' Grid rows map one to one onto Membros.Index, counting from 1. RowIndex 0 means no row is
    ''' selected, so nothing is deleted. The grid row count is then resynchronised with Count.
    ''' </summary>
    Public Sub tgrIntegranteComissao_ExcluirLinha()
        Try
            If tgrIntegranteComissao.RowIndex > 0 Then
                glfComissao.Membros.Index = tgrIntegranteComissao.RowIndex
                glfComissao.Membros.Delete()
                tgrIntegranteComissao.Rows = glfComissao.Membros.Count
                tgrIntegranteComissao.Refresh(0)
            End If
        Catch e As Exception
            modSULIB.supSMsgBox(modSULIB.supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' A member is added to the list first, and the grid is then resized to match Count.
    ''' </summary>
    Public Sub tgrIntegranteComissao_InserirLinha()
        glfComissao.Membros.Insert()
        tgrIntegranteComissao.Rows = glfComissao.Membros.Count
        tgrIntegranteComissao.Refresh(0)
    End Sub

    ''' <summary>
    ''' The grid calls this once per cell. Index is moved to Row so that the member properties read
    ''' below belong to that row. A position code of 0 is shown as blank, for example 0 shows "" and
    ''' 12 shows "12". A member code of 0 is still shown as "0".
    ''' </summary>
    Public Sub tgrIntegranteComissao_Fetch(ByRef Row As Integer, ByRef Col As Short, ByRef Value As String) Handles tgrIntegranteComissao.Fetch
        Dim enumColuna As enuColunas

        glfComissao.Membros.Index = Row

        enumColuna = Col
        Select Case enumColuna
            Case enuColunas.Codigo_Integrante
                Value = Trim(glfComissao.Codigo_Integrante.ToString())
            Case enuColunas.Nome_Integrante
                Value = Trim(glfComissao.Nome_Integrante)
            Case enuColunas.Codigo_Cargo
                Value = IIf(glfComissao.Codigo_Cargo.ToString() = "0", "", glfComissao.Codigo_Cargo.ToString())
            Case enuColunas.Descricao_Cargo
                Value = Trim(glfComissao.Descricao_Cargo)
        End Select
    End Sub

    ''' <summary>
    ''' Offers an F2 lookup only in the member code and position code columns. A lookup that
    ''' Inicializa accepts is placed into the grid by supTGItemSelect, and glbItemSelect is then set
    ''' back to Null6.
    ''' </summary>
    Public Sub tgrIntegranteComissao_ButtonClick()
        Dim locCadastroIntegrante As clsCadastroIntegrante
        Dim locCargo As clsCargo
        Dim id As Integer

        If tgrIntegranteComissao.ColumnIndex = enuColunas.Codigo_Integrante Then
            locCadastroIntegrante = New clsCadastroIntegrante
            id = locCadastroIntegrante.ConsultaF2()
            If locCadastroIntegrante.Inicializa(locCadastroIntegrante.RetornaID(id)) Then
                modSUGRID.supTGItemSelect(tgrIntegranteComissao)
                glbItemSelect = VBLibrary.VB6VariantMethods.Null6
            End If
        ElseIf tgrIntegranteComissao.ColumnIndex = enuColunas.Codigo_Cargo Then
            locCargo = New clsCargo
            id = locCargo.ConsultaF2()
            If locCargo.Inicializa(locCargo.RetornaID(id)) Then
                modSUGRID.supTGItemSelect(tgrIntegranteComissao)
                glbItemSelect = VBLibrary.VB6VariantMethods.Null6
            End If
        End If
    End Sub

    ''' <summary>
    ''' Values are grid column numbers starting at 1. A column outside 1 to 4 matches no case in
    ''' Fetch or CellValidate, so such cells are neither filled nor validated.
    ''' </summary>
    Private Enum enuColunas As Short
        Codigo_Integrante = 1
        Nome_Integrante = 2
        Codigo_Cargo = 3
        Descricao_Cargo = 4
    End Enum

    ''' <summary>
    ''' A Value whose Val is 0, such as empty or non-numeric text, skips every check in both columns
    ''' and is accepted as typed. A rejection sets Cancel, shows a message and sends the Home key,
    ''' keeping the user in the cell.
    ''' </summary>
    Public Sub tgrIntegranteComissao_CellValidate(ByRef Row As Integer, ByRef Col As Short, ByRef Value As String, ByRef Cancel As Boolean) Handles tgrIntegranteComissao.CellValidate
        Dim locSQL As String
        Dim locCont As Integer
        Dim locContainer As New SULibrary.clsContainer
        Dim enumColunas As enuColunas

        Try

            If supValidaCampo(tgrIntegranteComissao) Then

                enumColunas = Col

                Select Case enumColunas

                    Case enuColunas.Codigo_Integrante

                        If Val(Value) <> 0 Then
                            ' Member codes must be unique. For example, typing "15" in row 3 while
                            ' row 1 already holds 15 is refused. The current row is skipped so
                            ' that re-confirming its own value is allowed.
                            For locCont = 1 To glfComissao.Membros.Count
                                glfComissao.Membros.Index = locCont
                                If glfComissao.Codigo_Integrante.ToString = Value And locCont <> Row Then
                                    modSULIB.supSMsgBox("Integrante já informado.", MsgBoxStyle.Exclamation)
                                    modRotinas.SendKeys("{HOME}", False)
                                    Cancel = True
                                    Exit Sub
                                End If
                            Next
                            ' The number is formatted with the invariant culture so the SQL text
                            ' keeps a plain numeric form whatever the regional settings.
                            locSQL = "SELECT * FROM INTEGRANTE WHERE CODIGO_INTEGRANTE = " + Val(Value).ToString(System.Globalization.CultureInfo.InvariantCulture)
                            locContainer.LoadFromSQL(locSQL)
                            If locContainer.EOF Then
                                locContainer = Nothing
                                modSULIB.supSMsgBox("Integrante não cadastrado.", MsgBoxStyle.Exclamation)
                                modRotinas.SendKeys("{HOME}", False)
                                Cancel = True
                                Exit Sub
                            End If
                            ' Index is set back to Row because the duplicate loop above left it on
                            ' the last member.
                            glfComissao.Membros.Index = Row
                            glfComissao.Codigo_Integrante = locContainer.FieldByName("CODIGO_INTEGRANTE").AsInteger
                            glfComissao.Nome_Integrante = locContainer.FieldByName("NOME_INTEGRANTE").AsString
                            tgrIntegranteComissao.Refresh()
                            locContainer = Nothing
                        End If

                    Case enuColunas.Codigo_Cargo
                        ' Position codes are only checked to exist. Unlike member codes, they are
                        ' not checked for duplicates, so several members may share a position.
                        If Val(Value) <> 0 Then
                            locSQL = "SELECT * FROM CARGO WHERE CODIGO_CARGO = " + Val(Value).ToString(System.Globalization.CultureInfo.InvariantCulture)
                            locContainer.LoadFromSQL(locSQL)
                            If locContainer.EOF Then
                                locContainer = Nothing
                                modSULIB.supSMsgBox("Cargo não cadastrado.", MsgBoxStyle.Exclamation)
                                modRotinas.SendKeys("{HOME}", False)
                                Cancel = True
                                Exit Sub
                            End If
                            glfComissao.Membros.Index = Row
                            glfComissao.Codigo_Cargo = locContainer.FieldByName("CODIGO_CARGO").AsInteger
                            ' The position description comes from the table's DESCRICAO column.
                            glfComissao.Descricao_Cargo = locContainer.FieldByName("DESCRICAO").AsString
                            tgrIntegranteComissao.Refresh()
                            locContainer = Nothing
                        End If

                End Select
            End If

        Catch e As Exception
            modSULIB.supSMsgBox(modSULIB.supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)
            Exit Sub
        End Try
    End Sub


    ''' <summary>
    ''' Returns False unless every member passes. An empty list is refused. The walk stops at the
    ''' first member whose member code or position code is 0 and moves the grid to that row and
    ''' column so the user lands on the missing value. An exception also leaves the result False.
    ''' </summary>
    Private Function funValidaMembros() As Boolean
        funValidaMembros = False
        Try
            If glfComissao.Membros.Count = 0 Then
                modSULIB.supSMsgBox("Membro(s) da comissão não informado(s).", MsgBoxStyle.Exclamation)
                Exit Function
            Else
                glfComissao.Membros.MoveFirst()
                While Not glfComissao.Membros.EOF
                    If glfComissao.Codigo_Integrante = 0 Then
                        modSULIB.supSMsgBox("Código do integrante não informado", MsgBoxStyle.Exclamation)
                        modSULIB.supVoltaCampo(tgrIntegranteComissao)
                        tgrIntegranteComissao.RowIndex = glfComissao.Membros.Index
                        tgrIntegranteComissao.ColumnIndex = enuColunas.Codigo_Integrante
                        Exit Function
                    End If
                    If glfComissao.Codigo_Cargo = 0 Then
                        modSULIB.supSMsgBox("Código do cargo não informado", MsgBoxStyle.Exclamation)
                        modSULIB.supVoltaCampo(tgrIntegranteComissao)
                        tgrIntegranteComissao.RowIndex = glfComissao.Membros.Index
                        tgrIntegranteComissao.ColumnIndex = enuColunas.Codigo_Cargo
                        Exit Function
                    End If
                    glfComissao.Membros.MoveNext()
                End While
            End If
            funValidaMembros = True
        Catch e As Exception
            modSULIB.supSMsgBox(modSULIB.supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)
        End Try
    End Function
#End Region
    ''' <summary>
    ''' The date field is checked only when filled; empty dates are caught later by
    ''' sbbButtonBar_Grava.
    ''' </summary>
    Public Sub mskDtPublicacao_Leave()
        If modSULIB.supValidaCampo(mskDtPublicacao) AndAlso modSULIB.supCampoPreenchido(mskDtPublicacao) Then
            modSULIB.supValidaData(mskDtPublicacao)
        End If
    End Sub

    Public Sub mskdtInicio_Leave()
        If modSULIB.supValidaCampo(mskdtInicio) AndAlso modSULIB.supCampoPreenchido(mskdtInicio) Then
            modSULIB.supValidaData(mskdtInicio)
        End If
    End Sub

    Public Sub mskdtFinal_Leave()
        If modSULIB.supValidaCampo(mskdtFinal) AndAlso modSULIB.supCampoPreenchido(mskdtFinal) Then
            modSULIB.supValidaData(mskdtFinal)
        End If
    End Sub
End Class
