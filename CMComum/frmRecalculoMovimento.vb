' Part of CMComum, the product's shared code: CM.Comum.frmRecalculoMovimento, the screen of the main
' program's Recálculo menu: recalculates the stock movements of a storeroom (or all of them), of one
' material or all, from a date (modRECALC.subOtimizado), and shows the errors and statistics.
Imports SULibrary
Imports SULibrary.modSULIB
Imports SULibrary.modSUSQL
Imports VBLibrary

Namespace Global.CM.Comum

    ''' <summary>
    ''' The screen takes a storeroom, a material and a start date, runs the recalculation, then
    ''' reports the messages the recalculation left in MensagemErro.
    ''' </summary>
    Public Class frmRecalculoMovimento
        Inherits VBLibrary.VB6Form

        Friend WithEvents lblAlmoxarifado As New Label With {.Text = "Almoxarifado (0 = todos):", .AutoSize = True, .Location = New Point(12, 18)}
        ''' <summary>
        ''' The codes are read with Val, so non-numeric text counts as 0 ("abc" gives 0) and
        ''' trailing letters are dropped ("12x" gives 12).
        ''' </summary>
        Friend WithEvents txtcdAlmoxarifado As New TextBox With {.Name = "txtcdAlmoxarifado", .Location = New Point(170, 15), .Width = 80, .Text = "0"}
        Friend WithEvents lblMaterial As New Label With {.Text = "Material (0 = todos):", .AutoSize = True, .Location = New Point(12, 48)}
        Friend WithEvents txtcdMaterial As New TextBox With {.Name = "txtcdMaterial", .Location = New Point(170, 45), .Width = 80, .Text = "0"}
        Friend WithEvents lblData As New Label With {.Text = "A partir de (dd/mm/aaaa):", .AutoSize = True, .Location = New Point(12, 78)}
        Friend WithEvents txtdtMovimento As New TextBox With {.Name = "txtdtMovimento", .Location = New Point(170, 75), .Width = 100}
        Friend WithEvents cmdRecalcula As New Button With {.Name = "cmdRecalcula", .Text = "Recalcular", .Location = New Point(12, 115), .Width = 110}
        Friend WithEvents cmdFecha As New Button With {.Name = "cmdFecha", .Text = "Fechar", .Location = New Point(160, 115), .Width = 110}

        Public Sub New()
            Me.Text = "Recálculo de Movimento"
            Me.FormBorderStyle = FormBorderStyle.FixedDialog
            Me.MaximizeBox = False
            Me.ClientSize = New Size(300, 155)
            Me.Controls.AddRange(New Control() {lblAlmoxarifado, txtcdAlmoxarifado, lblMaterial, txtcdMaterial, lblData, txtdtMovimento, cmdRecalcula, cmdFecha})
            Me.AcceptButton = cmdRecalcula
            Me.CancelButton = cmdFecha
            ' The start date defaults to January 1 of the current year.
            txtdtMovimento.Text = Format(New Date(Year(Today), 1, 1), "dd/MM/yyyy")
        End Sub

        Private Sub cmdFecha_Click(sender As Object, e As EventArgs) Handles cmdFecha.Click
            Me.Close()
        End Sub

        Private Sub cmdRecalcula_Click(sender As Object, e As EventArgs) Handles cmdRecalcula.Click
            Dim vlData As Date
            Dim vlMensagens As DAORecordset = Nothing
            Dim vlErros As New System.Text.StringBuilder
            Dim vlEstatisticas As New System.Text.StringBuilder

            ' Only the exact two-digit form is accepted: "01/02/2024" parses, but "1/2/2024" is
            ' rejected and focus returns to the date field.
            If Not Date.TryParseExact(Trim(txtdtMovimento.Text), "dd/MM/yyyy", Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, vlData) Then
                supSMsgBox("Data inválida.", MsgBoxStyle.Exclamation)
                txtdtMovimento.Focus()
                Exit Sub
            End If
            ' Any answer other than Yes cancels before anything runs.
            If supFMsgBox("Confirma o recálculo do movimento a partir de " & Format(vlData, "dd/MM/yyyy") & "?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, 0) <> MsgBoxResult.Yes Then Exit Sub

            ' The Finally restores the cursor even when the recalculation throws; the exception
            ' still leaves the method and no message box is shown.
            Me.Cursor = Cursors.WaitCursor
            Try
                modRECALC.subOtimizado(Val(txtcdAlmoxarifado.Text), Val(txtcdMaterial.Text), vlData, "", "", True, 0)
                ' Messages are read after the run from the rows tagged 'Recalculo'; rows whose
                ' trimmed type is "Erro" go to the error list and every other type goes to the
                ' statistics. If the query cannot be opened, both lists stay empty and the
                ' completion message appears.
                If supCreateRecordsetParametros("SELECT tpMensagem, dsMensagem FROM MensagemErro WHERE dsFuncao = 'Recalculo'", vlMensagens) Then
                    Do While Not vlMensagens.EOF
                        If Trim(CStr(vlMensagens("tpMensagem").Value)) = "Erro" Then
                            vlErros.AppendLine(CStr(vlMensagens("dsMensagem").Value))
                        Else
                            vlEstatisticas.AppendLine(CStr(vlMensagens("dsMensagem").Value))
                        End If
                        vlMensagens.MoveNext()
                    Loop
                    vlMensagens.Close()
                End If
            Finally
                Me.Cursor = Cursors.Default
            End Try

            ' Statistics are shown in both outcomes; errors switch the box to the exclamation icon
            ' and list the errors first.
            If vlErros.Length > 0 Then
                supSMsgBox("Ocorreram erros no recálculo do movimento:" & vbNewLine & vbNewLine & vlErros.ToString() & vbNewLine & vlEstatisticas.ToString(), MsgBoxStyle.Exclamation)
            Else
                supSMsgBox("Término do recálculo." & vbNewLine & vbNewLine & vlEstatisticas.ToString(), MsgBoxStyle.Information)
            End If
        End Sub

    End Class

End Namespace
