Imports SULibrary
Imports SUControls
Imports [AS].Comum
Imports CM.Comum.modControleMenu
Imports CM.Comum
Module AmbienteIntegrado

#Region " Variáveis Globais "

    Public glbChamadaAmbienteIntegrado As Boolean
    Public glbRoteiro As New clsContainer

#End Region

#Region " Métodos Privados "

    ''' <summary>
    ''' Adds one bar for the phase, then scans every row of glbRoteiro and adds those whose phase,
    ''' visibility flag and type all match.
    ''' </summary>
    Private Sub subIncluiFaseRoteiro(ByVal parVBA As SUExplorerBar, ByVal parChaveFase As String, ByVal parTituloFase As String, ByVal parFaseRoteiro As enuFaseRoteiro, ByVal parTipoRoteiro As enuTipoRoteiro, Optional ByVal parUtilizarIcone As Boolean = True)
        parVBA.Bars.Add(enuBarType.sbtInvisible, parChaveFase, parTituloFase)

        ' glbRoteiro is shared and a previous call leaves it at EOF, so the cursor must be rewound
        ' before each scan.
        glbRoteiro.MoveFirst()
        Do While Not glbRoteiro.EOF

            If (glbRoteiro.FieldByName("Fase").AsInteger = parFaseRoteiro) And _
               (glbRoteiro.FieldByName("Visivel").AsInteger = True) And _
               (glbRoteiro.FieldByName("Tipo").AsInteger = parTipoRoteiro) Then

                With parVBA
                    ' Items are looked up by their Key afterwards, so Key values must be unique
                    ' within a phase.
                    .Bars(parChaveFase).Items.Add(enuItemType.sitItem, glbRoteiro.FieldByName("Key").AsString, glbRoteiro.FieldByName("dsFase").AsString, enuIcon.sicInvisivel)
                    .Bars(parChaveFase).Items(glbRoteiro.FieldByName("Key").AsString).Tag = glbRoteiro.FieldByName("Parametros").AsString
                    ' A denied item is kept but turned into a title, so it still shows without
                    ' being a normal item.
                    If Not funVerificaPermissaoAcesso(glbRoteiro.FieldByName("Menu").AsString) Then
                        parVBA.Bars(parChaveFase).Items(glbRoteiro.FieldByName("Key").AsString).ItemType = SUControls.enuItemType.sitTitle
                    End If
                End With
            End If
            glbRoteiro.MoveNext()
        Loop

    End Sub

#End Region

    Public Sub CriaRoteiroRequisicao(ByVal parVBA As SUControls.SUExplorerBar, ByVal parTipoMaterial As enuTipoMaterial)

        With parVBA

            ' Redraw is turned off while the bars are rebuilt and turned back on only at the end
            ' of this method.
            .Redraw = False

            ' Clearing first lets the menu be rebuilt without adding a second bar under the same
            ' key.
            .Bars.Clear()

            subIncluiFaseRoteiro(parVBA, "Requisição", "Requisição", enuFaseRoteiro.Requisicao, enuTipoRoteiro.Requisicao, True)
            subIncluiFaseRoteiro(parVBA, "Nota Fiscal", "Nota Fiscal", enuFaseRoteiro.NotaFiscal, enuTipoRoteiro.NotaFiscal, True)

            ' Permanent material gets the transfer, inventory and auxiliary phases. Any other type
            ' gets only requisition, invoice, movements and support.
            If parTipoMaterial = enuTipoMaterial.Permanente Then

                subIncluiFaseRoteiro(parVBA, "Transferência", "Transferência", enuFaseRoteiro.Transferencia, enuTipoRoteiro.Transferencia, True)
                subIncluiFaseRoteiro(parVBA, "Movimentações", "Movimentações", enuFaseRoteiro.Movimentacoes, enuTipoRoteiro.Movimentacoes, True)
                subIncluiFaseRoteiro(parVBA, "Inventário", "Inventário", enuFaseRoteiro.Inventario, enuTipoRoteiro.Inventario, True)

                ' This phase appears only when glbParInIntegradoAF is set.
                If glbParInIntegradoAF Then
                    subIncluiFaseRoteiro(parVBA, "PRONIMAF", "GARMETIX AF", enuFaseRoteiro.TorraVoAF, enuTipoRoteiro.TorraVoAF, False)
                End If

                subIncluiFaseRoteiro(parVBA, "Menu", "Menu Auxiliar", enuFaseRoteiro.Menu, enuTipoRoteiro.Menu, False)

            Else

                subIncluiFaseRoteiro(parVBA, "Movimentações", "Movimentações", enuFaseRoteiro.Movimentacoes, enuTipoRoteiro.Movimentacoes, True)

            End If

            subIncluiFaseRoteiro(parVBA, "Suporte", "Suporte", enuFaseRoteiro.Suporte, enuTipoRoteiro.Suporte, False)

            .Redraw = True

        End With

    End Sub

End Module
