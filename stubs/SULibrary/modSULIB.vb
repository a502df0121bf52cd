' Stands in for SULibrary.modSULIB: the general routines and globals of the library the programs
' were written on: messages (supSMsgBox, supFMsgBox; on the web API their text goes to the screen,
' glbTelaWeb), errors (supRetornaErroTraduzido,
' supVerificaErro), the program's folder and INI (supCaminhoAplicacao, supLePathSistema), field
' handling of the screens (supVoltaCampo, supValidaCampo, supCampoPreenchido, supLimpaForm ...),
' hierarchical code masks (supTiraMascara, supEditaMascara ...), opening screens from the menu
' (supAbreForm) and the access log (supLog, supLogAtualizacao, table sulib_log of stubs/SULibrary.sql).
' Sign-in, user slots and permissions are plain stand-ins: there is one session and every user may
' do everything. supVerificaLicencaUso stands in for the licence check: it always refuses.
Imports System.Globalization
Imports System.Reflection
Imports VBLibrary

Namespace Global.SULibrary

    Partial Public Module modSULIB

        ''' <summary>The SQL text being built by the caller (shared scratch variable of the programs).</summary>
        Public glbSQL As String = ""

        ''' <summary>The local (Access) database; there is none here ("no attached database"), so Nothing.</summary>
        Public glbDatabase As DAODatabase

        ''' <summary>Connection of the user-slot control of the original; none here.</summary>
        Public glbUsuarioXXX As DAODatabase

        ''' <summary>Code of the user of this session.</summary>
        Public glbCdUsuario As Integer

        Private glfItemSelect As String = ""

        ''' <summary>
        ''' What the last lookup window returned ("" when cancelled). A VB6 Variant in the original:
        ''' the code clears it with Null6 too, which reads back as "".
        ''' </summary>
        Public Property glbItemSelect As Object
            Get
                Return glfItemSelect
            End Get
            Set(value As Object)
                glfItemSelect = If(value Is Nothing OrElse TypeOf value Is DBNull, "", CStr(value))
            End Set
        End Property

        ''' <summary>True once the user of this session has signed in (supAutenticacao).</summary>
        Public glbInformouSenha As Boolean

        ''' <summary>Folder of the local database, from the INI (section DATABASE, key PATH).</summary>
        Public glbPathDatabase As String = ""

        ''' <summary>Field types (enuContainerDataType) as fugAjustaCampoSQL's callers name them; here so that DATA wins over the namespace System.Data in files importing modSULIB.</summary>
        Public Const LETRAS As Integer = enuContainerDataType.String
        Public Const DATA As Integer = enuContainerDataType.Data

        ' ---------------------------------------------------------------- messages

        ''' <summary>
        ''' The screen without a window (the web API's) whose event runs now on this thread, set by
        ''' the web layer around the event: the messages go to it instead of a box, and
        ''' supLimpaForm clears it. Nothing on the desktop.
        ''' </summary>
        <ThreadStatic> Public glbTelaWeb As ISUTelaWeb

        ''' <summary>A message box with the system's title; returns the button chosen (parEstilo: MsgBoxStyle values, summed).</summary>
        Public Function supSMsgBox(parMensagem As Object, Optional parEstilo As Integer = MsgBoxStyle.OkOnly) As MsgBoxResult
            If glbTelaWeb IsNot Nothing Then Return glbTelaWeb.Mensagem(CStr(If(parMensagem, "")), parEstilo, 0)
            Return MsgBox(CStr(If(parMensagem, "")), CType(parEstilo, MsgBoxStyle), TituloSistema())
        End Function

        ''' <summary>A message box that asks (Yes/No ...), parPadrao names the default button (0 = first).</summary>
        Public Function supFMsgBox(parMensagem As Object, parEstilo As Integer, Optional parPadrao As Integer = 0) As MsgBoxResult
            If glbTelaWeb IsNot Nothing Then Return glbTelaWeb.Mensagem(CStr(If(parMensagem, "")), parEstilo, parPadrao)
            Return MsgBox(CStr(If(parMensagem, "")), CType(parEstilo, MsgBoxStyle), TituloSistema())
        End Function

        ''' <summary>A message box with a title of the caller's.</summary>
        Public Function supMsgBox(parMensagem As Object, Optional parEstilo As Integer = MsgBoxStyle.OkOnly, Optional parTitulo As Object = Nothing) As MsgBoxResult
            If glbTelaWeb IsNot Nothing Then Return glbTelaWeb.Mensagem(CStr(If(parMensagem, "")), parEstilo, 0)
            Return MsgBox(CStr(If(parMensagem, "")), CType(parEstilo, MsgBoxStyle), If(parTitulo Is Nothing, TituloSistema(), CStr(parTitulo)))
        End Function

        Private Function TituloSistema() As String
            Dim locEntrada As Assembly = Assembly.GetEntryAssembly()
            Return If(locEntrada Is Nothing, "SULibrary", locEntrada.GetName().Name)
        End Function

        ' ---------------------------------------------------------------- errors

        ''' <summary>The error as a message for the user: its description, and its number when parComNumero.</summary>
        Public Function supRetornaErroTraduzido(parErro As ErrObject, Optional parComNumero As Boolean = False) As String
            If parErro Is Nothing OrElse parErro.Number = 0 Then Return "Erro desconhecido."
            Dim locTexto As String = parErro.Description
            Dim locExcecao As Exception = parErro.GetException()
            If locExcecao IsNot Nothing AndAlso locExcecao.InnerException IsNot Nothing Then locTexto &= vbCrLf & locExcecao.InnerException.Message
            If parComNumero Then Return "Erro " & parErro.Number & ": " & locTexto
            Return locTexto
        End Function

        ''' <summary>The error of number parNumero as a message: the current error's description when it is that one, else the system's text for the number.</summary>
        Public Function supRetornaErroTraduzido(parNumero As Integer, Optional parComNumero As Boolean = False) As String
            If parNumero = 0 Then Return "Erro desconhecido."
            If Err.Number = parNumero Then Return supRetornaErroTraduzido(Err, parComNumero)
            Dim locTexto As String = ErrorToString(parNumero)
            If parComNumero Then Return "Erro " & parNumero & ": " & locTexto
            Return locTexto
        End Function

        ''' <summary>An exception as a message: its text (and its inner exception's); its HResult as the number when parComNumero.</summary>
        Public Function supRetornaErroTraduzido(parExcecao As Exception, Optional parComNumero As Boolean = False) As String
            If parExcecao Is Nothing Then Return "Erro desconhecido."
            Dim locTexto As String = parExcecao.Message
            If parExcecao.InnerException IsNot Nothing Then locTexto &= vbCrLf & parExcecao.InnerException.Message
            If parComNumero Then Return "Erro " & parExcecao.HResult & ": " & locTexto
            Return locTexto
        End Function

        ''' <summary>
        ''' Shows the error and tells the caller what to do: 1 = try the line again (the user chose
        ''' Retry on a database lock or timeout), 2 = leave (the callers' "Case 2").
        ''' </summary>
        Public Function supVerificaErro(parErro As ErrObject) As Integer
            Dim locExcecao As Exception = If(parErro Is Nothing, Nothing, parErro.GetException())
            Dim locPostgres = TryCast(locExcecao, Npgsql.PostgresException)
            If locPostgres IsNot Nothing AndAlso (locPostgres.SqlState = "40P01" OrElse locPostgres.SqlState = "55P03" OrElse locPostgres.SqlState = "57014") Then
                If supFMsgBox(supRetornaErroTraduzido(parErro, True), MsgBoxStyle.RetryCancel Or MsgBoxStyle.Exclamation) = MsgBoxResult.Retry Then Return 1
                Return 2
            End If
            supSMsgBox(supRetornaErroTraduzido(parErro, True), MsgBoxStyle.Critical)
            Return 2
        End Function

        ''' <summary>Shows the error (a database transaction still open is undone first).</summary>
        Public Sub supTrataErro(parErro As ErrObject, parForm As Object)
            If glbInTransacao Then supRollback()
            supSMsgBox(supRetornaErroTraduzido(parErro, True), MsgBoxStyle.Critical)
        End Sub

        ' ---------------------------------------------------------------- program, INI, session

        ''' <summary>Folder of the running program.</summary>
        Public Function supCaminhoAplicacao() As String
            Dim locEntrada As Assembly = Assembly.GetEntryAssembly()
            If locEntrada Is Nothing Then Return AppDomain.CurrentDomain.BaseDirectory.TrimEnd(IO.Path.DirectorySeparatorChar)
            Return IO.Path.GetDirectoryName(locEntrada.Location)
        End Function

        ''' <summary>
        ''' Reads the folder of the local database (section DATABASE, key PATH) from the INI. parBanco
        ''' names the local database; "@NAOPOSSUIBANCOANEXADO@" says there is none to open, which is
        ''' the case here. False (with a message) when the INI is missing.
        ''' </summary>
        Public Function supLePathSistema(parBanco As String, parArquivoINI As String, parMostraTela As Boolean) As Boolean
            Dim locArquivo As String = supLocalizaArquivo(parArquivoINI)
            If Not IO.File.Exists(locArquivo) Then
                supSMsgBox("Arquivo de configuração não encontrado: " & parArquivoINI, MsgBoxStyle.Critical)
                Return False
            End If
            glbPathDatabase = supLeINI(locArquivo, "DATABASE", "PATH")
            If glbPathDatabase = "" OrElse glbPathDatabase = "." Then glbPathDatabase = supCaminhoAplicacao()
            Return True
        End Function

        ''' <summary>Stand-in for the licence check: it always refuses, with a message.</summary>
        Public Function supVerificaLicencaUso(Optional parSilencioso As Boolean = False, Optional parMostraMensagem As Boolean = True) As Boolean
            supSMsgBox("Licença de uso não encontrada ou inválida." & vbCrLf & "Não é possível utilizar o sistema.", MsgBoxStyle.Critical)
            Return False
        End Function

        ''' <summary>Stand-in for the user-slot control: one session, always a slot.</summary>
        Public Function supUsuarioDisponivel() As Boolean
            Return True
        End Function

        ''' <summary>Stand-in for the sign-in: the session's user is glbCdUsuario as set by the caller.</summary>
        Public Function supAutenticacao() As Boolean
            glbInformouSenha = True
            Return True
        End Function

        ''' <summary>
        ''' Whether a special mode of the library is on. "Ambiente.Inicializa" (the program may set
        ''' up the shared environment objects) is the one mode this library has, and it is on.
        ''' </summary>
        Public Function supModoEspecial(parModo As String, Optional parParametro As Object = Nothing) As Boolean
            Return String.Equals(parModo, "Ambiente.Inicializa", StringComparison.OrdinalIgnoreCase)
        End Function

        ''' <summary>Splash window of the original; nothing to show here.</summary>
        Public Sub supMostraJanelaAbertura()
        End Sub

        ''' <summary>True when the program runs from a development environment (a debugger attached).</summary>
        Public Function supModoDesenvolvimento() As Boolean
            Return Debugger.IsAttached
        End Function

        ''' <summary>True when the program runs without a desktop (the web API, a console): not supAmbienteDesktop.</summary>
        Public Function supAmbienteConsole() As Boolean
            Return Not supAmbienteDesktop()
        End Function

        ''' <summary>
        ''' True when the program runs on a desktop: a Windows Forms program (its entry assembly uses
        ''' System.Windows.Forms), or a process that has windows of the programs open (a test
        ''' driving them). Mono answers Environment.UserInteractive False everywhere, so it can't tell.
        ''' </summary>
        Public Function supAmbienteDesktop() As Boolean
            Dim locEntrada As Assembly = Assembly.GetEntryAssembly()
            If locEntrada IsNot Nothing AndAlso locEntrada.GetReferencedAssemblies().Any(Function(a) a.Name = "System.Windows.Forms") Then Return True
            Return Application.OpenForms.Count > 0
        End Function

        ''' <summary>
        ''' True when a window titled parTitulo is open: in this program, the manager that started it,
        ''' or another program. (parAtiva: bring it forward, which other processes' windows can't be here.)
        ''' </summary>
        Public Function supAplicacaoAtiva(parTitulo As String, parAtiva As Boolean) As Boolean
            ' Windows of this program, then the manager's main window handed on by supChamaModulo (if
            ' the manager still runs), then other programs' main windows where the system tells them.
            For Each locForm As Form In Application.OpenForms
                If String.Equals(locForm.Text, parTitulo, StringComparison.OrdinalIgnoreCase) Then Return True
            Next
            Dim locPai As String = Environment.GetEnvironmentVariable(glfVariavelJanela)
            If Not String.IsNullOrEmpty(locPai) AndAlso locPai.Contains("|") Then
                Dim locProcessoPai As Integer
                If String.Equals(locPai.Substring(locPai.IndexOf("|"c) + 1), parTitulo, StringComparison.OrdinalIgnoreCase) AndAlso Integer.TryParse(locPai.Substring(0, locPai.IndexOf("|"c)), locProcessoPai) Then
                    Try
                        If Not Process.GetProcessById(locProcessoPai).HasExited Then Return True
                    Catch ex As ArgumentException
                    End Try
                End If
            End If
            Dim locAtual As Integer = Process.GetCurrentProcess().Id
            For Each locProcesso As Process In Process.GetProcesses()
                Try
                    If locProcesso.Id <> locAtual AndAlso String.Equals(locProcesso.MainWindowTitle, parTitulo, StringComparison.OrdinalIgnoreCase) Then Return True
                Catch
                End Try
            Next
            Return False
        End Function

        ''' <summary>Ends the program: closes the database and leaves.</summary>
        Public Sub supEncerraAplicacao()
            Try
                If glbDataBaseODBC IsNot Nothing Then glbDataBaseODBC.Close()
            Catch
            End Try
            Environment.Exit(0)
        End Sub

        ' ---------------------------------------------------------------- fields of the screens

        ' True while supVoltaCampo puts the focus back: the field the user had moved to is left then
        ' without its checks (they would send the focus back to it, and the two fields back and forth).
        Private glfVoltandoCampo As Boolean

        ''' <summary>Puts the focus back on the field (and selects its text).</summary>
        Public Sub supVoltaCampo(parCampo As Object)
            Dim locControle As Control = TryCast(parCampo, Control)
            If locControle Is Nothing Then Exit Sub
            If locControle.CanFocus Then
                glfVoltandoCampo = True
                Try
                    locControle.Focus()
                Finally
                    glfVoltandoCampo = False
                End Try
            End If
            supSelecionaCampo(parCampo)
        End Sub

        ''' <summary>Selects the whole text of the field.</summary>
        Public Sub supSelecionaCampo(parCampo As Object)
            Dim locTexto As TextBoxBase = TryCast(parCampo, TextBoxBase)
            If locTexto IsNot Nothing Then locTexto.SelectAll() : Exit Sub
            Dim locMetodo As MethodInfo = parCampo.GetType().GetMethod("SelectAll", Type.EmptyTypes)
            If locMetodo IsNot Nothing Then locMetodo.Invoke(parCampo, Nothing)
        End Sub

        ''' <summary>
        ''' Whether the Leave of a field should be handled: not while its form is closing or gone,
        ''' nor for a disabled field, nor while supVoltaCampo takes the focus back from it, nor when
        ''' the focus goes to a bar button that causes no validation (Limpa ...).
        ''' </summary>
        Public Function supValidaCampo(parCampo As Object) As Boolean
            If glfVoltandoCampo OrElse SUControls.SUButtonBarButton.SemValidacao Then Return False
            Dim locControle As Control = TryCast(parCampo, Control)
            If locControle Is Nothing Then Return True
            If locControle.IsDisposed OrElse Not locControle.Enabled Then Return False
            Dim locForm As Form = locControle.FindForm()
            If locForm IsNot Nothing AndAlso (locForm.IsDisposed OrElse locForm.Disposing) Then Return False
            Return True
        End Function

        ''' <summary>False, with a message and the focus back on it, when the field is empty.</summary>
        Public Function supCampoPreenchido(parCampo As Object) As Boolean
            If TextoSemMascara(parCampo) <> "" Then Return True
            supSMsgBox("O campo " & NomeCampo(parCampo) & " deve ser preenchido.", MsgBoxStyle.Exclamation)
            supVoltaCampo(parCampo)
            Return False
        End Function

        ''' <summary>As supCampoPreenchido, for a field on a tab: the tab parAba is shown first.</summary>
        Public Function supCampoPreenchidoTab(parCampo As Object, parTab As Object, Optional parAba As Integer = -1) As Boolean
            If TextoSemMascara(parCampo) <> "" Then Return True
            MostraAba(parTab, parAba)
            Return supCampoPreenchido(parCampo)
        End Function

        ''' <summary>False, with a message, when a numeric field is empty (or zero, unless parAceitaZero).</summary>
        Public Function supNumericoPreenchido(parCampo As Object, Optional parAceitaZero As Boolean = False) As Boolean
            Dim locTexto As String = TextoSemMascara(parCampo)
            Dim locValor As Decimal
            If Decimal.TryParse(locTexto, NumberStyles.Any, CultureInfo.CurrentCulture, locValor) AndAlso (parAceitaZero OrElse locValor <> 0) Then Return True
            supSMsgBox("O campo " & NomeCampo(parCampo) & " deve ser preenchido com um valor numérico" & If(parAceitaZero, ".", " diferente de zero."), MsgBoxStyle.Exclamation)
            supVoltaCampo(parCampo)
            Return False
        End Function

        ''' <summary>Shows the tab parAba of parTab and puts the focus on the field.</summary>
        Public Sub supVoltaCampoComSSTab(parTab As Object, parCampo As Object, Optional parAba As Integer = -1)
            MostraAba(parTab, parAba)
            supVoltaCampo(parCampo)
        End Sub

        ''' <summary>
        ''' Clears the screen as its Limpa button does: raises the Limpa of the form's button bar,
        ''' whose handler (sbbButtonBar_Limpa of the controller) clears the fields and state.
        ''' </summary>
        Public Sub supLimpaForm(parForm As Object)
            Dim locForm As Form = TryCast(parForm, Form)
            If locForm Is Nothing AndAlso glbTelaWeb IsNot Nothing Then glbTelaWeb.LimpaForm() : Exit Sub
            If locForm Is Nothing Then locForm = Form.ActiveForm
            If locForm Is Nothing Then Exit Sub
            For Each locBarra As Control In Controles(locForm)
                If TypeOf locBarra Is SUControls.SUButtonBar Then
                    DirectCast(locBarra, SUControls.SUButtonBar).ExecutaEvento("Limpa")
                    Exit Sub
                End If
            Next
        End Sub

        ''' <summary>Centres the form in the screen (in the main window for a child window).</summary>
        Public Sub supCentralizaForm(parForm As Object)
            Dim locForm As Form = TryCast(parForm, Form)
            If locForm Is Nothing Then Exit Sub
            Dim locArea As Rectangle
            If locForm.IsMdiChild AndAlso locForm.MdiParent IsNot Nothing Then
                locArea = New Rectangle(Point.Empty, locForm.MdiParent.ClientSize)
            Else
                locArea = Screen.FromControl(locForm).WorkingArea
            End If
            locForm.Location = New Point(locArea.Left + Math.Max(0, (locArea.Width - locForm.Width) \ 2), locArea.Top + Math.Max(0, (locArea.Height - locForm.Height) \ 2))
        End Sub

        ''' <summary>Makes the form's labels show the form's background.</summary>
        Public Sub supTornaLabelTransparente(parForm As Object)
            Dim locForm As Form = TryCast(parForm, Form)
            If locForm Is Nothing Then Exit Sub
            For Each locControle As Control In Controles(locForm)
                If TypeOf locControle Is Label Then locControle.BackColor = Color.Transparent
            Next
        End Sub

        ''' <summary>Stand-in for the button permissions of the user: every user may use every button, so nothing is switched off.</summary>
        Public Sub supAtribuiPermissaoBotoes(parForm As Object)
        End Sub

        ''' <summary>Stand-in for the permission to save on the screen: every user may.</summary>
        Public Function supPermiteGravacao(parForm As Object, Optional parMensagemSeNao As Boolean = False, Optional parVerifica As Boolean = False) As Boolean
            Return True
        End Function

        ''' <summary>Stand-in for the permission to delete on the screen: every user may.</summary>
        Public Function supPermiteExclusao(parForm As Object, Optional parMensagemSeNao As Boolean = False, Optional parVerifica As Boolean = False) As Boolean
            Return True
        End Function

        ''' <summary>Stand-in for the authorization of a menu entry (and action): every user may.</summary>
        Public Function supVerificaAutorizacao(parMenu As Object, Optional parAcao As String = "") As Boolean
            Return True
        End Function

        ''' <summary>Stand-in for reading the user's permissions on the function of a menu entry: there are none to read.</summary>
        Public Sub supLePermissoesFuncao(parMenu As Object)
        End Sub

        ''' <summary>Asks whether the record on the screen is to be deleted.</summary>
        Public Function supConfirmaExclusao() As Boolean
            Return supFMsgBox("Confirma a exclusão do registro?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, 1) = MsgBoxResult.Yes
        End Function

        ''' <summary>Opens the screen of a menu entry: runs parAbre with the wait cursor.</summary>
        Public Sub supAbreForm(parMenu As Object, parAbre As Action)
            Dim locCursor As Cursor = Cursor.Current
            Cursor.Current = Cursors.WaitCursor
            Try
                parAbre()
            Finally
                Cursor.Current = locCursor
            End Try
        End Sub

        ''' <summary>Closes the form (the active one without a form).</summary>
        Public Sub supFechaForm(Optional parForm As Object = Nothing)
            If parForm Is Nothing AndAlso glbTelaWeb IsNot Nothing Then Exit Sub ' a screen without a window: none to close
            Dim locForm As Form = If(TryCast(parForm, Form), Form.ActiveForm)
            If locForm IsNot Nothing Then locForm.Close()
        End Sub

        ''' <summary>
        ''' The next field of the last lookup's choice (glbItemSelect, fields joined by "@"): the text
        ''' before the first "@", the rest staying in glbItemSelect for the next call.
        ''' </summary>
        Public Function supRetiraRetorno() As String
            Dim locTexto As String = glfItemSelect
            Dim locArroba As Integer = locTexto.IndexOf("@"c)
            If locArroba < 0 Then
                glbItemSelect = ""
                Return locTexto
            End If
            glbItemSelect = locTexto.Substring(locArroba + 1)
            Return locTexto.Substring(0, locArroba)
        End Function

        ' ---------------------------------------------------------------- access log

        ''' <summary>Writes an entry of the access log: the menu entry used and a text.</summary>
        Public Sub supLog(parMenu As Object, parTexto As String)
            Try
                GravaLog(parMenu, parTexto)
            Catch
            End Try
        End Sub

        ''' <summary>Writes an entry of the update log (inside the caller's transaction); False when it can't.</summary>
        Public Function supLogAtualizacao(parMenu As Object, parTexto As String) As Boolean
            Try
                GravaLog(parMenu, parTexto)
                Return True
            Catch ex As Exception
                supSMsgBox("Não foi possível gravar o log de atualização." & vbCrLf & ex.Message, MsgBoxStyle.Critical)
                Return False
            End Try
        End Function

        Private Sub GravaLog(parMenu As Object, parTexto As String)
            If glbDataBaseODBC Is Nothing Then Exit Sub
            Dim locParametros As New Dictionary(Of String, Object) From {
                {"usuario", glbCdUsuario},
                {"menu", Left(If(LePropriedade(parMenu, "Name"), ""), 100)},
                {"titulo", Left(If(LePropriedade(parMenu, "Text"), ""), 200)},
                {"texto", If(parTexto, "")}}
            glbDataBaseODBC.Executa("INSERT INTO sulib_log (cdusuario, nmmenu, dsmenu, dslog, dtlog) VALUES (@usuario, @menu, @titulo, @texto, localtimestamp)", locParametros, False, Nothing, False)
        End Sub

        ' ---------------------------------------------------------------- hierarchical code masks

        ''' <summary>
        ''' The code without the mask's separators ("1.02.003" → "102003"); parNiveis gets how
        ''' many levels the code fills.
        ''' </summary>
        Public Function supTiraMascara(parCodigo As Object, Optional ByRef parNiveis As Object = Nothing) As String
            Dim locTexto As String = CStr(If(parCodigo, "")).Trim()
            Dim locNiveis As Integer = 0
            For Each locParte As String In locTexto.Split(New Char() {"."c, "-"c, "/"c})
                If locParte.Trim() <> "" Then locNiveis += 1
            Next
            parNiveis = locNiveis
            Dim locSaida As New Text.StringBuilder()
            For Each c As Char In locTexto
                If Char.IsLetterOrDigit(c) Then locSaida.Append(c)
            Next
            Return locSaida.ToString()
        End Function

        ''' <summary>A code without separators written with the mask ("102003", "9.99.999" → "1.02.003"), as far as it goes.</summary>
        Public Function supEditaMascara(parCodigo As Object, parMascara As String) As String
            Dim locCodigo As String = CStr(If(parCodigo Is DBNull.Value, "", If(parCodigo, ""))).Trim()
            Dim locSaida As New Text.StringBuilder()
            Dim i As Integer = 0
            For Each m As Char In If(parMascara, "")
                If i >= locCodigo.Length Then Exit For
                If EhSeparador(m) Then
                    locSaida.Append(m)
                Else
                    locSaida.Append(locCodigo(i)) : i += 1
                End If
            Next
            If i < locCodigo.Length Then locSaida.Append(locCodigo.Substring(i))
            Return locSaida.ToString()
        End Function

        ''' <summary>The code (without separators) of the level above: the last level's digits taken off.</summary>
        Public Function supDesceNivelMascara(parCodigo As String, parMascara As String) As String
            Dim locTamanhos As List(Of Integer) = TamanhosNiveis(parMascara)
            Dim locCodigo As String = If(parCodigo, "").Trim()
            Dim locTotal As Integer = 0
            Dim locAnterior As Integer = 0
            For Each locTamanho As Integer In locTamanhos
                If locTotal + locTamanho >= locCodigo.Length Then Exit For
                locTotal += locTamanho
                locAnterior = locTotal
            Next
            Return locCodigo.Substring(0, Math.Min(locAnterior, locCodigo.Length))
        End Function

        ''' <summary>The first parNiveis levels of a code written with its mask ("1.02.003", 2 → "1.02").</summary>
        Public Function supRetornaNNiveisMascara(parCodigo As String, parNiveis As Integer) As String
            Return String.Join(".", If(parCodigo, "").Split("."c).Take(Math.Max(0, parNiveis)))
        End Function

        ''' <summary>The code written with the mask, the rest of its last level filled with parCaracter.</summary>
        Public Function supCompletaMascara(parCodigo As String, parMascara As String, Optional parCaracter As String = "0") As String
            Dim locNiveis As Object = 0
            Dim locCodigo As String = supTiraMascara(parCodigo, locNiveis)
            Dim locTamanhos As List(Of Integer) = TamanhosNiveis(parMascara)
            Dim locTotal As Integer = 0
            For Each locTamanho As Integer In locTamanhos
                locTotal += locTamanho
                If locTotal >= locCodigo.Length Then Exit For
            Next
            If locCodigo.Length < locTotal Then locCodigo = locCodigo.PadRight(locTotal, If(String.IsNullOrEmpty(parCaracter), "0"c, parCaracter(0)))
            Return supEditaMascara(locCodigo, parMascara)
        End Function

        ''' <summary>Key typing in a masked code field: the separator is written when a level is full; other keys than digits are dropped.</summary>
        Public Sub supDigitaMascara(parCampo As Object, ByRef parKeyAscii As Short, parMascara As String)
            If parKeyAscii < 32 Then Exit Sub
            If Not Char.IsDigit(ChrW(parKeyAscii)) Then parKeyAscii = 0 : Exit Sub
            Dim locTexto As String = CStr(If(LePropriedade(parCampo, "Text"), ""))
            Dim locMascara As String = If(parMascara, "")
            If locTexto.Length < locMascara.Length AndAlso EhSeparador(locMascara(locTexto.Length)) Then
                EscrevePropriedade(parCampo, "Text", locTexto & locMascara(locTexto.Length))
                Dim locCaixa As TextBoxBase = TryCast(parCampo, TextBoxBase)
                If locCaixa IsNot Nothing Then locCaixa.SelectionStart = locCaixa.TextLength
            ElseIf locTexto.Length >= locMascara.Length AndAlso locMascara <> "" Then
                parKeyAscii = 0
            End If
        End Sub

        Private Function EhSeparador(parCaracter As Char) As Boolean
            Return parCaracter = "."c OrElse parCaracter = "-"c OrElse parCaracter = "/"c
        End Function

        Private Function TamanhosNiveis(parMascara As String) As List(Of Integer)
            Dim locTamanhos As New List(Of Integer)
            For Each locParte As String In If(parMascara, "").Split(New Char() {"."c, "-"c, "/"c})
                If locParte <> "" Then locTamanhos.Add(locParte.Length)
            Next
            Return locTamanhos
        End Function

        ' ---------------------------------------------------------------- inner

        ''' <summary>Text of the field without mask literals and blanks.</summary>
        Private Function TextoSemMascara(parCampo As Object) As String
            Dim locTexto As String = CStr(If(LePropriedade(parCampo, "Text"), ""))
            Dim locSaida As New Text.StringBuilder()
            For Each c As Char In locTexto
                If Char.IsLetterOrDigit(c) Then locSaida.Append(c)
            Next
            Return locSaida.ToString()
        End Function

        ''' <summary>How a field is named in a message: its Caption, else its name.</summary>
        Private Function NomeCampo(parCampo As Object) As String
            Dim locNome As String = CStr(If(LePropriedade(parCampo, "Caption"), ""))
            If locNome.Trim() = "" Then locNome = CStr(If(LePropriedade(parCampo, "Name"), ""))
            Return """" & locNome.Replace("&", "").Trim() & """"
        End Function

        Private Sub MostraAba(parTab As Object, parAba As Integer)
            If parTab Is Nothing OrElse parAba < 0 Then Exit Sub
            Dim locAbas As TabControl = TryCast(parTab, TabControl)
            If locAbas IsNot Nothing Then
                If parAba < locAbas.TabCount Then locAbas.SelectedIndex = parAba
            ElseIf parTab.GetType().GetProperty("Tab") IsNot Nothing Then
                EscrevePropriedade(parTab, "Tab", CShort(parAba))
            End If
        End Sub

        ''' <summary>Every control of the form, at any depth.</summary>
        Friend Iterator Function Controles(parPai As Control) As IEnumerable(Of Control)
            For Each locControle As Control In parPai.Controls
                Yield locControle
                For Each locFilho As Control In Controles(locControle)
                    Yield locFilho
                Next
            Next
        End Function

        Friend Function LePropriedade(parObjeto As Object, parNome As String) As Object
            If parObjeto Is Nothing Then Return Nothing
            Dim locPropriedade As PropertyInfo = Nothing
            Try
                locPropriedade = parObjeto.GetType().GetProperty(parNome, BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.IgnoreCase)
            Catch ex As AmbiguousMatchException
                locPropriedade = parObjeto.GetType().GetProperties().First(Function(p) String.Equals(p.Name, parNome, StringComparison.OrdinalIgnoreCase) AndAlso p.GetIndexParameters().Length = 0)
            End Try
            If locPropriedade Is Nothing OrElse locPropriedade.GetIndexParameters().Length > 0 Then Return Nothing
            Return locPropriedade.GetValue(parObjeto, Nothing)
        End Function

        Friend Sub EscrevePropriedade(parObjeto As Object, parNome As String, parValor As Object)
            If parObjeto Is Nothing Then Exit Sub
            Dim locPropriedade As PropertyInfo = parObjeto.GetType().GetProperties().FirstOrDefault(Function(p) String.Equals(p.Name, parNome, StringComparison.OrdinalIgnoreCase) AndAlso p.GetIndexParameters().Length = 0 AndAlso p.CanWrite)
            If locPropriedade IsNot Nothing Then locPropriedade.SetValue(parObjeto, Convert.ChangeType(parValor, locPropriedade.PropertyType), Nothing)
        End Sub

        ''' <summary>A file by its path written with backslashes and in any case of letters, as the code names it.</summary>
        Public Function supLocalizaArquivo(parCaminho As String) As String
            Dim locCaminho As String = supCaminhoLocal(parCaminho)
            If IO.File.Exists(locCaminho) OrElse IO.Directory.Exists(locCaminho) Then Return locCaminho
            Dim locPasta As String = IO.Path.GetDirectoryName(locCaminho)
            If String.IsNullOrEmpty(locPasta) Then locPasta = "."
            If Not IO.Directory.Exists(locPasta) Then
                Dim locAcima As String = supLocalizaArquivo(locPasta)
                If Not IO.Directory.Exists(locAcima) Then Return locCaminho
                locPasta = locAcima
            End If
            Dim locNome As String = IO.Path.GetFileName(locCaminho)
            For Each locEntrada As String In IO.Directory.GetFileSystemEntries(locPasta)
                If String.Equals(IO.Path.GetFileName(locEntrada), locNome, StringComparison.OrdinalIgnoreCase) Then Return locEntrada
            Next
            Return IO.Path.Combine(locPasta, locNome)
        End Function

        ''' <summary>A path written with backslashes, as this system writes it.</summary>
        Friend Function supCaminhoLocal(parCaminho As String) As String
            Dim locCaminho As String = If(parCaminho, "")
            If IO.Path.DirectorySeparatorChar <> "\"c Then locCaminho = locCaminho.Replace("\"c, IO.Path.DirectorySeparatorChar)
            Return locCaminho
        End Function

        ''' <summary>A value of an INI file (section and key found whatever their case); "" when missing.</summary>
        Friend Function supLeINI(parArquivo As String, parSecao As String, parChave As String) As String
            Dim locSecao As String = ""
            For Each locLinha As String In IO.File.ReadAllLines(supLocalizaArquivo(parArquivo), Text.Encoding.Default)
                Dim locTexto As String = locLinha.Trim()
                If locTexto.StartsWith("[") AndAlso locTexto.EndsWith("]") Then
                    locSecao = locTexto.Substring(1, locTexto.Length - 2).Trim()
                ElseIf String.Equals(locSecao, parSecao, StringComparison.OrdinalIgnoreCase) AndAlso locTexto.Contains("=") Then
                    Dim locIgual As Integer = locTexto.IndexOf("="c)
                    If String.Equals(locTexto.Substring(0, locIgual).Trim(), parChave, StringComparison.OrdinalIgnoreCase) Then Return locTexto.Substring(locIgual + 1).Trim()
                End If
            Next
            Return ""
        End Function

    End Module

    ''' <summary>A screen without a window (the web API's), as the library reaches it (modSULIB.glbTelaWeb).</summary>
    Public Interface ISUTelaWeb
        ''' <summary>Takes the text of a message instead of showing a box; answers the default button (parPadrao: 0 = the first).</summary>
        Function Mensagem(parMensagem As String, parEstilo As Integer, parPadrao As Integer) As MsgBoxResult
        ''' <summary>Clears the screen as its button bar's Limpa does.</summary>
        Sub LimpaForm()
    End Interface

End Namespace
