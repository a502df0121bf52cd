' Written for GARTATOR: the part of clrParametrosGerais that its form calls (frmParametrosGerais.Eventos.vb:
' Form_Load, Form_Paint and the Leave of fourteen fields) is missing from the first commit. It is
' written from the rest of the class: the load (sbbButtonBar_OutrosEventos "Restaura", the same
' lookups and captions, "Nenhum" for an empty default), the save (sbbButtonBar_Grava: the same
' checks and messages) and the Leave handlers that stand (clrParametrosGerais.CamposExternos.vb).
Imports [AS].Comum
Imports CM.Comum
Imports SULibrary
Imports SULibrary.modSULIB
Imports SULibrary.modSUSQL

Partial Public Class clrParametrosGerais

    Public Sub Form_Load()
        Try
            supAtribuiPermissaoBotoes(Form)
            supCentralizaForm(Form)
            ' The stored parameters are loaded on the first paint.
            locPrimeiraVez = True
        Catch excecao As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Public Sub Form_Paint()
        If locPrimeiraVez Then
            locPrimeiraVez = False
            sbbButtonBar_OutrosEventos("Restaura")
        End If
    End Sub

#Region "Formulários padrão"

    ''' <summary>A form code of a type (tpRelatorio letter); 0 means none, an unknown code is refused.</summary>
    Private Sub subValidaFormulario(parCampo As SUControls.ISUMask, parLabel As SUControls.ISULabel, parTipo As String)
        Try
            If Not supValidaCampo(parCampo) Then Exit Sub
            parCampo.Text = Val(parCampo.Text)
            parLabel.Caption = ""
            If CDbl(parCampo.Text) = 0 Then Exit Sub
            parLabel.Caption = funProcuraNmRelatorio(parCampo.Text, parTipo)
            If parLabel.Caption = "" Then
                supSMsgBox("Formulário não cadastrado !", vbExclamation)
                supVoltaCampo(parCampo)
            End If
        Catch excecao As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Public Sub mskcdRecibo_Leave()
        subValidaFormulario(mskcdRecibo, lblnmRecibo, "E")
    End Sub

    Public Sub mskcdDevRequisicao_Leave()
        subValidaFormulario(mskcdDevRequisicao, lblnmDevRequisicao, "D")
    End Sub

    Public Sub mskcdDevNota_Leave()
        subValidaFormulario(mskcdDevNota, lblnmDevNota, "N")
    End Sub

    Public Sub mskcdAcerto_Leave()
        subValidaFormulario(mskcdAcerto, lblnmAcerto, "A")
    End Sub

    Public Sub mskcdPedido_Leave()
        subValidaFormulario(mskcdPedido, lblnmPedido, "P")
    End Sub

    Public Sub mskcdPedidoBens_Leave()
        subValidaFormulario(mskcdPedidoBens, lblnmPedidoBens, "P")
    End Sub

    Public Sub mskcdPedidoObras_Leave()
        subValidaFormulario(mskcdPedidoObras, lblnmPedidoObras, "P")
    End Sub

    Public Sub mskcdEtiquetaMaterial_Leave()
        subValidaFormulario(mskcdEtiquetaMaterial, lblnmEtiquetaMaterial, "Q")
    End Sub

#End Region

#Region "Padrões: almoxarifado, órgão e projeto"

    ''' <summary>A default code; 0 shows "Nenhum", an unknown code is refused.</summary>
    Private Sub subValidaPadrao(parCampo As SUControls.ISUMask, parLabel As SUControls.ISULabel, parDescricao As Func(Of Integer, String), parMensagem As String)
        Try
            If Not supValidaCampo(parCampo) Then Exit Sub
            If Val(parCampo.Text) = 0 Then
                parLabel.Caption = "Nenhum"
                Exit Sub
            End If
            parLabel.Caption = parDescricao(CInt(Val(parCampo.Text)))
            If Trim(parLabel.Caption) = "" Then
                supSMsgBox(parMensagem, vbExclamation)
                supVoltaCampo(parCampo)
            End If
        Catch excecao As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Public Sub mskcdAlmoxarifado_Leave()
        subValidaPadrao(mskcdAlmoxarifado, lbldsAlmoxarifado, Function(cd) funProcuraDsAlmoxarifado(CShort(cd)), "Almoxarifado não cadastrado.")
    End Sub

    Public Sub mskcdOrgao_Leave()
        ' The organ is looked up for the current working year, as the load does.
        subValidaPadrao(mskcdOrgao, lblDsOrgao, Function(cd) funProcuraDsLocal(cd, glbdtAnoCorrente), "Órgão não cadastrado.")
    End Sub

    Public Sub mskcdProjeto_Leave()
        subValidaPadrao(mskcdProjeto, lblDsProjeto, Function(cd) funProcuraDsProjeto(cd), "Projeto não cadastrado.")
    End Sub

#End Region

#Region "País, município e UF da entidade"

    Public Sub mskcdPais_Leave()
        Try
            If Not supValidaCampo(mskcdPais) Then Exit Sub
            If Val(mskcdPais.Text) = 0 Then
                mskcdPais.Description = ""
                mskcdUF.Clear()
                mskcdMunicipio.Clear()
                Exit Sub
            End If
            mskcdPais.Description = funProcuranmPais(CInt(Val(mskcdPais.Text)))
            If mskcdPais.Description = "" Then
                supSMsgBox("País não cadastrado.", vbExclamation)
                supVoltaCampo(mskcdPais)
                Exit Sub
            End If
            ' A state belongs to a country, so another country than the stored one clears state
            ' and municipality (as mskcdUF_Leave does for the municipality).
            If Val(mskcdPais.Text) <> loccdPais Then
                mskcdUF.Clear()
                mskcdMunicipio.Clear()
            End If
        Catch excecao As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Public Sub mskcdMunicipio_Leave()
        Try
            If Not supValidaCampo(mskcdMunicipio) Then Exit Sub
            If Val(mskcdMunicipio.Text) = 0 Then
                mskcdMunicipio.Description = ""
                Exit Sub
            End If
            mskcdMunicipio.Description = funProcuraNmMunicipio(CShort(Val(mskcdPais.Text)), CShort(Val(mskcdUF.Text)), CInt(Val(mskcdMunicipio.Text)))
            If mskcdMunicipio.Description = "" Then
                supSMsgBox("Município não cadastrado.", vbExclamation)
                supVoltaCampo(mskcdMunicipio)
            End If
        Catch excecao As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>The entity's state abbreviation (tab 5): upper case, one of UF_VALIDA, known for the country.</summary>
    Public Sub txtUF_Leave()
        Dim rs As DAORecordset = Nothing
        Try
            If Not supValidaCampo(txtUF) Then Exit Sub
            txtUF.Description = ""
            If Trim(txtUF.Text) = "" Then Exit Sub
            txtUF.Text = UCase(Trim(txtUF.Text))
            If InStr(UF_VALIDA, "'" & txtUF.Text & "'") = 0 Then
                supSMsgBox("Unidade de Federação inválida.", vbExclamation)
                supVoltaCampo(txtUF)
                Exit Sub
            End If
            If Not supCreateRecordsetParametros("SELECT NmUF FROM UnidadeFederacao WHERE CdPais = @p0 AND SgUF = @p1", rs, CInt(Val(mskcdPais.Text)), txtUF.Text) Then Exit Sub
            If rs.EOF Then
                rs.Close()
                supSMsgBox("Unidade de Federação não cadastrada.", vbExclamation)
                supVoltaCampo(txtUF)
                Exit Sub
            End If
            txtUF.Description = rs("NmUF").Value
            rs.Close()
        Catch excecao As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

#End Region

End Class
