' Part of CMComum, the product's shared code: the files attached to a purchase note (the scanned
' note, the delivery receipt ...) and to the audit-court (TCE-RJ) remittances, kept in the
' database (ANEXO) and handled in a small window: include, open, delete.
Imports SULibrary
Imports SULibrary.modSULIB
Imports SULibrary.modSUSQL
Imports VBLibrary

Namespace Global.CM.Comum

    ''' <summary>
    ''' The class keeps no state between windows. Each window works from a clsChaveAnexo built by a
    ''' public entry point, and the lambdas below capture that key and the window's controls for as
    ''' long as the dialog is open.
    ''' </summary>
    Public Class clsAnexoController

        Private Const ORIGEM_NF As String = "NF"
        Private Const ORIGEM_TCERJ As String = "TCERJ"

        ''' <summary>
        ''' Abre os anexos da nota de compra (fornecedor, nota e série; o almoxarifado só é
        ''' guardado), permitindo incluir e excluir conforme as permissões informadas.
        ''' </summary>
        Public Sub subChamaAnexosNF(ByVal parcdAlmoxarifado As Object, ByVal parcdFornecedor As Object, ByVal parnmFornecedor As Object,
                                    ByVal parnrNota As Object, ByVal parnrSerie As Object,
                                    Optional ByVal parPermiteIncluir As Boolean = True, Optional ByVal parPermiteExcluir As Boolean = True)
            Dim vlChave As New clsChaveAnexo With {
                .Origem = ORIGEM_NF, .cdAlmoxarifado = Numero(parcdAlmoxarifado), .cdFornecedor = Numero(parcdFornecedor),
                .nrNota = Texto(parnrNota), .nrSerie = Texto(parnrSerie)}
            ' The title is built from the cleaned key: note "123", series "A", supplier 45 named
            ' "Papelaria" gives "Anexos da nota 123/A - 45 Papelaria". An empty series drops the
            ' slash and shows "Anexos da nota 123 - 45 Papelaria".
            MostraAnexos("Anexos da nota " & vlChave.nrNota & If(vlChave.nrSerie <> "", "/" & vlChave.nrSerie, "") & " - " & vlChave.cdFornecedor & " " & Texto(parnmFornecedor),
                         vlChave, parPermiteIncluir, parPermiteExcluir)
        End Sub

        ''' <summary>Abre os anexos das remessas ao TCE-RJ.</summary>
        Public Sub subChamaAnexosTCERJ()
            ' The key keeps supplier 0 and empty note and series. Filtro ignores them because @p0
            ' <> 'NF' is true, so every TCERJ attachment appears in one list.
            MostraAnexos("Anexos das remessas ao TCE-RJ", New clsChaveAnexo With {.Origem = ORIGEM_TCERJ}, True, True)
        End Sub

        ''' <summary>Exclui os anexos da nota (na transação de quem chama); False quando a exclusão falha.</summary>
        Public Function ExcluiPorNF(ByVal parcdAlmoxarifado As Object, ByVal parcdFornecedor As Object, ByVal parnrNota As Object, ByVal parnrSerie As Object) As Boolean
            ' No transaction is opened or committed here, so the delete stays inside whatever the
            ' caller has open. On failure a message is shown and False is returned, and the caller
            ' decides whether to roll back.
            Try
                ' COALESCE turns a NULL series into "", so a note without a series matches the ""
                ' that Texto returns for a missing series.
                supExecutaParametros("DELETE FROM ANEXO WHERE TP_ORIGEM = @p0 AND CD_FORNECEDOR = @p1 AND NR_NOTA = @p2 AND COALESCE(NR_SERIE, '') = @p3",
                                     ORIGEM_NF, Numero(parcdFornecedor), Texto(parnrNota), Texto(parnrSerie))
                Return True
            Catch ex As Exception
                supSMsgBox("Erro na exclusão dos anexos da nota:" & vbCrLf & ex.Message, MsgBoxStyle.Critical)
                Return False
            End Try
        End Function

        ''' <summary>
        ''' The fields an origin does not use keep their defaults (0 or ""). This means none of the
        ''' query parameters is ever Nothing.
        ''' </summary>
        Private Class clsChaveAnexo
            Public Origem As String
            Public cdAlmoxarifado As Integer
            Public cdFornecedor As Integer
            Public nrNota As String = ""
            Public nrSerie As String = ""
        End Class

        ''' <summary>
        ''' Val reads only the leading number, so "12abc" gives 12 and "abc" gives 0. CInt then
        ''' rounds, so "12.6" gives 13.
        ''' </summary>
        Private Shared Function Numero(ByVal parValor As Object) As Integer
            If parValor Is Nothing OrElse TypeOf parValor Is DBNull Then Return 0
            Return CInt(Val(CStr(parValor)))
        End Function

        Private Shared Function Texto(ByVal parValor As Object) As String
            If parValor Is Nothing OrElse TypeOf parValor Is DBNull Then Return ""
            Return Trim(CStr(parValor))
        End Function

        Private Shared Function Filtro() As String
            Return " WHERE TP_ORIGEM = @p0 AND (@p0 <> 'NF' OR (CD_FORNECEDOR = @p1 AND NR_NOTA = @p2 AND COALESCE(NR_SERIE, '') = @p3))"
        End Function

        ''' <summary>
        ''' The list is cleared first so that reloading after an include or delete does not
        ''' duplicate rows. Each item's Tag holds the row ID, which opening and deleting read back.
        ''' </summary>
        Private Sub Carrega(ByVal parLista As ListView, ByVal parChave As clsChaveAnexo)
            parLista.Items.Clear()
            Dim vlRecordset As DAORecordset = Nothing
            ' If the query cannot be created, the list simply stays empty.
            If Not supCreateRecordsetParametros("SELECT ID, NM_ARQUIVO, DT_INCLUSAO, CD_USUARIO, OCTET_LENGTH(DS_ARQUIVO) AS TAMANHO FROM ANEXO" & Filtro() & " ORDER BY DT_INCLUSAO",
                                                vlRecordset, parChave.Origem, parChave.cdFornecedor, parChave.nrNota, parChave.nrSerie) Then Exit Sub
            Do While Not vlRecordset.EOF
                ' The size is the stored byte count shown in kilobytes, for example 1536 bytes
                ' gives "1.5 KB".
                Dim vlItem As New ListViewItem(New String() {Texto(vlRecordset("NM_ARQUIVO").Value), modCMConsulta.funTextoData(vlRecordset("DT_INCLUSAO").Value),
                                                             Texto(vlRecordset("CD_USUARIO").Value), Format(Val(Texto(vlRecordset("TAMANHO").Value)) / 1024, "#,##0.0") & " KB"}) With {
                                                             .Tag = CInt(vlRecordset("ID").Value)}
                parLista.Items.Add(vlItem)
                vlRecordset.MoveNext()
            Loop
            vlRecordset.Close()
        End Sub

        Private Sub MostraAnexos(ByVal parTitulo As String, ByVal parChave As clsChaveAnexo, ByVal parPermiteIncluir As Boolean, ByVal parPermiteExcluir As Boolean)
            ' Outside the desktop environment nothing is shown at all.
            If Not supAmbienteDesktop() Then Exit Sub
            ' The Using block disposes the form and all the controls added to it once ShowDialog
            ' returns.
            Using vlJanela As New Form With {.Text = parTitulo, .Size = New Drawing.Size(640, 380), .StartPosition = FormStartPosition.CenterParent,
                                             .MinimizeBox = False, .ShowInTaskbar = False}
                Dim vlLista As New ListView With {.View = View.Details, .Dock = DockStyle.Fill, .FullRowSelect = True, .MultiSelect = False}
                vlLista.Columns.Add("Arquivo", 300) : vlLista.Columns.Add("Inclusão", 90) : vlLista.Columns.Add("Usuário", 70) : vlLista.Columns.Add("Tamanho", 90)
                Dim vlBotoes As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .Height = 36, .FlowDirection = FlowDirection.RightToLeft}
                Dim vlFechar As New Button With {.Text = "Fechar", .DialogResult = DialogResult.OK}
                Dim vlExcluir As New Button With {.Text = "Excluir", .Enabled = parPermiteExcluir}
                Dim vlAbrir As New Button With {.Text = "Abrir"}
                Dim vlIncluir As New Button With {.Text = "Incluir", .Enabled = parPermiteIncluir}
                ' Because the panel flows right to left, Fechar sits at the right edge and Incluir
                ' at the left.
                vlBotoes.Controls.AddRange(New Control() {vlFechar, vlExcluir, vlAbrir, vlIncluir})
                vlJanela.Controls.Add(vlLista)
                vlJanela.Controls.Add(vlBotoes)
                ' Setting CancelButton makes Esc close the window as well.
                vlJanela.CancelButton = vlFechar

                AddHandler vlIncluir.Click, Sub(s, e)
                                                Using vlDialogo As New OpenFileDialog With {.Title = "Arquivo a anexar", .Multiselect = True}
                                                    If vlDialogo.ShowDialog(vlJanela) <> DialogResult.OK Then Exit Sub
                                                    Try
                                                        For Each vlArquivo As String In vlDialogo.FileNames
                                                            ' Each chosen file is read fully into memory and
                                                            ' stored with its bare name, the current time and
                                                            ' glbCdUsuario. There is no transaction, so if one
                                                            ' file fails, the loop stops and the files inserted
                                                            ' before it remain.
                                                            supExecutaParametros("INSERT INTO ANEXO (TP_ORIGEM, CD_ALMOXARIFADO, CD_FORNECEDOR, NR_NOTA, NR_SERIE, NM_ARQUIVO, DS_ARQUIVO, DT_INCLUSAO, CD_USUARIO)" &
                                                                                 " VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8)",
                                                                                 parChave.Origem, parChave.cdAlmoxarifado, parChave.cdFornecedor, parChave.nrNota, parChave.nrSerie,
                                                                                 IO.Path.GetFileName(vlArquivo), IO.File.ReadAllBytes(vlArquivo), Now, glbCdUsuario)
                                                        Next
                                                    Catch ex As Exception
                                                        supSMsgBox("Erro na inclusão do anexo:" & vbCrLf & ex.Message, MsgBoxStyle.Critical)
                                                    End Try
                                                    ' The list is reloaded even after an error, so it
                                                    ' shows the files that did get saved.
                                                    Carrega(vlLista, parChave)
                                                End Using
                                            End Sub
                AddHandler vlAbrir.Click, Sub(s, e) AbreSelecionado(vlLista)
                AddHandler vlLista.DoubleClick, Sub(s, e) AbreSelecionado(vlLista)
                AddHandler vlExcluir.Click, Sub(s, e)
                                                ' MultiSelect is off, so SelectedItems(0) is the
                                                ' only selection possible. An empty selection does
                                                ' nothing.
                                                If vlLista.SelectedItems.Count = 0 Then Exit Sub
                                                If MsgBox("Confirma a exclusão do anexo " & vlLista.SelectedItems(0).Text & "?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question) <> MsgBoxResult.Yes Then Exit Sub
                                                ' The row is deleted by the ID kept in the item's
                                                ' Tag, not by the file name shown.
                                                supExecutaParametros("DELETE FROM ANEXO WHERE ID = @p0", CInt(vlLista.SelectedItems(0).Tag))
                                                Carrega(vlLista, parChave)
                                            End Sub
                Carrega(vlLista, parChave)
                vlJanela.ShowDialog()
            End Using
        End Sub

        ''' <summary>Grava o anexo escolhido numa pasta temporária e o abre com o programa do tipo do arquivo.</summary>
        Private Sub AbreSelecionado(ByVal parLista As ListView)
            ' Opening with nothing selected, for example a double-click on empty space, is
            ' ignored.
            If parLista.SelectedItems.Count = 0 Then Exit Sub
            Try
                Dim vlRecordset As DAORecordset = Nothing
                If Not supCreateRecordsetParametros("SELECT NM_ARQUIVO, DS_ARQUIVO FROM ANEXO WHERE ID = @p0", vlRecordset, CInt(parLista.SelectedItems(0).Tag)) Then Exit Sub
                ' A row that no longer exists, for example one deleted elsewhere, is skipped
                ' without a message.
                If vlRecordset.EOF Then
                    vlRecordset.Close()
                    Exit Sub
                End If
                ' All attachments are written into one folder under their stored names. An
                ' attachment with the same name as an earlier one overwrites that file.
                Dim vlPasta As String = IO.Path.Combine(IO.Path.GetTempPath(), "AnexosCM")
                IO.Directory.CreateDirectory(vlPasta)
                Dim vlArquivo As String = IO.Path.Combine(vlPasta, Texto(vlRecordset("NM_ARQUIVO").Value))
                IO.File.WriteAllBytes(vlArquivo, CType(vlRecordset("DS_ARQUIVO").Value, Byte()))
                vlRecordset.Close()
                ' UseShellExecute hands the file to the operating system, which opens it with the
                ' program associated with its extension.
                Process.Start(New ProcessStartInfo(vlArquivo) With {.UseShellExecute = True})
            Catch ex As Exception
                ' Any failure in reading, writing or starting the program ends up here as a
                ' warning rather than a critical error.
                supSMsgBox("Não foi possível abrir o anexo:" & vbCrLf & ex.Message, MsgBoxStyle.Exclamation)
            End Try
        End Sub

    End Class

End Namespace
