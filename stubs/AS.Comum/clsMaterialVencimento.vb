' Stands in for AS.Comum.clsMaterialVencimento of the maker's shared library: the balance of one
' lot of a material in a warehouse (table MaterialVencimento: lot number, expiry and fabrication
' dates, balance). Inicializa loads it (ID > 0) or starts a new one (ID 0) for the warehouse,
' material and lot; Grava saves it and Exclui deletes it inside the caller's transaction; a lot's
' expiry date, fabrication date or number can be changed in every warehouse.
Imports SULibrary.modSULIB
Imports SULibrary.modSUSQL
Imports VBLibrary

Namespace Global.AS.Comum

    Public Class clsMaterialVencimento

        ''' <summary>Key of the saved lot; 0 for a lot not saved yet.</summary>
        Public Property ID As Integer
        Public Property cdAlmoxarifado As Integer
        Public Property cdMaterial As Integer
        Public Property nrLote As String = ""
        Public Property dtValidade As Object = DBNull.Value
        Public Property DATA_FABRICACAO As Object = DBNull.Value
        Public Property sldQuantidade As Decimal

        ''' <summary>Loads lot parLote of material parMaterial in warehouse parAlmoxarifado (a new one when not saved); False on an error.</summary>
        Public Function Inicializa(ByVal parAlmoxarifado As Object, ByVal parMaterial As Object, ByVal parLote As Object) As Boolean
            ID = 0
            cdAlmoxarifado = CInt(Val(CStr(If(parAlmoxarifado, 0))))
            cdMaterial = CInt(Val(CStr(If(parMaterial, 0))))
            nrLote = Trim(CStr(If(TypeOf parLote Is DBNull, "", If(parLote, ""))))
            dtValidade = DBNull.Value
            DATA_FABRICACAO = DBNull.Value
            sldQuantidade = 0D
            Dim locRs As DAORecordset = Nothing
            If Not supCreateRecordsetParametros("SELECT ID, dtValidade, DATA_FABRICACAO, sldQuantidade FROM MaterialVencimento WHERE cdAlmoxarifado = @p0 AND cdMaterial = @p1 AND nrLote = @p2",
                                                locRs, cdAlmoxarifado, cdMaterial, nrLote) Then Return False
            If Not locRs.EOF Then
                ID = CInt(locRs("ID").Value)
                dtValidade = locRs("dtValidade").Value
                DATA_FABRICACAO = locRs("DATA_FABRICACAO").Value
                sldQuantidade = If(TypeOf locRs("sldQuantidade").Value Is DBNull, 0D, CDec(locRs("sldQuantidade").Value))
            End If
            Return True
        End Function

        ''' <summary>Saves the lot (inserted when new); False, with the error shown, on a failure.</summary>
        Public Function Grava() As Boolean
            Try
                Dim locValidade As Object = Data(dtValidade)
                Dim locFabricacao As Object = Data(DATA_FABRICACAO)
                If ID > 0 Then
                    supExecutaParametros("UPDATE MaterialVencimento SET dtValidade = @p1, DATA_FABRICACAO = @p2, sldQuantidade = @p3 WHERE ID = @p0",
                                         ID, locValidade, locFabricacao, sldQuantidade)
                Else
                    Dim locRs As DAORecordset = Nothing
                    If Not supCreateRecordsetParametros("INSERT INTO MaterialVencimento (cdAlmoxarifado, cdMaterial, nrLote, dtValidade, DATA_FABRICACAO, sldQuantidade) VALUES (@p0, @p1, @p2, @p3, @p4, @p5) RETURNING ID",
                                                        locRs, cdAlmoxarifado, cdMaterial, nrLote, locValidade, locFabricacao, sldQuantidade) Then Return False
                    If Not locRs.EOF Then ID = CInt(locRs("ID").Value)
                End If
                Return True
            Catch ex As Exception
                supSMsgBox("Não foi possível gravar o lote " & nrLote & " do material " & cdMaterial & "." & vbCrLf & ex.Message, vbCritical)
                Return False
            End Try
        End Function

        ''' <summary>Gives lot parLote of material parMaterial the expiry date parValidade in every warehouse; False on a failure.</summary>
        Public Function AtualizaDataValidade(ByVal parLote As String, ByVal parMaterial As Object, ByVal parValidade As Object) As Boolean
            Return AtualizaLotes("dtValidade = @p2", "a validade", parLote, parMaterial, Data(parValidade))
        End Function

        ''' <summary>Gives lot parLote of material parMaterial the fabrication date parFabricacao in every warehouse; False on a failure.</summary>
        Public Function AtualizaDataFabricacao(ByVal parLote As String, ByVal parMaterial As Object, ByVal parFabricacao As Object) As Boolean
            Return AtualizaLotes("DATA_FABRICACAO = @p2", "a data de fabricação", parLote, parMaterial, Data(parFabricacao))
        End Function

        ''' <summary>Renames lot parLote of material parMaterial to parNovoLote in every warehouse; False on a failure.</summary>
        Public Function AtualizaLote(ByVal parLote As String, ByVal parMaterial As Object, ByVal parNovoLote As String) As Boolean
            Return AtualizaLotes("nrLote = @p2", "o número", parLote, parMaterial, Trim(If(parNovoLote, "")))
        End Function

        Private Function AtualizaLotes(parSet As String, parO As String, parLote As String, parMaterial As Object, parValor As Object) As Boolean
            Try
                supExecutaParametros("UPDATE MaterialVencimento SET " & parSet & " WHERE nrLote = @p0 AND cdMaterial = @p1",
                                     Trim(If(parLote, "")), CInt(Val(CStr(If(parMaterial, 0)))), parValor)
                Return True
            Catch ex As Exception
                supSMsgBox("Não foi possível alterar " & parO & " do lote " & parLote & "." & vbCrLf & ex.Message, vbCritical)
                Return False
            End Try
        End Function

        ''' <summary>Deletes the loaded lot (nothing to do when it was never saved); False on a failure.</summary>
        Public Function Exclui() As Boolean
            If ID <= 0 Then Return True
            Try
                supExecutaParametros("DELETE FROM MaterialVencimento WHERE ID = @p0", ID)
                ID = 0
                Return True
            Catch ex As Exception
                supSMsgBox("Não foi possível excluir o lote " & nrLote & " do material " & cdMaterial & "." & vbCrLf & ex.Message, vbCritical)
                Return False
            End Try
        End Function

        Private Shared Function Data(parValor As Object) As Object
            If parValor Is Nothing OrElse TypeOf parValor Is DBNull OrElse Not IsDate(parValor) Then Return DBNull.Value
            Return CDate(parValor)
        End Function

    End Class

End Namespace
