' Part of CMComum, the product's shared code: Torravo.CM.modRotinas, the module the three programs
' reach as modRotinas.X (and unqualified through their root namespace Torravo.CM): the shared state
' of the running program (glbRotinas, glbGenericas, glbProtecaoTela, glbErro) and small routines
' (SendKeys, IsNull, the INI file reads and writes, supTrataErro).
Imports System.IO
Imports System.Reflection
Imports SULibrary
Imports SULibrary.modSULIB

Namespace Global.Torravo.CM

    Public Module modRotinas

        ''' <summary>Rotinas de ambiente do programa (Inicializa ...).</summary>
        Public glbRotinas As New clsRotinas

        ''' <summary>Dados genéricos do programa em execução (cliente, sistema, janela principal ...).</summary>
        Public glbGenericas As New clsGenericas

        ''' <summary>Proteção de tela do programa.</summary>
        Public glbProtecaoTela As New clsProtecaoTela

        ''' <summary>Variável de trabalho para retornos e níveis de máscara.</summary>
        Public glbErro As Integer

        ''' <summary>
        ''' Envia as teclas ao controle que tem o foco (ex.: "{TAB}" passa ao campo seguinte, "{HOME}"
        ''' leva ao início do campo). Com parEspera, só volta depois que as teclas foram processadas.
        ''' </summary>
        Public Sub SendKeys(ByVal parTeclas As String, Optional ByVal parEspera As Boolean = False)
            Try
                If parEspera Then
                    System.Windows.Forms.SendKeys.SendWait(parTeclas)
                Else
                    System.Windows.Forms.SendKeys.Send(parTeclas)
                End If
            Catch ex As Exception
                ' Sem janela ativa (ambiente sem interface) não há para onde mandar as teclas.
            End Try
        End Sub

        ''' <summary>
        ''' True quando o valor é nulo: Nothing, DBNull, ou um campo de recordset cujo Value é nulo.
        ''' </summary>
        Public Function IsNull(ByVal parValor As Object) As Boolean
            If parValor Is Nothing OrElse TypeOf parValor Is DBNull Then Return True
            If TypeOf parValor Is String OrElse parValor.GetType().IsPrimitive OrElse TypeOf parValor Is Date OrElse TypeOf parValor Is Decimal Then Return False
            Dim vlPropriedade As PropertyInfo = parValor.GetType().GetProperty("Value", BindingFlags.Public Or BindingFlags.Instance, Nothing, Nothing, Type.EmptyTypes, Nothing)
            If vlPropriedade Is Nothing Then Return False
            Dim vlValor As Object = vlPropriedade.GetValue(parValor, Nothing)
            Return vlValor Is Nothing OrElse TypeOf vlValor Is DBNull
        End Function

        ''' <summary>
        ''' Lê a chave parChave da seção parSecao do arquivo INI parArquivo para parRetorno e devolve o
        ''' número de caracteres copiados (no máximo parTamanho - 1); sem a chave, copia parPadrao.
        ''' </summary>
        Public Function GetPrivateProfileString(ByVal parSecao As String, ByVal parChave As String, ByVal parPadrao As String, ByRef parRetorno As String, ByVal parTamanho As Integer, ByVal parArquivo As String) As Integer
            Dim vlValor As String = funLeChaveIni(parSecao, parChave, parArquivo)
            If vlValor Is Nothing Then vlValor = If(parPadrao, "")
            If parTamanho <= 0 Then Return 0
            If vlValor.Length > parTamanho - 1 Then vlValor = vlValor.Substring(0, parTamanho - 1)
            ' Como na API, o texto vem no início do buffer, terminado por um caractere nulo.
            Dim vlBuffer As String = If(parRetorno, "")
            If vlBuffer.Length < parTamanho Then vlBuffer = vlBuffer.PadRight(parTamanho)
            parRetorno = vlValor & vbNullChar & vlBuffer.Substring(vlValor.Length + 1)
            Return vlValor.Length
        End Function

        ''' <summary>
        ''' Grava parValor na chave parChave da seção parSecao do arquivo INI parArquivo (cria o arquivo
        ''' e a seção se faltarem). Devolve diferente de zero quando gravou.
        ''' </summary>
        Public Function WritePrivateProfileString(ByVal parSecao As String, ByVal parChave As String, ByVal parValor As String, ByVal parArquivo As String) As Integer
            Try
                parArquivo = supLocalizaArquivo(parArquivo)
                Dim vlLinhas As New List(Of String)
                If File.Exists(parArquivo) Then vlLinhas.AddRange(File.ReadAllLines(parArquivo, System.Text.Encoding.Default))
                Dim vlInicio As Integer = -1
                Dim vlFim As Integer = vlLinhas.Count
                For i As Integer = 0 To vlLinhas.Count - 1
                    Dim vlLinha As String = vlLinhas(i).Trim()
                    If vlLinha.StartsWith("[") AndAlso vlLinha.EndsWith("]") Then
                        If vlInicio >= 0 Then vlFim = i : Exit For
                        If String.Equals(vlLinha.Substring(1, vlLinha.Length - 2).Trim(), parSecao, StringComparison.OrdinalIgnoreCase) Then vlInicio = i
                    End If
                Next
                If vlInicio < 0 Then
                    vlLinhas.Add("[" & parSecao & "]")
                    vlLinhas.Add(parChave & "=" & parValor)
                Else
                    Dim vlAchou As Boolean = False
                    For i As Integer = vlInicio + 1 To vlFim - 1
                        Dim vlPos As Integer = vlLinhas(i).IndexOf("="c)
                        If vlPos > 0 AndAlso String.Equals(vlLinhas(i).Substring(0, vlPos).Trim(), parChave, StringComparison.OrdinalIgnoreCase) Then
                            vlLinhas(i) = parChave & "=" & parValor
                            vlAchou = True
                            Exit For
                        End If
                    Next
                    If Not vlAchou Then vlLinhas.Insert(vlFim, parChave & "=" & parValor)
                End If
                File.WriteAllLines(parArquivo, vlLinhas, System.Text.Encoding.Default)
                Return 1
            Catch ex As Exception
                Return 0
            End Try
        End Function

        ''' <summary>
        ''' Lê a chave parChave da seção parSecao do WIN.INI (na pasta do programa; não há outro aqui)
        ''' para parRetorno, como GetPrivateProfileString; sem o arquivo ou a chave, copia parPadrao.
        ''' </summary>
        Public Function GetProfileString(ByVal parSecao As String, ByVal parChave As String, ByVal parPadrao As String, ByRef parRetorno As String, ByVal parTamanho As Integer) As Integer
            Return GetPrivateProfileString(parSecao, parChave, parPadrao, parRetorno, parTamanho, Path.Combine(SULibrary.modSULIB.supCaminhoAplicacao(), "WIN.INI"))
        End Function

        ''' <summary>Valor da chave no arquivo INI (Nothing quando o arquivo, a seção ou a chave falta).</summary>
        Private Function funLeChaveIni(ByVal parSecao As String, ByVal parChave As String, ByVal parArquivo As String) As String
            Try
                parArquivo = supLocalizaArquivo(parArquivo)
                If Not File.Exists(parArquivo) Then Return Nothing
                Dim vlNaSecao As Boolean = False
                For Each vlLinhaOriginal As String In File.ReadAllLines(parArquivo, System.Text.Encoding.Default)
                    Dim vlLinha As String = vlLinhaOriginal.Trim()
                    If vlLinha.StartsWith("[") AndAlso vlLinha.EndsWith("]") Then
                        vlNaSecao = String.Equals(vlLinha.Substring(1, vlLinha.Length - 2).Trim(), parSecao, StringComparison.OrdinalIgnoreCase)
                    ElseIf vlNaSecao Then
                        Dim vlPos As Integer = vlLinha.IndexOf("="c)
                        If vlPos > 0 AndAlso String.Equals(vlLinha.Substring(0, vlPos).Trim(), parChave, StringComparison.OrdinalIgnoreCase) Then
                            Return vlLinha.Substring(vlPos + 1).Trim()
                        End If
                    End If
                Next
            Catch ex As Exception
            End Try
            Return Nothing
        End Function

        ''' <summary>Mostra ao usuário o erro ocorrido (traduzido), sobre o formulário informado.</summary>
        Public Sub supTrataErro(ByVal parErro As ErrObject, ByVal parForm As Object)
            SULibrary.modSULIB.supTrataErro(parErro, parForm)
        End Sub

    End Module

End Namespace
