' Part of CMComum, the product's shared code: small helpers of the CM.Comum classes for the lookups
' (F2) and the queries written with parameters.
Imports SULibrary
Imports SULibrary.modSULIB
Imports SULibrary.modSUSQL
Imports VBLibrary

Namespace Global.CM.Comum

    Friend Module modCMConsulta

        ''' <summary>
        ''' Abre a consulta (F2) com o comando informado. Escolhida uma linha, ela fica em glbItemSelect
        ''' (como nas demais consultas) e o código (primeira coluna) é devolvido; "" quando nada foi
        ''' escolhido.
        ''' </summary>
        Friend Function funAbreConsulta(ByVal parSQL As String, ByVal parMensagemVazia As String) As String
            glbSQL = parSQL
            SULibrary.modSULIB.glbMensagemConsulta = parMensagemVazia
            [AS].Comum.modXLIB.funConsultaTabela(999, "", False)
            If String.IsNullOrEmpty(glbItemSelect) Then Return ""
            Return funPrimeiroCampo(glbItemSelect)
        End Function

        ''' <summary>A primeira coluna da linha escolhida numa consulta.</summary>
        Friend Function funPrimeiroCampo(ByVal parItem As String) As String
            Dim vlFim As Integer = parItem.IndexOfAny(New Char() {"@"c, ControlChars.Tab, "|"c, ControlChars.NullChar})
            Return Trim(If(vlFim >= 0, parItem.Substring(0, vlFim), parItem))
        End Function

        ''' <summary>O primeiro valor da consulta, ou Nothing quando ela não traz linha.</summary>
        Friend Function funValor(ByVal parSQL As String, ParamArray parValores() As Object) As Object
            Dim vlRecordset As DAORecordset = Nothing
            If Not supCreateRecordsetParametros(parSQL, vlRecordset, parValores) Then Return Nothing
            Dim vlRetorno As Object = Nothing
            If Not vlRecordset.EOF Then vlRetorno = vlRecordset(0).Value
            vlRecordset.Close()
            If TypeOf vlRetorno Is DBNull Then Return Nothing
            Return vlRetorno
        End Function

        ''' <summary>Texto de um campo (vazio quando nulo).</summary>
        Friend Function funTexto(ByVal parValor As Object) As String
            If parValor Is Nothing OrElse TypeOf parValor Is DBNull Then Return ""
            Return Trim(CStr(parValor))
        End Function

        ''' <summary>Inteiro de um campo (0 quando nulo).</summary>
        Friend Function funInteiro(ByVal parValor As Object) As Integer
            If parValor Is Nothing OrElse TypeOf parValor Is DBNull Then Return 0
            Return CInt(parValor)
        End Function

        ''' <summary>Data (dd/mm/aaaa ou ddmmaaaa) de um campo de tela; Nothing quando vazia ou inválida.</summary>
        Friend Function funData(ByVal parTexto As Object) As Object
            If parTexto Is Nothing OrElse TypeOf parTexto Is DBNull Then Return Nothing
            If TypeOf parTexto Is Date Then Return CDate(parTexto).Date
            Dim vlTexto As String = Trim(CStr(parTexto))
            Dim vlData As Date
            For Each vlFormato As String In {"dd/MM/yyyy", "ddMMyyyy", "d/M/yyyy", "yyyy-MM-dd", "dd/MM/yyyy HH:mm:ss"}
                If Date.TryParseExact(vlTexto, vlFormato, Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, vlData) Then Return vlData
            Next
            If IsDate(vlTexto) Then Return CDate(vlTexto).Date
            Return Nothing
        End Function

        ''' <summary>Data no formato das telas (dd/mm/aaaa); "" quando nula.</summary>
        Friend Function funTextoData(ByVal parValor As Object) As String
            If parValor Is Nothing OrElse TypeOf parValor Is DBNull OrElse Not IsDate(parValor) Then Return ""
            Return Format(CDate(parValor), "dd/MM/yyyy")
        End Function

    End Module

End Namespace
