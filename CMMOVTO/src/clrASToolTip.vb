' Builds HTML help text and places it, together with a blank-page navigation target, into two
' properties read by whatever shows the tooltip for the form this controller is bound to. Both
' display routines funnel their text through AtualizaTexto, which wraps it in a full HTML
' document. Every public routine catches its own exceptions and reports them in a critical OK-only
' message box, so errors never propagate to the caller.
Imports SULibrary.modSULIB
Imports System.Windows.Forms

Public Class clrASToolTip
    Inherits SULibrary.SUControlador

    ''' <summary>
    ''' Navigation target for the display, set to about:blank before each new document is written.
    ''' </summary>
    Public Property glfWebBrowserNavigate As Object
    ''' <summary>
    ''' Complete HTML document text to be written into the blank page.
    ''' </summary>
    Public Property glfWebBrowserDocument6Write As Object

    ''' <summary>
    ''' The caller's text is inserted as raw HTML with no escaping, so it may carry tags such as the
    ''' list markup built below; the body gets a pale yellow background.
    ''' </summary>
    Public Function AtualizaTexto(ByVal parTexto As String) As String

        Try
            ' Set before the document text so the navigation to an empty page precedes the new
            ' content.
            glfWebBrowserNavigate = "about:blank"
            glfWebBrowserDocument6Write = "<html><head><style>body {background-color: #FAFAD2;}</style></head><body>" & parTexto & "</body></html>"
        Catch ex As Exception
            ' Err is the Visual Basic runtime error object, which the Catch block fills from the
            ' exception.
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbOKOnly + vbCritical)
        End Try

    End Function
    ''' <summary>
    ''' Closes the form owned by this controller when focus leaves it.
    ''' </summary>
    Public Sub Form_Leave()
        Try
            Call supFechaForm(Me.Form)
        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbOKOnly + vbCritical)
        End Try
    End Sub
    ''' <summary>
    ''' Builds a fixed explanation of the two execution types, quantity and fixed value, as nested
    ''' HTML lists: an outer list with one item per type, each followed by an inner list of its
    ''' rules.
    ''' </summary>
    Public Sub sugExibeToolTipTipoExecucao(parTop As Single, parLeft As Single)
        Dim mvaTexto As String
        mvaTexto = ""

        Try
            ' String.Format puts the system name into the {0} slot of the opening sentence.
            mvaTexto = String.Format("O Tipo de Execução de um lote/item determina como o valor do item será dividido entre as Despesas.  Consequentemente, define como os Pedidos de Empenho, Autorizações de Compra, Ordens de Serviço, Notas de Compras ({0}), Contratos e Termos Aditivos serão emitidos.<br/>", "GOVBR CM")
            mvaTexto = mvaTexto & "As opções disponíveis são:<br/>"
            mvaTexto = mvaTexto & "<ul><li>Tipo de Execução Por <b>Quantidade</b>:</li>"
            mvaTexto = mvaTexto & String.Format("<ul><li>Neste tipo de execução, o rateio é realizado pela quantidade. É a forma como o {0} efetua o rateio até a versão 515.XX;</li>", "GOVBR LC")
            mvaTexto = mvaTexto & "<li>Somente a coluna Quantidade será editável;</li>"
            mvaTexto = mvaTexto & "<li>Ao informar a quantidade, se o Valor de Cotação do Item for informado, o sistema deverá multiplicar (quantidade x valor) e apresentar o Valor Estimado para a Despesa;</li>"
            mvaTexto = mvaTexto & "<li>A quantidade total informada para as despesas deverá ser igual à quantidade do item.</li></ul>"
            mvaTexto = mvaTexto & "<li>Tipo de Execução por <b>Valor Fixo</b>:</li>"
            mvaTexto = mvaTexto & "<ul><li>Neste tipo de execução, o rateio é realizado por valor, tendo como base o valor estimado para o lote/item;"
            mvaTexto = mvaTexto & "<li>Apenas poderá ser utilizado se o Valor de Cotação para o Lote/Item for informado ou caso o processo já tenha sido adjudicado, que neste caso, será utilizado o valor adjudicado para o lote\item como referência da realização do rateio;</li>"
            mvaTexto = mvaTexto & "<li>Somente a coluna Valor Fixo será editável;</li>"
            mvaTexto = mvaTexto & "<li>Se o Tipo de Material for ""3 - Obras e Serviços"" e a quantidade for superior à 1 (um), o sistema <b>NÃO</b> deverá permitir a escolha do Tipo de Execução por Valor Fixo;</li>"
            mvaTexto = mvaTexto & "<li>Para a modalidade de <b>""Concorrência""</b> do tipo <b>""Concessão""</b> <b>NÃO</b> será possível utilizar a opção de Tipo de Execução por <b>""Valor Fixo""</b>;</li>"
            mvaTexto = mvaTexto & "<li>O rateio do valor independe do tipo de material do lote/item:</li>"
            mvaTexto = mvaTexto & "<ul><li>A quantidade não será relevante para a realização do rateio do valor do lote\item por despesa, não podendo ser alterada;</li>"
            mvaTexto = mvaTexto & "<li>A distribuição do valor total não terá qualquer reflexo na quantidade cotada ou proposta;</li>"
            mvaTexto = mvaTexto & "<li>A soma dos valores de rateio de todas as despesas deverá ser igual ao valor total (quantidade x valor cotado/proposto);</li></ul>"
            ' Ends the fixed-value rules and closes both the inner and outer lists.
            mvaTexto = mvaTexto & "<li>Os pedidos de empenho deverão ser executados por valor e seu saldo será controlado pelo valor proposto em relação ao valor dos pedidos de empenho);</li></ul></ul>"

            Call AtualizaTexto(mvaTexto)
        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbOKOnly + vbCritical)
        End Try
    End Sub
    ''' <summary>
    ''' The caller's text goes to the display unchanged apart from the HTML wrapper.
    ''' </summary>
    Public Sub sugExibeToolTipGenerica(parTop As Single, parLeft As Single, parTexto As String, parCaption As String)
        Try
            Call AtualizaTexto(parTexto)
        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbOKOnly + vbCritical)
        End Try
    End Sub
    ''' <summary>
    ''' Me.Form, used by Form_Leave, comes from the base controller that receives this form.
    ''' </summary>
    Public Sub New(ByVal parForm As SUControls.ISUForm)
        MyBase.New(parForm)
    End Sub
End Class
