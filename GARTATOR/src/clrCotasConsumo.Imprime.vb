' Drives a screen for consumption quotas by organ and prints its report. The lookup buttons fill
' the organ and classification fields from a pick list. Form_Load prepares the month list, tab
' captions and masks, and the print routine writes either a summary or a movement history as
' fixed-width text lines. The methods share state through globals and class variables:
' glbItemSelect carries the pick-list result, and glbSQL serves both as query text and as the line
' being printed. The "Sim"/"Não" captions set by the organ lookup pick the report headings and how
' codes are resolved when printing. Printing reads locResumo and locHistorico as they stand, from
' index 1 upward.
Imports VBLibrary
Imports SULibrary
Imports SUControls
Imports [AS].Comum
Imports CM.Comum

Partial Public Class clrCotasConsumo
    Inherits SUControlador

    Public WithEvents txtdsLocalizacao As ISUMask
    ''' <summary>
    ''' mskAno supplies the year used by the organ lookup filter and the report headers. cboMes and
    ''' chkSoMes give the optional month filter, and chkSoHistorico chooses between the history and
    ''' summary reports.
    ''' </summary>
    Public WithEvents mskAno As ISUMask
    Public WithEvents cboMes As ISUComboBox
    Public WithEvents chkSoHistorico As ISUCheckBox
    Public WithEvents chkSoMes As ISUCheckBox
    Public WithEvents lblMensagem As ISULabel
    Public WithEvents txtQuantidade As ISUMask
    ''' <summary>
    ''' ExcluiLinha matches grid rows to locResumo entries by the same index, starting at 1.
    ''' </summary>
    Public WithEvents trgResumo As ISUGrid
    
    ''' <summary>
    ''' An empty glbItemSelect after the lookup means nothing was chosen, so the field is left
    ''' untouched.
    ''' </summary>
    Public Sub TxtCdClassificacao_ButtonClick()
        Try
            Call funConsultaTabela(4, "", False)
            
            If glbItemSelect <> "" Then
                TxtCdClassificacao.Text = supEditaMascara(glbItemSelect, glbMascClasse)
                ' Moves focus to the next control as if the user had tabbed out of the field.
                SendKeys("{TAB}", False)
            End If
        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try
    End Sub
    
    Public Sub txtcdLocalizacao_ButtonClick()
        On Error GoTo TrataErro

        ' Val turns the year text into a number, so an empty or non-numeric year gives a filter of
        ' dtAno = 0.
        glbParametro = mskAno.Text
        
        glbTituloConsulta = "Órgão Requisitante"
        glbNomeTabela = ""
        glbCampo = "cdLocalizacao dsLocalizacao Material Classe"
        glbNomeColunas = "[Código] [Descrição] [Material] [Classe]"
        glbTamanhoColunas = "15 30 9 9"
        ' The selection comes back as the code, an "@" and then the two Sim/Não flags, which the
        ' parsing below splits by position.
        glbRetorno = "cdLocalizacao Material Classe"

        glbSQL = "SELECT Localizacao.cdLocalizacao, Localizacao.dsLocalizacao,"

        ' The left join leaves cdMaterial and cdClasseReduzido null for organs without quota rows;
        ' in a Jet/Access expression a null comparison is not true, so IIf reports 'Não' for them.
        glbSQL = glbSQL & " IIf(cdMaterial > 0, 'Sim', 'Não') AS Material,"
        glbSQL = glbSQL & " IIf(cdClasseReduzido > 0, 'Sim', 'Não') AS Classe"
        
        glbSQL = glbSQL & " FROM Localizacao LEFT JOIN CotasConsumo"
        glbSQL = glbSQL & " ON (Localizacao.dtAno = CotasConsumo.nrAno)"
        glbSQL = glbSQL & " AND (Localizacao.cdLocalReduzido = CotasConsumo.cdLocalReduzido)"
        
        ' Both branches end the condition with dsLocalizacao followed by '@', so the rest of the
        ' statement is the same and only the year filter differs.
        If (glbInControlaOrgaoAno) Then
            glbSQL = glbSQL & " WHERE Localizacao.dtAno = " & Val(glbParametro) & " AND Localizacao.dsLocalizacao @"
        Else
            glbSQL = glbSQL & " WHERE Localizacao.dsLocalizacao @"
        End If
       
        ' The IIf expressions are repeated because a grouped query must group by every
        ' non-aggregated selected expression. Grouping collapses the quota rows into one line per
        ' organ, year and flag pair.
        glbSQL = glbSQL & " GROUP BY Localizacao.dtAno, Localizacao.cdLocalizacao, Localizacao.dsLocalizacao,"
        glbSQL = glbSQL & " IIf(cdMaterial > 0, 'Sim', 'Não'),"
        glbSQL = glbSQL & " IIf(cdClasseReduzido > 0, 'Sim', 'Não')"
        
        glbSQL = glbSQL & " ORDER BY Localizacao.cdLocalizacao"
       
        ' Platform 1 needs no connection string; any other value uses the ODBC connection.
        If (glbPlataforma = 1) Then
            glbConnect = ""
        Else
            glbConnect = glbDataBaseODBC.Connect
        End If
        
        Call supConsultaTabela2("", glbSQL, 0, Nothing)
        
        ' Cleared first so a cancelled lookup leaves both captions blank; the print code then
        ' treats blank like "Não" and takes the classification branches.
        lblControleMaterial.Caption = ""
        lblControleClasse.Caption = ""
        
        If glbItemSelect <> "" Then
            ' For a selection of "0101@Sim@Não", InStr returns 5, Left gives "0101", Mid from
            ' position 6 gives "Sim" and Right gives "Não".
            txtcdLocalizacao.Text = Left(glbItemSelect, InStr(glbItemSelect, "@") - 1)
            lblControleMaterial.Caption = Mid(glbItemSelect, InStr(glbItemSelect, "@") + 1, 3)
            lblControleClasse.Caption = Right(glbItemSelect, 3)

            If lblControleMaterial.Caption = "Sim" Then lblMensagem.Caption = "Esse Órgão controla cotas por Material"
            ' Runs after the material check, so when both flags are "Sim" the classification
            ' message is the one shown.
            If lblControleClasse.Caption = "Sim" Then lblMensagem.Caption = "Esse Órgão controla cotas por Classificação"
            If lblControleMaterial.Caption = "Não" And lblControleClasse.Caption = "Não" Then lblMensagem.Caption = "Esse Órgão ainda não controla Cotas de Consumo"
                        
            ' The mask is applied only after the raw code has been cut out of the selection.
            txtcdLocalizacao.Text = supEditaMascara(txtcdLocalizacao.Text, glbMascLocal)
            SendKeys("{TAB}", False)
        End If
        
        Exit Sub

TrataErro:
        Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        Exit Sub
        Resume
 
    End Sub
    
    ''' <summary>
    ''' Builds each report line in glbSQL and prints it with supImprimeLinha. supFinalizaRelatorio
    ''' runs even when supInicializaRelatorio returns False and nothing was printed.
    ''' </summary>
    Sub sbbButtonBar_Imprime()
    
        If supInicializaRelatorio(20, "<@" & modRotinas.glbGenericas.NomeCliente & "@><@Controle de Cotas de Consumo@>", Nothing) Then
            If chkSoHistorico.Value = 1 Then
                Call Imprime_ImprimeCabecalhoHistorico
            Else
                Call Imprime_ImprimeCabecalho
            End If
            
            If chkSoHistorico.Value = 1 Then
                ' The loop starts at 1, so an entry at index 0 is never printed.
                For locContador = 1 To UBound6(locHistorico, 1)
                    If glbRelatorioCancelado Then
                        Exit For
                    End If
        
                    ' After a page break, the history header is reprinted before the next line.
                    If glbSaltouPagina Then
                        Call Imprime_ImprimeCabecalhoHistorico
                    End If
                    
                    ' With chkSoMes unchecked every entry prints; otherwise only entries whose
                    ' nrMes equals the ItemData of the chosen month (1 to 12, set in Form_Load).
                    If chkSoMes.Value <> 1 OrElse locHistorico(locContador).nrMes = cboMes.ItemData(cboMes.ListIndex) Then
                        ' Text columns are padded or cut to a fixed width. With a width of 12,
                        ' "A1" gets 10 trailing spaces and a 15-character code keeps only its
                        ' first 12 characters. Columns are joined by two spaces.
                        If Len6(locHistorico(locContador).cdLocal) < 12 Then
                            glbSQL = locHistorico(locContador).cdLocal & String6(12 - Len6(locHistorico(locContador).cdLocal), " ")
                        Else
                            glbSQL = Mid(locHistorico(locContador).cdLocal, 1, 12)
                        End If
    
                        glbSQL = glbSQL & "  "
                        
                        If Len6(locHistorico(locContador).dsLocal) < 12 Then
                            glbSQL = glbSQL & locHistorico(locContador).dsLocal & String6(12 - Len6(locHistorico(locContador).dsLocal), " ")
                        Else
                            glbSQL = glbSQL & Mid(locHistorico(locContador).dsLocal, 1, 12)
                        End If
                        
                        glbSQL = glbSQL & "  "
                        
                        If Len6(locHistorico(locContador).cdClasse) < 12 Then
                            glbSQL = glbSQL & locHistorico(locContador).cdClasse & String6(12 - Len6(locHistorico(locContador).cdClasse), " ")
                        Else
                            glbSQL = glbSQL & Mid(locHistorico(locContador).cdClasse, 1, 12)
                        End If
    
                        glbSQL = glbSQL & "  "
                        
                        ' Month as two digits, so 3 prints as "03".
                        glbSQL = glbSQL & Format6(locHistorico(locContador).nrMes, "00", 0, 0)
                        glbSQL = glbSQL & "  "
                        
                        ' dsMaterial is passed as the code to look up, resolved against materials
                        ' or classifications according to the organ's control flag.
                        If lblControleMaterial.Caption = "Sim" Then
                            locString = locHistorico(locContador).dsMaterial & "-" & funProcuradsMaterial(locHistorico(locContador).dsMaterial)
                        Else
                            locString = locHistorico(locContador).dsMaterial & "-" & funProcuradsClassificacao(locHistorico(locContador).dsMaterial)
                        End If
    
                        If Len6(locString) < 25 Then
                            glbSQL = glbSQL & locString & String6(25 - Len6(locString), " ")
                        Else
                            glbSQL = glbSQL & Mid(locString, 1, 25)
                        End If
                        
                        glbSQL = glbSQL & "  "
                        
                        ' Type "C" prints with two decimals; other types use the material quantity
                        ' mask. A zero value prints as blank.
                        If locHistorico(locContador).tpControle = "C" Then
                            locString = If(locHistorico(locContador).vlConsumido = 0, "", Format6(locHistorico(locContador).vlConsumido, "0.00", 0, 0))
                        Else
                            locString = If(locHistorico(locContador).vlConsumido = 0, "", Format6(locHistorico(locContador).vlConsumido, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Mascara), 0, 0))
                        End If
                        
                        ' Numbers are right-aligned in 15 columns, so "12.50" gets 10 leading
                        ' spaces; longer text is cut to its first 15 characters.
                        If Len6(locString) < 15 Then
                            glbSQL = glbSQL & String6(15 - Len6(locString), " ") & locString
                        Else
                            glbSQL = glbSQL & Mid(locString, 1, 15)
                        End If
                         
                        Call supImprimeLinha(glbSQL, "")
                    End If
                Next
                
            Else
                             
                For locContador = 1 To UBound6(locResumo, 1)
                    If glbRelatorioCancelado Then
                        Exit For
                    End If
                    
                    If glbSaltouPagina Then
                        Call Imprime_ImprimeCabecalho
                    End If
                    
                    ' The summary row widths are 13, 29, 12, 40, 15 and 15 with two-space gaps,
                    ' 134 characters in all.
                    If Len6(supEditaMascara(locResumo(locContador).cdLocal, glbMascLocal)) < 13 Then
                        glbSQL = supEditaMascara(locResumo(locContador).cdLocal, glbMascLocal) & String6(13 - Len6(supEditaMascara(locResumo(locContador).cdLocal, glbMascLocal)), " ")
                    Else
                        glbSQL = Mid(supEditaMascara(locResumo(locContador).cdLocal, glbMascLocal), 1, 13)
                    End If
    
                    glbSQL = glbSQL & "  "
                    
                    If Len6(locResumo(locContador).dsLocal) < 29 Then
                        glbSQL = glbSQL & locResumo(locContador).dsLocal & String6(29 - Len6(locResumo(locContador).dsLocal), " ")
                    Else
                        glbSQL = glbSQL & Mid(locResumo(locContador).dsLocal, 1, 29)
                    End If
                    
                    glbSQL = glbSQL & "  "
                    
                    ' Under material control cdClasse holds a material code and prints unmasked;
                    ' otherwise it is formatted with the classification mask.
                    If lblControleMaterial.Caption = "Sim" Then
                        If Len6(locResumo(locContador).cdClasse) < 12 Then
                            glbSQL = glbSQL & locResumo(locContador).cdClasse & String6(12 - Len6(locResumo(locContador).cdClasse), " ")
                        Else
                            glbSQL = glbSQL & Mid(locResumo(locContador).cdClasse, 1, 12)
                        End If
                    Else
                        If Len6(supEditaMascara(locResumo(locContador).cdClasse, glbMascClasse)) < 12 Then
                            glbSQL = glbSQL & supEditaMascara(locResumo(locContador).cdClasse, glbMascClasse) & String6(12 - Len6(supEditaMascara(locResumo(locContador).cdClasse, glbMascClasse)), " ")
                        Else
                            glbSQL = glbSQL & Mid(supEditaMascara(locResumo(locContador).cdClasse, glbMascClasse), 1, 12)
                        End If
                    End If
                   
                    glbSQL = glbSQL & "  "
                    
                    If Len6(locResumo(locContador).dsClasse) < 40 Then
                        glbSQL = glbSQL & locResumo(locContador).dsClasse & String6(40 - Len6(locResumo(locContador).dsClasse), " ")
                    Else
                        glbSQL = glbSQL & Mid(locResumo(locContador).dsClasse, 1, 40)
                    End If
                    
                    glbSQL = glbSQL & "  "
                    
                    ' The planned quota and the consumed amount use the same type rule: two
                    ' decimals for "C", the quantity mask otherwise, blank for zero.
                    If locResumo(locContador).tpControle = "C" Then
                        locString = If(locResumo(locContador).vlClasse = 0, "", Format6(locResumo(locContador).vlClasse, "0.00", 0, 0))
                    Else
                        locString = If(locResumo(locContador).vlClasse = 0, "", Format6(locResumo(locContador).vlClasse, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Mascara), 0, 0))
                    End If
                    
                    If Len6(locString) < 15 Then
                        glbSQL = glbSQL & String6(15 - Len6(locString), " ") & locString
                    Else
                        glbSQL = glbSQL & Mid(locString, 1, 15)
                    End If
                    
                    glbSQL = glbSQL & "  "
                    
                    If locResumo(locContador).tpControle = "C" Then
                        locString = If(locResumo(locContador).vlConsumido = 0, "", Format6(locResumo(locContador).vlConsumido, "0.00", 0, 0))
                    Else
                        locString = If(locResumo(locContador).vlConsumido = 0, "", Format6(locResumo(locContador).vlConsumido, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Mascara), 0, 0))
                    End If
                    
                    If Len6(locString) < 15 Then
                        glbSQL = glbSQL & String6(15 - Len6(locString), " ") & locString
                    Else
                        glbSQL = glbSQL & Mid(locString, 1, 15)
                    End If
                     
                    Call supImprimeLinha(glbSQL, "")
                Next
            End If
        End If

        Call supFinalizaRelatorio(Nothing)
            
    End Sub
    
    ''' <summary>
    ''' Pads the first header line so "Controle:" starts at the same column in both branches. With a
    ''' four-digit year the first branch reaches 5+4+10+5 characters plus 22, and the second 5 plus
    ''' 41; both total 46 characters before the "Controle:" text.
    ''' </summary>
    Private Sub Imprime_ImprimeCabecalho()

        If Val(mskAno.Text) > 0 Then
            glbSQL = "Ano: " & mskAno.Text & "          Mês: " & cboMes.Text
            glbSQL = glbSQL & String6(22 - Len6(cboMes.Text), " ")
        Else
            glbSQL = "Mês: " & cboMes.Text
            glbSQL = glbSQL & String6(41 - Len6(cboMes.Text), " ")
        End If
               
        ' The heading follows the caption set by the organ lookup, so anything other than "Sim" is
        ' reported as classification control.
        If lblControleMaterial.Caption = "Sim" Then
            glbSQL = glbSQL & "Controle: Quantidade de Material"
        Else
            glbSQL = glbSQL & "Controle: Valor por Classificação"
        End If
        
        Call supImprimeLinha(glbSQL, "")
        Call supImprimeLinha("", "")
        
        If lblControleMaterial.Caption = "Sim" Then
            glbSQL = "Local                                         Material                                                   Estabelecido        Consumido"
        Else
            glbSQL = "Local                                         Classificação                                              Estabelecido        Consumido"
        End If

        Call supImprimeLinha(glbSQL, "")
        
        glbSQL = "--------------------------------------------------------------------------------------------------------------------------------------"
        Call supImprimeLinha(glbSQL, "")
        
    End Sub


    ''' <summary>
    ''' The year part appears only when the year is positive, and the month part only when chkSoMes
    ''' is checked, matching the filter used for the history rows.
    ''' </summary>
    Private Sub Imprime_ImprimeCabecalhoHistorico()

        glbSQL = "Histórico das movimentações para o Controle de Cotas"
        Call supImprimeLinha(glbSQL, "")
        
        glbSQL = "Órgão: " & txtcdLocalizacao.Text & "-" & txtdsLocalizacao.Text
        Call supImprimeLinha(glbSQL, "")
        
        If Val(mskAno.Text) > 0 Then
            glbSQL = "Ano  : " & mskAno.Text & String6(10, " ")
        Else
            glbSQL = ""
        End If
        
        If chkSoMes.Value = 1 Then
            glbSQL = glbSQL & "Mês: " & cboMes.Text & String6(10, " ")
        End If
               
        If lblControleMaterial.Caption = "Sim" Then
            glbSQL = glbSQL & "Controle: Quantidade de Material"
        Else
            glbSQL = glbSQL & "Controle: Valor por Classificação"
        End If
        
        Call supImprimeLinha(glbSQL, "")
        Call supImprimeLinha("", "")
        
        If lblControleMaterial.Caption = "Sim" Then
            glbSQL = "Movimento     Data          Usuario       Mês Material                        Quantidade"
        Else
            glbSQL = "Movimento     Data          Usuario       Mês Classificação                        Valor"
        End If

        Call supImprimeLinha(glbSQL, "")
        
        glbSQL = "----------------------------------------------------------------------------------------"
        Call supImprimeLinha(glbSQL, "")
        
    End Sub

    
    
    ''' <summary>
    ''' Flags the selected grid row for exclusion by setting tpMovimento to "E", without removing it
    ''' from locResumo. Only a row with vlClasse &gt; 0 and no movement type yet is flagged, so a
    ''' second call on the same row changes nothing. RowIndex 0 means no row is selected, and the
    ''' method returns without changes.
    ''' </summary>
    Private Sub ExcluiLinha()
        Try
            If trgResumo.RowIndex > 0 Then
                Dim locLinha As Short
                ' Indexes locResumo with every grid row number, so locResumo must hold at least as
                ' many entries as the grid has rows.
                For locLinha = 1 To trgResumo.Rows
                    If locResumo(locLinha).vlClasse > 0 Then
                        If locLinha = trgResumo.RowIndex Then
                            If locResumo(locLinha).tpMovimento = "" Then
                                locResumo(locLinha).tpMovimento = "E"
                            End If
                            
                        End If
                    End If
                Next
                
                ' Resizes the grid to the array length and redraws it so the flag shows; an empty
                ' array leaves the grid as it was.
                If UBound6(locResumo, 1) <> 0 Then
                    trgResumo.Rows = UBound6(locResumo, 1)
                    Call trgResumo.Refresh(0)
                End If
            End If
        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try

    End Sub
    Sub Form_Load()
        On Error GoTo TrataErro
        ' This later statement replaces the GoTo handler, so an error in the body continues at the
        ' next statement.
        On Error Resume Next
        
        Call subInicializaForm(Me.Form)
        
        ' Both masks must be configured; without either one the form closes immediately.
        If glbMascLocal = "" Then
            Call supSMsgBox("Máscara de Órgão Requisitante não cadastrada!", vbExclamation)
            Call supFechaForm(Me.Form)
            Exit Sub
        End If
        
        If glbMascClasse = "" Then
            Call supSMsgBox("Máscara de Classificação de Materiais não cadastrada!", vbExclamation)
            Call supFechaForm(Me.Form)
            Exit Sub
        End If
        
        ' The year field is shown only when organs are controlled per year, matching the year
        ' filter in the organ lookup.
        If (glbInControlaOrgaoAno) Then
           mskAno.Enabled = True
           mskAno.Visible = True
        Else
           mskAno.Enabled = False
           mskAno.Visible = False
        End If
        
        Call supCentralizaForm(Me.Form)
        
        ' Makes Form_Paint clear the form once, on the first paint.
        locPrimeiraVez = True
        
        ' Each ItemData is set to ListCount right after the add, so Janeiro gets 1 and Dezembro
        ' 12. The month filter in the history print relies on these numbers.
        Call cboMes.AddItem("Janeiro", -1)
        cboMes.ItemData(cboMes.NewIndex) = cboMes.ListCount
        Call cboMes.AddItem("Fevereiro", -1)
        cboMes.ItemData(cboMes.NewIndex) = cboMes.ListCount
        Call cboMes.AddItem("Março", -1)
        cboMes.ItemData(cboMes.NewIndex) = cboMes.ListCount
        Call cboMes.AddItem("Abril", -1)
        cboMes.ItemData(cboMes.NewIndex) = cboMes.ListCount
        Call cboMes.AddItem("Maio", -1)
        cboMes.ItemData(cboMes.NewIndex) = cboMes.ListCount
        Call cboMes.AddItem("Junho", -1)
        cboMes.ItemData(cboMes.NewIndex) = cboMes.ListCount
        Call cboMes.AddItem("Julho", -1)
        cboMes.ItemData(cboMes.NewIndex) = cboMes.ListCount
        Call cboMes.AddItem("Agosto", -1)
        cboMes.ItemData(cboMes.NewIndex) = cboMes.ListCount
        Call cboMes.AddItem("Setembro", -1)
        cboMes.ItemData(cboMes.NewIndex) = cboMes.ListCount
        Call cboMes.AddItem("Outubro", -1)
        cboMes.ItemData(cboMes.NewIndex) = cboMes.ListCount
        Call cboMes.AddItem("Novembro", -1)
        cboMes.ItemData(cboMes.NewIndex) = cboMes.ListCount
        Call cboMes.AddItem("Dezembro", -1)
        cboMes.ItemData(cboMes.NewIndex) = cboMes.ListCount
        
        ' ReDim gives indexes 0 to 4; the four tab captions use 1 to 4, and "&" marks each access
        ' key.
        ReDim loctabitens(4)
        
        loctabitens(1) = "&Materiais"
        loctabitens(2) = "&Classificação"
        loctabitens(3) = "&Resumo"
        loctabitens(4) = "&Histórico"
        
        txtQuantidade.Mask = glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Input)
        
        ' The organ mask is applied to the input only outside the desktop environment.
        If Not supAmbienteDesktop() Then txtcdLocalizacao.Mask = glbMascLocal

        Call sbbButtonBar_Limpa
        
        Exit Sub
TrataErro:
        Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
    End Sub
    
    Sub Form_Paint()
        Try
            ' Clearing the flag first keeps later repaints from wiping what the user has typed.
            If locPrimeiraVez Then
                locPrimeiraVez = False
            
                Call supLimpaForm(Me.Form)
            End If
        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try
    End Sub
    
    Sub Form_Unload(ByRef Cancel As Short)
        Try
            ' Closes the class-level recordset if one is open; the recordset in
            ' FunProcuraProximoCodigo is a separate local variable and is not touched here.
            If snpLocalizacao IsNot Nothing Then
                Call snpLocalizacao.Close()
            End If
        Catch ex As Exception
            Call supTrataErro(Err, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the highest cdLocalReduzido plus one, so a maximum of 41 gives 42. An empty table
    ''' gives a null MAX and returns 1, and a failed recordset or an exception returns 0.
    ''' </summary>
    Private Function FunProcuraProximoCodigo() As Integer
        Dim snpLocalizacao As DAORecordset
        
        FunProcuraProximoCodigo = 0
        
        Try
            glbSQL = "SELECT MAX(cdLocalReduzido) AS PROXIMO FROM Localizacao"
        
            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.tsrForwardOnly, glbPlataforma, snpLocalizacao) Then
                Exit Function
            End If
        
            If Not (IsNull(snpLocalizacao("Proximo"))) Then
                FunProcuraProximoCodigo = snpLocalizacao("Proximo").Value + 1
            Else
                FunProcuraProximoCodigo = 1
            End If
            
            Call snpLocalizacao.Close()
        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try
    End Function

End Class
