' Handlers and a reset routine for the consumption report's filter screen. Leave handlers validate
' single fields, and the start-date handler also checks the start date against the end date. The
' report-type click handler enables or disables the grouping and lot options to suit the chosen
' type. subInicializaCampos puts every control back to its default and fills empty dates with the
' current month. Every routine catches its own exceptions and shows the translated error text, so
' no failure reaches the caller.
Imports SULibrary
Imports VBLibrary

Partial Public Class clrRelatorioConsumo
    Inherits SUControlador


    Public Sub mskdtInicial_Leave()
        Try
            If supValidaCampo(mskdtInicial) Then
                ' The parsed start date is stored in locdtInicial, and the order check runs only
                ' once both the field and the date are valid.
                If supValidaData(mskdtInicial, locdtInicial) Then
                    ' The order check is skipped while the end date is empty, so the start date
                    ' can be entered first.
                    If mskdtFinal.Text <> vbNullString Then
                        ' DateDiff counts days from start to end, so a negative result means the
                        ' start is later; start day 15 and end day 10 give -5 and are rejected,
                        ' while equal dates give 0 and pass.
                        If VB6VariantMethods.DateDiff6("d", mskdtInicial.Text, mskdtFinal.Text, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) < 0 Then
                            supSMsgBox("Data inicial não pode ser maior que data final!", MsgBoxStyle.Exclamation)
                            supVoltaCampo(mskdtInicial)
                        End If
                    End If
                End If
            End If
        Catch e As Exception
            ' Err() is passed rather than e, so the text comes from the VB error object that the
            ' exception filled in.
            supSMsgBox(supRetornaErroTraduzido(Err(), True), MsgBoxStyle.Critical)
        End Try
    End Sub

    Public Sub optAgrupaMaterial_Leave()
        Try
            ' This handler and the other option Leave handlers below only run the shared field
            ' validation on their own control.
            supValidaCampo(optAgrupaMaterial)
        Catch e As Exception
            supSMsgBox(supRetornaErroTraduzido(Err(), True), MsgBoxStyle.Critical)
        End Try
    End Sub

    Public Sub optAgrupaRequisitante_Leave()
        Try
            supValidaCampo(optAgrupaRequisitante)
        Catch e As Exception
            supSMsgBox(supRetornaErroTraduzido(Err(), True), MsgBoxStyle.Critical)
        End Try
    End Sub

    Public Sub optAnalitico_Leave()
        Try
            supValidaCampo(optAnalitico)
        Catch e As Exception
            supSMsgBox(supRetornaErroTraduzido(Err(), True), MsgBoxStyle.Critical)
        End Try
    End Sub

    Public Sub optMaterialAlfabetico_Leave()
        Try
            supValidaCampo(optMaterialAlfabetico)
        Catch e As Exception
            supSMsgBox(supRetornaErroTraduzido(Err(), True), MsgBoxStyle.Critical)
        End Try
    End Sub

    Public Sub optMaterialNumerico_Leave()
        Try
            supValidaCampo(optMaterialNumerico)
        Catch e As Exception
            supSMsgBox(supRetornaErroTraduzido(Err(), True), MsgBoxStyle.Critical)
        End Try
    End Sub

    Public Sub optSintetico_Leave()
        Try
            supValidaCampo(optSintetico)
        Catch e As Exception
            supSMsgBox(supRetornaErroTraduzido(Err(), True), MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Index is not read; the branch is chosen from which report-type option is currently set.
    ''' </summary>
    Public Sub optTipoRelatorio_Click(ByRef Index As Short)
        Try
            ' Type 2 forces grouping by material and locks out grouping by requester, while
            ' leaving the lot checkbox available.
            If optTipoRelatorio2.Value = True Then
                optAgrupaMaterial.Value = True
                optAgrupaRequisitante.Enabled = False
                chkLote.Enabled = True
            Else
                ' Type 1 unchecks and disables the lot checkbox so a hidden lot choice cannot stay
                ' set.
                If optTipoRelatorio1.Value = True Then
                    chkLote.Enabled = False
                    chkLote.Value = 0
                    optAgrupaRequisitante.Enabled = True
                Else
                    ' Any other type, including the default type 0, re-enables both controls.
                    optAgrupaRequisitante.Enabled = True
                    chkLote.Enabled = True
                End If
            End If
        Catch e As Exception
            supSMsgBox(supRetornaErroTraduzido(Err(), True), MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Resets the filters to defaults: no location, class or material, numeric order, report type
    ''' 0, grouping by requester, synthetic output and only the first product type checked.
    ''' </summary>
    Private Sub subInicializaCampos()

        Try
            mskcdLocalReduzido.Clear()
            lbldsLocal.Caption = ""
            ' The hidden codes are cleared together with their masked boxes, so an old lookup
            ' cannot survive a reset.
            loccdLocalizacao = ""

            mskcdClasseReduzido.Enabled = True
            mskcdClasseReduzido.Clear()
            locCdClassificacao = ""

            mskcdAlmoxarifado.Enabled = True
            mskcdAlmoxarifado.Clear()

            mskUnidadeGestora.Enabled = True
            mskUnidadeGestora.Clear()

            mskcdMaterial.Enabled = True
            mskcdMaterial.Clear()
            chkLote.Value = 0
            chkLote.Enabled = True
            optDescricao0.Value = False
            optDescricao1.Value = True
            optMaterialNumerico.Value = True
            optMaterialAlfabetico.Value = False
            optTipoRelatorio0.Value = True
            optTipoRelatorio1.Value = False
            optTipoRelatorio2.Value = False
            optTipoValores0.Value = True
            optTipoValores1.Value = False
            chkTipoProduto0.Value = 1
            chkTipoProduto1.Value = 0
            chkTipoProduto2.Value = 0

            mskdtInicial.Enabled = True
            mskdtFinal.Enabled = True

            ' The print button is re-enabled here in case an earlier step had disabled it.
            sbbButtonBar.Buttons.Item("Imprime").Enabled = True
            mskcdLocalReduzido.Enabled = True
            mskcdClasseReduzido.Enabled = True
            optAgrupaRequisitante.Value = True
            optAgrupaMaterial.Value = False
            optSintetico.Value = True
            optAnalitico.Value = False
            mskcdMaterial.Enabled = True
            optMaterialNumerico.Enabled = True
            optMaterialAlfabetico.Enabled = True
            optAgrupaMaterial.Enabled = True
            optAgrupaRequisitante.Enabled = True
            optTipoRelatorio0.Enabled = True
            optTipoRelatorio1.Enabled = True
            optTipoRelatorio2.Enabled = True

            mskcdAlmoxarifado.Enabled = True
            optAnalitico.Enabled = True
            optSintetico.Enabled = True

            If String.IsNullOrEmpty(mskdtInicial.Text) Then
                ' The start date is filled only when empty, so a reset keeps a date the user
                ' already entered; the default is day 01 of the current month.
                mskdtInicial.Text = "01/" + VB6Methods.Format6(Now, "mm/yyyy", 0, 0)
            End If

            If String.IsNullOrEmpty(mskdtFinal.Text) Then
                ' The end date is the start date plus one month minus one day; a start on the
                ' first of February becomes the first of March minus one day, which is the last
                ' day of February.
                mskdtFinal.Text = CStr(VB6VariantMethods.DateAdd6("d", -1, VB6VariantMethods.DateAdd6("m", 1, mskdtInicial.FormattedText)))
            End If

        Catch e As Exception
            supSMsgBox(supRetornaErroTraduzido(Err(), True), MsgBoxStyle.Critical)
        End Try

    End Sub

End Class
