' Form side of a configuration screen. It creates one clrCONFIGURAENTIDADE controller and hands it
' the button bar and the mskcdUF and mskcdPais fields. It then forwards Load, Shown, the button
' bar's Grava and Limpa, and the two fields' ButtonClick and Leave events to the controller
' methods of the same name. The Controller property builds the controller on first access and
' caches it in glfControlador, so every handler works on the same instance. Calling
' CriaAssociaControlador directly makes a separate controller that is not cached. Only the Shown
' handler passes sender and event arguments on.
Partial Friend Class frmCONFIGURAENTIDADE
   Implements SULibrary.ISUFormControlado(Of clrCONFIGURAENTIDADE)

   Private glfControlador As clrCONFIGURAENTIDADE
   Public Function CriaAssociaControlador() As clrCONFIGURAENTIDADE Implements SULibrary.ISUFormControlado(Of clrCONFIGURAENTIDADE).CriaAssociaControlador
       Dim loc_Controlador As New clrCONFIGURAENTIDADE(Me) With {.sbbButtonBar = Me.sbbButtonBar, _
                                                     .mskcdUF = Me.mskcdUF, _
                                                     .mskcdPais = Me.mskcdPais}

       Return loc_Controlador
   End Function

   Public ReadOnly Property Controlador() As clrCONFIGURAENTIDADE Implements SULibrary.ISUFormControlado(Of clrCONFIGURAENTIDADE).Controlador
       Get
           If glfControlador Is Nothing Then glfControlador = CriaAssociaControlador()
           Return glfControlador
       End Get
   End Property

   Private Sub Form_Load() Handles MyBase.Load
       Controlador.Form_Load()
   End Sub

   Private Sub mskcdUF_ButtonClick() Handles mskcdUF.ButtonClick
       Controlador.mskcdUF_ButtonClick()
   End Sub

   Private Sub mskcdPais_ButtonClick() Handles mskcdPais.ButtonClick
       Controlador.mskcdPais_ButtonClick()
   End Sub

   Private Sub sbbButtonBar_Grava() Handles sbbButtonBar.Grava
       Controlador.sbbButtonBar_Grava()
   End Sub

   Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
       Controlador.sbbButtonBar_Limpa()
   End Sub

   Private Sub mskcdPais_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles mskcdPais.Leave
       Controlador.mskcdPais_Leave()
   End Sub

   Private Sub mskcdUF_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles mskcdUF.Leave
       Controlador.mskcdUF_Leave()
   End Sub

   Private Sub frmCONFIGURAENTIDADE_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
       Controlador.frmCONFIGURAENTIDADE_Shown(sender, e)
   End Sub

End Class
