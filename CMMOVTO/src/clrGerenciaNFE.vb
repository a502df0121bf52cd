Imports CM.Comum
Imports SULibrary

Partial Public Class clrGerenciaNFE
    Inherits SULibrary.SUControlador
    Private glfDtValidacao As Object
    Private glfPrimeiraVez As Boolean
    Private glfMtzNFes() As typNotaFiscal
    Private glfContador As Integer
    Private glfFlCancelarProcessamento As Boolean
    Private glfTpDocumentoSelecionado As enumTipoDocumento
    Private glfConsultaTipoDocumento As enumTipoDocumento
    Private glfConsultaSituacao As enumSituacaoArquivoNF
    Private glfConsultaCritica As enumCritica
    Private glfRelatorio As VBLibrary.DAORecordset
    Public WithEvents cboSituacao As SUControls.ISUComboBox
    Public WithEvents cboCritica As SUControls.ISUComboBox
    Public WithEvents cboTpNFE_NFSE As SUControls.ISUComboBox
    Private _SSTabNota_TabPage0 As SUControls.ISUControl
    Private _SSTabNota_TabPage1 As SUControls.ISUControl

    ' Preenche o combo com as possíveis situações de processamento do arquivo
    Private Function funCarregaSituacao() As Boolean
        glbSQL = "SELECT * FROM NFE_NFSE_SITUACAO ORDER BY DS_SITUACAO"
        ' The combo is cleared and refilled only when the recordset opens. Otherwise it keeps its
        ' items and the function returns the default False.
        If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenSnapshot, glbPlataforma) Then
            cboSituacao.Clear()
            While Not glbSnapShot.EOF
                cboSituacao.AddItem(glbSnapShot("DS_SITUACAO").Value, -1)
                ' ItemData keeps the row's PKID, so the chosen text can be mapped back to its key.
                cboSituacao.ItemData(cboSituacao.NewIndex) = CInt(glbSnapShot("PKID").Value)
                glbSnapShot.MoveNext()
            End While
            glbSnapShot.Close()
            funCarregaSituacao = True
        End If
    End Function

    ''' <summary>
    ''' Limits cboCritica to the critiques relevant to the document type: four shared ones plus two
    ''' for NFE, or four for any other type.
    ''' </summary>
    Private Sub subCarregaCriticas(ByVal parTpDocumento As enumTipoDocumento)
        Dim selCriticas As String
        selCriticas = "          SELECT PKID, DS_CRITICA "
        selCriticas = selCriticas & " FROM NFE_NFSE_CRITICA_PROCESSAMENTO "
        selCriticas = selCriticas & " WHERE PKID IN ("
        ' Enum members concatenate as their numbers. Every entry except the last in each branch
        ' adds a trailing comma, so the list closes as "IN (a,b,c,d,e,f )" with no dangling comma.
        selCriticas = selCriticas & enumCritica.ARQUIVO_NAO_ABRE & ","
        selCriticas = selCriticas & enumCritica.XML_INCOMPLETO & ","
        selCriticas = selCriticas & enumCritica.INFRAESTRUTURA_BANCO_DADOS & ","
        selCriticas = selCriticas & enumCritica.ERRO_PROGRAMA & ","
        If parTpDocumento = enumTipoDocumento.NFE Then
            selCriticas = selCriticas & enumCritica.ITEM_NFE_COM_MAIS_50_DETALHES & ","
            selCriticas = selCriticas & enumCritica.PRODUTO_COM_CODIGO_NCM
        Else
            selCriticas = selCriticas & enumCritica.CPF_CNPJ_TOMADOR_INFORMACAO_DIVERGENTE & ","
            selCriticas = selCriticas & enumCritica.CPF_TOMADOR_INVALIDO & ","
            selCriticas = selCriticas & enumCritica.CNPJ_TOMADOR_INVALIDO & ","
            selCriticas = selCriticas & enumCritica.PLANO_CONTAS_INEXISTENTE
        End If
        selCriticas = selCriticas & " )"
        selCriticas = selCriticas & " ORDER BY DS_CRITICA"
        If supCreateRecordset(selCriticas, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenSnapshot, glbPlataforma) Then
            cboCritica.Clear()
            While Not glbSnapShot.EOF
                cboCritica.AddItem(glbSnapShot("DS_CRITICA").Value, -1)
                cboCritica.ItemData(cboCritica.NewIndex) = CInt(glbSnapShot("PKID").Value)
                glbSnapShot.MoveNext()
            End While
            cboCritica.AddItem("Todos", -1)
            cboCritica.ItemData(cboCritica.NewIndex) = 99
            cboCritica.ListIndex = cboCritica.ListCount - 1
            glbSnapShot.Close()
        End If
    End Sub

    ' Preenche o combo com os tipos de NF(e) 
    Private Function funCarregaTipoNF(ByVal parTpDocumento As enumTipoDocumento) As Boolean
        ' The document type picks the table: NFE_TIPO for NFE, NFSE_TIPO for anything else.
        If parTpDocumento = enumTipoDocumento.NFE Then
            glbSQL = "SELECT PKID, DS_TIPO FROM NFE_TIPO order by DS_TIPO"
        Else
            glbSQL = "SELECT PKID, DS_TIPO FROM NFSE_TIPO order by DS_TIPO"
        End If
        If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenSnapshot, glbPlataforma) Then
            cboTpNFE_NFSE.Clear()
            ' Do...Loop While runs its body before testing, so EOF is checked first to skip an
            ' empty result.
            If Not glbSnapShot.EOF Then
                Do
                    cboTpNFE_NFSE.AddItem(glbSnapShot("DS_TIPO").Value, -1)
                    cboTpNFE_NFSE.ItemData(cboTpNFE_NFSE.NewIndex) = CInt(glbSnapShot("PKID").Value)
                    glbSnapShot.MoveNext()
                Loop While Not glbSnapShot.EOF
            End If
            glbSnapShot.Close()
            cboTpNFE_NFSE.AddItem("Todos", -1)
            If parTpDocumento = enumTipoDocumento.NFE Then
                cboTpNFE_NFSE.ItemData(cboTpNFE_NFSE.NewIndex) = 99
            Else
                cboTpNFE_NFSE.ItemData(cboTpNFE_NFSE.NewIndex) = 99
            End If
            If parTpDocumento = enumTipoDocumento.NFE Then
                cboTpNFE_NFSE.ListIndex = 1
            Else
                cboTpNFE_NFSE.ListIndex = 0
            End If
            funCarregaTipoNF = True
        End If
    End Function

End Class
