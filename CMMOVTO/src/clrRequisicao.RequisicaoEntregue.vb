' Checks whether a requisition has movement rows and whether any of them supplied a positive
' quantity, reporting both through ByRef flags. The query on Movimento is opened through
' supCreateRecordset and scanned, and the function returns True only when the scan finishes; any
' error is translated and shown in a message box.
Imports VBLibrary
Imports VBLibrary.modVBFuncoes
Imports SUControls
Imports SULibrary.modSULIB
Imports SULibrary.modSUSQL
Imports SULibrary

Partial Public Class clrRequisicao
    Inherits SUControlador

#Region "VARIAVEIS LOCAIS"

#End Region

#Region "FUNCOES LOCAIS"

    Private Function funRequisicaoEntregue(ByVal parcdAlmoxarifado As Integer, _
                                   ByVal parnrRequisicao As String, _
                                   Optional ByRef parInAplic As Short = 0, _
                                   Optional ByRef parlocEntrega As Short = 0) _
                                   As Boolean

        Dim strSQL As String
        Dim reg As DAORecordset

        Try
            ' The almoxarifado filter comes from the mskcdAlmoxarifado text, and CLng raises on
            ' non-numeric text, which lands in Catch.
            funRequisicaoEntregue = False

            'SELECIONA A QUANTIDADE ENTREGUE DA REQUISICAO
            strSQL = "SELECT qtdeFornecida FROM Movimento WHERE cdAlmoxarifado = " & CLng(Me.mskcdAlmoxarifado.Text) & " AND (cdOperacao = 1 or cdOperacao = 2)" & " AND nrDocumento = """ & Replace(parnrRequisicao, """", """""") & """"

            ' If opening fails the function returns False with both flags unchanged.
            If Not supCreateRecordset(strSQL, 0, glbDatabase, glbDataBaseODBC, 2, glbPlataforma, reg) Then
                Exit Function
            End If

            ' Reset before scanning, so both flags end at 0 when no row matches.
            parlocEntrega = 0
            parInAplic = 0
            'RECUPERA A QUANTIDADE ENTREGUE DA REQ
            Do While Not reg.EOF
                ' Any row, even with zero quantity, sets this to -1.
                parInAplic = -1
                ' Stops at the first positive quantity, so parlocEntrega ends -1. It stays 0
                ' when every row is zero or there are no rows.
                If reg("qtdeFornecida").Value > 0 Then
                    parlocEntrega = -1
                    Exit Do
                Else
                    parlocEntrega = 0
                    reg.MoveNext()
                End If
            Loop

            funRequisicaoEntregue = True
            reg.Close()

        Catch

            Dim objErr As ErrObject = Err
            ' reg is still Nothing when the failure comes before the recordset is opened.
            If reg IsNot Nothing Then reg.Close()
            supSMsgBox(supRetornaErroTraduzido(objErr, True), vbCritical)

        End Try

    End Function

#End Region

End Class
