' Stands in for the enumerations of SUControls. The screens name their members in many
' spellings; each spelling is a member here, and spellings of the same meaning share a value.
Namespace Global.SUControls
    ' 0 left, 1 right, 2 centre, 3 by data type
    Public Enum SUGridAlignment
        aeCentralizada = 2
        aeEsquerda = 0
        agCenter = 2
        agLeft = 0
        ALG_Center = 2
        ALG_Left = 0
        AliDireita = 1
        AliEsquerda = 0
        AlignCenter = 2
        AlignLeft = 0
        Center = 2
        CenterAlignCell = 2
        CenterJustify = 2
        Centro = 2
        Esquerda = 0
        flexAlignCenterTop = 2
        flexAlignLeftTop = 0
        gdaCenter = 2
        gdaLeft = 0
        General = 3
        GridAlignCenter = 2
        GridAlignLeft = 0
        GridLeft = 0
        GridRight = 1
        Left = 0
        Left_LeftJustify = 0
        LeftAlign = 0
        LeftAlignCell = 0
        LeftJustify = 0
        LeftTop = 0
        Right = 1
        RightAlign = 1
        RightTop = 1
        sualCenter = 2
        suAlignCenter = 2
        SUAlignLeft = 0
        SUAlignRight = 1
        sualLeft = 0
        sualRight = 1
        suCenter = 2
        sugaCenter = 2
        sugalCenter = 2
        sugalCentro = 2
        sugaLeft = 0
        sugalEsquerda = 0
        sugalLeft = 0
        sugaRight = 1
        suLeft = 0
        suRight = 1
        taCenterJustify = 2
        taLeftJustify = 0
        TextoAlinhadoCentro = 2
        TextoAlinhadoEsquerda = 0
        txtLeft = 0
        txtRight = 1
        Use_DataType = 3
        vbLeftJustifyGrid = 0
    End Enum

    ' 0 left, 1 right, 2 centre
    Public Enum SUMaskAlignment
        almLeft = 0
        CaptionLeft = 0
        Center = 2
        Custom = 0
        esq = 0
        Esquerda = 0
        EsquerdaAli = 0
        Horizontal = 0
        Left = 0
        Left_Justify = 0
        LeftCenter = 2
        LeftJustify = 0
        MaskRight = 1
        msk_Right = 1
        msLeft = 0
        muaLeft = 0
        Right = 1
        RightAligment = 1
        RightJustify = 1
        sgAlignCenterTop = 2
        smaLeftJustify = 0
        su_maRight = 1
        sualLeft = 0
        suDireita = 1
        suiLeft = 0
        sumaCenter = 2
        sumalEsquerda = 0
        sumaRight = 1
        sumRight = 1
        suRight = 1
        SURightAlign = 1
        taRightJustify = 1
        tmaRight = 1
        txtRight = 1
        umaAlignmentRight = 1
        vbLeftJustify = 0
        Vertical_Integrado = 0
    End Enum

    ' 0 text, 1 number, 2 date
    Public Enum SUMaskDataType
        AAtoAZ = 0
        Alfa = 0
        AlphaNumeric = 0
        AsDate = 2
        AsLong = 1
        Caracter = 0
        [Char] = 0
        cmDate = 2
        cmFloat = 1
        Codigo = 1
        Currency = 1
        CusDate = 2
        CusInteger = 1
        Data = 2
        [Date] = 2
        Date_ = 2
        DateDMY = 2
        DateTime = 2
        DateType = 2
        Day = 2
        ddmmyyyy = 2
        [Decimal] = 1
        DT_DATE_SEPARATOR = 2
        dtAlphaNumeric = 0
        dtDate = 2
        FixedLengthText = 0
        GridDate = 2
        GridNumeric = 1
        Int = 1
        [Integer] = 1
        IntegerNumber = 1
        IntegerType = 1
        Inteiro = 1
        LocalDate = 2
        [Long] = 1
        MaskNumerico = 1
        msdtDateTime = 2
        msdtInteger = 1
        msk_Data = 2
        msk_Numerico = 1
        msNumeric = 1
        mtpNUMBER_2 = 1
        mudData = 2
        mudStringCompleto = 0
        musMaskDate = 2
        N = 1
        Num_Aceita_Zero = 1
        Number = 1
        NumberOnly = 1
        Numeric = 1
        Numerica = 1
        Numerico = 1
        Numero = 1
        NumeroInteiro = 1
        Número = 1
        RDM_Date = 2
        RDM_Numeric = 1
        sbmdtDate = 2
        sbmdtInteger = 1
        sgCampoLong = 1
        ShortDate = 2
        SmallDateTime = 2
        SmallInt = 1
        smdtDate = 2
        smdtNumber = 1
        stmInteger = 1
        [String] = 0
        su_dtDate = 2
        su_dtString = 0
        suData = 2
        SUDataShortDate = 2
        SUDataTypeDate = 2
        SUDataTypeString = 0
        SUDate = 2
        SUDateMask = 2
        sudtDataHora = 2
        sudtDate = 2
        sudtInteger = 1
        sudtNumeric = 1
        sudtNumericDigits = 1
        sudtNumerico = 1
        suiDateTime = 2
        suInteger = 1
        suInteiro = 1
        suiString = 0
        sumadtData = 2
        sumadtLetra = 0
        SUMaskDataTypeData = 2
        suMaskDataTypeLong = 2
        SUMaskDataTypeNumérico = 2
        SUMaskDate = 2
        SUMaskInteger = 1
        sumBoth = 0
        sumdtInteger = 1
        sumkdtInteger = 1
        SUNumber = 1
        SUNumeric = 1
        sutDataHora = 2
        [Text] = 0
        tmdtChar = 0
        tmdtDate = 2
        TSUDate = 2
        TSUNumericWithoutDecimal = 1
        txtDate = 2
        txtNumber = 1
        TypeCNPJ = 0
        umzmsNumeric = 1
        Usuario = 0
        Vazia = 0
        vbDate = 2
        vbNumeric = 1
        vbSuMaskDataTypeLong = 2
        vbUpperCase = 0
    End Enum

    ' 0 text, 1 number, 2 date
    Public Enum SUGridColumnDataType
        cgNumeric = 1
        cmFloat = 1
        Codigo = 1
        cSingle = 1
        Currency = 1
        [Date] = 2
        dbDouble = 1
        [Decimal] = 1
        eDate_MY4 = 2
        Formatted = 0
        GRDT_Date = 2
        GRDT_Numeric = 1
        GridDTSInteger = 1
        GridDTSTyping = 0
        GridNumeric = 1
        Int = 1
        [Integer] = 1
        IntegerNumber = 1
        iSUGridColumnDataTypeChar = 0
        iSUGridColumnDataTypeInteger = 2
        maiuscula = 0
        N = 1
        Number = 1
        Numeric = 1
        Numerica = 1
        sgdtDouble = 1
        slDataTypeLong = 2
        [String] = 0
        SU_INTEGER = 1
        suDate = 2
        suDecimal = 1
        sugcdNumeric = 1
        sugcdtNumber = 1
        sugcdtNumeric = 1
        sugcdtNumerico = 1
        sugcNumeric = 1
        sugdtNumeric = 1
        SUGridNumeric = 1
        SUInteger = 1
        suNumeric = 1
        suShort = 1
        SUTypeDate = 2
        SUTypeString = 0
    End Enum

    ' 0 none, 1 horizontal, 2 vertical, 3 both, 4 automatic
    Public Enum SUMaskScrollbars
        Auto = 4
        Automatic = 4
        Automatico = 4
        [Both] = 3
        Button = 0
        csNoneHorizontal = 1
        e_All = 3
        Hide = 0
        Horizontal = 1
        Labels = 0
        Left = 0
        MaksScrollbarRight = 0
        msbNone = 0
        msk_Inexistente = 0
        mskNone = 0
        msNone = 0
        muHorizontal = 1
        Neither = 0
        Nenhum = 0
        Nenhuma = 0
        Never = 0
        [None] = 0
        Right = 0
        samBoth = 3
        samsHorizontal = 1
        sbHorizontal = 1
        ScrollbarsBoth = 3
        ScrollBoth = 3
        SeeNothing = 0
        sgVertical = 2
        smsbNormal = 0
        Spin = 0
        SU_Horizontal = 1
        su_msHorizontal = 1
        suAlways = 4
        suAutomatic = 4
        SUAutoNone = 4
        SUBarraVertical = 2
        suBoth = 3
        suHorizontal = 1
        suiBoth = 3
        sumaNone = 0
        SUMaskScrollbarHorizontal = 1
        suMaskScrollbarUpDown = 2
        sumbsHorizontalVertical = 3
        sumOnNone = 0
        sumScrollbarAutomatic = 4
        sumsNone = 0
        suNone = 0
        SUScrollbarBoth = 3
        susmVertical = 2
        tmsNone = 0
        umsNone = 0
        vbBoth = 3
        vbHorizontal = 1
        vbNone = 0
        vbScrollBoth = 3
        vbSuMaskScrollbarsNone = 0
        Vertical = 2
    End Enum

    ' 0 none, 1 horizontal, 2 vertical, 3 both, 4 automatic
    Public Enum SUGridScrollBar
        aeNormal = 0
        Alpha = 0
        Ambos = 3
        [Both] = 3
        [Default] = 0
        gdsbNone = 0
        GridSBDisabled = 0
        GridSBVertical = 2
        Horizontal = 1
        Never = 0
        No = 0
        [None] = 0
        RTL = 0
        sbNone = 0
        ScrollNone = 0
        SU_Horizontal = 1
        sugbsNone = 0
        SUGridScrollNone = 0
        SUGridSemBarraRolagem = 0
        sugsbNone = 0
        suNone = 0
        SUNoScrollBar = 0
        suScrollbarAutomatic = 4
        suScrollBarNone = 0
        susgsNone = 0
        susNone = 0
        suVertical = 2
        Vertical = 2
    End Enum

    ' 0 as typed, 1 upper, 2 lower, 3 capitalized
    Public Enum SUMaskStringCase
        Capitalized = 3
        sgToUpper = 1
    End Enum

    ' VB6 check box values
    Public Enum SUValueCheckBoxEnum
        SUChecked = 1
        SUUnChecked = 0
    End Enum

    ' VB6 check box values
    Public Enum enuCheckBoxValuesCompat
        vbChecked = 1
    End Enum

    Public Enum SUGridColumnType
        cgString = 0
        ColumnLabel = 1
        Currency = 2
        dbBound = 3
        Descriptor = 4
        Dual = 5
        FreeText = 6
        gdtNumeric = 7
        GridData = 8
        Normal = 9
        Output = 10
        Standard = 11
        [String] = 12
        sugctControl = 13
        sugctLabel = 14
        sugtText = 15
        suString = 16
        [Text] = 17
        TextColumn = 18
        Texto = 19
        tipoMáscara = 20
        tipoTexto = 21
        Valueless = 22
        VListAndNoCtrl = 23
    End Enum

    Public Enum SUGridLineInsertType
        _BEFORE = 0
        aeAbaixoSelecionada = 1
        After = 2
        AfterCurrent = 3
        AfterFocusLine = 4
        Always = 5
        AlwaysAvailable = 6
        Append = 7
        Before = 8
        BeforeCurrentLine = 9
        Bottom = 10
        ByEndKey = 11
        cmbPlacement = 12
        Down = 13
        [End] = 14
        EndOfData = 15
        gdlitAutomatic = 16
        geLineInsertAtEnd = 17
        GridLineAppend = 18
        InserirFim = 19
        InsertBlankLine = 20
        Invert = 21
        Last = 22
        LastLine = 23
        line = 24
        LineUp = 25
        LIT_DownEmpty = 26
        ltInsertAfterCurrentLine = 27
        NoInsert = 28
        [None] = 29
        Normal = 30
        [Nothing] = 31
        Pre = 32
        sgInsert = 33
        ShiftDown = 34
        stBehavior = 35
        suAfter = 36
        suBeforeFocused = 37
        suForceAdd = 38
        sugiAdd = 39
        sugilitTabAtEnd = 40
        sugInsDisable = 41
        sugitInsert = 42
        sugitLinesAfterSkeleton = 43
        sugliAutomatic = 44
        sugltAsPrevious = 45
        SUGridInsertHere = 46
        suInsertRow = 47
        suNone = 48
        suZero = 49
        Vertical = 50
    End Enum

    Public Enum SUGridToolTipType
        Auto = 0
        BaloonNot = 1
        [Both] = 2
        Cell = 3
        Description = 4
        eCodeToolTip = 5
        Fetch = 6
        FETCH_TOOLTIP = 7
        FromInsert = 8
        gdttHint = 9
        GridTTTDefault = 10
        Hierarchical = 11
        sgTtCellText = 12
        SpecificToThisColumn = 13
        suAllAtCaptionClick = 14
        SUGridToolTipContinuous = 15
        sugtitAdaptativo = 16
        sugtParent = 17
        SUHeader = 18
        SUTipIfClipped = 19
        suToolTipLastCell = 20
        suToolTipTyllAllCell = 21
        TIP_Empty = 22
        ToolTip = 23
        ttColumn = 24
        ttInformative = 25
        Value = 26
    End Enum

    Public Enum SUGridStyle
        gsDefault = 0
        gsLookUP = 1
    End Enum

    Public Enum SUGridColumnVerticalListStyle
        sugvlsNone = 0
        sugvlsUnion = 1
    End Enum

    Public Enum SUGridDataMode
        Attribute = 0
        Bound = 1
        DataModeKey = 2
        DBLess = 3
        Grid = 4
        LineByLine = 5
        Locked = 6
        NoData = 7
        Read = 8
        sugdmNone = 9
        sugmNotBound = 10
    End Enum

    Public Enum SUGridFontStyle
        GridFontStyleBold = 0
        Regular = 1
    End Enum

    Public Enum SUGridVListStyle
        gdvlNone = 0
        Simple = 1
        Standard = 2
        suFixed = 3
    End Enum

    Public Enum SUGridVListType
        NoVList = 0
        Relation = 1
        ssGridVListTypeList = 2
        sugvTEMMODAL = 3
        [Text] = 4
    End Enum

    Public Enum SUGridVListSytle
        Disabled = 0
        DropDownList = 1
    End Enum

    Public Enum SUGridVListStyles
        SU_Standard = 0
    End Enum

    Public Enum SUGridSelectionExitMode
        Column = 0
        GridSelectionExitModeBottomOrTop = 1
        seMoveToFirstCell = 2
        SUGridHighLightOnExit = 3
    End Enum

    Public Enum SUMaskButton
        ConsultaAvancada = 0
        mskButton = 1
        SUButtonCalendar = 2
        sumbSelVarios = 3
    End Enum

    Public Enum SUGridMarqueeStyle
        DottedCellBorder = 0
        HighlightRowOnly = 1
        SUGridMarqueeHighlightCellOnly = 2
    End Enum

    Public Enum SUMaskBorderStyle
        SULine = 0
    End Enum

    Public Enum enuItemType
        sitItem = 0
        sitTitle = 1
    End Enum

    ' The value-list item a column starts with, counted from 1.
    Public Enum SUGridVListDefault
        Second = 2
    End Enum

End Namespace
