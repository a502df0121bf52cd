' Drives a supplier lookup screen that loads one supplier by its numeric code and shows its
' registration data, contacts, address, categories and materials. The code is entered directly or
' picked from a search list. Leaving the code field runs mskcdFornecedor_Leave, which locks the
' field and calls sbbButtonBar_Consulta. That method fills the labels and both grids through
' successive queries built in the shared glbSQL string. The tab strip shows one of three panels at
' a time, and sbbButtonBar_Limpa resets everything for a new lookup.
Imports SULibrary
Imports SUControls
Imports VBLibrary
Imports SULibrary.modSULIB
Imports SULibrary.modSUSQL
Imports [AS].Comum.modXLIB
Imports CM.Comum.modCMLIB
Imports [AS].Comum.modPROCURA

Public Class clrConsultaFornecedor
    Inherits SUControlador

    ''' <summary>
    ''' Supplier code entry; each query converts its text with CLng, so text that cannot convert
    ''' throws and ends in the method's Catch block.
    ''' </summary>
    Public WithEvents mskcdFornecedor As ISUMask
    Public WithEvents lblnrTelefone As ISULabel
    Public WithEvents picConsulta As ISUSSTab
    Public WithEvents picDadosCadastrais As ISUPictureBox
    Public WithEvents PicCategoria As ISUPictureBox
    Public WithEvents PicMaterial As ISUPictureBox
    Public WithEvents sbbButtonBar As ISUButtonBar
    Public WithEvents lblnmFornecedor As ISULabel
    Public WithEvents lblnmFantasia As ISULabel
    Public WithEvents lblDescDocumento As ISULabel
    Public WithEvents lblCGCCPF As ISULabel
    Public WithEvents lblnrInscricaoEstadual As ISULabel
    Public WithEvents lblnrInscricaoMunicipal As ISULabel
    Public WithEvents lblnmContato As ISULabel
    Public WithEvents lblnrFaxTelex As ISULabel
    Public WithEvents lbldsEnderecoInternet As ISULabel
    Public WithEvents lblnmPais As ISULabel
    Public WithEvents lblsgUF As ISULabel
    Public WithEvents lbldsMunicipio As ISULabel
    Public WithEvents lbldsEndereco As ISULabel
    Public WithEvents lbldsComplemento As ISULabel
    Public WithEvents lblcdCEP As ISULabel
    Public WithEvents lbldsBairro As ISULabel

    ''' <summary>
    ''' Both grids are filled from query text by funDataGridRefresh; trgMaterial's recordset is also
    ''' read on double-click to open the selected material.
    ''' </summary>
    Public WithEvents trgCategoria As ISUGrid
    Public WithEvents trgMaterial As ISUGrid

    ''' <summary>
    ''' Tab captions are stored at indexes 1 to 3 by Form_Load.
    ''' </summary>
    Private locTabItens() As String
    ''' <summary>
    ''' Lets Form_Paint clear the form on the first paint only.
    ''' </summary>
    Private locPrimeiraVez As Boolean = True

    Sub New(ByVal parForm As ISUForm)
        MyBase.New(parForm)
    End Sub

    Public Sub lblnrTelefone_Click()

    End Sub

    ''' <summary>
    ''' Shows exactly one panel for tab index 0, 1 or 2; any other index leaves visibility as it
    ''' was.
    ''' </summary>
    Public Sub picConsulta_Click()

        Try

            Select Case picConsulta.Tab
                Case 0
                    picDadosCadastrais.Visible = True
                    PicCategoria.Visible = False
                    PicMaterial.Visible = False
                Case 1
                    picDadosCadastrais.Visible = False
                    PicCategoria.Visible = True
                    PicMaterial.Visible = False
                Case 2
                    picDadosCadastrais.Visible = False
                    PicCategoria.Visible = False
                    PicMaterial.Visible = True
            End Select

        Catch Ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err(), True), vbCritical)
        End Try
    End Sub
    Public Sub picDadosCadastrais_Click()

    End Sub

    ''' <summary>
    ''' Runs up to five queries in sequence: supplier, contacts, address, categories and materials.
    ''' The supplier recordset stays open until the end because its cdFornecedor feeds the contact
    ''' and address queries. The recordsets are forward-only, so each is read in a single pass.
    ''' </summary>
    Public Sub sbbButtonBar_Consulta()

        Dim locraFornecedor As DAORecordset
        Dim locraContatosFornecedor As DAORecordset
        Dim locraEnderecoFornecedor As DAORecordset
        Dim locCdTipoLogradouro As String = ""

        Try

            ' An empty code exits quietly, before the hourglass is set.
            If Not supCampoPreenchido(mskcdFornecedor) Then
                Exit Sub
            End If

            VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbHourglass

            ' For example, the text "123" yields "SELECT * FROM Fornecedor WHERE cdFornecedor =
            ' 123".
            glbSQL = "SELECT * FROM Fornecedor WHERE cdFornecedor = " & CLng(mskcdFornecedor.Text)

            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.supTipoForwardNaoAtualizavel, glbPlataforma, locraFornecedor) Then
                VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
                Exit Sub
            End If

            ' An unknown code shows a message, then sbbButtonBar_Limpa clears the form, re-enables
            ' the code field and returns focus to it.
            If locraFornecedor.EOF Then
                supSMsgBox("Fornecedor não cadastrado!", vbExclamation)
                VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
                locraFornecedor.Close()
                Call sbbButtonBar_Limpa()
                Exit Sub
            End If

            lblnmFornecedor.Caption = locraFornecedor("nmFornecedor").Value
            lblnmFantasia.Caption = locraFornecedor("nmFantasia").Value
            lblDescDocumento.Caption = "CNPJ/CPF:"

            ' 1 formats an 11-digit CPF (1234567890 gives "012.345.678-90"). 2 formats a 14-digit
            ' CNPJ. Any other value shows the foreign document number and relabels the caption.
            Select Case locraFornecedor("inPESSOAFISICAJURIDICA").Value
                Case 1
                    lblCGCCPF.Caption = VB6Methods.Format6(locraFornecedor("NRCGCCPF").Value, "000\.000\.000\-00", 0, 0)
                Case 2
                    lblCGCCPF.Caption = VB6Methods.Format6(locraFornecedor("NRCGCCPF").Value, "00\.000\.000/0000-00", 0, 0)
                Case Else
                    lblDescDocumento.Caption = "Núm. Documento:"
                    lblCGCCPF.Caption = locraFornecedor("nrDocumentoEstrangeiro").Value
            End Select

            lblnrInscricaoEstadual.Caption = locraFornecedor("nrInscricaoEstadual").Value
            lblnrInscricaoMunicipal.Caption = locraFornecedor("nrInscricaoMunicipal").Value

            ' Joins the supplier's contacts with their contact type, so each row carries the type
            ' code and its inPadrao flag.
            glbSQL = "SELECT ContatosFornecedor.dsNumDescContato, ContatosFornecedor.nmPessoaContato, " & _
                     "TipoContato.inPadrao, TipoContato.cdTipoContato"
            glbSQL = glbSQL & " FROM ContatosFornecedor, FORNECEDOR, TipoContato"
            glbSQL = glbSQL & " WHERE FORNECEDOR.CDFORNECEDOR = ContatosFornecedor.CDFORNECEDOR"
            glbSQL = glbSQL & " AND ContatosFornecedor.CDTIPOCONTATO = TIPOCONTATO.CDTIPOCONTATO"
            glbSQL = glbSQL & " AND FORNECEDOR.CDFORNECEDOR = " & locraFornecedor("cdFornecedor").Value

            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.supTipoForwardNaoAtualizavel, glbPlataforma, locraContatosFornecedor) Then
                locraFornecedor.Close()
                Exit Sub
            End If

            If Not locraContatosFornecedor.EOF Then

                Do While Not locraContatosFornecedor.EOF

                    ' Rows are tested in this order. Type 1 with flag "N" sets phone and contact
                    ' name, and type 2 with flag "N" sets fax. Flag "E" or "S" sets the internet
                    ' address whatever the type. A later matching row overwrites an earlier one.
                    If locraContatosFornecedor("INPADRAO").Value = "N" And locraContatosFornecedor("CDTIPOCONTATO").Value = 1 Then
                        lblnrTelefone.Caption = Trim(locraContatosFornecedor("dsNumDescContato").Value)
                        lblnmContato.Caption = Trim(locraContatosFornecedor("nmPessoaContato").Value)
                    ElseIf locraContatosFornecedor("INPADRAO").Value = "N" And locraContatosFornecedor("CDTIPOCONTATO").Value = 2 Then
                        lblnrFaxTelex.Caption = locraContatosFornecedor("dsNumDescContato").Value
                    ElseIf locraContatosFornecedor("INPADRAO").Value = "E" Or locraContatosFornecedor("INPADRAO").Value = "S" Then
                        lbldsEnderecoInternet.Caption = Trim(locraContatosFornecedor("dsNumDescContato").Value)
                    End If

                    locraContatosFornecedor.MoveNext()

                Loop

            End If

            locraContatosFornecedor.Close()

            ' Only the first address row is read.
            glbSQL = "SELECT * FROM EnderecoFornecedor WHERE cdFornecedor = " & locraFornecedor("cdFornecedor").Value

            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.supTipoForwardNaoAtualizavel, glbPlataforma, locraEnderecoFornecedor) Then
                locraFornecedor.Close()
                Exit Sub
            End If

            If Not locraEnderecoFornecedor.EOF Then

                ' A positive street code means the address is resolved through street catalogue
                ' lookups keyed by country, UF, municipality, street code and segment. Otherwise
                ' the free-text columns stored on the address row are shown.
                If locraEnderecoFornecedor("CDLOGRADOURO").Value > 0 Then
                    lblnmPais.Caption = funProcuranmPais(locraEnderecoFornecedor("cdPais").Value)
                    lblsgUF.Caption = funProcurasgUF(locraEnderecoFornecedor("cdPais").Value, locraEnderecoFornecedor("cdUF").Value, False)
                    lbldsMunicipio.Caption = funProcuraNmMunicipio(locraEnderecoFornecedor("cdPais").Value, locraEnderecoFornecedor("cdUF").Value, locraEnderecoFornecedor("cdMunicipio").Value)
                    locCdTipoLogradouro = funProcuracdTipoLogradouro(locraEnderecoFornecedor("cdPais").Value, locraEnderecoFornecedor("cdUF").Value, locraEnderecoFornecedor("cdMunicipio").Value, locraEnderecoFornecedor("CDLOGRADOURO").Value, locraEnderecoFornecedor("nrSegmento").Value)
                    ' The abbreviation and street name are joined with a space, so the Trim test
                    ' below is false only when both lookups return blank. Otherwise ", " and the
                    ' house number are appended.
                    lbldsEndereco.Caption = funProcuraNaTipoLogradouro(locCdTipoLogradouro) & " " & funProcuraNmLogradouro(locraEnderecoFornecedor("cdPais").Value, locraEnderecoFornecedor("cdUF").Value, locraEnderecoFornecedor("cdMunicipio").Value, locraEnderecoFornecedor("CDLOGRADOURO").Value)
                    If Trim(lbldsEndereco.Caption) <> "" Then
                        lbldsEndereco.Caption = lbldsEndereco.Caption & ", " & locraEnderecoFornecedor("nrImovel").Value
                    End If
                    lbldsComplemento.Caption = locraEnderecoFornecedor("dsComplementoLogradouro").Value
                    ' The looked-up postal code is masked; 1310100 becomes "01310-100".
                    lblcdCEP.Caption = VB6Methods.Format6(funProcuracdCEP(locraEnderecoFornecedor("cdPais").Value, locraEnderecoFornecedor("cdUF").Value, locraEnderecoFornecedor("cdMunicipio").Value, locraEnderecoFornecedor("CDLOGRADOURO").Value, locraEnderecoFornecedor("nrSegmento").Value), "00000-000", 0, 0)
                    ' The neighbourhood code is first resolved from the street segment, then
                    ' turned into its name.
                    lbldsBairro.Caption = funProcuraNmBairro(locraEnderecoFornecedor("cdPais").Value, locraEnderecoFornecedor("cdUF").Value, locraEnderecoFornecedor("cdMunicipio").Value, funProcuracdBairro(locraEnderecoFornecedor("cdPais").Value, locraEnderecoFornecedor("cdUF").Value, locraEnderecoFornecedor("cdMunicipio").Value, locraEnderecoFornecedor("CDLOGRADOURO").Value, locraEnderecoFornecedor("nrSegmento").Value))
                Else
                    lbldsEndereco.Caption = locraEnderecoFornecedor("dsEndereco").Value
                    If Trim(lbldsEndereco.Caption) <> "" Then
                        lbldsEndereco.Caption = lbldsEndereco.Caption & ", " & locraEnderecoFornecedor("nrImovel").Value
                    End If
                    lblsgUF.Caption = funProcurasgUF(locraEnderecoFornecedor("cdPais").Value, locraEnderecoFornecedor("cdUF").Value, False)
                    lblnmPais.Caption = funProcuranmPais(locraEnderecoFornecedor("cdPais").Value)
                    lbldsMunicipio.Caption = funProcuraNmMunicipio(locraEnderecoFornecedor("cdPais").Value, locraEnderecoFornecedor("cdUF").Value, locraEnderecoFornecedor("cdMunicipio").Value)
                    lbldsComplemento.Caption = locraEnderecoFornecedor("dsComplementoLogradouro").Value
                    ' A zero postal code is shown blank; any other value is shown unmasked.
                    lblcdCEP.Caption = If(locraEnderecoFornecedor("cdCEP").Value = 0, "", locraEnderecoFornecedor("cdCEP").Value)
                    lbldsBairro.Caption = locraEnderecoFornecedor("nmBairro").Value
                End If

            End If

            locraEnderecoFornecedor.Close()

            ' This query and the material query take the code from the field again, which holds
            ' the same number as the loaded record.
            glbSQL = "SELECT CategoriaFornecedor.cdCategoria, Categoria.dsCategoria "
            glbSQL = glbSQL & " FROM CategoriaFornecedor, Categoria "
            glbSQL = glbSQL & " WHERE CategoriaFornecedor.cdCategoria = Categoria.cdCategoria "
            glbSQL = glbSQL & " AND CategoriaFornecedor.cdFornecedor = " & CLng(mskcdFornecedor.Text)

            If Not funDataGridRefresh(glbSQL, glbDataBaseODBC, trgCategoria) Then
            End If

            glbSQL = "SELECT MaterialFornecedor.cdMaterial, Produto.daMaterial "
            glbSQL = glbSQL & " FROM MaterialFornecedor, Produto"
            glbSQL = glbSQL & " WHERE MaterialFornecedor.cdMaterial = Produto.cdMaterial"
            glbSQL = glbSQL & " AND MaterialFornecedor.cdFornecedor = " & CLng(mskcdFornecedor.Text)

            If Not funDataGridRefresh(glbSQL, glbDataBaseODBC, trgMaterial) Then
            End If

            ' Disabling Consulta after a load prevents a repeat query until subInicializaCampos
            ' re-enables it.
            Me.sbbButtonBar.Buttons.Item("Consulta").Enabled = False

            locraFornecedor.Close()

            VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault

        Catch Ex As Exception
            ' Only the supplier recordset is closed here. Errors from Close are swallowed so the
            ' translated error message is still shown.
            If locraFornecedor IsNot Nothing Then
                Try
                    locraFornecedor.Close()
                Catch
                End Try
            End If
            supSMsgBox(supRetornaErroTraduzido(Err(), True), vbCritical)
        End Try
    End Sub
    ''' <summary>
    ''' funConsultaTabela returns the chosen code in the global glbItemSelect, which is reset after
    ''' use. The sent TAB moves focus off the field, so mskcdFornecedor_Leave validates it and runs
    ''' the query.
    ''' </summary>
    Public Sub mskcdFornecedor_ButtonClick()

        Try

            Call funConsultaTabela(1, "", False)

            If glbItemSelect <> "" Then
                mskcdFornecedor.Text = glbItemSelect
                glbItemSelect = VB6VariantMethods.Null6
                modRotinas.SendKeys("{TAB}", False)
            End If

        Catch Ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err(), True), vbCritical)
        End Try
    End Sub
    ''' <summary>
    ''' Empties all fields and grids, selects the first tab and puts focus back on the code field.
    ''' </summary>
    Public Sub sbbButtonBar_Limpa()

        Try

            Call subInicializaCampos()

            picConsulta.Tab = 0
            Call supVoltaCampo(mskcdFornecedor)

        Catch Ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err(), True), vbCritical)
        End Try
    End Sub
    ''' <summary>
    ''' Applies button permissions, centres and clears the form, stores the tab captions and starts
    ''' on the data panel.
    ''' </summary>
    Public Sub Form_Load()

        Try
            supAtribuiPermissaoBotoes(Form)
            supCentralizaForm(Form)
            supLimpaForm(Form)

            ReDim locTabItens(0 To 3)

            locTabItens(1) = "&Dados cadastrais"
            locTabItens(2) = "&Categoria"
            locTabItens(3) = "&Material"

            picConsulta.Tab = 0
            picDadosCadastrais.Visible = True
            PicCategoria.Visible = False
            PicMaterial.Visible = False

        Catch Ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err(), True), vbCritical)
        End Try
    End Sub
    ''' <summary>
    ''' The flag is cleared first, so later repaints do not wipe loaded data.
    ''' </summary>
    Public Sub Form_Paint()

        Try

            If locPrimeiraVez Then
                locPrimeiraVez = False
                supLimpaForm(Form)
            End If

        Catch Ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err(), True), vbCritical)
        End Try
    End Sub
    ''' <summary>
    ''' Validation runs before the emptiness check, and either failure leaves the field editable
    ''' without querying.
    ''' </summary>
    Public Sub mskcdFornecedor_Leave()

        Try

            If Not supValidaCampo(mskcdFornecedor) Then
                Exit Sub
            End If

            If Not supCampoPreenchido(mskcdFornecedor) Then
                Exit Sub
            End If

            ' The field is locked before the query and stays locked after a successful load, until
            ' Limpa.
            mskcdFornecedor.Enabled = False
            Me.sbbButtonBar.Buttons.Item("Consulta").Enabled = True

            Call sbbButtonBar_Consulta()

        Catch Ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err(), True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Errors are handled with On Error rather than Try, and any failure shows the translated
    ''' message and stops the reset midway.
    ''' </summary>
    Private Sub subInicializaCampos()

        On Error GoTo TrataErro

        mskcdFornecedor.Clear()
        lblnmFornecedor.Caption = ""
        lblnmFantasia.Caption = ""
        lblCGCCPF.Caption = ""
        lblnrInscricaoEstadual.Caption = ""
        lblnrInscricaoMunicipal.Caption = ""
        lblnrTelefone.Caption = ""
        lblnrFaxTelex.Caption = ""
        lbldsEnderecoInternet.Caption = ""
        lblnmContato.Caption = ""
        lbldsEndereco.Caption = ""
        lbldsComplemento.Caption = ""
        lbldsBairro.Caption = ""
        lblcdCEP.Caption = ""
        lbldsMunicipio.Caption = ""
        lblsgUF.Caption = ""
        lblnmPais.Caption = ""
        ' Restores the default caption, because Consulta switches it to "Núm. Documento:" for
        ' foreign suppliers.
        lblDescDocumento.Caption = "CNPJ/CPF:"
        ' Re-enables Consulta and the code field, undoing the locks set by mskcdFornecedor_Leave
        ' and sbbButtonBar_Consulta.
        Me.sbbButtonBar.Buttons.Item("Consulta").Enabled = True
        mskcdFornecedor.Enabled = True

        ' Each grid's row index is reset to 0 before it is cleared and refreshed.
        trgMaterial.RowIndex = 0
        trgMaterial.Clear()
        trgMaterial.Refresh(0)

        trgCategoria.RowIndex = 0
        trgCategoria.Clear()
        trgCategoria.Refresh(0)

        Exit Sub

TrataErro:

        supSMsgBox(supRetornaErroTraduzido(Err(), True), vbCritical)
        Exit Sub

        Resume

    End Sub

    ''' <summary>
    ''' Opens the material window for the grid's current row; the EOF check skips an empty grid or a
    ''' position past the last row.
    ''' </summary>
    Public Sub trgMaterial_DblClick()

        Try

            If trgMaterial.Recordset.EOF Then
                Exit Sub
            End If

            Call subMaterialModal(CInt(trgMaterial.Recordset("cdMaterial").Value), 0)

        Catch Ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err(), True), vbCritical)
        End Try
    End Sub


End Class
