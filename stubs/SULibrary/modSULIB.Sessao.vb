' Stands in for SULibrary.modSULIB (continued): the session shared by the manager program and the
' modules it starts (CMINFORM, CMMOVTO): supChamaModulo hands the module the manager's user and
' main window through the environment; supParametrosValidos tells the module it was started so,
' supOKSenha takes that user as the module's own (the sign-in is a plain stand-in). Also closing
' of the main window and small screen helpers.
Namespace Global.SULibrary

    Partial Public Module modSULIB

        Friend Const glfVariavelUsuario As String = "SULIB_CDUSUARIO"
        Friend Const glfVariavelJanela As String = "SULIB_JANELA_PAI"

        ''' <summary>True when this module was started by the manager program (supChamaModulo).</summary>
        Public Function supParametrosValidos() As Boolean
            Return Not String.IsNullOrEmpty(Environment.GetEnvironmentVariable(glfVariavelJanela))
        End Function

        ''' <summary>The module's session takes the manager's user (signed in there).</summary>
        Public Sub supOKSenha()
            Dim locUsuario As Integer
            If Integer.TryParse(Environment.GetEnvironmentVariable(glfVariavelUsuario), locUsuario) Then glbCdUsuario = locUsuario
            glbInformouSenha = True
        End Sub

        ''' <summary>The main window is closing: closes the others; True (cancel) when one refuses.</summary>
        Public Function supMDIFormQueryUnload() As Boolean
            Return Not supFechaTodosForms("")
        End Function

        ''' <summary>Keeps the number of the error being handled for the message that follows (supRetornaErroTraduzido reads Err itself).</summary>
        Public Sub supInicializaErro(parNumero As Integer)
        End Sub

        ''' <summary>Gives the form the icon of the program's main window.</summary>
        Public Sub supAtribuiIcone(parForm As Object)
            Dim locForm As Form = TryCast(parForm, Form)
            If locForm Is Nothing Then Exit Sub
            Dim locPrincipal As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.IsMdiContainer)
            If locPrincipal IsNot Nothing AndAlso locPrincipal.Icon IsNot Nothing Then locForm.Icon = locPrincipal.Icon
        End Sub

        ''' <summary>Gives the form's panels the form's background colour.</summary>
        Public Sub supBackColorSSPanel(parForm As Object)
            Dim locForm As Form = TryCast(parForm, Form)
            If locForm Is Nothing Then Exit Sub
            For Each locControle As Control In Controles(locForm)
                If TypeOf locControle Is Panel OrElse TypeOf locControle Is GroupBox Then locControle.BackColor = locForm.BackColor
            Next
        End Sub

        ''' <summary>
        ''' The rows of a lookup query for the web client: one dictionary (column → value) per row,
        ''' the columns named as the query spells them (as SQL Server gives them; PostgreSQL folds
        ''' them to lower case), so that they match the lookup's glbCampo/glbRetorno.
        ''' </summary>
        Public Function supConsultaTabelaWeb(parSQL As String) As List(Of Dictionary(Of String, Object))
            Dim locLinhas As New List(Of Dictionary(Of String, Object))
            Dim locRecordset As VBLibrary.DAORecordset = Nothing
            If Not supConsultaSQL(parSQL, 0, Nothing, locRecordset) Then Return locLinhas
            Dim locNomes As New List(Of String)
            For i As Integer = 0 To locRecordset.Fields.Count - 1
                Dim locNoSQL As Text.RegularExpressions.Match = Text.RegularExpressions.Regex.Match(parSQL, "\b" & Text.RegularExpressions.Regex.Escape(locRecordset.Fields(i).Name) & "\b", Text.RegularExpressions.RegexOptions.IgnoreCase)
                locNomes.Add(If(locNoSQL.Success, locNoSQL.Value, locRecordset.Fields(i).Name))
            Next
            Do Until locRecordset.EOF
                Dim locLinha As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
                For i As Integer = 0 To locRecordset.Fields.Count - 1
                    Dim locValor As Object = locRecordset.Fields(i).Value
                    locLinha(locNomes(i)) = If(TypeOf locValor Is DBNull, Nothing, locValor)
                Next
                locLinhas.Add(locLinha)
                locRecordset.MoveNext()
            Loop
            Return locLinhas
        End Function

    End Module

    ''' <summary>Stands in for SULibrary.clsImpressao: shows the last report printed (its text file).</summary>
    Public Class clsImpressao
        Public Sub ApresentaVisualizacaoRelatorio()
            If glbArquivoRelatorio <> "" Then supVisualizacaoRelatorio(False, glbArquivoRelatorio)
        End Sub
    End Class

End Namespace
