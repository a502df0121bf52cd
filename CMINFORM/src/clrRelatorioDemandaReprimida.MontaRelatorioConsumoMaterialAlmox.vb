' Builds and prints a repressed-demand report from a recordset. It lists only rows whose delivered
' quantity is below the requested quantity, grouped either by material or by the hierarchical
' requester location code, and broken by warehouse. A single pass compares each row's group key
' and warehouse with the previous qualifying row's, and closes the previous group with a subtotal
' line when either changes. Running totals are kept per group, per location level, per warehouse
' and overall. The lines are collected as 136-character strings in an array, with slots reserved
' ahead for warehouse totals and the grand total, and are then printed from the last index to the
' first, so lines stored after a group's details come out above them.
Option Explicit On

Imports VBLibrary
Imports SULibrary
Imports [AS].Comum

Partial Public Class clrRelatorioDemandaReprimida
    Inherits SULibrary.SUControlador

#Region "Relatório de Consumo - Almoxarifado"

    ''' <summary>
    ''' parAgrupa is compared with "MATERIAL" and "REQUISITANTE". Grouping only compares each row
    ''' with the previous qualifying row, so the rows must already be ordered by warehouse and then
    ''' by group key; rows of one group that are not adjacent produce separate subtotal lines.
    ''' </summary>
    Public Sub MontaRelatorioConsumoMaterialAlmox(ByVal snpParametro As DAORecordset, ByVal parAgrupa As String)

        Dim mTamMascAux As Short
        Dim mTamAuxMask1 As Short
        ' Running totals per location level for the requester grouping, indexed from 1 to the mask
        ' depth; element 0 is allocated but never summed.
        Dim mMont() As Decimal
        ' The material grouping keeps its current group's value, requested, delivered and returned
        ' subtotals here, while mMontTot sums every qualifying row for the grand total.
        Dim mMontSub As Decimal
        Dim mMontTot As Decimal
        Dim mMontReq As Decimal
        Dim mMontEnt As Decimal
        Dim mMontDev As Decimal

        On Error GoTo PROC_ERR

        Dim i, j As Integer
        Dim mMaterAtu As String = ""
        ' Holds the previous qualifying row's group key; it starts empty, so the first qualifying
        ' row always takes the group-change branch.
        Dim mLocalAux As String = ""
        Dim mMaterAux As String = ""
        Dim mLocalAux1 As String = ""
        ' Stays "S" until the first qualifying row has seeded the subtotals, then becomes "N";
        ' after the loop, "N" means there is a last group and warehouse to close.
        Dim mAddTotal As String = ""
        Dim mLin() As Global.CM.Comum.typString
        Dim mMont1 As String = ""
        Dim mTitulo As String = ""
        ' Fixed widths keep the text columns aligned: a 6-character code, two spaces and a
        ' 24-character description make 32, the width of the first column.
        Dim mLocalizacao As New VB6FixedString(30)
        Dim mDs_Material As New VB6FixedString(24)
        Dim mCd_Material_Edit As New VB6FixedString(6)
        Dim mTxColuna As String = ""

        Dim mCdAlmoxAtu As Short
        Dim mMontSubAlmox As Decimal
        ' Index of the blank slot reserved for the current warehouse's total line; it is filled
        ' only when that warehouse closes.
        Dim mLinTotAlmoxarifado As Integer
        Dim mAno_Reprimida As Integer

        If parAgrupa = "REQUISITANTE" Then
            '---------------------------------------------------------------------------
            ' OBTEM O TAMANHO DO CÓDIGO DE LOCALIZAÇÃO
            '---------------------------------------------------------------------------
            glbSQL = supTiraMascara(glbMascLocal, mTamMascAux)

            '---------------------------------------------------------------------------
            ' REDIMENSIONA O VETOR UTILIZADO PARA O TOTALIZADOR DE REQUISITAVEIS,
            ' ENTREGUES, REPRIMIDOS E VALOR
            '---------------------------------------------------------------------------
            ReDim mMont(mTamMascAux)
            For j = 0 To mTamMascAux
                mMont(j) = 0
            Next
        End If

        ' The first row's warehouse is read right after this, so the recordset must hold at least
        ' one row, even one that does not qualify.
        snpParametro.MoveFirst()


        '-----------------------------------------------------------------------------
        ' MONTA AS LINHAS DE CABEÇALHOS
        '-----------------------------------------------------------------------------
        i = 2
        ' Index 1 is kept for the TOTAL GERAL line, which is written only after the loop.
        ReDim mLin(i)

        '--------------------------------------------------------------------------------
        ' Ativa flag para controlar se adiciona o total da quebra, uma vez que estamos 
        ' quebrando na hierarquia
        '--------------------------------------------------------------------------------
        mAddTotal = "S"

        ' Reserves slots 3 to 5 for the first warehouse, with slot 4 as its total placeholder;
        ' because printing runs backwards, that total comes out below the warehouse's lines.
        ReDim Preserve mLin(VB6ArrayMethods.UBound6(mLin, 1) + 3)
        mLinTotAlmoxarifado = i + 2
        mLin(i + 1).Texto = " "
        mLin(i + 2).Texto = " "
        mLin(i + 3).Texto = " "

        i = i + 3
        mCdAlmoxAtu = snpParametro("cdAlmoxarifado").Value
        mMontSubAlmox = 0
        ' Start year taken from the initial date; in requester mode each row's dtAno replaces it,
        ' and the last value is used for the location descriptions in the final closing lines.
        mAno_Reprimida = Year(CDate(mskdtInicial.FormattedText))

        Do While Not snpParametro.EOF

            ' Rows with nothing repressed are skipped entirely, totals included: 10 requested and
            ' 10 delivered is ignored, while 10 requested and 7 delivered is kept with 3
            ' repressed.
            If snpParametro("qtdeEntregue").Value < snpParametro("qtdeRequisitada").Value Then

                ' A cancel during the build leaves before anything has been printed.
                If modSUPRINT.glbRelatorioCancelado Then
                    Exit Sub
                End If

                '---------------------------------------------------------------------------
                ' Agrupamento por material
                '---------------------------------------------------------------------------
                If parAgrupa = "MATERIAL" Then
                    ' The material key is zero-padded to six digits, so code 123 becomes "000123".
                    mMaterAtu = VB6Methods.Format6(snpParametro("cdMaterial").Value, "000000", 0, 0)

                    '---------------------------------------------------------------------------
                    'Agrupamento por requisitante
                    '---------------------------------------------------------------------------
                Else
                    mMaterAtu = supEditaMascara(snpParametro("cdLocalizacao").Value, glbMascLocal)
                    mAno_Reprimida = snpParametro("dtAno").Value
                End If

                If parAgrupa = "REQUISITANTE" Then
                    ' Refreshes mTamMascAux to the depth of the current row's location key.
                    glbSQL = supTiraMascara(mMaterAtu, mTamMascAux)
                End If


                '--------------------------------------------------------------------------------------
                '  Faz o controle de alterações de níveis
                '  Caso o requisitante/material atual seja igual ao anterior, faz a soma 
                '--------------------------------------------------------------------------------------
                If mMaterAtu = mLocalAux And mCdAlmoxAtu = snpParametro("cdAlmoxarifado").Value Then

                    ' Requester level totals are added for every qualifying row at the end of the
                    ' iteration, so this branch sums nothing for that mode.
                    If parAgrupa = "REQUISITANTE" Then

                    Else
                        ' Amounts are summed as absolute values rounded to two decimals through
                        ' text, so -12.346 adds 12.35 and totals match the printed figures.
                        mMontSub = mMontSub + CDbl(VB6Methods.Format6(VB6Methods.Abs6(snpParametro("Valor").Value), "0.00", 0, 0))
                        mMontReq = mMontReq + CDec(snpParametro("qtdeRequisitada").Value)
                        mMontEnt = mMontEnt + CDec(snpParametro("qtdeEntregue").Value)
                        mMontDev = mMontDev + CDec(snpParametro("qtdeDevolvida").Value)

                    End If
                    ' Total do almoxarifado
                    mMontSubAlmox = mMontSubAlmox + CDbl(VB6Methods.Format6(VB6Methods.Abs6(snpParametro("Valor").Value), "0.00", 0, 0))

                Else

                    ' On the first qualifying row there is no previous group to print, so the
                    ' subtotals are only seeded from this row.
                    If mAddTotal = "S" Then

                        If parAgrupa = "REQUISITANTE" Then

                        Else
                            mMontSub = VB6Methods.Format6(VB6Methods.Abs6(snpParametro("Valor").Value), "0.00", 0, 0)
                            mMontReq = snpParametro("qtdeRequisitada").Value
                            mMontEnt = snpParametro("qtdeEntregue").Value
                            mMontDev = snpParametro("qtdeDevolvida").Value
                        End If

                        mMontSubAlmox = VB6Methods.Format6(VB6Methods.Abs6(snpParametro("Valor").Value), "0.00", 0, 0)

                        ' Não procede a quebra
                        mAddTotal = "N"

                    Else
                        If parAgrupa = "REQUISITANTE" Then
                            ' Resets mTamMascAux to the previous key's depth, so mMont at that
                            ' index is the deepest-level subtotal of the group being closed.
                            glbSQL = supTiraMascara(mLocalAux, mTamMascAux)
                            mTxColuna = VB6Methods.Format6(mMont(mTamMascAux), "#,##0.00", 0, 0)
                        Else
                            mTxColuna = VB6Methods.Format6(mMontSub, "#,##0.00", 0, 0)
                        End If
                        ' If the thousands-separated text overflows the column, it falls back to
                        ' plain digits: 1234567890123.45 gives 20 characters with separators and
                        ' 16 without.
                        If VB6Methods.Len6(mTxColuna) > 16 Then
                            mTxColuna = VB6Methods.Format6(If(parAgrupa = "REQUISITANTE", mMont(mTamMascAux), mMontSub), "0.00", 0, 0)
                        End If

                        ' i always points at the last filled slot; each new line grows the array
                        ' by one and starts as 136 spaces before the fields are written into it.
                        i = i + 1
                        ReDim Preserve mLin(VB6ArrayMethods.UBound6(mLin, 1) + 1)
                        mLin(i).Texto = Space(136)

                        '--------------------------------------------------------------------------------
                        'agrupamento POR MATERIAL
                        '--------------------------------------------------------------------------------
                        If parAgrupa = "MATERIAL" Then
                            ' The padded key is turned back into a number for the description
                            ' lookup, so "000123" is looked up as 123.
                            mDs_Material.Value = funProcuraDaProduto(CInt(Val(mLocalAux)), 0, 0)
                            mCd_Material_Edit.Value = mLocalAux
                            ' The numeric columns abut: 48+15=63, 63+16=79, 79+16=95 and
                            ' 95+16=111, and the value column runs from 111 to 127.
                            supMontaLinha(mLin(i).Texto, mCd_Material_Edit.Value & "  " & mDs_Material.Value, 32, "E", 2)
                            supMontaLinha(mLin(i).Texto, VB6Methods.Format6(mMontReq, "#,##0.00", 0, 0), 15, "D", 48)
                            supMontaLinha(mLin(i).Texto, VB6Methods.Format6(mMontEnt, "#,##0.00", 0, 0), 16, "D", 63)
                            ' The repressed quantity is derived as requested minus delivered, so a
                            ' group with 25 requested and 18 delivered shows 7.
                            supMontaLinha(mLin(i).Texto, VB6Methods.Format6(mMontReq - mMontEnt, "#,##0.00", 0, 0), 16, "D", 79)
                            supMontaLinha(mLin(i).Texto, VB6Methods.Format6(mMontDev, "#,##0.00", 0, 0), 16, "D", 95)
                        Else
                            '-------------------------------------------------------------------------------
                            ' SENÃO É MATERIAL, REMONTA NÍVEIS
                            '--------------------------------------------------------------------------------
                            mLocalizacao.Value = mLocalAux & " - " & funProcuradsLocalizacao(supTiraMascara(mLocalAux, modRotinas.glbErro), CShort(Val(snpParametro("dtAno").Value)))
                            supMontaLinha(mLin(i).Texto, mLocalizacao.Value, 32, "E", 2)
                        End If

                        supMontaLinha(mLin(i).Texto, mTxColuna, 17, "D", 111)

                        '-------------------------------------------------------------------------
                        'Incrementa o item com o valor das próximas linha
                        '-------------------------------------------------------------------------
                        If parAgrupa = "REQUISITANTE" Then
                            mMont(mTamMascAux) = VB6Methods.Format6(VB6Methods.Abs6(snpParametro("Valor").Value), "0.00", 0, 0)

                        Else
                            ' Starts the new material group's subtotals from the current row.
                            mMontSub = VB6Methods.Format6(VB6Methods.Abs6(snpParametro("Valor").Value), "0.00", 0, 0)
                            mMontReq = snpParametro("qtdeRequisitada").Value
                            mMontEnt = snpParametro("qtdeEntregue").Value
                            mMontDev = snpParametro("qtdeDevolvida").Value
                        End If

                        '-------------------------------------------------------------------------------
                        ' Agrupamento por requisitante
                        '-------------------------------------------------------------------------------
                        If parAgrupa = "REQUISITANTE" Then
                            ' Works on copies, because mMaterAtu is still needed later in this
                            ' iteration for the next comparison and for the level totals.
                            mMaterAux = mMaterAtu
                            mLocalAux1 = mLocalAux
                            ' This gives the same depth that mTamMascAux received, so both If
                            ' expressions below reduce to the previous key's depth.
                            glbSQL = supTiraMascara(mLocalAux, mTamAuxMask1)

                            ' Zera os vetor entre níveis que foram ignorados
                            For j = If(mTamMascAux = mTamAuxMask1, mTamMascAux, mTamAuxMask1) To VB6ArrayMethods.UBound6(mMont, 1)
                                mMont(j) = 0
                            Next

                            ' This walks up from the level above the previous key's depth to level
                            ' 1. At each level both keys are cut to j levels by
                            ' supRetornaNNiveisMascara. Where they differ, or the warehouse changes,
                            ' the old group at that level is closed: its subtotal is printed and
                            ' cleared. For example,
                            ' old 01.02.03 and new 01.04.01 close 01.02 at level 2, while level 1
                            ' (01) keeps accumulating.
                            For j = If(mTamMascAux = mTamAuxMask1, mTamMascAux, mTamAuxMask1) - 1 To 1 Step -1
                                mMaterAux = supRetornaNNiveisMascara(mMaterAux, j)
                                mLocalAux1 = supRetornaNNiveisMascara(mLocalAux1, j)

                                If Not mMaterAux = mLocalAux1 Or mCdAlmoxAtu <> snpParametro("cdAlmoxarifado").Value Then

                                    mLocalizacao.Value = mLocalAux1 & " - " & funProcuradsLocalizacao(supTiraMascara(mLocalAux1, modRotinas.glbErro), CShort(Val(snpParametro("dtAno").Value)))
                                    mTxColuna = VB6Methods.Format6(mMont(j), "#,##0.00", 0, 0)
                                    i = i + 1
                                    ReDim Preserve mLin(VB6ArrayMethods.UBound6(mLin, 1) + 1)
                                    mLin(i).Texto = Space(136)
                                    supMontaLinha(mLin(i).Texto, mLocalizacao.Value, 32, "E", 2)
                                    supMontaLinha(mLin(i).Texto, mTxColuna, 17, "D", 111)
                                    mMont(j) = 0
                                End If
                            Next
                        End If

                        ' The warehouse change is checked after the previous group's line is
                        ' stored, so that line stays in the old warehouse's block.
                        If mCdAlmoxAtu <> snpParametro("cdAlmoxarifado").Value Then
                            '-----------------------------------------------------------------------
                            ' Caso tenha quebra de almoxarifado , imprime a linha de totalização
                            ' do saldo anterior
                            '-----------------------------------------------------------------------
                            'Redimensiona o array para montar a total
                            ReDim Preserve mLin(VB6ArrayMethods.UBound6(mLin, 1) + 4)
                            ' Adds a blank line, the old warehouse's name, a blank line and a form
                            ' feed (character 12); printed backwards, the form feed starts a new
                            ' page and the name heads the old warehouse's lines.
                            mLin(i + 1).Texto = " "
                            mLin(i + 2).Texto = "Almoxarifado: " & mCdAlmoxAtu & " -  " & funProcuraDsAlmoxarifado(mCdAlmoxAtu)
                            mLin(i + 3).Texto = " "
                            mLin(i + 4).Texto = VB6VariantMethods.Chr6(12S)

                            i = i + 4
                            mTxColuna = VB6Methods.Format6(mMontSubAlmox, "#,##0.00", 0, 0)

                            If VB6Methods.Len6(mTxColuna) > 16 Then
                                mTxColuna = VB6Methods.Format6(mMontSubAlmox, "0.00", 0, 0)
                            End If

                            ' Fills the placeholder reserved when the old warehouse began, so its
                            ' total sits at the bottom of that warehouse's printed block.
                            mLin(mLinTotAlmoxarifado).Texto = Space(136)
                            supMontaLinha(mLin(mLinTotAlmoxarifado).Texto, "TOTAL Almoxarifado " & mCdAlmoxAtu & " -  " & funProcuraDsAlmoxarifado(mCdAlmoxAtu), 60, "E", 2)
                            supMontaLinha(mLin(mLinTotAlmoxarifado).Texto, mTxColuna, 17, "D", 111)

                            'Redimensiona o array para montar a próxima linha de cabeçalho
                            ReDim Preserve mLin(VB6ArrayMethods.UBound6(mLin, 1) + 3)

                            ' Reserves three slots for the new warehouse, and the middle one
                            ' becomes its total placeholder.
                            mLin(i + 1).Texto = " "
                            mLin(i + 2).Texto = " "
                            mLin(i + 3).Texto = " "

                            mLinTotAlmoxarifado = i + 2
                            i = i + 3
                            ' The new warehouse's subtotal starts with this row, which already
                            ' belongs to it.
                            mMontSubAlmox = VB6Methods.Format6(VB6Methods.Abs6(snpParametro("Valor").Value), "0.00", 0, 0)
                        Else
                            ' Same warehouse with a new group key: the row is only added to the
                            ' running warehouse total.
                            mMontSubAlmox = mMontSubAlmox + VB6Methods.Format6(VB6Methods.Abs6(snpParametro("Valor").Value), "0.00", 0, 0)
                        End If

                    End If

                    ' Remembers the key and warehouse of this qualifying row for the next row's
                    ' comparison.
                    mLocalAux = mMaterAtu
                    mCdAlmoxAtu = snpParametro("cdAlmoxarifado").Value
                End If

                ' The detail value is first rounded to two decimals and then given thousands
                ' separators, with the same overflow fallback as the subtotals.
                mTxColuna = VB6Methods.Format6(VB6Methods.Format6(VB6Methods.Abs6(snpParametro("Valor").Value), "0.00", 0, 0), "#,##0.00", 0, 0)
                If VB6Methods.Len6(mTxColuna) > 16 Then
                    mTxColuna = VB6Methods.Format6(VB6Methods.Format6(VB6Methods.Abs6(snpParametro("Valor").Value), "0.00", 0, 0), "0.00", 0, 0)
                End If

                i = i + 1
                ReDim Preserve mLin(VB6ArrayMethods.UBound6(mLin, 1) + 1)
                mLin(i).Texto = Space(136)

                '--------------------------------------------------------------------------------
                'agrupamento POR MATERIAL
                '--------------------------------------------------------------------------------
                If parAgrupa = "MATERIAL" Then
                    ' In material mode each detail line shows the location; it is indented to
                    ' column 10, while group lines start at column 2.
                    mLocalizacao.Value = supEditaMascara(snpParametro("cdLocalizacao").Value, glbMascLocal) & " - " & snpParametro("dsLocalizacao").Value
                    supMontaLinha(mLin(i).Texto, Left(mLocalizacao.Value, 32), 32, "E", 10)

                Else
                    ' In requester mode each detail line shows the material code and description
                    ' instead.
                    mCd_Material_Edit.Value = VB6Methods.Format6(snpParametro("cdMaterial").Value, "000000", 0, 0)
                    mDs_Material.Value = snpParametro("daMaterial").Value
                    supMontaLinha(mLin(i).Texto, mCd_Material_Edit.Value & "  " & Left(mDs_Material.Value, 32), 32, "E", 10)

                End If
                ' The unit abbreviation goes into a 4-character field at column 41, between the
                ' description and the requested quantity.
                supMontaLinha(mLin(i).Texto, funProcuraSgUnidadeMedida(snpParametro("cdUnidadeMedida").Value), 4, "E", 41)
                supMontaLinha(mLin(i).Texto, VB6Methods.Format6(snpParametro("qtdeRequisitada").Value, "#,##0.00", 0, 0), 15, "D", 48)
                supMontaLinha(mLin(i).Texto, VB6Methods.Format6(snpParametro("qtdeEntregue").Value, "#,##0.00", 0, 0), 16, "D", 63)
                supMontaLinha(mLin(i).Texto, VB6Methods.Format6(snpParametro("qtdeRequisitada").Value - snpParametro("qtdeEntregue").Value, "#,##0.00", 0, 0), 16, "D", 79)
                supMontaLinha(mLin(i).Texto, VB6Methods.Format6(snpParametro("qtdeDevolvida").Value, "#,##0.00", 0, 0), 16, "D", 95)
                supMontaLinha(mLin(i).Texto, mTxColuna, 17, "D", 111)

                ' The grand total grows with every qualifying row, whatever the grouping mode.
                mMontTot = mMontTot + CDbl(VB6Methods.Format6(VB6Methods.Abs6(snpParametro("Valor").Value), "0.00", 0, 0))

                If parAgrupa = "REQUISITANTE" Then

                    glbSQL = supTiraMascara(mMaterAtu, mTamMascAux)

                    ' The row's value is added to every level from its own depth up to 1; for a
                    ' three-level key, mMont(3), mMont(2) and mMont(1) each grow by the same
                    ' amount.
                    For j = mTamMascAux To 1 Step -1
                        mMont(j) = mMont(j) + VB6Methods.Format6(VB6Methods.Abs6(snpParametro("Valor").Value), "0.00", 0, 0)
                    Next

                End If

            End If

            snpParametro.MoveNext()

        Loop


        ' Encerra o loop vamos montar o grid com totais
        If mAddTotal = "N" Then
        If parAgrupa = "REQUISITANTE" Then
            ' Closes the last group with the same subtotal choice used inside the loop.
            mTxColuna = VB6Methods.Format6(mMont(mTamMascAux), "#,##0.00", 0, 0)

            If VB6Methods.Len6(mTxColuna) > 16 Then
                mTxColuna = VB6Methods.Format6(mMont(mTamMascAux), "0.00", 0, 0)
            End If

        Else
            mTxColuna = VB6Methods.Format6(mMontSub, "#,##0.00", 0, 0)

            If VB6Methods.Len6(mTxColuna) > 16 Then
                mTxColuna = VB6Methods.Format6(mMontSub, "0.00", 0, 0)
            End If
        End If

        i = i + 1
        ReDim Preserve mLin(VB6ArrayMethods.UBound6(mLin, 1) + 1)
        mLin(i).Texto = Space(136)

        If parAgrupa = "MATERIAL" Then
            mCd_Material_Edit.Value = mLocalAux
            mDs_Material.Value = funProcuraDaProduto(CInt(Val(mLocalAux)), 0, 0)

            supMontaLinha(mLin(i).Texto, mCd_Material_Edit.Value & "  " & mDs_Material.Value, 32, "E", 2)
            supMontaLinha(mLin(i).Texto, VB6Methods.Format6(mMontReq, "#,##0.00", 0, 0), 15, "D", 48)
            supMontaLinha(mLin(i).Texto, VB6Methods.Format6(mMontEnt, "#,##0.00", 0, 0), 16, "D", 63)
            supMontaLinha(mLin(i).Texto, VB6Methods.Format6(mMontReq - mMontEnt, "#,##0.00#", 0, 0), 16, "D", 79)
            supMontaLinha(mLin(i).Texto, VB6Methods.Format6(mMontDev, "#,##0.00", 0, 0), 16, "D", 95)

        Else
            ' The year used here is the last qualifying row's dtAno in requester mode.
            mLocalizacao.Value = mLocalAux & " - " & funProcuradsLocalizacao(supTiraMascara(mLocalAux, modRotinas.glbErro), CShort(mAno_Reprimida))
            supMontaLinha(mLin(i).Texto, mLocalizacao.Value, 32, "E", 2)
        End If
        supMontaLinha(mLin(i).Texto, mTxColuna, 17, "D", 111)

        If parAgrupa = "REQUISITANTE" Then

            ' At the end every ancestor level of the last key is closed, deepest first; printed
            ' backwards, level 1 comes out on top.
            For j = mTamMascAux - 1 To 1 Step -1
                mLocalAux = supRetornaNNiveisMascara(mLocalAux, j)
                mLocalizacao.Value = mLocalAux & " - " & funProcuradsLocalizacao(supTiraMascara(mLocalAux, modRotinas.glbErro), CShort(mAno_Reprimida))
                mTxColuna = VB6Methods.Format6(mMont(j), "#,##0.00", 0, 0)
                i = i + 1
                ReDim Preserve mLin(VB6ArrayMethods.UBound6(mLin, 1) + 1)
                mLin(i).Texto = Space(136)
                supMontaLinha(mLin(i).Texto, mLocalizacao.Value, 32, "E", 2)
                supMontaLinha(mLin(i).Texto, mTxColuna, 17, "D", 111)
            Next
        End If

        ' The last warehouse gets its name lines but no form feed, because its block is printed
        ' first.
        ReDim Preserve mLin(VB6ArrayMethods.UBound6(mLin, 1) + 3)

        mLin(i + 1).Texto = " "
        '------------------------------------------------------------------------------
        mLin(i + 2).Texto = "Almoxarifado: " & mCdAlmoxAtu & " -  " & funProcuraDsAlmoxarifado(mCdAlmoxAtu)
        mLin(i + 3).Texto = " "
        i = i + 3
        mTxColuna = VB6Methods.Format6(mMontSubAlmox, "#,##0.00", 0, 0)
        If VB6Methods.Len6(mTxColuna) > 16 Then
            mTxColuna = VB6Methods.Format6(mMontSubAlmox, "0.00", 0, 0)
        End If
        mLin(mLinTotAlmoxarifado).Texto = Space(136)
        supMontaLinha(mLin(mLinTotAlmoxarifado).Texto, "TOTAL Almoxarifado " & mCdAlmoxAtu & " -  " & funProcuraDsAlmoxarifado(mCdAlmoxAtu), 60, "E", 2)
        supMontaLinha(mLin(mLinTotAlmoxarifado).Texto, mTxColuna, 17, "D", 111)
        End If

        ' The grand total goes into slot 1, which is among the last slots printed because of the
        ' backward order.
        mTxColuna = VB6Methods.Format6(mMontTot, "#,##0.00", 0, 0)

        mLin(1).Texto = Space(136)
        '---------------------------------------------------------------------------------
        supMontaLinha(mLin(1).Texto, "TOTAL GERAL", 32, "E", 2)

        supMontaLinha(mLin(1).Texto, mTxColuna, 17, "D", 111)

        '--------------------------------------------------------------------------------
        '  IMPRESSÃO DAS LINHAS
        '--------------------------------------------------------------------------------
        For i = VB6ArrayMethods.UBound6(mLin, 1) To 0 Step -1
            '-----------------------------------------------------------------------------
            ' SE SOLICITADO O CANCELAMENTO , SAI FORÇADO
            '-----------------------------------------------------------------------------

            If modSUPRINT.glbRelatorioCancelado Then
                Exit Sub
            End If

            '-----------------------------------------------------------------------------
            'Impressão normal das linhas do grid
            '-----------------------------------------------------------------------------
            If parAgrupa = "REQUISITANTE" Then
                ' The headings depend only on the grouping mode, though they are rebuilt for every
                ' line.
                mMont1 = "AGRUPADO POR REQUISITANTE/MATERIAL"
                mTitulo = " REQUISITANTE/MATERIAL                  UNID       REQUISITADO        ENTREGUE       REPRIMIDO       DEVOLVIDO            VALOR"
            Else
                mMont1 = "AGRUPADO POR MATERIAL/REQUISITANTE"
                mTitulo = " MATERIAL/REQUISITANTE                  UNID       REQUISITADO        ENTREGUE       REPRIMIDO       DEVOLVIDO            VALOR"
            End If

            ' When that option is selected, the heading notes that values are period averages.
            If optTipoValores1.Value Then
                mMont1 = mMont1 & " - VALORES MÉDIOS DO PERÍODO"
            End If

            ' While modSUPRINT.glbSaltouPagina is nonzero, the group heading, a blank line and the
            ' column titles are printed before the next report line.
            If modSUPRINT.glbSaltouPagina <> 0 Then
                supImprimeLinha(mMont1, "<N>")
                supImprimeLinha("", "")
                supImprimeLinha(mTitulo, "<N>")
            End If

            ' Printing runs from the highest index down to 0, so subtotal and heading lines built
            ' after their details come out above them.
            supImprimeLinha(mLin(i).Texto, "")

        Next

        Exit Sub

PROC_ERR:
        ' Any runtime error, such as an unreadable start date or an empty recordset, shows the
        ' translated message and ends the routine; lines built so far are not printed.
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        Exit Sub
        Resume

    End Sub

#End Region

End Class
