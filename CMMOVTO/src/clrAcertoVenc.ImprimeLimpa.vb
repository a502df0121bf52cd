' Handles printing and clearing for the stock adjustment form. Printing takes one of two routes
' depending on the global glbinImprimeAcerto setting, then clears the form. Clearing disables the
' toolbar actions, empties the grid, fields and global quantities, restores the default warehouse
' and returns focus to the warehouse field.
Imports [AS].Comum
Imports SULibrary
Imports CM.Comum
Imports SUControls

Partial Public Class clrAcertoVenc
    Inherits SUControlador

#Region "Variaveis"

#End Region

#Region "Controles"

#End Region

#Region "Toolbar"

    Public Overloads Sub sbbButtonBar_Imprime()

        Try

            If glbinImprimeAcerto = TipoImpressaoMovimento.tipoTextualDeComprovantes Then
                ' Textual receipt. The year comes from the movement date; an empty or invalid date
                ' throws and is caught below.
                Call subImprimeVariavel("A", glbcdAcerto, mskcdAlmoxarifado.Text, msknrAcerto.Text, msknrAcerto.Text, " ", String.Empty, String.Empty, CShort(Year(CDate(mskdtMovimento.FormattedText))), True, "")
            ElseIf glbinImprimeAcerto = TipoImpressaoMovimento.tipoFormularioDeDuasVias Then
                ' The third argument is True only when the entered real balance exceeds the
                ' recorded quantity, e.g. 12 against 10 gives True.
                Call funFDImprimeAcertoInventario(msknrAcerto.Text, CShort(mskcdAlmoxarifado.Text), CDec(mskAlterarSaldo.Text) > CDec(msksldQuantidade.Text), False)
            End If

            ' Runs only if printing did not throw, so a failed print keeps the data on screen.
            Call supLimpaForm(Me.Form)

        Catch e As Exception

            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub

    Public Overloads Sub sbbButtonBar_Limpa()

        Try

            ' These actions stay disabled until a new adjustment is loaded.
            sbbButtonBar.Buttons.Item("Grava").Enabled = False
            sbbButtonBar.Buttons.Item("Estorna").Enabled = False
            sbbButtonBar.Buttons.Item("Imprime").Enabled = False

            glfControle = 1

            ' Discards all lot entries, leaving a single-element array.
            ReDim locLoteLocal(0)

            trgMaterial.Rows = 0
            trgMaterial.Refresh()

            lblSaldo.Caption = "0,00"
            lblCustoMedio.Caption = "0,00"
            glfCustoMedio = 0

            mskcdMotivo.Clear()
            mskcdMotivo.Enabled = True
            mskdtMovimento.Clear()
            mskdtMovimento.Enabled = True
            msknrAcerto.Enabled = True
            msknrAcerto.Clear()

            mskcdMaterial.Clear()

            mskcdAlmoxarifado.Enabled = True
            ' Zero means no default warehouse. Otherwise its code is shown, e.g. 3 becomes "3".
            If glbcdAlmoxarifadoPadrao = 0 Then
                mskcdAlmoxarifado.Clear()
            Else
                mskcdAlmoxarifado.Text = CStr(glbcdAlmoxarifadoPadrao)
            End If

            msksldQuantidade.Clear()

            mskAlterarSaldo.Text = "0"
            mskAlterarSaldo.Caption = "Saldo Real:"
            mskAlterarSaldo.Enabled = True
            ' Reapplies the quantity mask so the field accepts the configured decimals.
            mskAlterarSaldo.Mask = glbMascaraQtdeMaterial.Mascara()

            mskcdMaterial.Enabled = True

            glbDtAnterior = 0
            glfQtdeMaterial = 0
            glfQtdeMaterialReal = 0

            VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault

            locInclusao = False

            trgMaterial.Editable = True
            trgMaterial.Enabled = True

            Call supVoltaCampo(mskcdAlmoxarifado)

        Catch e As Exception

            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub

#End Region

End Class
