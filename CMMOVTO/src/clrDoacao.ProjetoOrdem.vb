' Handles the lookup buttons and field-exit checks for project, material, invoice number and order
' number on a donation entry form. Each lookup button runs a numbered table query, sometimes after
' putting its SQL in the shared glbSQL. It reads the user's pick from the shared glbItemSelect,
' writes it into the field and sends TAB to move focus on. The exit handlers check the project
' code against its description, or load the invoice row for an order number, fill the related
' fields and lock them. Any error is shown in a message box and is not rethrown.
Imports System.Text
Imports [AS].Comum
Imports [AS].Comum.modXLIB
Imports SUControls
Imports SULibrary
Imports SULibrary.modSULIB

Partial Public Class clrDoacao
	Inherits SUControlador

#Region "Objetos Públicos"

#End Region

#Region "Métodos Públicos"
	Public Sub mskCdMaterial_ButtonClick()
	    Try
	        ' glbItemSelect is a shared value filled by the lookup; an empty string means the user
	        ' chose nothing.
	        Call sugConsultaTabelaPaginada(Form, 58, True)

	        If glbItemSelect <> "" Then
	          'Atribue o Valor à coluna do componente
	          mskcdMaterial.Text = glbItemSelect
	          ' Sending TAB moves focus to the next control, as if the user had tabbed out of the
	          ' field.
	          SendKeys("{TAB}", False)
	        End If
	    Catch
	        Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
	    End Try
	End Sub

	Public Sub mskcdProjeto_ButtonClick()
	    Try
		    Call funConsultaTabela(19, "", False)

		    If glbItemSelect <> "" Then
                'Atribue o Valor à coluna do componente
                mskcdProjeto.Text = glbItemSelect
                SendKeys("{TAB}", False)
		    End If
	    Catch
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
	    End Try
	End Sub

	''' <summary>
	''' Returns True only when the project field holds a number whose description lookup is not
	''' blank. An unfilled field returns False at once.
	''' </summary>
	Private Function ValidaCdProjeto() As Boolean
	Const cProcName As String = "mskcdProjeto_Leave"

	Dim sMens As String

		ValidaCdProjeto = False

		Try
		    If Not supNumericoPreenchido(mskcdProjeto, True) Then
		        Exit Function
		    End If

		    ' The caption is set before the check, so an unknown project leaves it blank. CInt
		    ' fails for values outside Int32, and the Catch below reports that.
		    lbldsProjeto.Caption = funProcuraDsProjeto(CInt(mskcdProjeto.Text))

            If String.IsNullOrWhiteSpace(lbldsProjeto.Caption) Then

	            sMens = "Projeto não cadastrado."
	            Call supSMsgBox(sMens, vbExclamation + vbOKOnly)

	            ' Focus goes back to the project field so the user has to correct the code.
	            Call supVoltaCampo(mskcdProjeto)

                Exit Function

            End If

		    ValidaCdProjeto = True
		Catch
		    Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
		End Try

	End Function

	Public Sub mskcdProjeto_Leave()
	Const cProcName As String = "mskcdProjeto_Leave"

		Try
		    If Not supValidaCampo(mskcdProjeto) Then
		        Exit Sub
		    End If

            If Not ValidaCdProjeto() Then
                Exit Sub
            End If

            ' Only after the project is valid is txtrecebefoco, typed as SUMask, made a tab stop.
            Call subFazSeForTipo(Of SUMask)(txtrecebefoco, Sub(x)
                                                                x.TabStop = True
                                                             End Sub)
		Catch
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
		End Try

	End Sub

	Public Sub msknrNota_ButtonClick()
	    Try
	        ' The query is left in the shared glbSQL before funConsultaTabela runs. Val gives 0
	        ' for empty text, so a blank warehouse or supplier filters on code 0. For example,
	        ' Val("12a") is 12.
	        glbSQL = "SELECT nrNota, nrSerie, dtEmissao, nmFantasia FROM NotaFiscal, Fornecedor"
	        glbSQL = glbSQL & " WHERE NotaFiscal.cdFornecedor = Fornecedor.cdFornecedor "
	        glbSQL = glbSQL & " AND inDoacao = True"
	        glbSQL = glbSQL & " AND cdAlmoxarifado = " & CStr(Val(mskcdAlmoxarifado.Text))
	        glbSQL = glbSQL & " AND NotaFiscal.cdFornecedor =  " & CStr(Val(mskcdFornecedor.Text))
	        If msknrNota.Text <> "" Then
	            ' Apostrophes are doubled, so a note number such as 1'2 stays inside the SQL
	            ' literal.
	            glbSQL = glbSQL & " AND NotaFiscal.nrNota = '" & Replace(msknrNota.Text, "'", "''") & "'"
	        End If
	        glbSQL = glbSQL & " ORDER BY nrNota, nrSerie "

	        Call funConsultaTabela(26, "", False)
	        Call supVoltaCampo(msknrNota)

	        If glbItemSelect <> "" Then
	            msknrNota.Text = supRetiraRetorno()
	            ' Resetting glbItemSelect keeps a later check from seeing this selection again.
	            glbItemSelect = VBLibrary.VB6VariantMethods.Null6
	            SendKeys("{TAB}", False)
	        End If
	    Catch
	        Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
	    End Try
	End Sub

	Public Sub mskNrOrdem_ButtonClick()
	    Try
	        glbSQL = "SELECT YEAR(N.dtMovimento) as Ano, N.nrOrdemNota, N.nrNota, N.nrSerie, F.nmFornecedor,"
	        glbSQL = glbSQL & " N.dtMovimento"
	        glbSQL = glbSQL & " FROM NOTAFISCAL AS N, FORNECEDOR as F"
	        glbSQL = glbSQL & " WHERE N.cdFornecedor = F.cdFornecedor"
	        glbSQL = glbSQL & " AND N.cdAlmoxarifado = " & CStr(Val(mskcdAlmoxarifado.Text))
	        glbSQL = glbSQL & " AND N.inDoacao = -1"
	        glbSQL = glbSQL & " AND N.nrOrdemNota <> 0"
	        glbSQL = glbSQL & " AND F.nmFornecedor @"
	        glbSQL = glbSQL & " ORDER BY F.nmFornecedor"

	        Call funConsultaTabela(75, "", False)

	        If glbItemSelect <> "" Then
	            ' Successive supRetiraRetorno calls give the order number first, then the movement
	            ' date.
	            mskNrOrdem.Text = supRetiraRetorno()
	            mskdtMovimento.Text = supRetiraRetorno()
	            glbItemSelect = VBLibrary.VB6VariantMethods.Null6
	            SendKeys("{TAB}", False)
	        End If
	    Catch
	        Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
	    End Try
	End Sub

	''' <summary>
	''' An empty order field returns True without opening parRecordSet, which stays as passed. When
	''' parSaidaCampo is True and a row exists, the recordset stays open and the caller must close
	''' it.
	''' </summary>
	Private Function ValidaNrOrdem(ByVal parSaidaCampo As Boolean, ByRef parRecordSet As VBLibrary.DAORecordset) As Boolean
	Const cProcName As String = "ValidaNrOrdem"

	Dim sMens As String
	Dim sSQL As New StringBuilder

		ValidaNrOrdem = False

		Try
		    If Not String.IsNullOrWhiteSpace(mskNrOrdem.Text) Then

			    sSQL.Clear()

			    sSQL.AppendLine("SELECT *")
			    sSQL.AppendLine("  FROM NOTAFISCAL")
			    sSQL.AppendLine(" WHERE cdAlmoxarifado = {0}", CStr(Val(mskcdAlmoxarifado.Text)))
			    sSQL.AppendLine("   AND NRORDEMNOTA = {0}", CStr(Val(mskNrOrdem.Text)))
			    ' Order numbers are matched only within the year of mskdtMovimento, so the date
			    ' must be filled first.
			    sSQL.AppendLine("   AND YEAR(dtMovimento) = YEAR({0})", supRetornaDataSQL(mskdtMovimento.Text))
			    sSQL.AppendLine("   AND inDoacao = -1")

			    If Not supCreateRecordset(sSQL.ToString, 0, glbDatabase, _
			                       glbDataBaseODBC, eAbreTabela, glbPlataforma, parRecordSet) Then

			        ValidaNrOrdem = False
			        Exit Function
			    End If

			    Try

				    ' With no matching row, the user is told, the recordset is closed and focus
				    ' returns to the order field.
				    If parRecordSet.EOF Then
					    sMens = "Número de Ordem inexistente."
					    Call supSMsgBox(sMens, vbExclamation + vbOKOnly)
					    parRecordSet.Close()

					    Call supVoltaCampo(mskNrOrdem)

					    Exit Function

				    End If

			    Finally
				    If Not parSaidaCampo Then
					    parRecordSet.Close()
				    End If
			    End Try

		    End If

		    ValidaNrOrdem = True

		Catch

		    Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

		End Try

	End Function

	Public Sub mskNrOrdem_Leave()
	Const cProcName As String = "mskNrOrdem_Leave"

	Dim oRecordSet As VBLibrary.DAORecordset = Nothing

		Try
		    If Not supValidaCampo(mskNrOrdem) Then
		        Exit Sub
		    End If

		    ' Val gives 0 for blank or zero input. The order field is then disabled and cleared,
		    ' and focus moves to the date.
		    If Val(mskNrOrdem.Text) = 0 Then

			    mskNrOrdem.Enabled = False

			    mskNrOrdem.Clear()
			    Call supVoltaCampo(mskdtMovimento)

		    Else
			    ' Passing True keeps the found row open so its columns can be copied below.
			    If Not ValidaNrOrdem(True, oRecordSet) Then
			        Exit Sub
			    End If

			    If Not oRecordSet.EOF Then
				    mskcdFornecedor.Text = CStr(oRecordSet("cdFornecedor").Value)
				    mskcdFornecedor.Description = funProcuraNmFornecedor(CInt(mskcdFornecedor.Text))
				    msknrNota.Text = CStr(oRecordSet("nrnota").Value)
				    txtnrSerie.Text = CStr(oRecordSet("nrSerie").Value)

				    ' The CFOP is copied only when glbcdUF equals 23.
				    If glbcdUF = 23 Then
					    mskcdCFOP.Text = CStr(oRecordSet("cdCFOP").Value)
				    End If

				    ' Locking these fields keeps the supplier, note and order consistent with the
				    ' loaded row.
				    mskcdFornecedor.Enabled = False
				    msknrNota.Enabled = False
				    mskNrOrdem.Enabled = False

				    Call supVoltaCampo(txtnrSerie)
				    SendKeys("{TAB}", False)

			    End If

			    ' Closes the recordset that ValidaNrOrdem left open.
			    Call oRecordSet.Close()

		    End If

		Catch

            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

		End Try

	End Sub
#End Region

End Class
