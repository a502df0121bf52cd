' Handles the remaining-balance part of material delivery on the delivery controller. It checks a
' typed delivery quantity against what is still pending on a requisition, using sums read from the
' MOVIMENTO table. It also marks or clears the cancellation of the remaining balance on the
' matching row of the shared locMaterial array and its grid, and explains that option in a help
' message. The checkbox handler resets the entry fields and button states, and then returns focus
' to the material code.
Option Strict Off
Option Explicit On

Imports SUControls
Imports SULibrary
Imports CM.Comum

Partial Public Class clrEntregaMaterial
    Inherits SULibrary.SUControlador

#Region "Controladores"

#End Region

#Region "Variaveis do sistema"


#End Region


    ''' <summary>
    ''' Result is True only when the query runs and the delivered quantity does not exceed
    ''' requisitioned minus supplied. Example: 10 requisitioned and 6 supplied leaves 4 pending, so
    ''' 5 is refused and 4 passes.
    ''' </summary>
    Private Function funValidaQtdePendente(ByVal parcdAlmoxarifado As Integer, ByVal parnrRequisicao As String, ByVal parcdMaterial As Integer, ByVal parQtdeEntregue As Double) As Boolean
        'Função responsável pela validação da quantidade pendente
        Dim rsRecordset As VBLibrary.DAORecordset = Nothing
        Dim sql As String = vbNullString
        Dim ldbQtdePendente As Double

        ' Starts as False, so every early exit and any caught error report the quantity as
        ' invalid.
        funValidaQtdePendente = False

        Try
            ' COALESCE turns an empty match into zeros, so pending becomes 0 and any positive
            ' delivery is rejected.
            sql = sql & " SELECT COALESCE(SUM(qtdeRequisitada),0) as qtdeRequisitada, COALESCE(SUM(qtdeFornecida),0) as qtdeFornecida FROM MOVIMENTO "
            sql = sql & " WHERE cdAlmoxarifado = " & parcdAlmoxarifado
            sql = sql & " AND cdOperacao in (1,2)"
            ' Single quotes are doubled so the requisition number stays a string literal.
            sql = sql & " AND nrDocumento = '" & Replace(parnrRequisicao, "'", "''") & "'"
            sql = sql & " AND cdMaterial = " & parcdMaterial

            ' If the recordset cannot be created, the function leaves with False and shows no
            ' quantity message.
            If Not SULibrary.supCreateRecordset(sql, 0, glbDatabase, glbDataBaseODBC, SULibrary.TipoRecordset.rsSnapshot, glbPlataforma, rsRecordset) Then
                Exit Function
            End If

            ldbQtdePendente = rsRecordset("qtdeRequisitada").Value - rsRecordset("qtdeFornecida").Value
            If (parQtdeEntregue > ldbQtdePendente) Then
                SULibrary.supSMsgBox("Quanditade digitada para entrega do material " & parcdMaterial & " (" & VBLibrary.VB6Methods.Format6(parQtdeEntregue, "##,###,##0.00", 0, 0) & ") é maior que quantidade pendente para a requisição (" & VBLibrary.VB6Methods.Format6(CDec(ldbQtdePendente), "##,###,##0.00", 0, 0) & ").", MsgBoxStyle.Exclamation)
                ' The recordset is closed on both the rejected path and the accepted path.
                rsRecordset.Close()
                Exit Function
            End If
            rsRecordset.Close()

            funValidaQtdePendente = True

        Catch
            ' The error is translated and shown, and the result stays False.
            SULibrary.supSMsgBox(SULibrary.supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)
        End Try

    End Function

    ''' <summary>
    ''' When the checkbox loses focus with a material code typed, it updates each array row whose
    ''' code matches, then resets the form for the next entry.
    ''' </summary>
    Public Sub chkZerarSaldoRemanescente_Leave()
        Try
            If String.IsNullOrEmpty(mskcdMaterial.Text) Then Return

            For locIndice = 1 To VBLibrary.VB6ArrayMethods.UBound6(locMaterial, 1)
                If CInt(locMaterial(locIndice).cdMaterial) = mskcdMaterial.Text Then
                    ' When checked, the cancelled amount is the quantity to deliver minus the
                    ' quantity supplied, so 10 and 7 give 3. When unchecked, it goes back to 0.
                    locMaterial(locIndice).qtdeCancelada = If(chkZerarSaldoRemanescente.Value = 1, Convert.ToDecimal(txtqtdeEntregar.Text) - Convert.ToDecimal(txtqtdeFornecida.Text), 0)
                    ' The grid row is selected and refreshed so the new cancelled amount shows.
                    trgMaterial.RowIndex = locIndice
                    trgMaterial.Refresh(locIndice)
                End If
            Next

            mskcdMaterial.Clear()
            lbldaMaterial.Caption = ""
            txtqtdeFornecida.Clear()
            txtqtdeEntregar.Text = 0
            txtvlCustoMedio.Clear()
            txtsldQuantidade.Clear()
            ' Gravar is enabled unless the record is locked. The next check runs afterwards and
            ' disables it again when not integrated with CP and Estorna is enabled.
            If Not locBloqueado Then
                sbbButtonBar.Buttons.Item("Grava").Enabled = True
            End If
            If (Not glfIntegradoCP) AndAlso sbbButtonBar.Buttons.Item("Estorna").Enabled Then
                sbbButtonBar.Buttons.Item("Grava").Enabled = False
            End If

            chkZerarSaldoRemanescente.Visible = False
            ' The info button follows the checkbox, so both are hidden together.
            ocxButtonInfo.Visible = chkZerarSaldoRemanescente.Visible

            SULibrary.supVoltaCampo(mskcdMaterial)
        Catch ex As Exception
            SULibrary.supSMsgBox(SULibrary.supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' The help text uses HTML tags. On the desktop it is shown in a tooltip form, and elsewhere in
    ''' a message box.
    ''' </summary>
    Public Sub ocxButtonInfo_Click()
        Dim strTexto As String = ""
        Try
            strTexto = ""
            strTexto += "Ao marcar a opção 'Cancelar o Saldo Pendente da Quantidade Requisitada', o sistema irá cancelar automaticamente o Saldo Pendente de Entrega do Material.<br/>"
            strTexto += "<br/><br/>"
            strTexto += "Esta opção possui o mesmo comportamento da funcionalidade de 'Alteração de Requisição Pendente', onde somente usuários que possuírem permissão de gravação para a referida funcionalidade poderão realizar o cancelamento."
            strTexto += "<br/><br/>"
            strTexto += "Caso <b>não</b> deseje realizar o cancelamento do Saldo Pendente, deixe este campo desmarcado."
            strTexto += "<br/><br/>"

            'Criação do ToolTip do campo
            If SULibrary.supAmbienteDesktop Then
                If frmASToolTip Is Nothing = False Then
                    frmASToolTip = Nothing
                End If
                frmASToolTip.AtualizaTexto(strTexto)
                frmASToolTip.Height = 5000
                frmASToolTip.Width = 10000
                ' The form is centred by taking half of the main window size minus half of its
                ' own, using integer division.
                frmASToolTip.Top = mdiPrincipal.ScaleHeight \ 2 - frmASToolTip.Height \ 2
                frmASToolTip.Left = mdiPrincipal.ScaleWidth \ 2 - frmASToolTip.Width \ 2
                frmASToolTip.Caption = "Informação"
                frmASToolTip.Show(0, Nothing)
            Else
                SULibrary.supSMsgBox(strTexto, MsgBoxStyle.Exclamation)
            End If
        Catch ex As Exception
            SULibrary.supSMsgBox(SULibrary.supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)
        End Try
    End Sub
End Class
