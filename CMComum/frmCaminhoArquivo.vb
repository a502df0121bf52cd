' Part of CMComum, the product's shared code: the window where the user points at a folder and a
' file (VB6's DirListBox and FileListBox), used by the programs to find the consultation program
' and the files to import. The programs use it as a VB6 default instance (frmCaminhoArquivo),
' which modFormulariosCM gives them: the same window until it is unloaded, then a new one.
Imports System.IO
Imports VBLibrary

Namespace Global.CM.Comum

    ''' <summary>Um rótulo com o Caption do VB6.</summary>
    Public Class clsRotuloCM
        Inherits Label

        Public Property Caption As String
            Get
                Return Text
            End Get
            Set(ByVal value As String)
                Text = value
            End Set
        End Property
    End Class

    ''' <summary>A lista das pastas (DirListBox): a pasta atual (Path) e as suas subpastas; duplo clique entra na pasta.</summary>
    Public Class clsListaPastasCM
        Inherits ListBox

        Private mPath As String = ""

        Public Event Change As EventHandler

        Public Property Path As String
            Get
                Return mPath
            End Get
            Set(ByVal value As String)
                Dim vlPasta As String = If(value, "")
                If Not Directory.Exists(vlPasta) Then Exit Property
                mPath = System.IO.Path.GetFullPath(vlPasta)
                Items.Clear()
                If Directory.GetParent(mPath) IsNot Nothing Then Items.Add("..")
                Try
                    For Each vlSubpasta As String In Directory.GetDirectories(mPath).OrderBy(Function(d) d, StringComparer.OrdinalIgnoreCase)
                        Items.Add(System.IO.Path.GetFileName(vlSubpasta))
                    Next
                Catch ex As UnauthorizedAccessException
                End Try
                RaiseEvent Change(Me, EventArgs.Empty)
            End Set
        End Property

        Protected Overrides Sub OnDoubleClick(ByVal e As EventArgs)
            MyBase.OnDoubleClick(e)
            If SelectedItem Is Nothing Then Exit Sub
            Dim vlNome As String = CStr(SelectedItem)
            If vlNome = ".." Then
                Path = Directory.GetParent(mPath).FullName
            Else
                Path = System.IO.Path.Combine(mPath, vlNome)
            End If
        End Sub
    End Class

    ''' <summary>A lista dos arquivos (FileListBox) da pasta (Path) que atendem ao padrão (Pattern); FileName é o escolhido.</summary>
    Public Class clsListaArquivosCM
        Inherits ListBox

        Private mPath As String = ""
        Private mPattern As String = "*.*"

        Public Property Path As String
            Get
                Return mPath
            End Get
            Set(ByVal value As String)
                mPath = If(value, "")
                Atualiza()
            End Set
        End Property

        Public Property Pattern As String
            Get
                Return mPattern
            End Get
            Set(ByVal value As String)
                mPattern = If(String.IsNullOrEmpty(value), "*.*", value)
                Atualiza()
            End Set
        End Property

        Public Property FileName As String
            Get
                Return If(SelectedItem Is Nothing, "", CStr(SelectedItem))
            End Get
            Set(ByVal value As String)
                SelectedItem = value
            End Set
        End Property

        Private Sub Atualiza()
            Items.Clear()
            If Not Directory.Exists(mPath) Then Exit Sub
            Dim vlPadroes() As String = mPattern.Split(";"c)
            For Each vlArquivo As String In Directory.GetFiles(mPath).OrderBy(Function(f) f, StringComparer.OrdinalIgnoreCase)
                Dim vlNome As String = System.IO.Path.GetFileName(vlArquivo)
                If vlPadroes.Any(Function(p) UCase(vlNome) Like UCase(Trim(p))) Then Items.Add(vlNome)
            Next
        End Sub
    End Class

    ''' <summary>
    ''' A janela de localização de arquivo: pasta (dirDiretorio), arquivos do padrão (filArquivo), o
    ''' arquivo escolhido (lblNmArquivo) e os botões OK (cmdOK) e Cancelar. Fechada pelo OK, o
    ''' controle ativo é cmdOK (como no VB6, onde o botão clicado fica com o foco).
    ''' </summary>
    Public Class frmLocalizaArquivoCM
        Inherits VB6Form

        Public ReadOnly dirDiretorio As New clsListaPastasCM With {.Location = New Drawing.Point(12, 52), .Size = New Drawing.Size(250, 220)}
        Public ReadOnly filArquivo As New clsListaArquivosCM With {.Location = New Drawing.Point(274, 52), .Size = New Drawing.Size(250, 220)}
        Public ReadOnly lblArquivo As New clsRotuloCM With {.Text = "Arquivo:", .Location = New Drawing.Point(12, 284), .AutoSize = True}
        Public ReadOnly lblNmArquivo As New clsRotuloCM With {.Location = New Drawing.Point(80, 284), .Size = New Drawing.Size(444, 20)}
        Public ReadOnly lblPasta As New clsRotuloCM With {.Location = New Drawing.Point(12, 12), .Size = New Drawing.Size(512, 34)}
        Public ReadOnly cmdOK As New Button With {.Text = "OK", .Location = New Drawing.Point(364, 314), .Size = New Drawing.Size(75, 26)}
        Public ReadOnly cmdCancelar As New Button With {.Text = "Cancelar", .Location = New Drawing.Point(449, 314), .Size = New Drawing.Size(75, 26)}

        Public Sub New()
            Text = "Localização do arquivo"
            ClientSize = New Drawing.Size(536, 352)
            FormBorderStyle = FormBorderStyle.FixedDialog
            MinimizeBox = False
            MaximizeBox = False
            StartPosition = FormStartPosition.CenterScreen
            Controls.AddRange(New Control() {lblPasta, dirDiretorio, filArquivo, lblArquivo, lblNmArquivo, cmdOK, cmdCancelar})
            AcceptButton = cmdOK
            CancelButton = cmdCancelar
            AddHandler dirDiretorio.Change, Sub(s, e)
                                                filArquivo.Path = dirDiretorio.Path
                                                lblPasta.Text = dirDiretorio.Path
                                            End Sub
            AddHandler filArquivo.SelectedIndexChanged, Sub(s, e) If filArquivo.FileName <> "" Then lblNmArquivo.Text = filArquivo.FileName
            AddHandler filArquivo.DoubleClick, Sub(s, e) cmdOK.PerformClick()
            AddHandler cmdOK.Click, Sub(s, e)
                                        ActiveControl = cmdOK
                                        DialogResult = DialogResult.OK
                                        Hide()
                                    End Sub
            AddHandler cmdCancelar.Click, Sub(s, e)
                                              ActiveControl = cmdCancelar
                                              DialogResult = DialogResult.Cancel
                                              Hide()
                                          End Sub
            dirDiretorio.Path = SULibrary.modSULIB.supCaminhoAplicacao()
        End Sub

    End Class

    Public Module modFormulariosCM

        Private mCaminhoArquivo As frmLocalizaArquivoCM

        ''' <summary>A janela de localização de arquivo (instância padrão, como no VB6).</summary>
        Public ReadOnly Property frmCaminhoArquivo As frmLocalizaArquivoCM
            Get
                If mCaminhoArquivo Is Nothing OrElse mCaminhoArquivo.IsDisposed Then mCaminhoArquivo = New frmLocalizaArquivoCM
                Return mCaminhoArquivo
            End Get
        End Property

    End Module

End Namespace
