' Backs a quota-control form where an organ's consumption quotas are kept either by classification
' or by material, not both at once. The tab click handler reads the "Sim" captions of the two
' control labels. When the other mode is already active, it explains why and switches the tab
' back. The product button opens a paged lookup and takes the chosen code from the shared
' glbItemSelect. glbSQL is reused here only as a message buffer, so any earlier text in it is
' overwritten.
Imports VB = Microsoft.VisualBasic
Imports VBLibrary
Imports SULibrary.modSULIB
Imports SUControls
Imports [AS].Comum.modXLIB
Imports CM.Comum
Imports CM.Comum.modCM

Partial Public Class clrCotasConsumo
    Inherits SULibrary.SUControlador

    Dim snpLocalizacao As DAORecordset
    Dim snpClassificacao As DAORecordset
    Dim locPrimeiraVez As Short         'Verifica e é a primeira vez no form
    Dim locDeveGravar As Short          'Indica se deve gravar na Guia I
    Dim locClasseReduzido As Short      'Indica se o reduzido é de Classe
    Dim loctabitens() As String
    Dim locResumo() As typControleCotas
    Dim locHistorico() As typControleCotas
    Dim locContador As Short    '    'Objetos para navegação na árvore
    Dim locIni As Short         '    'Objetos para navegação na árvore
    Dim locFim As Short         '    'Objetos para navegação na árvore
    Dim locNivel As Short       '    'Objetos para navegação na árvore
    Dim locNivelC As Short       '    'Objetos para navegação na árvore
    Dim locNivelL As Short       '    'Objetos para navegação na árvore

    Public WithEvents txtcdLocalizacao As ISUMask
    Public WithEvents mskcdProduto As ISUMask
    Public WithEvents picPaginaPrincipal As ISUSSTab
    Public WithEvents lblControleClasse As ISULabel
    Public WithEvents TxtCdClassificacao As ISUMask
    Public WithEvents lblControleMaterial As ISULabel


    Public Sub mskcdProduto_ButtonClick()
        Try
            ' The lookup reports its pick through glbItemSelect. An empty value means nothing was
            ' chosen, so the product field keeps its current text.
            sugConsultaTabelaPaginada(MyBase.Form, 4, False)

            If glbItemSelect <> "" Then
                mskcdProduto.Text = glbItemSelect

                ' Simulates a Tab key press so focus leaves the product field after a pick, as if
                ' the user had typed the code and moved on.
                SendKeys("{TAB}", False)

            End If
        Catch ex As Exception

            ' Errors are translated and shown as a critical message instead of propagating out of
            ' the button handler.
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub

    Public Sub picPaginaPrincipal_Click()

        ' Tab 0 is the material page and tab 1 the classification page, as the message text in
        ' each case shows.
        Select Case picPaginaPrincipal.Tab

            Case 0

                ' When classification control is on, the user is told how to switch and sent back.
                ' For example, clicking tab 0 while the class label reads "Sim" ends on tab 1.
                If VB.Trim(lblControleClasse.Caption) = "Sim" Then
                    glbSQL = "Esse Órgão controla cotas por Classificação." + vbCr
                    glbSQL = glbSQL + "Se deseja controlar por Material, clique " + vbCr
                    glbSQL = glbSQL + "na guia <Resumo> e exclua os registros de controle " + vbCr
                    glbSQL = glbSQL + "por Classificação, para depois inserir registros " + vbCr
                    glbSQL = glbSQL + "de controle por Material."

                    supSMsgBox(glbSQL, vbOKOnly + vbExclamation)

                    picPaginaPrincipal.Tab = 1

                    Exit Sub
                Else

                    If VB.Trim(TxtCdClassificacao.Text) <> "" And VB.Trim(lblControleClasse.Caption) = "Sim" Then
                        supSMsgBox("Existe um controle por Classificação. Não é possível controlar também por Material.", vbExclamation)

                        picPaginaPrincipal.Tab = 1

                        Exit Sub

                    End If

                    ' With a location already filled in, focus goes straight to the product code,
                    ' but only if that field is enabled.
                    If VB.Trim(txtcdLocalizacao.Text) <> "" Then

                        If mskcdProduto.Enabled Then

                            supVoltaCampo(mskcdProduto)

                        End If

                        Exit Sub

                    End If

                End If

            Case 1

                ' Mirrors the tab 0 check: active material control blocks the classification page
                ' and returns the user to tab 0.
                If VB.Trim(lblControleMaterial.Caption) = "Sim" Then
                    glbSQL = "Esse Órgão controla cotas por Material." + vbCr
                    glbSQL = glbSQL + "Se deseja controlar por Classificação, clique " + vbCr
                    glbSQL = glbSQL + "na guia <Resumo> e exclua os registros de controle " + vbCr
                    glbSQL = glbSQL + "por Material, para depois inserir registros " + vbCr
                    glbSQL = glbSQL + "de controle por Classificação."

                    supSMsgBox(glbSQL, vbOKOnly + vbExclamation)

                    picPaginaPrincipal.Tab = 0

                    Exit Sub


                Else

                    If Val(mskcdProduto.Text) <> 0 And VB.Trim(lblControleMaterial.Caption) = "Sim" Then
                        supSMsgBox("Existe um controle por Material. Não é possível controlar também por Classificação.", vbExclamation)

                        picPaginaPrincipal.Tab = 0

                        Exit Sub

                    End If

                    ' Focus returns to the classification code only when that field is enabled;
                    ' otherwise the handler just exits.
                    If TxtCdClassificacao.Enabled Then supVoltaCampo(TxtCdClassificacao)

                    Exit Sub

                End If

        End Select

    End Sub
End Class
