' Handles keyboard input and exit for the txtVlArredondamentoNota box on a form driven by this
' SUControlador subclass, passing each step to shared sup helpers. When focus leaves the box, its
' value is validated, filled if empty, then formatted. Each handler catches any exception and
' shows the translated error in a critical message box, so no error reaches the form.
Option Strict Off
Option Explicit On

Imports System
Imports System.Data.SqlClient
Imports System.Runtime.InteropServices.Marshal
Imports System.Windows.Forms
Imports SULibrary
Imports SUControls
Imports System.Reflection.Assembly

Imports Torravo.CM.modAtualizacao

Partial Public Class clrParametrosGerais
    Inherits SUControlador

    ''' <summary>
    ''' Declared WithEvents so this class can handle the events these option buttons and the button
    ''' bar raise.
    ''' </summary>
    Public WithEvents optRequisicaoGeral As SUControls.ISUOptionButton
    Public WithEvents optRequisicaoAno As SUControls.ISUOptionButton
    Public WithEvents optDevRequisicaoAno As SUControls.ISUOptionButton
    Public WithEvents optDevRequisicaoGeral As SUControls.ISUOptionButton
    Public WithEvents optReciboGeral As SUControls.ISUOptionButton
    Public WithEvents optReciboAno As SUControls.ISUOptionButton
    Public WithEvents optAcertoAno As SUControls.ISUOptionButton
    Public WithEvents optAcertoGeral As SUControls.ISUOptionButton
    Public WithEvents optPedidoAno As SUControls.ISUOptionButton
    Public WithEvents optPedidoGeral As SUControls.ISUOptionButton
    Public WithEvents optTransferenciaAno As SUControls.ISUOptionButton
    Public WithEvents optTransferenciaGeral As SUControls.ISUOptionButton
    Public WithEvents optDevNotaAno As SUControls.ISUOptionButton
    Public WithEvents optDevNotaGeral As SUControls.ISUOptionButton
    Public WithEvents optImprimeRequisicao As SUControls.ISUOptionButton
    Public WithEvents optImprimeRecibo As SUControls.ISUOptionButton
    Public WithEvents optNaoImprimeRecibo As SUControls.ISUOptionButton
    Public WithEvents optNaoImprimeAcerto As SUControls.ISUOptionButton
    Public WithEvents optImprimeAcerto As SUControls.ISUOptionButton
    Public WithEvents optImprimeTransferencia As SUControls.ISUOptionButton
    Public WithEvents optNaoImprimeTransferencia As SUControls.ISUOptionButton
    Public WithEvents optImprimePedido As SUControls.ISUOptionButton
    Public WithEvents optNaoImprimePedido As SUControls.ISUOptionButton
    Public WithEvents sbbButtonBar As SUControls.ISUButtonBar

    ''' <summary>
    ''' KeyCode is ByRef, so any change supVerificaTeclasEspeciais makes to it reaches the caller.
    ''' </summary>
    Public Sub txtVlArredondamentoNota_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short)
        Try

            supVerificaTeclasEspeciais(txtVlArredondamentoNota, KeyCode)

        Catch tmpEx As Exception

            'Tratamento de erros
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try
    End Sub

    ''' <summary>
    ''' KeyAscii is ByRef so supInputNumerico can change the typed character before the box receives
    ''' it.
    ''' </summary>
    Public Sub txtVlArredondamentoNota_KeyPress(ByRef KeyAscii As Short)
        Try

            supInputNumerico(txtVlArredondamentoNota, KeyAscii)

        Catch tmpEx As Exception

            'Tratamento de erros
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try
    End Sub

    Public Sub txtVlArredondamentoNota_Leave()
        Try

            ' If validation fails, the handler exits early and leaves the text unformatted.
            If Not supValidaCampo(txtVlArredondamentoNota) Then
                Exit Sub
            End If
            ' An empty box gets the Val conversion of its text, so supFormataConteudo always
            ' receives a numeric string.
            If String.IsNullOrEmpty(DirectCast(txtVlArredondamentoNota, ISUControl).Text) Then
                DirectCast(txtVlArredondamentoNota, ISUControl).Text = CStr(Val(DirectCast(txtVlArredondamentoNota, ISUControl).Text))
            End If
            supFormataConteudo(txtVlArredondamentoNota)

        Catch tmpEx As Exception

            'Tratamento de erros
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try
    End Sub

    ''' <summary>
    ''' The form passed in goes straight to the SUControlador base constructor.
    ''' </summary>
    Sub New(parForm As ISUForm)
        MyBase.New(parForm)
    End Sub

End Class
