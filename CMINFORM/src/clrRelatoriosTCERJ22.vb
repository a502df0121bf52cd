' Drives a form that prints one of five formatted report models for a management unit code. The
' code is typed or picked from lookup 78 and checked when the field is left: it must be non-empty,
' pass funValidaUnidadeGestora and be permitted for glbCdUsuario, after which its description is
' shown. Imprime turns the selected option button into a document type code and passes it with the
' unit code to subImprimeDocumentoFormatado. That routine initializes the print, may load a
' one-row snapshot, then processes and finalizes it.
Imports SULibrary
Imports [AS].Comum
Imports CM.Comum

Public Class clrRelatoriosTCERJ22
    Inherits SULibrary.SUControlador

    Public Sub New(ByVal parForm As SUControls.ISUForm)
        MyBase.New(parForm)
    End Sub

    '---------------------------------------------------------------------------------- Controles
    Public Property mskUnidadeGestora As SUControls.ISUMask
    Public Property sbbButtonBar As SUControls.ISUButtonBar

    Public Property optModelo22 As SUControls.ISUOptionButton
    Public Property OptModelo23 As SUControls.ISUOptionButton
    Public Property optModelo24 As SUControls.ISUOptionButton
    Public Property optModelo25 As SUControls.ISUOptionButton
    Public Property optModelo26 As SUControls.ISUOptionButton

#Region "Enums"

    '------------------------------------------------------------------------------------- Enums
    Friend Enum enuTipoDocumentoTCERJ
        ''' <summary>
        ''' These values, not the model numbers, are the document type codes handed to
        ''' supInicializaImpressaoFormatacao, so Modelo22 is sent as 31.
        ''' </summary>
        Modelo22 = 31
        Modelo23 = 32
        Modelo24 = 33
        Modelo25 = 34
        Modelo26 = 35
    End Enum


#End Region


#Region "Sub e Functions"

    Public Sub Form_Load()
        Try

            Call supTornaLabelTransparente(Me.Form)
            Call supAtribuiPermissaoBotoes(Me.Form)
            Call supCentralizaForm(Me.Form)

            Exit Sub

            'Trata os erros da Rotina
        Catch e As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbOKOnly + vbCritical)
        End Try
    End Sub

    Public Sub mskUnidadeGestora_ButtonClick()
        ' The field is filled only when glbItemSelect is non-empty after the lookup; TAB then
        ' moves focus on from the field.
        Call funConsultaTabela(78, "", False)
        If glbItemSelect <> "" Then
            mskUnidadeGestora.Text = supRetiraRetorno()
            Call SendKeys("{TAB}", False)
        End If
    End Sub

    Public Sub mskUnidadeGestora_Leave()
        Try
            'Se o controle não foi validado ainda
            If Not supValidaCampo(mskUnidadeGestora) Then
                Exit Sub
            End If

            'Valida se o conteúdo do campo está vazio
            If Trim(mskUnidadeGestora.Text) = "" Then
                Call supSMsgBox("Este campo tem conteúdo obrigatório.", vbOKOnly + vbExclamation)
                Call supVoltaCampo(mskUnidadeGestora)
                Exit Sub
            End If

            'Valida o campo
            If Not funValidaUnidadeGestora(Val(mskUnidadeGestora.Text), False) Then
                Call supVoltaCampo(mskUnidadeGestora)
                Exit Sub
            End If

            'Valida a permissão do usuário na Unidade Gestora
            If Not fugValidaPermissaoUG(glbCdUsuario, Val(mskUnidadeGestora.Text), True) Then
                Call supVoltaCampo(mskUnidadeGestora)
                Exit Sub
            End If

            'Retorna a descrição da Unidade Gestora
            mskUnidadeGestora.Description = FunRetornaDsUnidadeGestora(Val(mskUnidadeGestora.Text))

            'Trata o erro de execução da rotina
        Catch e As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbOKOnly + vbCritical)
        End Try
    End Sub

#End Region

    Public Sub sbbButtonBar_Imprime()
        Try

            ' Imprime checks for an empty field itself and does not depend on the Leave validation
            ' having run.
            If Trim(mskUnidadeGestora.Text) = "" Then
                Call supSMsgBox("Este campo tem conteúdo obrigatório", vbOKOnly + vbExclamation)
                Exit Sub
            End If

            ' The Else branch means Modelo26 is used whenever none of the first four options is
            ' set; for example optModelo24 selected gives code 33.
            Dim vlCdTipoDocumento As enuTipoDocumentoTCERJ
            If optModelo22.Value Then
                vlCdTipoDocumento = enuTipoDocumentoTCERJ.Modelo22
            ElseIf OptModelo23.Value Then
                vlCdTipoDocumento = enuTipoDocumentoTCERJ.Modelo23
            ElseIf optModelo24.Value Then
                vlCdTipoDocumento = enuTipoDocumentoTCERJ.Modelo24
            ElseIf optModelo25.Value Then
                vlCdTipoDocumento = enuTipoDocumentoTCERJ.Modelo25
            Else
                vlCdTipoDocumento = enuTipoDocumentoTCERJ.Modelo26
            End If

            ' Val returns a Double that is narrowed to Short here, so a unit code above 32767
            ' raises an overflow that the Catch below handles.
            Call subImprimeDocumentoFormatado(vlCdTipoDocumento, Val(mskUnidadeGestora.Text))

        Catch e As Exception
            Call supTrataErro(Err, Nothing)
        End Try
    End Sub

    Public Sub sbbButtonBar_Limpa()
        mskUnidadeGestora.Clear()
        ' Clearing restores Modelo22 as the default choice and returns focus to the unit field.
        optModelo22.Value = True
        Call supVoltaCampo(mskUnidadeGestora)
    End Sub

    Private Sub subImprimeDocumentoFormatado(ByVal parCdTipoDocumento As enuTipoDocumentoTCERJ,
                                            ByVal parCdUG As Short)
        Try

            ' A False result is treated as a user cancel: glbRelatorioCancelado is set and nothing
            ' is printed or finalized.
            If supInicializaImpressaoFormatacao(Val(parCdTipoDocumento), 1, 0, "", 0, False) = False Then
                glbRelatorioCancelado = True  'Usuario clicou no Cancela
                Exit Sub
            End If

            'Define o SQL de inicialização da impressão
            If supUtilizaQuery(25) Then

                Dim vlDsSQL As String = vbNullString

                ' TOP 1 with ORDER BY dtVigencia desc takes the unit's most recent record, and the
                ' subquery adds the value stored under the 'Municipio' key as nmMunicipio.
                vlDsSQL = vlDsSQL & " SELECT TOP 1 dsUnidadeGestora nmOrgaoEntidade,"
                vlDsSQL = vlDsSQL & "     (SELECT dsValor FROM PARAMETROSGERAIS"
                vlDsSQL = vlDsSQL & "      WHERE dsChave LIKE 'Municipio' ) as nmMunicipio"
                vlDsSQL = vlDsSQL & " FROM UNIDADEGESTORA"
                ' The unit code is formatted by fugAjustaCampoSQL as an integer literal before
                ' being appended to the SQL.
                vlDsSQL = vlDsSQL & " WHERE cdUnidadeGestora = " & fugAjustaCampoSQL(parCdUG, enuContainerDataType.ConstInteger, False)
                vlDsSQL = vlDsSQL & " ORDER BY dtVigencia desc"

                ' If the snapshot cannot be created, the routine finalizes the print and leaves
                ' without processing it.
                If Not supCreateRecordsetMatrizSnapshot(vlDsSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.Snapshot, glbPlataforma, UBoundGlbMatrizSnapShot) Then
                    Call supFinalizaImpressaoFormatacao(False)
                    Exit Sub
                End If

            End If

            'Inicializa o processo de impressão
            Call supProcessaImpressaoFormatacao()

            ' Finalizing with True follows processing, closing the sequence initialize, optional
            ' snapshot, process, finalize.
            Call supFinalizaImpressaoFormatacao(True)

            Exit Sub

            'Trata o erro de execução da rotina
        Catch e As Exception
            Call supTrataErro(Err, Nothing)
        End Try
    End Sub

End Class
