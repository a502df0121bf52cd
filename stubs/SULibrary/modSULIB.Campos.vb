' Stands in for SULibrary.modSULIB (continued): validation of typed values (dates, CNPJ, CPF,
' numbers), quoting for SQL text, the lookup window (supConsultaTabela2 / supConsultaTabela with
' glbTituloConsulta, glbCampo, glbNomeColunas, glbTamanhoColunas, glbRetorno; the choice comes back
' in glbItemSelect) and starting other programs and files.
Imports System.Globalization

Namespace Global.SULibrary

    Partial Public Module modSULIB

        ' ---- what the next lookup window shows (set by the caller before supConsultaTabela2)
        Public glbTituloConsulta As String = ""
        Public glbNomeTabela As String = ""
        ''' <summary>Fields shown, blank-separated; "@" before a field marks the one searched by what is typed.</summary>
        Public glbCampo As String = ""
        ''' <summary>Headings, "[Código] [Descrição] ...".</summary>
        Public glbNomeColunas As String = ""
        ''' <summary>Widths in characters, "[6] [36]" or "6 36".</summary>
        Public glbTamanhoColunas As String = ""
        ''' <summary>Fields handed back, joined by "@", in glbItemSelect.</summary>
        Public glbRetorno As String = ""
        Public glbMensagemConsulta As String = ""

        ''' <summary>Doubles the double quotes of a text that goes between double quotes in SQL.</summary>
        Public Function supDuplicaAspas(parTexto As Object) As String
            Return CStr(If(parTexto Is DBNull.Value, "", If(parTexto, ""))).Replace("""", """""")
        End Function

        ''' <summary>
        ''' False, with a message and the focus back on the field, when the field holds no valid
        ''' date; else True with the date in parData (unless parData is the field itself, which a
        ''' caller may hand as its own recipient: it keeps its control).
        ''' </summary>
        Public Function supValidaData(parCampo As Object, Optional ByRef parData As Object = Nothing) As Boolean
            Dim locTexto As String = CStr(If(LePropriedade(parCampo, "Text"), "")).Trim()
            Dim locData As Date
            If TextoSemMascara(parCampo) = "" Then
                supSMsgBox("O campo " & NomeCampo(parCampo) & " deve ser preenchido com uma data.", MsgBoxStyle.Exclamation)
                supVoltaCampo(parCampo)
                Return False
            End If
            ' A month/year field (MM/YYYY) holds the first day of its month.
            If Not Date.TryParse(locTexto, CultureInfo.GetCultureInfo("pt-BR"), DateTimeStyles.None, locData) AndAlso
               Not Date.TryParseExact(CStr(If(LePropriedade(parCampo, "FormattedText"), "")).Trim(), "MM/yyyy", CultureInfo.InvariantCulture, DateTimeStyles.None, locData) OrElse locData.Year < 1753 Then
                supSMsgBox("Data inválida no campo " & NomeCampo(parCampo) & ".", MsgBoxStyle.Exclamation)
                supVoltaCampo(parCampo)
                Return False
            End If
            If Not TypeOf parData Is Control Then parData = locData
            Return True
        End Function

        ''' <summary>True when the field holds a valid CNPJ (check digits); else False, without a message: every caller gives its own and goes back to the field.</summary>
        Public Function supValidaCGC(parCampo As Object) As Boolean
            Dim locNumero As String = TextoSemMascara(parCampo)
            If locNumero.Length = 14 AndAlso locNumero.All(Function(c) Char.IsDigit(c)) AndAlso locNumero.Distinct().Count() > 1 Then
                Dim locPrimeiro As Integer = DigitoModulo11(locNumero.Substring(0, 12), {5, 4, 3, 2, 9, 8, 7, 6, 5, 4, 3, 2})
                Dim locSegundo As Integer = DigitoModulo11(locNumero.Substring(0, 13), {6, 5, 4, 3, 2, 9, 8, 7, 6, 5, 4, 3, 2})
                If locNumero(12) = Chr(48 + locPrimeiro) AndAlso locNumero(13) = Chr(48 + locSegundo) Then Return True
            End If
            Return False
        End Function

        ''' <summary>True when the field holds a valid CPF (check digits); else False, as supValidaCGC.</summary>
        Public Function supValidaCPF(parCampo As Object) As Boolean
            Dim locNumero As String = TextoSemMascara(parCampo)
            If locNumero.Length = 11 AndAlso locNumero.All(Function(c) Char.IsDigit(c)) AndAlso locNumero.Distinct().Count() > 1 Then
                Dim locPrimeiro As Integer = DigitoModulo11(locNumero.Substring(0, 9), {10, 9, 8, 7, 6, 5, 4, 3, 2})
                Dim locSegundo As Integer = DigitoModulo11(locNumero.Substring(0, 10), {11, 10, 9, 8, 7, 6, 5, 4, 3, 2})
                If locNumero(9) = Chr(48 + locPrimeiro) AndAlso locNumero(10) = Chr(48 + locSegundo) Then Return True
            End If
            Return False
        End Function

        Private Function DigitoModulo11(parNumero As String, parPesos As Integer()) As Integer
            Dim locSoma As Integer = 0
            For i As Integer = 0 To parNumero.Length - 1
                locSoma += (AscW(parNumero(i)) - 48) * parPesos(i)
            Next
            Dim locResto As Integer = locSoma Mod 11
            Return If(locResto < 2, 0, 11 - locResto)
        End Function

        ''' <summary>Key typing in a numeric field: digits, one decimal comma, a leading minus and control keys pass.</summary>
        Public Sub supInputNumerico(parCampo As Object, ByRef parKeyAscii As Short)
            If parKeyAscii < 32 Then Exit Sub
            Dim locTecla As Char = ChrW(parKeyAscii)
            Dim locTexto As String = CStr(If(LePropriedade(parCampo, "Text"), ""))
            Dim locDecimal As String = CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator
            If Char.IsDigit(locTecla) Then Exit Sub
            If locTecla = "."c OrElse locTecla = ","c Then
                If locTexto.Contains(locDecimal) Then parKeyAscii = 0 Else parKeyAscii = AscW(locDecimal(0))
                Exit Sub
            End If
            If locTecla = "-"c AndAlso Not locTexto.Contains("-") Then Exit Sub
            parKeyAscii = 0
        End Sub

        ''' <summary>Keys of a numeric field: Delete clears it.</summary>
        Public Sub supVerificaTeclasEspeciais(parCampo As Object, ByRef parKeyCode As Short)
            If parKeyCode = Keys.Delete Then
                EscrevePropriedade(parCampo, "Text", "")
                parKeyCode = 0
            End If
        End Sub

        ''' <summary>Writes the number of the field with grouping and two decimals ("1234,5" → "1.234,50").</summary>
        Public Sub supFormataConteudo(parCampo As Object)
            Dim locValor As Decimal
            If Decimal.TryParse(CStr(If(LePropriedade(parCampo, "Text"), "")), NumberStyles.Any, CultureInfo.CurrentCulture, locValor) Then
                EscrevePropriedade(parCampo, "Text", locValor.ToString("#,##0.00", CultureInfo.CurrentCulture))
            End If
        End Sub

        ''' <summary>Takes the grouping off the number of the field, for editing ("1.234,50" → "1234,50").</summary>
        Public Sub supTiraFormatoNumerico(parCampo As Object)
            Dim locTexto As String = CStr(If(LePropriedade(parCampo, "Text"), ""))
            EscrevePropriedade(parCampo, "Text", locTexto.Replace(CultureInfo.CurrentCulture.NumberFormat.NumberGroupSeparator, ""))
        End Sub

        ''' <summary>Keys of a screen: Enter moves to the next field, as Tab.</summary>
        Public Sub supForm_KeyDown(ByRef parKeyCode As Short, ByRef parShift As Short, parForm As Object)
            Dim locForm As Form = TryCast(parForm, Form)
            If locForm Is Nothing OrElse parKeyCode <> Keys.Enter Then Exit Sub
            If TypeOf locForm.ActiveControl Is TextBoxBase AndAlso DirectCast(locForm.ActiveControl, TextBoxBase).Multiline Then Exit Sub
            locForm.SelectNextControl(locForm.ActiveControl, parShift = 0, True, True, True)
            parKeyCode = 0
        End Sub

        ''' <summary>Sets the height of the form.</summary>
        Public Sub supFormHeight(parForm As Object, parAltura As Integer)
            Dim locForm As Form = TryCast(parForm, Form)
            If locForm IsNot Nothing Then locForm.Height = parAltura
        End Sub

        ''' <summary>Closes every open window but the main one; False when one refuses to close.</summary>
        Public Function supFechaTodosForms(parExceto As String) As Boolean
            For Each locForm As Form In Application.OpenForms.Cast(Of Form)().ToList()
                If locForm.IsMdiContainer OrElse (parExceto <> "" AndAlso String.Equals(locForm.Name, parExceto, StringComparison.OrdinalIgnoreCase)) Then Continue For
                locForm.Close()
                If Not locForm.IsDisposed AndAlso locForm.Visible Then Return False
            Next
            Return True
        End Function

        ''' <summary>Whether a Windows service (SQL Server Agent ...) is running: there are no such services here.</summary>
        Public Function supConsultaServico(parServico As String) As Boolean
            Return False
        End Function

        ''' <summary>
        ''' Stands in for the reading of a password kept scrambled in another system's INI: the
        ''' INI files of this project keep it plain, so it comes back as written.
        ''' </summary>
        Public Function supDescriptografaXOR(parTexto As String, parChave As String) As String
            Return parTexto
        End Function

        ''' <summary>Starts another program of the system (CMINFORM.EXE ...) with its arguments; found whatever the case of its name.</summary>
        Public Sub supChamaModulo(parPrograma As String, parTitulo As String, Optional parArgumentos As String = "")
            If supAplicacaoAtiva(parTitulo, True) Then Exit Sub
            Dim locPrograma As String = supLocalizaArquivo(parPrograma)
            If Not IO.File.Exists(locPrograma) Then
                supSMsgBox("Programa não encontrado: " & parPrograma, MsgBoxStyle.Critical)
                Exit Sub
            End If
            Dim locInicio As New ProcessStartInfo(locPrograma, If(parArgumentos, "")) With {.UseShellExecute = False, .WorkingDirectory = IO.Path.GetDirectoryName(locPrograma)}
            If Type.GetType("Mono.Runtime") IsNot Nothing Then
                locInicio = New ProcessStartInfo("mono", """" & locPrograma & """ " & If(parArgumentos, "")) With {.UseShellExecute = False, .WorkingDirectory = IO.Path.GetDirectoryName(locPrograma)}
            End If
            ' The module gets the manager's user and main window (supParametrosValidos, supOKSenha, supAplicacaoAtiva).
            locInicio.EnvironmentVariables(glfVariavelUsuario) = CStr(glbCdUsuario)
            Dim locPrincipal As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.IsMdiContainer)
            locInicio.EnvironmentVariables(glfVariavelJanela) = Process.GetCurrentProcess().Id & "|" & If(locPrincipal Is Nothing, "", locPrincipal.Text)
            Process.Start(locInicio)
        End Sub

        ''' <summary>Runs a command line; returns the process id.</summary>
        Public Function supExecutaShell(parComando As String, Optional parEstilo As Integer = 1) As Integer
            Return Shell(parComando, CType(parEstilo, AppWinStyle), False)
        End Function

        ''' <summary>Opens a file with the program the system has for it.</summary>
        Public Sub supAbreArquivo(parForm As Object, parArquivo As String)
            Dim locArquivo As String = supLocalizaArquivo(parArquivo)
            Dim locAbridor As String = If(Environment.OSVersion.Platform = PlatformID.Unix, "xdg-open", Nothing)
            If locAbridor Is Nothing Then
                Process.Start(locArquivo)
            Else
                Process.Start(New ProcessStartInfo(locAbridor, """" & locArquivo & """") With {.UseShellExecute = False})
            End If
        End Sub

        ''' <summary>Shows the form of a controller (from supInicializaFormModal) as a modal window (parModal) titled parTitulo when one is given.</summary>
        Public Sub supAbreFormModal(parControlador As SUControlador, Optional parTitulo As String = "", Optional parModal As Boolean = True)
            Dim locForm As Form = parControlador.Form
            If Not String.IsNullOrEmpty(parTitulo) Then locForm.Text = parTitulo
            If parModal Then
                locForm.StartPosition = FormStartPosition.CenterScreen
                locForm.ShowDialog()
            Else
                locForm.Show()
            End If
        End Sub

        ' ---------------------------------------------------------------- lookup window

        ''' <summary>
        ''' The lookup window: lists the rows of parSQL (glbSQL) with the fields of glbCampo under
        ''' glbNomeColunas; what is typed filters the rows by the field marked "@" (an "@" left in
        ''' the SQL itself takes a LIKE of what is typed). The chosen row's glbRetorno fields come
        ''' back in glbItemSelect, joined by "@"; "" when cancelled.
        ''' </summary>
        Public Sub supConsultaTabela2(parTitulo As String, parSQL As String, Optional parLargura As Single = 0, Optional parDono As Object = Nothing)
            glbItemSelect = ""
            ' parLargura, or the width the caller gave frmConsultaTabela, in twips (15 a pixel); for this window only.
            Dim locLargura As Single = If(parLargura > 0, parLargura, frmConsultaTabela.Width)
            frmConsultaTabela.Width = 0
            Using locJanela As New frmSUConsulta(If(parTitulo <> "", parTitulo, glbTituloConsulta), parSQL, glbCampo, glbNomeColunas, glbTamanhoColunas, glbRetorno)
                If locLargura > 0 Then locJanela.Width = CInt(locLargura / 15)
                If locJanela.ShowDialog(TryCast(parDono, IWin32Window)) = DialogResult.OK Then glbItemSelect = locJanela.Escolha
            End Using
        End Sub

        ''' <summary>The lookup window over glbSQL (glbNomeTabela when there is no SQL).</summary>
        Public Sub supConsultaTabela(parTitulo As String, Optional parDono As Object = Nothing)
            Dim locSQL As String = If(String.IsNullOrEmpty(glbSQL), "SELECT " & String.Join(", ", glbCampo.Replace("@", "").Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)) & " FROM " & glbNomeTabela, glbSQL)
            supConsultaTabela2(parTitulo, locSQL, 0, parDono)
        End Sub

    End Module

End Namespace
