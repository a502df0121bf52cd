' Part of CMComum, the product's shared code: CM.Comum.modControleMenu, the side menu (roteiro) of
' the Movimentações module: for each material type, the phases (requisição, nota fiscal,
' transferência ...) and the screens of each phase, with the menu entry that gives access to it.
Imports SULibrary
Imports SULibrary.modSULIB

Namespace Global.CM.Comum

    Public Module modControleMenu

        ''' <summary>Como o roteiro é pedido.</summary>
        Public Enum enuTipoChamadaRoteiro
            roteiroNormal = 0
        End Enum

        ''' <summary>Tipo de material do roteiro (material permanente = bens patrimoniais).</summary>
        Public Enum enuTipoMaterial
            Consumo = 1
            Bens = 2
            Permanente = 2
            ObraServico = 3
        End Enum

        ''' <summary>Fase do roteiro (uma barra do menu lateral).</summary>
        Public Enum enuFaseRoteiro
            Requisicao = 1
            NotaFiscal = 2
            Transferencia = 3
            Movimentacoes = 4
            Inventario = 5
            TorraVoAF = 6
            Menu = 7
            Suporte = 8
        End Enum

        ''' <summary>Tipo do item do roteiro (o da fase em que ele aparece).</summary>
        Public Enum enuTipoRoteiro
            Requisicao = 1
            NotaFiscal = 2
            Transferencia = 3
            Movimentacoes = 4
            Inventario = 5
            TorraVoAF = 6
            Menu = 7
            Suporte = 8
        End Enum

        ''' <summary>
        ''' Monta em parRoteiro a definição do menu lateral do módulo de Movimentações: uma linha por
        ''' tela (Fase, Tipo, Visivel, Key, dsFase — o texto do item, Parametros, Menu — a entrada de menu
        ''' que dá acesso). As telas são as mesmas para todo tipo de material; quais fases aparecem, o
        ''' módulo decide pelo tipo (CriaRoteiroRequisicao).
        ''' </summary>
        Public Sub CriaDefinicaoMenuCMMovimento(ByVal parRoteiro As clsContainer, ByVal parTipo As enuTipoChamadaRoteiro, ByVal parTipoMaterial As enuTipoMaterial)
            parRoteiro.DeleteAll()
            parRoteiro.DeleteFields()
            For Each vlCampo As String In {"Fase", "Tipo", "Visivel", "Key", "dsFase", "Parametros", "Menu"}
                parRoteiro.AddField(vlCampo)
            Next

            subItem(parRoteiro, enuFaseRoteiro.Requisicao, "Entrega de Material", "mnuEntrega")
            subItem(parRoteiro, enuFaseRoteiro.Requisicao, "Alteração de Requisição Pendente", "mnuAltReqPen")
            subItem(parRoteiro, enuFaseRoteiro.Requisicao, "Devolução da Entrega de Materiais", "mnuDevRequisicao")

            subItem(parRoteiro, enuFaseRoteiro.NotaFiscal, "Conferência da Nota", "mnuConferencia")
            subItem(parRoteiro, enuFaseRoteiro.NotaFiscal, "Entrada por Doação", "mnuDoacao")
            subItem(parRoteiro, enuFaseRoteiro.NotaFiscal, "Devolução da Nota de Compra", "mnuDevNota")
            subItem(parRoteiro, enuFaseRoteiro.NotaFiscal, "Gerenciamento de NF-e/NFS-e", "mnuGerNF")

            subItem(parRoteiro, enuFaseRoteiro.Transferencia, "Solicitação de Transferência", "mnuSolicitaTransf")
            subItem(parRoteiro, enuFaseRoteiro.Transferencia, "Transferência de Almoxarifado", "mnuTransfere")
            subItem(parRoteiro, enuFaseRoteiro.Transferencia, "Transferência de Almoxarifado - Global", "mnuTransfereGlobal")
            subItem(parRoteiro, enuFaseRoteiro.Transferencia, "Transferência de Local Físico", "mnuTransfereLocalFisico")
            subItem(parRoteiro, enuFaseRoteiro.Transferencia, "Recebimento da Transferência", "mnuRecebeTransferencia")
            subItem(parRoteiro, enuFaseRoteiro.Transferencia, "Cancelamento do Recebimento da Transferência", "mnuCancelRecebeTr")

            subItem(parRoteiro, enuFaseRoteiro.Movimentacoes, "Implantação de Saldo", "mnuImplantaSaldo")
            subItem(parRoteiro, enuFaseRoteiro.Movimentacoes, "Baixa de Inservível", "mnuBaixaInservivel")
            subItem(parRoteiro, enuFaseRoteiro.Movimentacoes, "Manutenção de Valor de Compra", "mnuManutValor")
            subItem(parRoteiro, enuFaseRoteiro.Movimentacoes, "Manutenção de Lote", "mnuAcertoData")

            subItem(parRoteiro, enuFaseRoteiro.Inventario, "Inventário de Almoxarifado", "mnuInventarioAlmoxarifado")
            subItem(parRoteiro, enuFaseRoteiro.Inventario, "Acerto do Inventário", "mnuAcerto")

            subItem(parRoteiro, enuFaseRoteiro.TorraVoAF, "Digitação da Requisição", "mnuDReqAFcetil")
            subItem(parRoteiro, enuFaseRoteiro.TorraVoAF, "Entrega de Materiais", "mnuEntregaAFcetil")

            subItem(parRoteiro, enuFaseRoteiro.Menu, "Definição de Relatórios", "mnuDefinicaoRelatorios")
            subItem(parRoteiro, enuFaseRoteiro.Menu, "Equivalência de Fontes", "mnuEquivalenciaFontes")
            subItem(parRoteiro, enuFaseRoteiro.Menu, "Visualização de Relatórios", "mnuVisualizacaoRelatorios")

            subItem(parRoteiro, enuFaseRoteiro.Suporte, "Ajuda do CM", "mnuAjudaSistema")
            subItem(parRoteiro, enuFaseRoteiro.Suporte, "Sobre", "mnuSobre")

            parRoteiro.MoveFirst()
        End Sub

        Private Sub subItem(ByVal parRoteiro As clsContainer, ByVal parFase As enuFaseRoteiro, ByVal parTexto As String, ByVal parMenu As String)
            parRoteiro.Insert()
            parRoteiro.FieldByName("Fase").Value = CInt(parFase)
            parRoteiro.FieldByName("Tipo").Value = CInt(parFase)
            parRoteiro.FieldByName("Visivel").Value = -1
            parRoteiro.FieldByName("Key").Value = parMenu
            parRoteiro.FieldByName("dsFase").Value = parTexto
            parRoteiro.FieldByName("Parametros").Value = ""
            parRoteiro.FieldByName("Menu").Value = parMenu
        End Sub

        ''' <summary>True quando o usuário tem acesso à entrada de menu de nome informado; com parMensagem, a recusa é informada.</summary>
        Public Function funVerificaPermissaoAcesso(ByVal parMenu As String, Optional ByVal parMensagem As Boolean = False) As Boolean
            If supVerificaAutorizacao(parMenu) Then Return True
            If parMensagem Then supSMsgBox("Usuário sem permissão de acesso a esta função.", MsgBoxStyle.Exclamation)
            Return False
        End Function

    End Module

End Namespace
