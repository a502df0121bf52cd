' Stands in for AS.Comum.clsMovimento of the maker's shared library: the movements of a material
' in a requisition (table Movimento, operations 1 and 2, nrDocumento = the requisition): the
' quantity asked, what is still to deliver, and cancelling what is left to deliver (the quantity
' asked becomes what was delivered), logged under the menu entry.
Imports SULibrary.modSULIB
Imports SULibrary.modSUSQL
Imports VBLibrary

Namespace Global.AS.Comum

    Public Class clsMovimento

        Public Property cdAlmoxarifado As Integer
        Public Property cdMaterial As Integer
        Public Property dsMaterial As String = ""
        Public Property nrRequisicao As String = ""
        Public Property qtdeRequisitada As Decimal
        Public Property qtdeFornecida As Decimal

        Private Const Requisicao As String = " FROM Movimento WHERE cdAlmoxarifado = @p0 AND cdMaterial = @p1 AND nrDocumento = @p2 AND cdOperacao IN (1, 2)"

        ''' <summary>Quantity of material parMaterial asked in requisition parRequisicao of warehouse parAlmoxarifado.</summary>
        Public Function RetornaQuantidadeRequisitadaMaterialPorRequisicao(ByVal parAlmoxarifado As Object, ByVal parMaterial As Object, ByVal parRequisicao As Object) As Decimal
            Return Soma("SELECT COALESCE(SUM(qtdeRequisitada), 0)" & Requisicao, parAlmoxarifado, parMaterial, parRequisicao)
        End Function

        ''' <summary>Quantity of material parMaterial still to deliver in requisition parRequisicao (asked minus delivered).</summary>
        Public Function RetornaSaldoQuantidadeEntregaPorMaterialPorRequisicao(ByVal parAlmoxarifado As Object, ByVal parMaterial As Object, ByVal parRequisicao As Object) As Decimal
            Return Soma("SELECT COALESCE(SUM(qtdeRequisitada), 0) - COALESCE(SUM(qtdeFornecida), 0)" & Requisicao, parAlmoxarifado, parMaterial, parRequisicao)
        End Function

        ''' <summary>
        ''' Cancels what is left to deliver of the material in the requisition: the requisition's
        ''' quantity asked is lowered to what has been delivered; logged under parMenu. False on a
        ''' failure (shown).
        ''' </summary>
        Public Function AlteraQuantidadeRequisitadaMaterialPorRequisicao(ByVal parMenu As Object) As Boolean
            Try
                Dim locPendente As Decimal = RetornaSaldoQuantidadeEntregaPorMaterialPorRequisicao(cdAlmoxarifado, cdMaterial, nrRequisicao)
                If locPendente <= 0 Then Return True
                Dim locLancamento As Object = modXLIB.ValorConsulta("SELECT MIN(nrLancamento)" & Requisicao & " AND qtdeRequisitada >= @p3",
                                                                    cdAlmoxarifado, cdMaterial, Trim(nrRequisicao), locPendente)
                If locLancamento Is Nothing Then
                    supSMsgBox("Requisição " & nrRequisicao & " do material " & cdMaterial & " não encontrada.", vbExclamation)
                    Return False
                End If
                supExecutaParametros("UPDATE Movimento SET qtdeRequisitada = qtdeRequisitada - @p1 WHERE nrLancamento = @p0", CLng(locLancamento), locPendente)
                Return supLogAtualizacao(parMenu, "ALT MOVIMENTO REQUISICAO;cdAlmoxarifado:" & cdAlmoxarifado & ";cdMaterial:" & cdMaterial &
                                         ";nrRequisicao:" & nrRequisicao & ";qtdeCancelada:" & locPendente & ";nrVersao:" & clsVersaoSistema.CompletaFormatada)
            Catch ex As Exception
                supSMsgBox("Não foi possível cancelar o saldo da requisição " & nrRequisicao & "." & vbCrLf & ex.Message, vbCritical)
                Return False
            End Try
        End Function

        Private Shared Function Soma(parSQL As String, parAlmoxarifado As Object, parMaterial As Object, parRequisicao As Object) As Decimal
            Dim locAlmox As Object = modXLIB.ChaveNumerica(parAlmoxarifado)
            Dim locMaterial As Object = modXLIB.ChaveNumerica(parMaterial)
            If locAlmox Is Nothing OrElse locMaterial Is Nothing Then Return 0D
            Dim locValor As Object = modXLIB.ValorConsulta(parSQL, CInt(locAlmox), CInt(locMaterial), Trim(CStr(If(TypeOf parRequisicao Is DBNull, "", If(parRequisicao, "")))))
            Return If(locValor Is Nothing, 0D, CDec(locValor))
        End Function

    End Class

End Namespace
