' Part of CMComum, the product's shared code: the types of the shared state that modRotinas holds
' for the running program — glbGenericas (client, system, main window, instance check, amounts in
' words) and glbProtecaoTela (screen protection settings).
Imports System.IO

Namespace Global.Torravo.CM

    Public Class clsGenericas

        ''' <summary>Objeto de suporte às rotinas VB6 (o primeiro clsRotinas inicializado).</summary>
        Public Property SuporteVB6 As SULibrary.clsSuporteVB6

        ''' <summary>Objetos App, Forms e Screen do programa.</summary>
        Public Property ObjetoApp As Object
        Public Property ObjetoForms As Object
        Public Property ObjetoScreen As Object

        ''' <summary>Identificador do sistema (ex.: "GartaTor").</summary>
        Public Property CodigoIdentificadorSistema As String = ""

        ''' <summary>Versão do sistema em execução.</summary>
        Public Property VersaoSistema As Integer

        ''' <summary>Linha de comando com que o programa foi chamado.</summary>
        Public Property VBCommand As String = ""

        ''' <summary>Nome do cliente (entidade), parte do título das janelas de cada módulo.</summary>
        Public Property NomeCliente As String = ""

        ''' <summary>Número de série da cópia licenciada; não há licença neste ambiente.</summary>
        Public ReadOnly Property NumeroSerieCopia As String
            Get
                Return ""
            End Get
        End Property

        ''' <summary>Janela principal (MDI) do programa.</summary>
        Public Property MDI As Object

        ''' <summary>
        ''' True quando outra instância deste sistema (mesmo CodigoIdentificadorSistema) já está em
        ''' execução desta instalação. A instância em execução fica registrada num arquivo com seu
        ''' número de processo na pasta do programa.
        ''' </summary>
        Public Function VerificaExistenciaInstanciaAnterior() As Boolean
            Dim vlArquivo As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "CM_" & CodigoIdentificadorSistema & ".pid")
            Dim vlAtual As Integer = Process.GetCurrentProcess().Id
            Try
                If File.Exists(vlArquivo) Then
                    Dim vlPid As Integer
                    If Integer.TryParse(File.ReadAllText(vlArquivo).Trim(), vlPid) AndAlso vlPid <> vlAtual Then
                        Try
                            If Not Process.GetProcessById(vlPid).HasExited AndAlso funMesmoPrograma(vlPid) Then Return True
                        Catch ex As ArgumentException
                            ' O processo registrado já terminou.
                        End Try
                    End If
                End If
                File.WriteAllText(vlArquivo, vlAtual.ToString())
            Catch ex As IOException
            Catch ex As UnauthorizedAccessException
            End Try
            Return False
        End Function

        ''' <summary>
        ''' O processo parPid roda este mesmo programa (o número de um processo encerrado pode ter
        ''' sido reaproveitado por outro): no Linux, a linha de comando dele em /proc traz o mesmo
        ''' executável (sob o Mono, o primeiro .exe da linha de comando); sem /proc, o processo
        ''' registrado é tomado pelo programa.
        ''' </summary>
        Private Shared Function funMesmoPrograma(ByVal parPid As Integer) As Boolean
            If Not File.Exists("/proc/self/cmdline") OrElse Not File.Exists("/proc/" & parPid & "/cmdline") Then Return True
            Dim vlProprio() As String = File.ReadAllText("/proc/self/cmdline").Split(ChrW(0))
            Dim vlPrograma As String = Path.GetFileName(If(vlProprio.FirstOrDefault(Function(a) a.EndsWith(".exe", StringComparison.OrdinalIgnoreCase)), vlProprio(0)))
            Return File.ReadAllText("/proc/" & parPid & "/cmdline").Split(ChrW(0)).Any(Function(a) Path.GetFileName(a).Equals(vlPrograma, StringComparison.OrdinalIgnoreCase))
        End Function

        ''' <summary>
        ''' O valor por extenso em português (ex.: 1234.5 com parMoeda = "mil duzentos e trinta e
        ''' quatro reais e cinquenta centavos"). Sem parMoeda, só a parte inteira, sem "reais".
        ''' </summary>
        Public Function NumeroPorExtenso(ByVal parValor As Decimal, Optional ByVal parMoeda As Boolean = True) As String
            Dim vlValor As Decimal = Math.Abs(Math.Round(parValor, 2))
            Dim vlInteiro As Decimal = Decimal.Truncate(vlValor)
            Dim vlCentavos As Integer = CInt((vlValor - vlInteiro) * 100)
            Dim vlTexto As String

            If Not parMoeda Then Return If(vlInteiro = 0, "zero", funExtensoInteiro(vlInteiro))

            vlTexto = ""
            If vlInteiro > 0 Then
                vlTexto = funExtensoInteiro(vlInteiro)
                ' "um milhão de reais", "dois mil reais": depois de milhão/bilhão redondos vem "de".
                If vlInteiro >= 1000000 AndAlso vlInteiro Mod 1000000 = 0 Then vlTexto &= " de"
                vlTexto &= If(vlInteiro = 1, " real", " reais")
            End If
            If vlCentavos > 0 Then
                If vlTexto <> "" Then vlTexto &= " e "
                vlTexto &= funExtensoInteiro(vlCentavos) & If(vlCentavos = 1, " centavo", " centavos")
            End If
            If vlTexto = "" Then vlTexto = "zero reais"
            Return vlTexto
        End Function

        Private Shared ReadOnly glfUnidades() As String = {"", "um", "dois", "três", "quatro", "cinco", "seis", "sete", "oito", "nove", "dez", "onze", "doze", "treze", "quatorze", "quinze", "dezesseis", "dezessete", "dezoito", "dezenove"}
        Private Shared ReadOnly glfDezenas() As String = {"", "", "vinte", "trinta", "quarenta", "cinquenta", "sessenta", "setenta", "oitenta", "noventa"}
        Private Shared ReadOnly glfCentenas() As String = {"", "cento", "duzentos", "trezentos", "quatrocentos", "quinhentos", "seiscentos", "setecentos", "oitocentos", "novecentos"}

        ''' <summary>Um número de 1 a 999 por extenso.</summary>
        Private Shared Function funExtensoCentena(ByVal parNumero As Integer) As String
            If parNumero = 100 Then Return "cem"
            Dim vlPartes As New List(Of String)
            If parNumero >= 100 Then vlPartes.Add(glfCentenas(parNumero \ 100))
            Dim vlResto As Integer = parNumero Mod 100
            If vlResto >= 20 Then
                vlPartes.Add(glfDezenas(vlResto \ 10))
                If vlResto Mod 10 > 0 Then vlPartes.Add(glfUnidades(vlResto Mod 10))
            ElseIf vlResto > 0 Then
                vlPartes.Add(glfUnidades(vlResto))
            End If
            Return String.Join(" e ", vlPartes)
        End Function

        ''' <summary>Um inteiro positivo por extenso, em grupos de milhar ("mil", "milhões", "bilhões" ...).</summary>
        Private Shared Function funExtensoInteiro(ByVal parNumero As Decimal) As String
            Dim vlSingular() As String = {"", "mil", "milhão", "bilhão", "trilhão"}
            Dim vlPlural() As String = {"", "mil", "milhões", "bilhões", "trilhões"}
            Dim vlGrupos As New List(Of Integer)
            Dim vlNumero As Decimal = parNumero
            Do While vlNumero > 0
                vlGrupos.Add(CInt(vlNumero Mod 1000))
                vlNumero = Decimal.Truncate(vlNumero / 1000)
            Loop
            Dim vlPartes As New List(Of String)
            For i As Integer = vlGrupos.Count - 1 To 0 Step -1
                If vlGrupos(i) = 0 Then Continue For
                Dim vlTexto As String = funExtensoCentena(vlGrupos(i))
                If i = 1 AndAlso vlGrupos(i) = 1 Then
                    vlTexto = "mil"
                ElseIf i > 0 Then
                    vlTexto &= " " & If(vlGrupos(i) = 1, vlSingular(Math.Min(i, 4)), vlPlural(Math.Min(i, 4)))
                End If
                vlPartes.Add(vlTexto)
            Next
            If vlPartes.Count = 0 Then Return "zero"
            ' O último grupo liga-se com "e" quando é menor que cem ou uma centena redonda
            ' (ex.: "mil e cem", "dois mil e cinco"); os demais, com espaço ("mil duzentos e dez").
            Dim vlResultado As String = vlPartes(0)
            For i As Integer = 1 To vlPartes.Count - 1
                Dim vlUltimo As Boolean = (i = vlPartes.Count - 1) AndAlso vlGrupos(0) <> 0 AndAlso (vlGrupos(0) < 100 OrElse vlGrupos(0) Mod 100 = 0)
                vlResultado &= If(vlUltimo, " e ", " ") & vlPartes(i)
            Next
            Return vlResultado
        End Function

    End Class

    ''' <summary>Configuração da proteção de tela do programa (tempo de espera e se está ligada).</summary>
    Public Class clsProtecaoTela

        ''' <summary>Minutos sem uso até a proteção de tela entrar.</summary>
        Public Property TempoEspera As Integer = 10

        ''' <summary>Se a proteção de tela está ligada (o programa a liga depois da entrada do usuário).</summary>
        Public Property Habilitada As Boolean

    End Class

End Namespace
