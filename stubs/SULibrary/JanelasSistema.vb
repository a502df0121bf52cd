' Stands in for the screens of the maker's framework that the programs' menus open and that are
' not part of this product: user groups and users (clsSeguranca), temporary authorisation
' (clsAbertura), server connections (clsConexoes), system parameters (clsParametros), external
' programs (clsProgramaExterno), events (clsEventos), the About window (clsSobre), custom reports
' (clsRelatorioPersonalizado), document formatting, report definition and font equivalence
' (frmFormatacaoDocumento, frmDefinicaoRelatorio, frmEquivalenciaFontes, default instances),
' the sign-in window (frmSenha) and the choice of a database folder (frmPathDatabase). Each is a
' plain small window that says what it is; none of their own work is done here. The sign-in is
' one session (see supOKSenha): frmSenha takes the user code typed. frmPathDatabase hands the
' chosen folder back in glbPathDatabase, as its caller reads it. frmConsultaTabela gives the
' width (twips) of the next lookup window (supConsultaTabela2).
Imports VBLibrary

Namespace Global.SULibrary

    ''' <summary>How a window of the system is opened.</summary>
    Public Enum enuJanelaSistema
        JanelaModal = 1
    End Enum

    ''' <summary>A plain window with a title and a text, closed by its button.</summary>
    Public Class frmSUJanelaSistema
        Inherits VB6Form

        Public Sub New(parTitulo As String, parTexto As String)
            Text = parTitulo
            FormBorderStyle = FormBorderStyle.FixedDialog
            StartPosition = FormStartPosition.CenterScreen
            MaximizeBox = False
            MinimizeBox = False
            ClientSize = New Size(420, 140)
            Controls.Add(New Label With {.Text = parTexto, .Left = 12, .Top = 12, .Width = 396, .Height = 80})
            Dim locFecha As New Button With {.Text = "Fechar", .Left = 170, .Top = 100, .Width = 80, .DialogResult = DialogResult.OK}
            Controls.Add(locFecha)
            AcceptButton = locFecha
            CancelButton = locFecha
        End Sub

        Friend Shared Sub Mostra(parTitulo As String, parTexto As String)
            Using locJanela As New frmSUJanelaSistema(parTitulo, parTexto)
                locJanela.ShowDialog(Form.ActiveForm)
            End Using
        End Sub

    End Class

    Friend Module modJanelasSistema
        Friend Const glfIndisponivel As String = "Esta função pertence a outro produto, que não está instalado."
    End Module

    Public Class clsSeguranca
        Public Sub AdministraGruposeUsuarios()
            frmSUJanelaSistema.Mostra("Grupos e Usuários", glfIndisponivel)
        End Sub

        ''' <summary>The licence screen: no licence can be configured here (the licence check always refuses); nothing is changed.</summary>
        Public Sub ConfiguraLicencaUsoChavePublica(parSilencioso As Boolean, Optional parMenu As Object = Nothing)
            frmSUJanelaSistema.Mostra("Licença de Uso", "Não é possível configurar a licença de uso nesta instalação.")
        End Sub
    End Class

    Public Class clsAbertura
        Public Sub AbreForm(parModo As enuJanelaSistema)
            Dim locJanela As New frmSUJanelaSistema("Autorização Temporária", glfIndisponivel)
            locJanela.Show(CInt(parModo), Form.ActiveForm)
        End Sub
    End Class

    Public Class clsConexoes
        Private ReadOnly glfConexoes As New List(Of KeyValuePair(Of String, DAODatabase))

        Public Sub AdicionaConexao(parNome As String, parDatabase As DAODatabase)
            glfConexoes.Add(New KeyValuePair(Of String, DAODatabase)(parNome, parDatabase))
        End Sub

        ''' <summary>Permissions of the user on the connections; every user may do everything here.</summary>
        Public Sub AplicaPermissoesUsuario(parCodigo As String)
        End Sub

        ''' <summary>Lists the connections added (their names and servers; no password).</summary>
        Public Sub MostraJanela(Optional parMenu As Object = Nothing)
            Dim locTexto As New Text.StringBuilder()
            For Each locConexao In glfConexoes
                Dim locConnect As String = If(locConexao.Value Is Nothing, "", If(locConexao.Value.Connect, ""))
                Dim locPartes = locConnect.Split(";"c).Where(Function(p) Not p.Trim().StartsWith("PWD", StringComparison.OrdinalIgnoreCase))
                locTexto.AppendLine(locConexao.Key & ": " & String.Join(";", locPartes))
            Next
            frmSUJanelaSistema.Mostra("Conexões com Servidores de Dados", locTexto.ToString())
        End Sub
    End Class

    Public Class clsParametros
        Public Sub MostraJanela()
            frmSUJanelaSistema.Mostra("Parâmetros do Sistema", glfIndisponivel)
        End Sub
    End Class

    Public Class clsProgramaExterno
        Public Sub AdicionaProgramaExterno()
            frmSUJanelaSistema.Mostra("Programas Externos", glfIndisponivel)
        End Sub

        Public Sub ExecutaProgramaExterno(parIndice As Short)
            frmSUJanelaSistema.Mostra("Programas Externos", glfIndisponivel)
        End Sub

        Public Sub ApresentaMaisProgramasExternos()
            frmSUJanelaSistema.Mostra("Programas Externos", glfIndisponivel)
        End Sub
    End Class

    Public Class clsEventos
        Public Sub MostraJanela()
            frmSUJanelaSistema.Mostra("Eventos", glfIndisponivel)
        End Sub
    End Class

    Public Class clsSobre
        ''' <summary>The program's name and version.</summary>
        Public Sub MostraJanelaSobre()
            Dim locEntrada As Reflection.Assembly = Reflection.Assembly.GetEntryAssembly()
            Dim locNome As String = If(locEntrada Is Nothing, "", locEntrada.GetName().Name)
            Dim locVersao As String = If(locEntrada Is Nothing, "", locEntrada.GetName().Version.ToString())
            frmSUJanelaSistema.Mostra("Sobre", locNome & vbCrLf & "Versão " & locVersao)
        End Sub
    End Class

    Public Class clsRelatorioPersonalizado
        Public Sub DefinirConexaoPrincipal(parNome As String, parConnect As String)
        End Sub

        Public Sub AplicaPermissoesUsuario(parCodigo As String, parOutro As String)
        End Sub

        Public Sub MostraJanela()
            frmSUJanelaSistema.Mostra("Relatórios Personalizados", glfIndisponivel)
        End Sub
    End Class

    ''' <summary>The sign-in window: the user code typed becomes the session's user (no password check here).</summary>
    Public Class frmSUSenha
        Inherits VB6Form

        Private ReadOnly glfUsuario As New TextBox With {.Left = 120, .Top = 12, .Width = 100}

        Public Sub New()
            Text = "Senha"
            FormBorderStyle = FormBorderStyle.FixedDialog
            StartPosition = FormStartPosition.CenterScreen
            ClientSize = New Size(260, 90)
            glfUsuario.Text = CStr(glbCdUsuario)
            Controls.Add(New Label With {.Text = "Usuário:", .Left = 12, .Top = 15, .Width = 100})
            Controls.Add(glfUsuario)
            Dim locOK As New Button With {.Text = "OK", .Left = 90, .Top = 50, .Width = 80, .DialogResult = DialogResult.OK}
            Controls.Add(locOK)
            AcceptButton = locOK
            AddHandler FormClosed, Sub()
                                       Dim locCodigo As Integer
                                       If DialogResult = DialogResult.OK AndAlso Integer.TryParse(glfUsuario.Text, locCodigo) Then glbCdUsuario = locCodigo
                                       glbInformouSenha = True
                                   End Sub
        End Sub
    End Class

    ''' <summary>Chooses the folder of a database; the folder chosen goes to glbPathDatabase ("" when cancelled).</summary>
    Public Class frmPathDatabase
        Inherits VB6Form

        ''' <summary>The name of the database (its INI) whose folder is asked.</summary>
        Public ReadOnly lblNmBanco As New Label With {.Left = 12, .Top = 12, .Width = 396}
        Private ReadOnly glfCaminho As New TextBox With {.Left = 12, .Top = 40, .Width = 310}

        Public Sub New()
            Text = "Localização do Banco de Dados"
            FormBorderStyle = FormBorderStyle.FixedDialog
            StartPosition = FormStartPosition.CenterScreen
            ClientSize = New Size(420, 110)
            glfCaminho.Text = glbPathDatabase
            Dim locProcura As New Button With {.Text = "...", .Left = 330, .Top = 39, .Width = 78}
            AddHandler locProcura.Click, Sub()
                                             Using locDialogo As New FolderBrowserDialog With {.SelectedPath = glfCaminho.Text}
                                                 If locDialogo.ShowDialog(Me) = DialogResult.OK Then glfCaminho.Text = locDialogo.SelectedPath
                                             End Using
                                         End Sub
            Dim locOK As New Button With {.Text = "OK", .Left = 120, .Top = 75, .Width = 80, .DialogResult = DialogResult.OK}
            Dim locCancela As New Button With {.Text = "Cancelar", .Left = 220, .Top = 75, .Width = 80, .DialogResult = DialogResult.Cancel}
            Controls.AddRange(New Control() {lblNmBanco, glfCaminho, locProcura, locOK, locCancela})
            AcceptButton = locOK
            CancelButton = locCancela
            AddHandler FormClosed, Sub() glbPathDatabase = If(DialogResult = DialogResult.OK, glfCaminho.Text.Trim(), "")
        End Sub
    End Class

    ''' <summary>Size of the next lookup window (supConsultaTabela2), in twips as the programs give it.</summary>
    Public Class clsDimensoesConsulta
        Public Property Width As Single
    End Class

    Public Module modSUJanelas

        Private ReadOnly glfConsulta As New clsDimensoesConsulta()

        ''' <summary>The lookup window's size for the next supConsultaTabela2.</summary>
        Public ReadOnly Property frmConsultaTabela As clsDimensoesConsulta
            Get
                Return glfConsulta
            End Get
        End Property

        Public ReadOnly Property frmSenha As frmSUSenha
            Get
                Return New frmSUSenha()
            End Get
        End Property

        Public ReadOnly Property frmFormatacaoDocumento As frmSUJanelaSistema
            Get
                Return New frmSUJanelaSistema("Formatação de Documentos", glfIndisponivel)
            End Get
        End Property

        Public ReadOnly Property frmDefinicaoRelatorio As frmSUJanelaSistema
            Get
                Return New frmSUJanelaSistema("Definição de Relatórios", glfIndisponivel)
            End Get
        End Property

        Public ReadOnly Property frmEquivalenciaFontes As frmSUJanelaSistema
            Get
                Return New frmSUJanelaSistema("Equivalência de Fontes", glfIndisponivel)
            End Get
        End Property

    End Module

End Namespace
