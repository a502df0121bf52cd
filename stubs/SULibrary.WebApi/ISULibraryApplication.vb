' Stands in for SULibrary.WebApi.ISULibraryApplication: what a web application built on the
' library hands to it (UseSULibrary): its start-up, database update, the steps around a user's
' sign-in and the menu of the web client.
Namespace Global.SULibrary.WebApi

    Public Interface ISULibraryApplication
        ''' <summary>Prepares the application once its database is open; False stops it.</summary>
        Function Initialize() As Boolean
        ''' <summary>Brings the database up to the application's version; False stops it.</summary>
        Function UpdateDataBase() As Boolean
        ''' <summary>Runs before a user's password is checked; False refuses the sign-in.</summary>
        Function BeforeLogon() As Boolean
        ''' <summary>Runs once the user is signed in (glbCdUsuario set); False refuses the sign-in.</summary>
        Function AfterLogon() As Boolean
        ''' <summary>The menu named nmMenu as user cdUsuario may see it.</summary>
        Function CreateMenu(cdUsuario As Integer, nmMenu As String) As IList(Of MenuModel)
    End Interface

End Namespace
