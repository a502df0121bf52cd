' Looks up one LOCALFISICO row by its reduced code. clsLocalFisico.Inicializa loads the row into a
' private container over the ODBC connection, and the read-only properties then read the columns
' of that container's current row. clsRotinas, on Inicializa, registers itself and the VB6 App,
' Forms and Screen objects in glbGenericas. Its overridden members hand their work to CM.Comum and
' SULibrary routines.
Imports CM.Comum

Class clsLocalFisico
    ''' <summary>
    ''' Holds the result of the last Inicializa call; every property below reads its current row, so
    ''' the values mean something only after Inicializa returned True and while EOF is False.
    ''' </summary>
    Private glfDados As New SULibrary.clsContainer

    Public ReadOnly Property EOF() As Boolean
        Get
            Return glfDados.EOF
        End Get
    End Property


    Public ReadOnly Property cdLocalFisicoReduzido() As Integer
        Get
            Return glfDados.FieldByName("cdLocalFisicoReduzido").AsInteger
        End Get
    End Property

    Public ReadOnly Property cdLocalFisico() As String
        Get
            Return glfDados.FieldByName("cdLocalFisico").AsString
        End Get
    End Property

    Public ReadOnly Property dsLocalFisico() As String
        Get
            Return glfDados.FieldByName("dsLocalFisico").AsString
        End Get
    End Property

    Public ReadOnly Property nrNivel() As Short
        Get
            Return glfDados.FieldByName("nrNivel").AsInteger
        End Get
    End Property

    Public ReadOnly Property inNatureza() As String
        Get
            Return glfDados.FieldByName("inNatureza").AsString
        End Get
    End Property

    ''' <summary>
    ''' Returns True only when the query ran and gave at least one row; a failed load or an empty
    ''' result returns False. The code is an Integer and is appended as a bare number, so 42 gives
    ''' "WHERE cdLocalFisicoReduzido = 42".
    ''' </summary>
    Public Function Inicializa(ByVal parcdLocalFisicoReduzido As Integer) As Boolean
        Dim lcSQL As String = ""
        Dim lcRetorno As Boolean = False

        Try

            lcSQL = Nothing
            lcSQL &= "SELECT cdLocalFisicoReduzido"
            lcSQL &= "     , cdLocalFisico"
            lcSQL &= "     , dsLocalFisico"
            lcSQL &= "     , nrNivel"
            lcSQL &= "     , inNatureza"
            lcSQL &= "  FROM LOCALFISICO"
            lcSQL &= " WHERE cdLocalFisicoReduzido = " & parcdLocalFisicoReduzido

            If glfDados.LoadFromSQL(lcSQL, SULibrary.modSUSQL.glbDataBaseODBC) Then
                lcRetorno = glfDados.Count > 0
            End If
        Catch ex As Exception
            ' Any exception is turned into a raised error whose source is "Inicializa", so callers
            ' get an error rather than a False result.
            Err.Raise(Err.Number, "Inicializa", Err.Description, Err.HelpFile, Err.HelpContext)
        End Try

        Inicializa = lcRetorno


    End Function


End Class

' clsRotinas is built once, in CMComum (from CMINFORM's clsRotinas.vb, as Torravo.CM.modRotinas.glbRotinas);
' this second copy stays out of CMMOVTO's build.
#If False Then
Public Class clsRotinas
    Inherits SULibrary.clsSuporteVB6

#Region " Atributos "

#End Region

#Region " Métodos Públicos "
    Public Function Inicializa(Optional ByVal parIdentificadorSistema As String = "",
                               Optional ByVal parVersaoSistema As Integer = 0) As Boolean

        Dim lcRetorno As Boolean = False

        ' Unless SULibrary reports the "Ambiente.Inicializa" mode as active, nothing is registered
        ' and the method returns False.
        If Not SULibrary.modSULIB.supModoEspecial("Ambiente.Inicializa") Then
            lcRetorno = False
        Else
            ' Define a classe de suporte VB6
            If glbGenericas.SuporteVB6 Is Nothing Then _
                glbGenericas.SuporteVB6 = Me

            ' Define be objetos VB6
            glbGenericas.ObjetoApp = VisualBasic6_Support.App6
            glbGenericas.ObjetoForms = VisualBasic6_Support.Forms6
            glbGenericas.ObjetoScreen = VisualBasic6_Support.Screen6

            ' Identificador de sistema
            If parIdentificadorSistema <> "" Then _
                glbGenericas.CodigoIdentificadorSistema = parIdentificadorSistema

            ' Versão do sistema
            If parVersaoSistema <> 0 Then _
                glbGenericas.VersaoSistema = parVersaoSistema

            ' Inicializa variável de comandos
            glbGenericas.VBCommand = Command()

            ' Reached only in that mode; the first instance to get here stays registered as
            ' SuporteVB6, and an empty identifier or a zero version leaves the stored values
            ' unchanged.
            lcRetorno = True
        End If

        Inicializa = lcRetorno
    End Function
#End Region

#Region " Métodos Sobrescritos de clsSuporteVB6 "

    Public Overrides Function FDCamposInternos(ByVal parNrIndice As Short,
                                               ByVal parNrQuery As Short,
                                               ByVal parNmCampo As String,
                                               ByRef parRetornoCampo As Object) As Short

        Return Global.CM.Comum.modCMFD.funFDCamposInternos(parNrIndice,
                                                           parNrQuery,
                                                           parNmCampo,
                                                           parRetornoCampo)
    End Function

    Public Overrides Sub IncluiMenus(ByVal parOpcao As String)
        Global.CM.Comum.modCMLIB.subIncluiMenus(parOpcao)
    End Sub

    Public Overrides Sub VBEnd()
        SULibrary.modSULIB.supEncerraAplicacao()
    End Sub

    ''' <summary>
    ''' Reads and writes the shared SULibrary glbSQL, so a value set through any instance is seen by
    ''' all code that uses that global.
    ''' </summary>
    Public Overrides Property VariavelSQL() As String
        Get
            Return SULibrary.modSULIB.glbSQL
        End Get
        Set(ByVal Value As String)
            SULibrary.modSULIB.glbSQL = Value
        End Set
    End Property

#End Region

End Class
#End If
