' Written for GARTATOR: Torravo.CM.clsInicializacao is missing from the first commit. Its callers are
' modGARTATOR.Main (InicializarSistema, AjustaMenuPorClientePrincipal(mdiPrincipal, Nothing)) and the
' web API's Initialization (Inicializar, InicializarUsuario, AtualizaAplicacao,
' AjustaMenuPorClientePrincipal(ref List)). The system-wide start (Inicializar, InicializarSistema,
' InicializarUsuario) is [AS].Comum.clsInicializacao's; this class adds what the main module does.
Imports CM.Comum

Public Class clsInicializacao
    Inherits [AS].Comum.clsInicializacao

    ''' <summary>
    ''' After the system-wide start, loads CM's global parameters (entity, country, state, masks ...),
    ''' which Main checks right after the licence (glbcdPais, glbcdUF).
    ''' </summary>
    Public Overrides Function Inicializar(parIdentificador As String) As Boolean
        If Not MyBase.Inicializar(parIdentificador) Then Return False
        Return modCMLIB.fugCarregaParametrosGlobais()
    End Function

    ''' <summary>Brings the database up to the application: recreates CM's stored procedures, as Main does after logon.</summary>
    Public Function AtualizaAplicacao() As Boolean
        Return modRECALC.fun_RecriaStore()
    End Function

    ''' <summary>
    ''' Names of the main module's menu entries that this entity does not use. No entry of the main
    ''' module is known to depend on the entity, so the list is left as given.
    ''' </summary>
    Public Sub AjustaMenuPorClientePrincipal(ByRef parListaMenuDesabilitado As List(Of String))
        If parListaMenuDesabilitado Is Nothing Then parListaMenuDesabilitado = New List(Of String)
    End Sub

    ''' <summary>Disables, in the main window's menu, the entries the entity does not use (see the overload above).</summary>
    Public Sub AjustaMenuPorClientePrincipal(parMdi As System.Windows.Forms.Form, parNaoUsado As Object)
        Dim lista As New List(Of String)
        AjustaMenuPorClientePrincipal(lista)
        If parMdi Is Nothing Then Exit Sub
        For Each menu In parMdi.Controls.OfType(Of System.Windows.Forms.MenuStrip)()
            For Each nome In lista
                For Each item In menu.Items.Find(nome, True)
                    item.Enabled = False
                Next
            Next
        Next
    End Sub

End Class
