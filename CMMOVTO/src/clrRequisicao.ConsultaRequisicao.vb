' Lets the requisition number be picked from a lookup grid, and routes extra button-bar events by
' name. The lookup handler first sets the shared glb* values (title, columns, widths, return field
' and SQL) and then calls sugConsultaTabelaAS. The user's choice comes back in glbItemSelect.
Imports SULibrary.modSULIB
Imports SUControls
Imports [AS].Comum
Imports [AS].Comum.modXLib
Partial Public Class clrRequisicao
    Inherits SULibrary.SUControlador

    Sub txtnrRequisicao_ButtonClick()

        ' Without a warehouse code there is nothing to filter on, so the button does nothing.
        If supCampoPreenchido(mskcdAlmoxarifado) Then

            Try

                glbTituloConsulta = "Requisições por Almoxarifado"

                glbNomeTabela = ""

                glbCampo = "cdAlmoxarifado nrRequisicao dsLocalizacao dtRequisicao dtMovimento dsProjeto"

                glbNomeColunas = "[Almoxarifado] [Requisição] [Órgão Requisitante] [Data Requisição] [Data Do Movimento] [Projeto]"

                glbTamanhoColunas = "11 13 40 15 16 40"

                glbRetorno = "nrRequisicao"

                glbSQL = "Select REQ.cdAlmoxarifado, REQ.nrRequisicao, LOCA.dsLocalizacao, PROJ.dsProjeto, "
                glbSQL = glbSQL & " REQ.dtRequisicao, REQ.dtMovimento "
                glbSQL = glbSQL & " FROM Requisicao REQ INNER JOIN LOCALIZACAO LOCA"
                glbSQL = glbSQL & "   On REQ.cdLocalReduzido = LOCA.cdLocalReduzido"

                ' When this is on, a location row matches only for the year of the requisition's
                ' movement date.
                If glbInControlaOrgaoAno Then
                    glbSQL = glbSQL & "  AND Year(REQ.dtMovimento) = LOCA.dtAno"
                End If

                glbSQL = glbSQL & " INNER JOIN PROJETO PROJ"
                glbSQL = glbSQL & "   On REQ.cdProjeto = PROJ.cdProjeto"

                ' Parsing as Long and writing it back with the invariant culture lets only an
                ' integer reach the SQL. Text such as "12a" throws and is handled by the Catch.
                glbSQL = glbSQL & " WHERE REQ.cdAlmoxarifado = " & Long.Parse(mskcdAlmoxarifado.Text, System.Globalization.NumberStyles.Integer, System.Globalization.CultureInfo.InvariantCulture).ToString(System.Globalization.CultureInfo.InvariantCulture)

                glbSQL = glbSQL & " And REQ.idOrigem = 0"

                ' Limits the results to locations the current user may access, given as an IN
                ' list.
                If glbInControlaUsuarioOrgao Then
                    glbSQL = glbSQL & " And REQ.cdLocalReduzido In " & funUsuarioXOrgaoSQLF2("")
                End If

                sugConsultaTabelaAS(Me.Form, Nothing, 11000.0F, Nothing, "", "", "dtMovimento", False, "", False)

                ' Only a non-empty choice is copied. TAB then moves focus on, as if the user had
                ' typed the value.
                If glbItemSelect <> "" Then

                    txtnrRequisicao.Text = glbItemSelect

                    SendKeys("{TAB}", False)

                End If

            Catch ex As Exception

                ' Errors, including an invalid warehouse code, are shown as a critical message and
                ' are not passed on.
                supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

            End Try


        End If

    End Sub

    Public Sub sbbButtonBar_OutrosEventos(parEvento As String)
        '========================================================================================================
        '   Descrição:     Trata o evento 'Click' para botões na barra de botões
        '
        '   Entrada:
        '          parEvento:    Evento a ser tratado
        '
        '   Saída:        Não há
        '
        '   Observações:  Não há
        '========================================================================================================

        Select Case parEvento

            ' Only "Estorna" is handled. Any other event name does nothing.
            Case "Estorna"
                subEstorno()

        End Select

    End Sub

End Class
