' Part of CMComum, the product's shared code: the reports the programs describe as a Stimulsoft
' template (.mrt) filled with variables and data containers. There is no Stimulsoft engine here:
' the report is printed as text through SULibrary's line printing — the title, the variables
' (filters), then each container's rows under its column names, with the numeric columns totalled.
Imports SULibrary
Imports SULibrary.modSULIB
Imports SULibrary.modSUPRINT

Namespace Global.CM.Comum

    Public Class clsRelatorioStimulsoftCM

        Private ReadOnly mArquivo As String
        Private ReadOnly mModelo As String
        Private mTitulo As String = ""
        Private ReadOnly mVariaveis As New List(Of KeyValuePair(Of String, Object))
        Private ReadOnly mContainers As New List(Of KeyValuePair(Of String, clsContainer))

        ''' <summary>O relatório do modelo (arquivo .mrt; o texto do modelo quando vem embutido no programa).</summary>
        Public Sub New(ByVal parArquivoMRT As String, Optional ByVal parModelo As String = "")
            mArquivo = If(parArquivoMRT, "")
            mModelo = If(parModelo, "")
        End Sub

        ''' <summary>Dá valor a uma variável do relatório (a última atribuição vale).</summary>
        Public Sub ConfiguraVariavel(ByVal parNome As String, ByVal parValor As Object)
            mVariaveis.RemoveAll(Function(v) String.Equals(v.Key, parNome, StringComparison.OrdinalIgnoreCase))
            mVariaveis.Add(New KeyValuePair(Of String, Object)(parNome, parValor))
        End Sub

        ''' <summary>Acrescenta uma fonte de dados do relatório.</summary>
        Public Sub AdicionaContainer(ByVal parNome As String, ByVal parContainer As clsContainer)
            If parContainer Is Nothing Then Exit Sub
            mContainers.Add(New KeyValuePair(Of String, clsContainer)(parNome, parContainer))
        End Sub

        ''' <summary>O título do relatório.</summary>
        Public Sub MontaCabecalho(ByVal parTitulo As String)
            mTitulo = If(parTitulo, "")
        End Sub

        ''' <summary>Imprime o relatório e o mostra.</summary>
        Public Sub MostraRelatorio()
            Dim vlTitulo As String = If(mTitulo <> "", mTitulo, IO.Path.GetFileNameWithoutExtension(mArquivo))
            If Not supInicializaRelatorio(800, "<@" & Global.Torravo.CM.modRotinas.glbGenericas.NomeCliente & "@><@" & vlTitulo & "@>") Then Exit Sub
            For Each vlVariavel As KeyValuePair(Of String, Object) In mVariaveis
                Dim vlValor As String = If(vlVariavel.Value Is Nothing OrElse TypeOf vlVariavel.Value Is DBNull, "", CStr(vlVariavel.Value))
                If Trim(vlValor) <> "" Then supImprimeLinha(vlVariavel.Key & ": " & vlValor)
            Next
            For Each vlContainer As KeyValuePair(Of String, clsContainer) In mContainers
                ImprimeContainer(vlContainer.Key, vlContainer.Value)
            Next
            supFinalizaRelatorio()
        End Sub

        Private Sub ImprimeContainer(ByVal parNome As String, ByVal parContainer As clsContainer)
            Dim vlCampos As New List(Of String)
            Try
                Do
                    vlCampos.Add(parContainer.Fields(vlCampos.Count).Name)
                Loop
            Catch ex As Exception
            End Try
            If vlCampos.Count = 0 Then Exit Sub

            ' Largura de cada coluna: a do maior conteúdo (limitada), para caber na linha.
            Dim vlLinhas As New List(Of String())
            parContainer.SaveIndex()
            parContainer.MoveFirst()
            Do While Not parContainer.EOF
                vlLinhas.Add(vlCampos.Select(Function(c) Texto(parContainer.FieldByName(c).Value)).ToArray())
                parContainer.MoveNext()
            Loop
            parContainer.LoadIndex()
            Dim vlLarguras(vlCampos.Count - 1) As Integer
            For vlIndice As Integer = 0 To vlCampos.Count - 1
                Dim vlColuna As Integer = vlIndice
                vlLarguras(vlIndice) = Math.Min(40, Math.Max(vlCampos(vlIndice).Length, If(vlLinhas.Count = 0, 0, vlLinhas.Max(Function(l) l(vlColuna).Length))))
            Next

            supImprimeLinha("")
            supImprimeLinha(parNome)
            Dim vlCabecalho As String = MontaLinha(vlCampos.ToArray(), vlLarguras)
            supImprimeLinha(vlCabecalho)
            supImprimeLinha(New String("-"c, Math.Max(10, vlCabecalho.Length)))
            Dim vlTotais(vlCampos.Count - 1) As Decimal
            Dim vlNumericas(vlCampos.Count - 1) As Boolean
            For vlIndice As Integer = 0 To vlCampos.Count - 1
                Dim vlColuna As Integer = vlIndice
                ' Colunas de valores (não os códigos e números de documento) são somadas.
                vlNumericas(vlIndice) = vlLinhas.Any(Function(l) l(vlColuna) <> "") AndAlso vlLinhas.All(Function(l) l(vlColuna) = "" OrElse IsNumeric(l(vlColuna))) AndAlso
                                        Not (LCase(vlCampos(vlIndice)).StartsWith("cd") OrElse LCase(vlCampos(vlIndice)).StartsWith("nr") OrElse LCase(vlCampos(vlIndice)).StartsWith("ano") OrElse LCase(vlCampos(vlIndice)).StartsWith("codigo"))
            Next
            For Each vlLinha As String() In vlLinhas
                If glbSaltouPagina Then supImprimeLinha(vlCabecalho)
                supImprimeLinha(MontaLinha(vlLinha, vlLarguras))
                For vlIndice As Integer = 0 To vlCampos.Count - 1
                    If vlNumericas(vlIndice) AndAlso IsNumeric(vlLinha(vlIndice)) Then vlTotais(vlIndice) += CDec(vlLinha(vlIndice))
                Next
            Next
            If vlNumericas.Any(Function(n) n) Then
                supImprimeLinha(MontaLinha(Enumerable.Range(0, vlCampos.Count).Select(Function(i) If(vlNumericas(i), Format(vlTotais(i), "#,##0.00"), If(i = 0, "TOTAL", ""))).ToArray(), vlLarguras))
            End If
        End Sub

        Private Shared Function MontaLinha(ByVal parValores() As String, ByVal parLarguras() As Integer) As String
            Dim vlLinha As String = ""
            Dim vlColuna As Integer = 1
            For vlIndice As Integer = 0 To parValores.Length - 1
                supMontaLinha(vlLinha, parValores(vlIndice), parLarguras(vlIndice), If(IsNumeric(parValores(vlIndice)), "D", "E"), vlColuna)
                vlColuna += parLarguras(vlIndice) + 2
            Next
            Return vlLinha
        End Function

        Private Shared Function Texto(ByVal parValor As Object) As String
            If parValor Is Nothing OrElse TypeOf parValor Is DBNull Then Return ""
            If TypeOf parValor Is Date Then Return Format(CDate(parValor), "dd/MM/yyyy")
            If TypeOf parValor Is Decimal OrElse TypeOf parValor Is Double OrElse TypeOf parValor Is Single Then Return Format(CDec(parValor), "#,##0.00##")
            Return Trim(CStr(parValor))
        End Function

    End Class

End Namespace
