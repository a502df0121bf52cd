''' <summary>
''' One retroactive movement log record. It holds the movement key and its date, user, almoxarifado,
''' lock date, reason, document, operation and material, plus quantity and balance.
''' </summary>
Public Structure typLogMovtoRetroativo

    Dim chMovimento As Integer
    Dim dtMovimento As String
    Dim inTipoMovimento As Short
    Dim cdUsuario As Short
    Dim cdAlmoxarifado As Short
    Dim dtBloqueio As String
    Dim dsMotivo As String
    Dim nrLacamento As Integer
    Dim nrDocumento As String
    Dim nrSerie As String
    Dim cdOperacao As Short
    Dim cdMaterial As Integer
    Dim dtMovtoRet As String
    Dim qtdeMaterial As Decimal
    Dim sldQuantidade As Decimal

End Structure
