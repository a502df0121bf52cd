' Handles leaving the request-number field of a warehouse transfer screen. It queries movements
' with operation 14 for the entered document and warehouse, lets the user pick a row when several
' match, and checks the transfer date against the request date. For immediate transfers it also
' checks the user's rights on the destination warehouse. It then loads each matching material into
' locMaterial with its pending quantity and balance, sizes trgMaterial from that array, and
' enables saving only when something is still pending.
Imports VBLibrary
Imports SULibrary
Imports VBLibrary.VB6Methods
Imports VBLibrary.VB6VariantMethods
Imports VBLibrary.VB6ArrayMethods
Imports CM.Comum
Imports System.Math
Imports [AS].Comum


Partial Public Class clrTransferencia
    Inherits SUControlador


    ' Estrutura para uso na matriz de Movimento.
    ' Variavel local para mensagem de aviso ao enter nos controles
    Private locMensagem As String = ""


    Private glfEngrenagemCM As New clsEngrenagemCM()

    Public WithEvents txtnrDocumento As SUControls.ISUMask
    Public WithEvents mskdtEmissao As SUControls.ISUMask
    Public WithEvents trgMaterial As SUControls.ISUGrid

    Public WithEvents cmdSemTransferencia As SUControls.ISUCommandButton

    Public WithEvents sbbButtonBar As SUControls.ISUButtonBar

    Public WithEvents optFutura As SUControls.ISUOptionButton

    Public WithEvents txtObservacao As SUControls.ISUMask
    Public WithEvents ocxTab As SUControls.ISUSSTab
    Public WithEvents picResto As SUControls.ISUPictureBox

    ''' <summary>
    ''' Grid column indexes start at 1, so Codigo is 1 and Quantidade is 6; the literal Column(4)
    ''' used below is QtdePendente.
    ''' </summary>
    Friend Enum enuColunas As Short
        Codigo = 1
        Descricao
        UnidadeMedida
        QtdePendente
        Saldo
        Quantidade
    End Enum

    Public Sub New(ByVal parForm As SUControls.ISUForm)
        MyBase.New(parForm)
    End Sub

    Sub mskSolicitacao_Leave()

        Dim rs As DAORecordset
        Dim cont As Short
        Dim Criterio As String = ""
        Dim totSaldoPendente As Double

        Try

            ' Stops when supValidaCampo rejects the typed request number.
            If Not supValidaCampo(mskSolicitacao) Then
                Exit Sub
            End If

            ' Verifica se as combos já foram preenchidas
            If Not supCampoPreenchido(mskcdAlmoxarifado) Then
                ' The query needs mskcdAlmoxarifado as a number, so without it the request number
                ' is cleared instead of looked up.
                mskSolicitacao.Clear()
                Exit Sub
            End If

            If mskSolicitacao.Text <> "" Then
                Criterio = "SELECT M.nrDocumento, P.daMaterial, M.cdMaterial, M.dtMovimento, M.cdAlmoxarifado, M.vlCustoMedio, P.inControleLocalFisico, "
                Criterio = Criterio & " P.inControleVencimento, UNID.sgUnidadeMedida as dsUnidadeMedida"
                Criterio = Criterio & " FROM MOVIMENTO M"
                Criterio = Criterio & " INNER JOIN PRODUTO P "
                Criterio = Criterio & "    ON M.cdMaterial = P.cdMaterial"
                Criterio = Criterio & " INNER JOIN UNIDADEMEDIDA UNID "
                Criterio = Criterio & "    ON UNID.cdUnidadeMedida = P.cdUnidadeMedida"
                Criterio = Criterio & " WHERE M.cdOperacao = 14"
                ' The screen's warehouse is matched against the movement's destination column, and
                ' the optional destination field is matched against the movement's own warehouse;
                ' a non-numeric value makes CLng throw into the Catch block.
                Criterio = Criterio & " AND M.cdAlmoxarifadoDestino = " & CLng(mskcdAlmoxarifado.Text)

                If mskcdAlmoxarifadoDestino.Text <> "" Then
                    Criterio = Criterio & " AND cdAlmoxarifado = " & CLng(mskcdAlmoxarifadoDestino.Text)
                End If

                ' Embedded quotes are doubled so the literal stays closed, e.g. 12"3 becomes
                ' "12""3".
                Criterio = Criterio & " AND nrDocumento = """ & Replace(mskSolicitacao.Text, """", """""") & """"

                If Not supCreateRecordset(Criterio, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.Natural_Somente_Leitura, glbPlataforma, rs) Then
                    Exit Sub
                End If

                ' No row means no request of operation 14 for this document and warehouse pair.
                If rs.EOF Then
                    supSMsgBox("Solicitação inexistente.", vbExclamation)
                    mskSolicitacao.Clear()
                    supVoltaCampo(mskSolicitacao)
                    Exit Sub
                End If

                ' Several rows open a lookup; glbRetorno names two return fields, read back in
                ' that order by the two supRetiraRetorno calls.
                If rs.RecordCount > 1 Then

                    glbConnect = glbDataBaseODBC.Connect
                    glbTituloConsulta = "Solicitações"
                    glbNomeTabela = "MOVIMENTO"
                    glbCampo = "nrDocumento cdAlmoxarifado cdMaterial daMaterial dtMovimento vlCustoMedio dsUnidadeMedida"
                    glbRetorno = "nrDocumento cdAlmoxarifado"
                    glbNomeColunas = "[Nº Solicitação] [Almoxarifado Destino] [Código] [Descrição Material] [Movimento] [Valor] [Unidade de Medida]"
                    glbTamanhoColunas = "10 10 10 50 10 10 15"
                    supConsultaTabela2("", Criterio, 12000!, Nothing)

                    If glbItemSelect <> "" Then
                        mskSolicitacao.Text = supRetiraRetorno()
                        mskcdAlmoxarifadoDestino.Text = supRetiraRetorno()
                        ' Advances the cursor to the first row matching the chosen document and
                        ' warehouse, so later reads of dtMovimento and cdAlmoxarifado come from
                        ' that row.
                        While Not rs.EOF
                            If rs("cdAlmoxarifado").Value = mskcdAlmoxarifadoDestino.Text And rs("nrDocumento").Value = mskSolicitacao.Text Then
                                Exit While
                            Else
                                rs.MoveNext()
                            End If
                        End While
                    End If
                End If

                ' Both branches need a transfer date, so an empty one sends focus back to
                ' mskdtMovimento.
                If String.IsNullOrWhiteSpace(mskdtMovimento.FormattedText) Then
                    supVoltaCampo(mskdtMovimento)
                    Exit Sub
                Else
                    ' DateDiff counts days from the request date to the transfer date; a request
                    ' on the 10th and a transfer on the 8th give -2 and are rejected.
                    If DateDiff6("d", rs("dtMovimento").Value, mskdtMovimento.Text) < 0 Then
                        supSMsgBox("A data da Transferência não pode ser menor que a data da Solicitação de Transferência (" & rs("dtMovimento").Value & ").", vbExclamation)
                        ' Re-enables the date field so focus can return to it.
                        If mskdtMovimento.Enabled = False Then
                            mskdtMovimento.Enabled = True
                        End If
                        supVoltaCampo(mskdtMovimento)
                        Exit Sub
                    End If
                End If
                trgMaterial.Column(4).Visible = True

                trgMaterial.Column(enuColunas.Descricao).Width = 28
                trgMaterial.Column(enuColunas.Codigo).Editable = False

                ' On the desktop the disabling goes through BeginInvoke and runs after the current
                ' event finishes; otherwise it is applied at once.
                If supAmbienteDesktop() Then
                    Me.Form.BeginInvoke(Sub()
                                            cmdComTransferencia.Enabled = False
                                            cmdSemTransferencia.Enabled = False
                                            mskSolicitacao.Enabled = False

                                        End Sub)

                Else
                    cmdComTransferencia.Enabled = False
                    cmdSemTransferencia.Enabled = False
                    mskSolicitacao.Enabled = False
                End If


                ' The destination warehouse comes from the current row, which the lookup above may
                ' have moved.
                mskcdAlmoxarifadoDestino.Text = rs("cdAlmoxarifado").Value
                mskcdAlmoxarifadoDestino.Description = funProcuraDsAlmoxarifado(mskcdAlmoxarifadoDestino.Text)

                ' Immediate transfer requires both access to the destination warehouse and a
                ' keeper registration there; either failure shows a message and clears the whole
                ' form.
                If optImediata.Value Then
                    If Not funPermissaoAlmoxarifado(mskcdAlmoxarifadoDestino.Text) Then
                        supSMsgBox("Acesso não permitido para o Almoxarifado de Destino. Será permitido realizar somente a Transferência de Almoxarifado Futura.", vbExclamation)
                        DoEvents6()
                        supLimpaForm(Me.Form)
                        Exit Sub
                    End If

                    If Not funUsuarioAlmoxarife(mskcdAlmoxarifadoDestino.Text) Then
                        supSMsgBox("A utilização do recurso da Transferência de Almoxarifado Imediata não é permitida. O usuário " &
                                   funRetornoDescricao(glbCdUsuario, "Usuario", "cdUsuario", "nmUsuario") &
                                   " não está cadastrado como almoxarife para o almoxarifado selecionado: " &
                                   mskcdAlmoxarifadoDestino.Text & " - " & mskcdAlmoxarifadoDestino.Description & ".", vbExclamation)

                        DoEvents6()
                        supLimpaForm(Me.Form)
                        Exit Sub


                    End If

                End If
                ' Locks the destination so the loaded materials stay tied to it.
                mskcdAlmoxarifadoDestino.Enabled = False

                ' Scanning starts at the current row, not the first, so rows before a lookup
                ' choice are not loaded; only rows for the destination warehouse are kept.
                While Not rs.EOF
                    If rs("cdAlmoxarifado").Value = mskcdAlmoxarifadoDestino.Text Then
                        cont = cont + 1
                        ' Each matching row grows locMaterial by one, and the entry written is
                        ' indexed by cont, which starts at 1, leaving index 0 unused.
                        Call RedimPreserve6(locMaterial, 0, UBound6(locMaterial, 1) + 1)
                        locMaterial(cont).cdMaterial = rs("cdMaterial").Value
                        locMaterial(cont).nmMaterial = rs("daMaterial").Value
                        locMaterial(cont).NmUnidade = rs("dsUnidadeMedida").Value
                        ' Per-material pending quantities are summed to decide later whether
                        ' saving is possible.
                        locMaterial(cont).qtdePendente = funCalcPendente(rs("cdMaterial").Value)
                        totSaldoPendente = totSaldoPendente + locMaterial(cont).qtdePendente

                        ' With glbDtAnterior set, the balance is taken as of the movement date and
                        ' formatted with the quantity mask; otherwise the current balance of the
                        ' screen's warehouse is used.
                        If glbDtAnterior <> 0 Then
                            locMaterial(cont).qtdeMaterialGravada = Format6(funProcuraQtdeSaldoData(CShort(mskcdAlmoxarifado.Text), CInt(locMaterial(cont).cdMaterial), CDate6(mskdtMovimento.FormattedText), 0), glbMascaraQtdeMaterial.Mascara(enuTipoMascara.pr_QtdeMaterial), 0, 0)
                        Else
                            locMaterial(cont).qtdeMaterialGravada = funProcuraQtdeSaldo(CShort(mskcdAlmoxarifado.Text), CInt(locMaterial(cont).cdMaterial))
                        End If
                        ' The quantity to transfer starts at zero for the user to fill in.
                        locMaterial(cont).qtdeMaterial = 0
                        locMaterial(cont).vlCustoMedio = rs("vlCustoMedio").Value
                        locMaterial(cont).inControleLocalFisico = rs("inControleLocalFisico").Value
                        locMaterial(cont).inControleVencimento = rs("inControleVencimento").Value

                        rs.MoveNext()
                    Else
                        rs.MoveNext()
                    End If
                End While

                '21/11/08 - Inicio do ajuste para otimizar o desempenho
                trgMaterial.Rows = UBound6(locMaterial, 1)
                ' Rows and RowIndex are both set to the array's upper bound, so three materials in
                ' slots 1 to 3 give three grid rows.
                trgMaterial.RowIndex = UBound6(locMaterial, 1)
                trgMaterial.Refresh(0)
                '21/11/08 - Fim do ajuste para otimizar o desempenho

                If totSaldoPendente = 0 Then
                    ' Nothing pending means nothing to save, so Grava and the editable fields are
                    ' locked.
                    sbbButtonBar.Buttons.Item("Grava").Enabled = False
                    supSMsgBox("Não existe pendência de transferência para esta solicitação.", vbExclamation)
                    txtnrDocumento.Enabled = False
                    mskdtEmissao.Enabled = False
                    trgMaterial.Enabled = False
                Else
                    sbbButtonBar.Buttons.Item("Grava").Enabled = True
                End If

                ' Setting rs to Nothing keeps the Finally block from closing it a second time.
                rs.Close()
                rs = Nothing

            Else
                ' With no request number, the material code column is editable.
                trgMaterial.Column(1).Editable = True
            End If

        Catch exc As Exception
            ' Any failure, including a bad number conversion, is shown as a translated error
            ' message.
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        Finally
            ' Closes the recordset on the early exits that skip the normal close.
            If rs IsNot Nothing Then
                rs.Close()
            End If
        End Try

    End Sub

    Sub trgMaterial_Leave()

        ' The focus change happens only when Tab caused the leave, passing ocxTab, txtObservacao
        ' and 1 to supVoltaCampoComSSTab.
        If funPressionadoTab() Then
            supVoltaCampoComSSTab(ocxTab, txtObservacao, 1)
        End If

    End Sub

End Class
