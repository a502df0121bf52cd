' Stands in for AS.Comum.clsMaterial of the maker's shared library: one material (table Produto)
' loaded by its code for a kind of material (Inicializa), with its controls (stock, physical
' place, lots), unit, block and consumption quota, and the lookups of materials (ConsultaF2,
' ConsultaF2_MaterialComSaldo). Controls are -1/0 as the programs compare them.
Imports System.Globalization
Imports SULibrary
Imports SULibrary.modSULIB
Imports SULibrary.modSUSQL
Imports VBLibrary

Namespace Global.AS.Comum

    Public Class clsMaterial

        ''' <summary>True when no material is loaded (Inicializa found none of the kind asked).</summary>
        Public ReadOnly Property EOF As Boolean = True

        Public Property cdMaterial As Integer
        Public Property daMaterial As String = ""
        Public Property dsMaterial As String = ""
        ''' <summary>1 consumption, 2 goods, 3 works.</summary>
        Public Property tpMaterial As Short
        Public Property cdClasseReduzido As Integer
        Public Property cdUnidadeMedida As Integer
        Public Property dsUnidadeMedida As String = ""
        Public Property sgUnidadeMedida As String = ""
        ''' <summary>Physical place (reduced code) where the material is kept.</summary>
        Public Property cdLocalFisico As Integer
        ''' <summary>-1 when the material is kept in stock, else 0.</summary>
        Public Property inEstocavel As Short
        ''' <summary>-1 when the material is kept by physical place, else 0.</summary>
        Public Property inControleLocalFisico As Short
        ''' <summary>-1 when the material is kept by lot and expiry date, else 0.</summary>
        Public Property inControleVencimento As Short
        ''' <summary>-1 when the material is blocked for movements, else 0.</summary>
        Public Property inBloqueio As Short

        ''' <summary>
        ''' Loads material parCodigo when it is of the kind parTipo (any kind; consumption/stocked;
        ''' goods; works). False (EOF) when there is none.
        ''' </summary>
        Public Function Inicializa(ByVal parCodigo As Object, Optional ByVal parTipo As enuTpMaterial = enuTpMaterial.Todos) As Boolean
            _EOF = True
            Dim locChave As Object = modXLIB.ChaveNumerica(parCodigo)
            If locChave Is Nothing Then Return False
            Dim locSQL As String = "SELECT P.cdMaterial, P.daMaterial, P.dsMaterial, P.tpMaterial, P.cdClasseReduzido, P.cdUnidadeMedida, P.cdLocalFisico," &
                                   " P.inEstocavel, P.inControleLocalFisico, P.inControleVencimento, P.inBloqueio, U.dsUnidadeMedida, U.sgUnidadeMedida" &
                                   " FROM Produto P LEFT JOIN UnidadeMedida U ON U.cdUnidadeMedida = P.cdUnidadeMedida WHERE P.cdMaterial = @p0"
            Dim locRs As DAORecordset = Nothing
            Select Case parTipo
                Case enuTpMaterial.Consumo
                    If Not supCreateRecordsetParametros(locSQL & " AND P.tpMaterial = 1", locRs, locChave) Then Return False
                Case enuTpMaterial.Bens
                    If Not supCreateRecordsetParametros(locSQL & " AND P.tpMaterial = 2", locRs, locChave) Then Return False
                Case enuTpMaterial.Obras
                    If Not supCreateRecordsetParametros(locSQL & " AND P.tpMaterial = 3", locRs, locChave) Then Return False
                Case Else
                    If Not supCreateRecordsetParametros(locSQL, locRs, locChave) Then Return False
            End Select
            If locRs.EOF Then Return False
            cdMaterial = CInt(locRs("cdMaterial").Value)
            daMaterial = Texto(locRs("daMaterial").Value)
            dsMaterial = Texto(locRs("dsMaterial").Value)
            tpMaterial = CShort(Numero(locRs("tpMaterial").Value))
            cdClasseReduzido = CInt(Numero(locRs("cdClasseReduzido").Value))
            cdUnidadeMedida = CInt(Numero(locRs("cdUnidadeMedida").Value))
            cdLocalFisico = CInt(Numero(locRs("cdLocalFisico").Value))
            inEstocavel = Indicador(locRs("inEstocavel").Value)
            inControleLocalFisico = Indicador(locRs("inControleLocalFisico").Value)
            inControleVencimento = Indicador(locRs("inControleVencimento").Value)
            inBloqueio = Indicador(locRs("inBloqueio").Value)
            dsUnidadeMedida = Texto(locRs("dsUnidadeMedida").Value)
            sgUnidadeMedida = Texto(locRs("sgUnidadeMedida").Value)
            _EOF = False
            Return True
        End Function

        ''' <summary>True when the loaded material is blocked for movements; parMensagem then says so.</summary>
        Public Function MaterialBloqueado(ByRef parMensagem As String) As Boolean
            If EOF OrElse inBloqueio = 0 Then Return False
            parMensagem = "O material " & cdMaterial & " - " & daMaterial & " está bloqueado para movimentação."
            Return True
        End Function

        ''' <summary>True when the loaded material has consumption quotas (CotasConsumo).</summary>
        Public ReadOnly Property TEM_COTACONSUMO As Boolean
            Get
                If EOF Then Return False
                Dim locValor As Object = modXLIB.ValorConsulta("SELECT COUNT(*) FROM CotasConsumo WHERE cdMaterial = @p0", cdMaterial)
                Return locValor IsNot Nothing AndAlso CLng(locValor) > 0
            End Get
        End Property

        ''' <summary>
        ''' The lookup of the materials; a reduced classification code left in glbItemSelect by the
        ''' caller narrows it to that class. The chosen code comes back in glbItemSelect.
        ''' </summary>
        Public Sub ConsultaF2()
            Dim locClasse As Object = modXLIB.ChaveNumerica(glbItemSelect)
            Dim locSQL As String = "SELECT cdMaterial, daMaterial, tpMaterial FROM Produto"
            If locClasse IsNot Nothing AndAlso CLng(locClasse) <> 0 Then locSQL &= " WHERE cdClasseReduzido = " & CLng(locClasse).ToString(CultureInfo.InvariantCulture)
            AbreConsulta("Materiais", locSQL & " ORDER BY daMaterial")
        End Sub

        ''' <summary>
        ''' The lookup of the consumption materials with a balance in warehouse parAlmoxarifado
        ''' (parSomenteDesbloqueados: not blocked). The chosen code comes back in glbItemSelect.
        ''' </summary>
        Public Sub ConsultaF2_MaterialComSaldo(ByVal parAlmoxarifado As Integer, ByVal parData As Date, Optional ByVal parSomenteDesbloqueados As Boolean = True)
            Dim locSQL As String = "SELECT P.cdMaterial, P.daMaterial, S.sldQuantidade FROM Produto P INNER JOIN Saldo S ON S.cdMaterial = P.cdMaterial" &
                                   " WHERE S.cdAlmoxarifado = " & parAlmoxarifado.ToString(CultureInfo.InvariantCulture) & " AND S.sldQuantidade > 0 AND P.tpMaterial = 1"
            If parSomenteDesbloqueados Then locSQL &= " AND (P.inBloqueio = 0 OR P.inBloqueio IS NULL)"
            AbreConsulta("Materiais com saldo no almoxarifado " & parAlmoxarifado, locSQL & " ORDER BY P.daMaterial")
        End Sub

        Private Shared Sub AbreConsulta(parTitulo As String, parSQL As String)
            glbTituloConsulta = parTitulo
            glbCampo = "cdMaterial @daMaterial"
            glbNomeColunas = "[Código] [Descrição]"
            glbTamanhoColunas = "[8] [50]"
            glbRetorno = "cdMaterial"
            glbSQL = parSQL
            supConsultaTabela2(parTitulo, parSQL, 0, Nothing)
        End Sub

        Private Shared Function Texto(parValor As Object) As String
            If parValor Is Nothing OrElse TypeOf parValor Is DBNull Then Return ""
            Return RTrim(CStr(parValor))
        End Function

        Private Shared Function Numero(parValor As Object) As Long
            If parValor Is Nothing OrElse TypeOf parValor Is DBNull Then Return 0
            Return CLng(Val(CStr(parValor)))
        End Function

        Private Shared Function Indicador(parValor As Object) As Short
            Return If(Numero(parValor) <> 0, -1S, 0S)
        End Function

    End Class

End Namespace
