' Stands in for AS.Comum.modXLIB (continued): the container of the side menu's "roteiro" (the
' steps of a module's work, one row per menu entry), whose fields the shared library defines.
Imports SULibrary

Namespace Global.AS.Comum

    Partial Public Module modXLIB

        ''' <summary>
        ''' Gives parRoteiro the fields of a roteiro, with no rows: Fase, Tipo and Visivel (numbers),
        ''' Key, dsFase, Parametros and Menu (text).
        ''' </summary>
        Public Sub sugCriaCamposRoteiro(ByVal parRoteiro As clsContainer)
            parRoteiro.DeleteAll()
            parRoteiro.DeleteFields()
            parRoteiro.AddField("Fase", enuContainerDataType.Integer)
            parRoteiro.AddField("Tipo", enuContainerDataType.Integer)
            parRoteiro.AddField("Visivel", enuContainerDataType.Integer)
            parRoteiro.AddField("Key", enuContainerDataType.String)
            parRoteiro.AddField("dsFase", enuContainerDataType.String)
            parRoteiro.AddField("Parametros", enuContainerDataType.String)
            parRoteiro.AddField("Menu", enuContainerDataType.String)
        End Sub

    End Module

End Namespace
