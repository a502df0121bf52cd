' A form whose events are all forwarded to a lazily created controller of type
' clrConsultaFornecedor, which holds references to the form's input box, labels, panels, trees and
' button bar. The Controlador property builds that controller on first use and wires every control
' into it, so whichever event fires first triggers the wiring. Load runs the controller's own load
' step before the form fixes panel position and borders.
Partial Friend Class frmConsultaFornecedor
    ''' <summary>
    ''' Cached controller; stays Nothing until Controlador is first read, then is reused for the
    ''' form's lifetime.
    ''' </summary>
    Private glfControlador As clrConsultaFornecedor
    Public ReadOnly Property Controlador() As clrConsultaFornecedor Implements SULibrary.ISUFormControlado(Of clrConsultaFornecedor).Controlador
        Get
            If (glfControlador Is Nothing) Then
                glfControlador = CriaAssociaControlador()
            End If
            Return glfControlador
        End Get
    End Property
    Public Function CriaAssociaControlador() As clrConsultaFornecedor Implements SULibrary.ISUFormControlado(Of clrConsultaFornecedor).CriaAssociaControlador
        ' The controller receives the form itself plus each control reference, so it reads and
        ' writes the controls directly; a control not assigned here is invisible to it.
        Dim locControlador As New clrConsultaFornecedor(Me)
        With locControlador
            .mskcdFornecedor = mskcdFornecedor
            .lblnrTelefone = lblnrTelefone
            .picConsulta = picConsulta
            .picDadosCadastrais = picDadosCadastrais
            .PicCategoria = PicCategoria
            .PicMaterial = PicMaterial
            .sbbButtonBar = sbbButtonBar
            .lblnmFornecedor = lblnmFornecedor
            .lblnmFantasia = lblnmFantasia
            .lblDescDocumento = lblDescDocumento
            .lblCGCCPF = lblCGCCPF
            .lblnrInscricaoEstadual = lblnrInscricaoEstadual
            .lblnrInscricaoMunicipal = lblnrInscricaoMunicipal
            .lblnmContato = lblnmContato
            .lblnrFaxTelex = lblnrFaxTelex
            .lbldsEnderecoInternet = lbldsEnderecoInternet
            .lblnmPais = lblnmPais
            .lblsgUF = lblsgUF
            .lbldsMunicipio = lbldsMunicipio
            .lbldsEndereco = lbldsEndereco
            .lbldsComplemento = lbldsComplemento
            .lblcdCEP = lblcdCEP
            .lbldsBairro = lbldsBairro
            .trgCategoria = trgCategoria
            .trgMaterial = trgMaterial
        End With
        Return locControlador
    End Function
    Private Sub lblnrTelefone_Click() Handles lblnrTelefone.Click

        Controlador.lblnrTelefone_Click()

    End Sub
    ''' <summary>
    ''' PreviousTab is not passed on; the controller's handler takes no arguments.
    ''' </summary>
    Private Sub picConsulta_Click(ByRef PreviousTab As Short) Handles picConsulta.Click

        Controlador.picConsulta_Click()

    End Sub
    Private Sub picDadosCadastrais_Click() Handles picDadosCadastrais.Click

        Controlador.picDadosCadastrais_Click()

    End Sub
    Private Sub sbbButtonBar_Consulta() Handles sbbButtonBar.Consulta

        Controlador.sbbButtonBar_Consulta()

    End Sub
    Private Sub mskcdFornecedor_ClickButton() Handles mskcdFornecedor.ButtonClick

        Controlador.mskcdFornecedor_ButtonClick()

    End Sub
    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa

        Controlador.sbbButtonBar_Limpa()

    End Sub
    Private Sub Form_Load() Handles MyBase.Load

        ' The controller's load runs first, so the position of 120 by 1365 and the removed borders
        ' set next override any values it assigned to those properties.
        Controlador.Form_Load()
        Me.picConsulta.Left = 120
        Me.picConsulta.Top = 1365
        Me.picDadosCadastrais.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbBSNone
        Me.PicCategoria.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbBSNone
        Me.PicMaterial.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbBSNone

    End Sub
    Private Sub mskcdFornecedor_Leave() Handles mskcdFornecedor.Leave

        Controlador.mskcdFornecedor_Leave()

    End Sub
    Private Sub trgMaterial_DblClick() Handles trgMaterial.DblClick

        ' Double clicks on trgCategoria have no handler here, only trgMaterial.
        Controlador.trgMaterial_DblClick()

    End Sub
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        InitializeComponent()
        MyBase.ObjectIsInitializing = False
    End Sub
End Class
