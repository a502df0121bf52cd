' Stands in for the material registration screens of the maker's shared library
' (AS.Comum.frmMaterial, frmBens, frmObras: consumption, permanent goods and works materials),
' which GARTATOR opens from its menu through CM.Comum.clsFormGenerico(Of T). They belong to
' another product of the same maker, so each is a plain window that says so.
Imports System.Windows.Forms

Namespace Global.AS.Comum

    Public Class frmCadastroMaterialBase
        Inherits Form

        Public Sub New(titulo As String)
            Me.Text = titulo
            Me.StartPosition = FormStartPosition.CenterScreen
            Me.ClientSize = New System.Drawing.Size(420, 120)
            Dim aviso As New Label With {
                .Dock = DockStyle.Fill,
                .TextAlign = System.Drawing.ContentAlignment.MiddleCenter,
                .Text = titulo & ": cadastro do componente comum, não disponível nesta instalação."
            }
            Me.Controls.Add(aviso)
        End Sub

    End Class

    Public Class frmMaterial
        Inherits frmCadastroMaterialBase
        Public Sub New()
            MyBase.New("Material de Consumo")
        End Sub
    End Class

    Public Class frmBens
        Inherits frmCadastroMaterialBase
        Public Sub New()
            MyBase.New("Material Permanente (Bens)")
        End Sub
    End Class

    Public Class frmObras
        Inherits frmCadastroMaterialBase
        Public Sub New()
            MyBase.New("Material de Obras")
        End Sub
    End Class

End Namespace
