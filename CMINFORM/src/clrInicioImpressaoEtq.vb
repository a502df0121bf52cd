' Controls a dialog where the user picks the starting row and column for printing labels, checked
' against the maximum row and column fields. Print copies both entries to
' frmRelatorioMaterialEtiqueta and closes the form, while cancel writes 0 there instead.
Option Strict Off
Option Explicit On

Imports System.Math
Imports CM.Comum
Imports SULibrary.modSULIB
Imports VBLibrary.VB6.Compatibility

Public Class clrInicioImpressaoEtq
   Inherits SULibrary.SUControlador

   Public Sub cmdCancela_Click()

       frmRelatorioMaterialEtiqueta.mskLinhaInicio.Text = 0
       frmRelatorioMaterialEtiqueta.mskColunaInicio.Text = 0
      supFechaForm(Form)

   End Sub
   Public Sub cmdImprime2_Click()

      ' Val reads empty or non-numeric text as 0. For example, column 5 against a maximum of 4
      ' shows the message, sets the field to 4 and keeps the dialog open.
      If Val(mskColunaInicio.Text) > Val(mskColunaMaxima.Text) Then

         supSMsgBox("A configuração deste modelo de etiqueta possui somente " + mskColunaMaxima.Text + " coluna(s) por linha de etiquetas!", vbExclamation)

         mskColunaInicio.Text = mskColunaMaxima.Text
         Exit Sub

      End If

      If Val(mskLinhaInicio.Text) > Val(mskLinhaMaxima.Text) Then

         supSMsgBox("A configuração deste modelo de etiqueta possui somente " + mskLinhaMaxima.Text + " linha(s) por página!", vbExclamation)

         mskLinhaInicio.Text = mskLinhaMaxima.Text
         Exit Sub
      End If

       ' Values reach the report form only after both checks pass.
       frmRelatorioMaterialEtiqueta.mskLinhaInicio.Text = mskLinhaInicio.Text
       frmRelatorioMaterialEtiqueta.mskColunaInicio.Text = mskColunaInicio.Text
      supFechaForm(Form)

   End Sub
   Public Sub Form_Load()
      supCentralizaForm(Form)
      VisualBasic6_Support.Screen6.MousePointer = vbDefault
   End Sub
   Public Sub mskColunaInicio_Leave()

      ' An empty or zero entry becomes 1 when focus leaves.
      If Val(mskColunaInicio.Text) = 0 Then
         mskColunaInicio.Text = 1
      End If

   End Sub
   Public Sub mskLinhaInicio_Leave()

      If Val(mskLinhaInicio.Text) = 0 Then
         mskLinhaInicio.Text = 1
      End If

   End Sub
   Public Sub New(parForm As SUControls.ISUForm)
      MyBase.New(parForm)
   End Sub
    Public Property cmdCancela As SUControls.ISUCommandButton
    Public Property mskLinhaInicio As SUControls.ISUMask
    Public Property mskColunaInicio As SUControls.ISUMask
    Public Property cmdImprime2 As SUControls.ISUCommandButton
    Public Property mskColunaMaxima As SUControls.ISUMask
    Public Property mskLinhaMaxima As SUControls.ISUMask
End Class
