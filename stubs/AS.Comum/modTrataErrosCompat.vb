' Stands in for AS.Comum.modTrataErrosCompat of the maker's shared library: the exceptions that
' interrupt a job (LancaMsgInterrupcao with a message for the user, LancaSilentAbort and
' TrataBoolEx without one)
' and ExibeException, which the callers' Catch blocks use to tell the user what went wrong.
Imports SULibrary.modSULIB

Namespace Global.AS.Comum

    ''' <summary>A job interrupted on purpose; Message is what the user is told.</summary>
    Public Class InterrupcaoException
        Inherits Exception
        Public Sub New(parMensagem As String, parCausa As Exception)
            MyBase.New(parMensagem, parCausa)
        End Sub
    End Class

    ''' <summary>A job interrupted on purpose after the user was already told (or nothing is to be said).</summary>
    Public Class SilentAbortException
        Inherits Exception
        Public Sub New(parCausa As Exception)
            MyBase.New("Operação interrompida.", parCausa)
        End Sub
    End Class

    Public Module modTrataErrosCompat

        ''' <summary>Interrupts the job; ExibeException shows parMensagem to the user.</summary>
        Public Sub LancaMsgInterrupcao(ByVal parMensagem As String, Optional ByVal parCausa As Exception = Nothing)
            Throw New InterrupcaoException(parMensagem, parCausa)
        End Sub

        ''' <summary>Interrupts the job without any further message.</summary>
        Public Sub LancaSilentAbort(Optional ByVal parCausa As Exception = Nothing)
            Throw New SilentAbortException(parCausa)
        End Sub

        ''' <summary>Interrupts the job without a message when parResultado is False (the routine that gave it has told the user).</summary>
        Public Sub TrataBoolEx(ByVal parResultado As Boolean)
            If Not parResultado Then LancaSilentAbort()
        End Sub

        ''' <summary>
        ''' Tells the user about parExcecao (Nothing: the exception being handled, Err's): an
        ''' interruption shows its message, a silent abort shows nothing, any other error shows its
        ''' description as an error.
        ''' </summary>
        Public Sub ExibeException(ByVal parExcecao As Exception)
            Dim locExcecao As Exception = If(parExcecao, Err.GetException())
            If locExcecao Is Nothing Then Exit Sub
            If TypeOf locExcecao Is Reflection.TargetInvocationException AndAlso locExcecao.InnerException IsNot Nothing Then locExcecao = locExcecao.InnerException
            If TypeOf locExcecao Is SilentAbortException Then Exit Sub
            If TypeOf locExcecao Is InterrupcaoException Then
                supSMsgBox(locExcecao.Message, vbExclamation)
                Exit Sub
            End If
            supSMsgBox("Ocorreu um erro:" & vbCrLf & locExcecao.Message, vbCritical)
        End Sub

    End Module

End Namespace
