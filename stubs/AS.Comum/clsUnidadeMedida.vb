' Stands in for AS.Comum.clsUnidadeMedida of the maker's shared library: one unit of measure
' (table UnidadeMedida: code, description, abbreviation, travel-distance type of the TCE and the
' key of the TCE's unit), loaded by its code, checked, saved (a new unit takes the next code),
' deleted and looked up (ConsultaTabela). Saving and deleting run inside the caller's
' transaction; a failure gives False with its text in the ByRef argument.
Imports SULibrary
Imports SULibrary.modSULIB
Imports SULibrary.modSUSQL
Imports VBLibrary

Namespace Global.AS.Comum

    Public Class clsUnidadeMedida

        ''' <summary>The running system (its integrations decide which TCE data apply).</summary>
        Public Property Sistema As clsSistema

        ''' <summary>Code of the unit; 0 for a unit not saved yet.</summary>
        Public Property cdUnidadeMedida As Integer
        Public Property dsUnidadeMedida As String = ""
        Public Property sgUnidadeMedida As String = ""
        ''' <summary>Travel-distance type of the TCE (0 none, 1 km, 2 hours, 3 miles).</summary>
        Public Property cdTipoDeslocamentoTCE As Short
        ''' <summary>Key (UNIDADE_MEDIDA_TCE.PK_ID) of the TCE's unit this unit stands for; 0 for none.</summary>
        Public Property FK_Unidade_Medida_TCE As Integer

        ''' <summary>
        ''' Loads unit parCodigo. Code 0 starts a new unit (True). A code that is not saved gives
        ''' False (with a message when parMensagem).
        ''' </summary>
        Public Function InicializaContainer(ByVal parCodigo As Object, Optional ByVal parMensagem As Boolean = True) As Boolean
            cdUnidadeMedida = 0
            dsUnidadeMedida = ""
            sgUnidadeMedida = ""
            cdTipoDeslocamentoTCE = 0
            FK_Unidade_Medida_TCE = 0
            Dim locCodigo As Object = modXLIB.ChaveNumerica(parCodigo)
            If locCodigo Is Nothing OrElse CLng(locCodigo) = 0 Then Return True
            Dim locRs As DAORecordset = Nothing
            If Not supCreateRecordsetParametros("SELECT cdUnidadeMedida, dsUnidadeMedida, sgUnidadeMedida, cdTipoDeslocamentoTCE, FK_Unidade_Medida_TCE FROM UnidadeMedida WHERE cdUnidadeMedida = @p0", locRs, locCodigo) Then Return False
            If locRs.EOF Then
                If parMensagem Then supSMsgBox("Unidade de Medida não cadastrada.", vbExclamation)
                Return False
            End If
            cdUnidadeMedida = CInt(locRs("cdUnidadeMedida").Value)
            dsUnidadeMedida = Texto(locRs("dsUnidadeMedida").Value)
            sgUnidadeMedida = Texto(locRs("sgUnidadeMedida").Value)
            cdTipoDeslocamentoTCE = CShort(Val(Texto(locRs("cdTipoDeslocamentoTCE").Value)))
            FK_Unidade_Medida_TCE = CInt(Val(Texto(locRs("FK_Unidade_Medida_TCE").Value)))
            Return True
        End Function

        ''' <summary>
        ''' True when abbreviation parSigla is free: no other unit has it. Otherwise False (with a
        ''' message when parMensagem).
        ''' </summary>
        Public Function funValidaSigla(ByVal parSigla As String, Optional ByVal parMensagem As Boolean = True) As Boolean
            Dim locSigla As String = Trim(If(parSigla, ""))
            If locSigla = "" Then Return True
            Dim locOutra As Object = modXLIB.ValorConsulta("SELECT MIN(cdUnidadeMedida) FROM UnidadeMedida WHERE UPPER(sgUnidadeMedida) = @p0 AND cdUnidadeMedida <> @p1",
                                                           UCase(locSigla), cdUnidadeMedida)
            If locOutra Is Nothing Then Return True
            If parMensagem Then supSMsgBox("A sigla " & locSigla & " já está cadastrada para a Unidade de Medida " & CStr(locOutra) & ".", vbExclamation)
            Return False
        End Function

        ''' <summary>
        ''' True when the unit may be deleted (parAlteracao False) or changed (parAlteracao True):
        ''' no material uses it. Otherwise False (with a message when parMensagem).
        ''' </summary>
        Public Function VerificaIntegridade(Optional ByVal parMensagem As Boolean = True, Optional ByVal parAlteracao As Boolean = False) As Boolean
            If cdUnidadeMedida = 0 Then Return True
            Dim locMateriais As Object = modXLIB.ValorConsulta("SELECT COUNT(*) FROM Produto WHERE cdUnidadeMedida = @p0", cdUnidadeMedida)
            If locMateriais Is Nothing OrElse CLng(locMateriais) = 0 Then Return True
            If parMensagem Then
                supSMsgBox("A Unidade de Medida " & cdUnidadeMedida & " está vinculada a " & CLng(locMateriais) & " material(is)." & vbCrLf &
                           If(parAlteracao, "Alteração não permitida.", "Exclusão não permitida."), vbExclamation)
            End If
            Return False
        End Function

        ''' <summary>Saves the unit: a new one takes the next code (cdUnidadeMedida), an existing one is updated.</summary>
        Public Function Grava(ByRef parErro As String) As Boolean
            Try
                If Trim(dsUnidadeMedida) = "" OrElse Trim(sgUnidadeMedida) = "" Then
                    parErro = "Descrição e sigla da Unidade de Medida são obrigatórias."
                    Return False
                End If
                If Not funValidaSigla(sgUnidadeMedida, False) Then
                    parErro = "A sigla " & Trim(sgUnidadeMedida) & " já está cadastrada para outra Unidade de Medida."
                    Return False
                End If
                Dim locTCE As Object = If(FK_Unidade_Medida_TCE = 0, CObj(DBNull.Value), CObj(FK_Unidade_Medida_TCE))
                If cdUnidadeMedida = 0 Then
                    Dim locProximo As Object = modXLIB.ValorConsulta("SELECT MAX(cdUnidadeMedida) FROM UnidadeMedida")
                    Dim locCodigo As Integer = If(locProximo Is Nothing, 0, CInt(locProximo)) + 1
                    supExecutaParametros("INSERT INTO UnidadeMedida (cdUnidadeMedida, dsUnidadeMedida, sgUnidadeMedida, cdTipoDeslocamentoTCE, FK_Unidade_Medida_TCE) VALUES (@p0, @p1, @p2, @p3, @p4)",
                                         locCodigo, Trim(dsUnidadeMedida), Trim(sgUnidadeMedida), cdTipoDeslocamentoTCE, locTCE)
                    cdUnidadeMedida = locCodigo
                Else
                    supExecutaParametros("UPDATE UnidadeMedida SET dsUnidadeMedida = @p1, sgUnidadeMedida = @p2, cdTipoDeslocamentoTCE = @p3, FK_Unidade_Medida_TCE = @p4 WHERE cdUnidadeMedida = @p0",
                                         cdUnidadeMedida, Trim(dsUnidadeMedida), Trim(sgUnidadeMedida), cdTipoDeslocamentoTCE, locTCE)
                End If
                Return True
            Catch ex As Exception
                parErro = "Não foi possível gravar a Unidade de Medida." & vbCrLf & ex.Message
                Return False
            End Try
        End Function

        ''' <summary>Deletes the unit (it must pass VerificaIntegridade first).</summary>
        Public Function Exclui(ByRef parErro As String) As Boolean
            Try
                If cdUnidadeMedida = 0 Then
                    parErro = "Nenhuma Unidade de Medida carregada."
                    Return False
                End If
                If Not VerificaIntegridade(False, False) Then
                    parErro = "A Unidade de Medida " & cdUnidadeMedida & " está vinculada a materiais. Exclusão não permitida."
                    Return False
                End If
                supExecutaParametros("DELETE FROM UnidadeMedida WHERE cdUnidadeMedida = @p0", cdUnidadeMedida)
                Return True
            Catch ex As Exception
                parErro = "Não foi possível excluir a Unidade de Medida." & vbCrLf & ex.Message
                Return False
            End Try
        End Function

        ''' <summary>The lookup of the units; the chosen code comes back in glbItemSelect.</summary>
        Public Sub ConsultaTabela()
            glbTituloConsulta = "Unidades de Medida"
            glbCampo = "cdUnidadeMedida @dsUnidadeMedida sgUnidadeMedida"
            glbNomeColunas = "[Código] [Descrição] [Sigla]"
            glbTamanhoColunas = "[6] [35] [6]"
            glbRetorno = "cdUnidadeMedida"
            glbSQL = "SELECT cdUnidadeMedida, dsUnidadeMedida, sgUnidadeMedida FROM UnidadeMedida ORDER BY dsUnidadeMedida"
            supConsultaTabela2(glbTituloConsulta, glbSQL, 0, Nothing)
        End Sub

        Private Shared Function Texto(parValor As Object) As String
            If parValor Is Nothing OrElse TypeOf parValor Is DBNull Then Return ""
            Return RTrim(CStr(parValor))
        End Function

    End Class

End Namespace
