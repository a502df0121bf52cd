' Links a material to a manufacturer with a barcode by inserting one row into FabricanteMaterial.
' cmdGrava_Click requires a barcode and checks three things in turn: it rejects a material already
' linked to this manufacturer, a barcode already used by another material, and a barcode used by
' this material under a different manufacturer. Only after these checks does it insert the row
' inside a transaction and close the form. SQL text and connection settings come from globals
' shared with the library calls.
Option Strict Off
Option Explicit On

Imports SULibrary
Imports SULibrary.modSULIB
Imports SULibrary.modSUSQL
Imports CM.Comum.modCMLIB
Imports CM.Comum.modCMSQL
Imports [AS].Comum.modXLIB
Imports VBLibrary
Imports SUControls

Public Class clrVinculaFabricante
    Inherits SUControlador
    Public Property cmdCancela As ISUCommandButton
    Public Property cmdGrava As ISUCommandButton
    Public Property mskcdMaterial As ISUMask
    Public Property mskcdFabricante As ISUMask
    Public Property mskcdBarra As ISUMask
#Region "EVENTOS"
    Public Sub cmdCancela_Click()
        supFechaForm()
    End Sub

    ''' <summary>
    ''' Errors before the transaction go to EH and only show a message. Errors after it go to
    ''' EHTrans, which lets supVerificaErro choose between retry, ignore or exit.
    ''' </summary>
    Public Sub cmdGrava_Click()
        Dim objRec As DAORecordset

        On Error GoTo EH

        If Not supCampoPreenchido(mskcdBarra) Then
            Exit Sub
        End If

        ' CLng(Val(...)) turns the material text into a number, so only digits reach the SQL;
        ' empty text becomes 0.
        glbSQL = "SELECT * FROM FabricanteMaterial WHERE cdMaterial = " & CLng(Val(mskcdMaterial.Text))
        If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, glbTipoCURSOR_P_FWD_ONLY, glbPlataforma, objRec) = SUCesso Then
            If Not objRec.EOF Then
                ' Every row for this material is scanned, and any row with the same manufacturer
                ' code stops the save.
                Do While Not objRec.EOF
                    If objRec.Fields("cdfabricante").Value = Val(mskcdFabricante.Text) Then
                        supSMsgBox("Este material já está vinculado a este fabricante.", vbExclamation)
                        supVoltaCampo(mskcdBarra)
                        Exit Sub
                    End If

                    objRec.MoveNext()
                Loop
            End If
        End If

        ' The barcode is trimmed, any double quote inside it is doubled, and the whole value is
        ' wrapped in double quotes to form the string literal.
        glbSQL = "SELECT * FROM FabricanteMaterial WHERE cdCodigoBarra = " & Chr(34) & Replace(Trim(mskcdBarra.Text), Chr(34), Chr(34) & Chr(34)) & Chr(34)
        If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, glbTipoCURSOR_P_FWD_ONLY, glbPlataforma, objRec) = SUCesso Then
            ' Only the first row with this barcode is examined.
            If Not objRec.EOF Then
                ' Mudei a validação de código de barra... ODCM1658
                ' Código de barra deve ser válido mesmo para fabricantes diferentes.
                If objRec.Fields("cdMaterial").Value <> Val(mskcdMaterial.Text) Then
                    supSMsgBox("Código de Barra já cadastrado para o material: " & objRec.Fields("cdMaterial").Value _
                           & " - " & funProcuradsMaterial(objRec.Fields("cdMaterial").Value), vbExclamation)
                    supVoltaCampo(mskcdBarra)

                    Exit Sub
                ElseIf objRec.Fields("cdMaterial").Value = Val(mskcdMaterial.Text) Then
                    ' Como o código do fabricante não é chave, até posso ter o mesmo código de barra para o mesmo material.
                    ' Mas preciso validar o mesmo fabricante...
                    If Val(mskcdFabricante.Text) <> objRec.Fields("cdfabricante").Value Then
                        supSMsgBox("Código de barra já cadastrado para o fabricante: " & objRec.Fields("cdfabricante").Value & " - " & funProcuradsFabricante(objRec.Fields("cdfabricante").Value) & ", com o material: " & objRec.Fields("cdMaterial").Value _
                               & " - " & funProcuradsMaterial(objRec.Fields("cdMaterial").Value), vbExclamation)
                        supVoltaCampo(mskcdBarra)

                        Exit Sub
                    End If

                End If
            End If
        End If
        'UPGRADE_WARNING: Screen object was upgraded to Screen6. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="untgb-3CEF2652"'
        'UPGRADE_WARNING: Screen property Screen.MousePointer has a new behavior. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="2EED02CB-5C0E-4DC1-AE26-4A0CDBA9268F"'
        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass
        ' From here on, errors go to EHTrans instead of EH.
        On Error GoTo EHTrans

        supBeginTrans()

        glbSQL = "INSERT INTO FabricanteMaterial ("
        glbSQL = glbSQL & "cdFabricante, "
        glbSQL = glbSQL & "cdMaterial, "
        glbSQL = glbSQL & "cdCodigoBarra) "
        glbSQL = glbSQL & "VALUES ("
        glbSQL = glbSQL & CLng(Val(mskcdFabricante.Text))
        glbSQL = glbSQL & ", " & CLng(Val(mskcdMaterial.Text))
        glbSQL = glbSQL & ", " & Chr(34) & Replace(Trim(mskcdBarra.Text), Chr(34), Chr(34) & Chr(34)) & Chr(34)
        glbSQL = glbSQL & ")"

        ' If the insert fails, the transaction is rolled back and the pointer restored without a
        ' message from this method.
        If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, glbTipoCURSOR_DML, glbPlataforma) <> SUCesso Then
            supRollBack()
            VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
            Exit Sub
        End If

        supCommitTrans()
        'UPGRADE_WARNING: Screen object was upgraded to Screen6. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="untgb-3CEF2652"'
        'UPGRADE_WARNING: Screen property Screen.MousePointer has a new behavior. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="2EED02CB-5C0E-4DC1-AE26-4A0CDBA9268F"'
        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        ' The form is cleared before closing, after the commit succeeds.
        supLimpaForm(Form)
        supFechaForm()

        ' This Exit Sub keeps a successful save from falling into the error handlers below.
        Exit Sub
EHTrans:
        ' Retry runs the failing statement again, ignore clears the form, and any other answer
        ' leaves the method.
        Select Case supVerificaErro(Err)
            Case SULibrary.UltimaOperacao.supRETRY : Resume
            Case SULibrary.UltimaOperacao.supIGNORE : supLimpaForm(Form) : Exit Sub
            Case Else : Exit Sub
        End Select

EH:
        ' Reached only from errors raised before the transaction began.
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
    End Sub

    Public Sub Form_Load()
        On Error GoTo EH
        On Error Resume Next

        ' Sets up help, applies button permissions for the user and centres the form.
        Call funMudaHelp(Form)
        supAtribuiPermissaoBotoes((Form))
        supCentralizaForm(Form)

        Exit Sub
EH:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
    End Sub
#End Region

    Public Sub New(ByVal parForm As ISUForm)
        MyBase.New(parForm)
    End Sub
End Class
