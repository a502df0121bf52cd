' Stands in for AS.Comum.modTrataErrosCompat of the maker's shared library: shows an exception
' to the user and raises the exceptions that interrupt a job (with or without a message).
Namespace Global.AS.Comum

    Public Module modTrataErrosCompat

    End Module

End Namespace
