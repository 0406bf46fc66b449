' Stand-in for the enum types of the outside mrTextbox control library: every enum type name and member name that
' 004 writes (generated from its designers and code; case variants merged, VB being case-insensitive). The values are
' unknown; _IType groups its members as 0 = text, 2 = number, 3 = date, as the designers' CType(n, _IType) show.
' Not declared: mrTextbox.BorderStyle and mrTextbox.InputType (one form writes them), whose names are taken by the
' inherited BorderStyle property and the InputType property that ~1,000 other lines set.
Namespace mrTextbox
    Partial Public Class mrTextbox
        Public Enum _Algin : mrLeft : End Enum
        Public Enum _alig : Center : End Enum
        Public Enum _Align : LeftJustify : HL_LEFT : LEFT_ : Left : Left_Align : Mleft : mrLeft : sxAlign : End Enum
        Public Enum _Alignment : ASRight : L : LEFT_ALIGN : Left : Left_alignment : MRTXT_LEFT : Text_Left : m_Left _
            : mrLeft : mrLeftAlign : End Enum
        Public Enum _AlignmentConstants : mrLeft : End Enum
        Public Enum _AlignType : TextAllineatoASinistra : End Enum
        Public Enum _Allineamento : txtSX : End Enum
        Public Enum _appe : Normal : End Enum
        Public Enum _Appear : Normale : mrDefault : End Enum
        Public Enum _Appearance : TwoD : BIDI : Classic : F : F3D : FLAT : F_FLAT : FixedSingle_MrStyle : Flat_3D _
            : MFlat : NotSet : Standard : Windows : m_Classic : mrFlat : End Enum
        Public Enum _AppearanceConstants : mrIsDefault : End Enum
        Public Enum _Appearence : mrFlat : End Enum
        Public Enum _Aspetto : Stile_Office : End Enum
        Public Enum _ATypes : mr3D : End Enum
        Public Enum _BDStyle : UnderLine : End Enum
        Public Enum _BorderConstants : mrBorder3D : End Enum
        Public Enum _BorderStyle : InsetSolid : BOXED : B_SINGLE : BottomBorder : F : FixSingle : Fixed3D _
            : FixedSingle : Fixed_Single : ManualBorder : RegularNotList : SingleBorder3D : Style_XP : dTextNormal _
            : mr3D : mr_FixedDouble : mr_FixedSingle : End Enum
        Public Enum _BorderStyles : NoBorder : End Enum
        Public Enum _BorderType : FixedSingle : Flat : End Enum
        Public Enum _BrdStyle : mrFixedSingle : End Enum
        Public Enum _BType : mrFlat : End Enum
        Public Enum _Comportamento : mrDateSql : mrNone : End Enum
        Public Enum _CtlBorderStyle : FixedSingle : End Enum
        Public Enum _DataType : Data : Numero : Text : End Enum
        Public Enum _Input : Data : Generic : End Enum
        Public Enum _IType : GenericInput = 0 : A_Default = 0 : AlfaNumeric_Text = 0 : Alfanumer = 0 : All = 0 _
            : AllCharacter = 0 : AllCharacters = 0 : AllCharatersType = 0 : AllInput = 0 : AlphaNumeric = 0 _
            : AlphaNumericText = 0 : Alphanumeric_And_additional_characters_Input = 0 : B_Numeric = 2 _
            : Character = 0 : CharacterValue = 0 : Chars = 0 : Classic = 0 : ClassicNumeric = 2 : CurrencyInput = 2 _
            : DATA = 3 : DAT_OR_INT = 3 : DataOra = 3 : DataType = 3 : Data_Ora = 3 : [Date] = 3 : DateDDMMYYY = 3 _
            : DateOnly = 3 : DateString = 3 : DateTime = 3 : DateType = 3 : DateValue = 3 : Date_Renamed = 3 _
            : Decimale = 2 : DefaultType = 0 : Euro = 2 : FNumber = 2 : FormattedType = 0 : GLDateType = 3 _
            : Generico = 0 : IDATE = 3 : IMPORTO = 2 : INT = 2 : IString = 0 : IT_Character = 0 : IT_DECIMAL = 2 _
            : IT_Date = 3 : IT_MANUAL_DATE = 3 : IT_NUMERIC = 2 : IT_TEXT = 0 : I_Text = 0 : InputTypeAlpha = 0 _
            : [Integer] = 2 : IsDate = 3 : IsText = 0 : Itesto = 0 : MRDATE = 3 : MRText = 0 : MTastoNum = 2 _
            : Money = 2 : MyData = 3 : NN = 2 : NORMAL = 0 : Nessuno = 0 : NoChars = 0 : NoSet = 0 : No_Format = 0 _
            : None_Renamed = 0 : NormalText = 0 : NormalTextBox = 0 : NumAlfaFreeType = 0 : Number = 2 _
            : NumberTXT = 2 : Numbers = 2 : Numeric = 2 : NumericType = 2 : Numerico = 2 : NumericoSoloInteri = 2 _
            : Numero = 2 : Ore = 0 : Percentage = 2 : PlainText = 0 : StDateBox = 3 : StTextBox = 0 : Standard = 0 _
            : StandardType = 0 : String_Input = 0 : TUTTI = 0 : TYPE_ALPHANUMERIC = 0 : Testo = 0 : Text = 0 _
            : TextIs_Date = 3 : TxData = 3 : TypeChar = 0 : TypeDate = 3 : TypeDateTime = 3 : TypeString = 0 _
            : TypeText = 0 : Varchar = 0 : WhatDate = 3 : _Default = 0 : aData = 3 : itCalendar = 3 _
            : itCharacters = 0 : itCurrency = 2 : itDataSql = 3 : itDate = 3 : itEuro = 2 : itGenericaNumerica = 2 _
            : itNumeric = 2 : itString = 0 : itTextInput = 0 : ittALFANUM = 0 : ittDDMMYYYY = 3 : m_Date = 3 _
            : m_Text = 0 : moneyPositive = 2 : mrAlphanumeric = 0 : mrCodice = 0 : mrData = 3 : mrFreeType = 0 _
            : mrInteger = 2 : mrNumeric = 2 : mrNumericInt = 2 : mrNumero = 2 : mrStringa = 0 : mrTesto = 0 _
            : mrTextStandard = 0 : mrTextual = 0 : mrTypeDate = 3 : mrTypeInt = 2 : msInput = 0 : rppDate = 3 _
            : strinput_type = 0 : tbxDate = 3 : tbxText = 0 : tpData = 3 : tpTesto = 0 : tpValuta = 2 : writable = 0 _
            : End Enum
        Public Enum _mrAlign : Left : End Enum
        Public Enum _mrAlignament : Left_JustIFy : End Enum
        Public Enum _mrAlignment : TextLeft : End Enum
        Public Enum _mrAppear : mr2D : End Enum
        Public Enum _mrAppearance : Flask : Flat : End Enum
        Public Enum _mrBorderStyle : Iboprof : mrParent : End Enum
        Public Enum _mrBordStyle : FixedSingle : End Enum
        Public Enum _mrDataType : mrNone : End Enum
        Public Enum _MRTextType : Text : Type_Normal : End Enum
        Public Enum _mrType : Data : Normal_Text : Text : betwe : dat_I : percent : End Enum
        Public Enum _MRWhatType : NoSet : End Enum
        Public Enum _SentenceType : _DATE_BIG_ENDIAN : __NORMAL : End Enum
        Public Enum _Text : mrCurrency : mrDate : mrString : End Enum
        Public Enum _TextConstants : mrDate : mrDefault : End Enum
        Public Enum _TextSt : NormalText : End Enum
        Public Enum _TextType : StandardInputType : Currency_Type : DATA : DAT_OR_INT : [Date] : Date_Range_Type : L _
            : MNormal : NONE : Normal_text : Number : STRINGA : Standard : StandardText : String_Type : Text _
            : Textbox : m_Text : mrAlphanumString : mrDate : msInteger : txtDateSql : txtString : mrAlphanumeric _
            : End Enum
        Public Enum _Tipo : [CHAR] : PERC : dat_in : End Enum
        Public Enum _TriColor : Gray : BLACK : BLUE : BlackTriangle : Blu : Both : Brown : ColorBlack : Cyan _
            : DarkBlue : Default_Color : Empty : FromForeColor : Full : Giallo : GrayLight : GrayTriangle : Green _
            : Grey : Invis : Light : LightCyan : LightGray : MrTriNone : Nero : NeroDx : Nessuno : NoColor _
            : No_Triangle : Normal : Orange : OrangeArrow : Positive : RED : SColor : Sinistra : TC_Black _
            : TRI_BLACK : T_black : TriBlack : TriGray : TriRed : TriangoloGrigio : Up : White : Yellow : clScroll _
            : clrBlack : clrRed : eNone : mGrey : mrBLACK : mrBlack2 : mrGrigio : none : rosso : sngRightRed _
            : tcBlack : tcNoTriangle : tcRED : trBlue : trCwithe : trNone : tricolor : End Enum
        Public Enum _TriPos : Left : BMS : BOTTOM : BottomLeft : BottomRight : Bottom_Left : Bottom_Right : Br _
            : Center : Centered : Classic : DESTRA_SOPRA : Destra : DestraForm : Down : FakeTriangle : Hide _
            : Invisible : LeftOfText : Left_Side : LowerRight : NONE : NoPosit : NoTriPos : NoTriangle : Normal _
            : Out : Point_ : Prima_scritta : R : RIGHT_TOP : Right : RightOfText : RightOffset : RightOrDown _
            : RightTop : Right_Bottom : Right_Down_Corner : SPos : Si : SinceFirst : Sinistra : SopraDestra : TOP _
            : TP_UpperRight : TR : TRI_LOW_RIGHT : TRI_NODISPLAY : ToRight : TopLeft : TopRight : Top_Right : TriDx _
            : TriLeft : TriRight : TriUnderOff : Up : eLeft : m_Right : mrLeft : mrLeft_Bottom : mrNOTRI : mrNone _
            : mrQuadrato : mrRight : mrRight_Bottom : mrTopLeft : mrTri0 : mrTriDownLeft : mrUpAndDown : mr_LLeft _
            : ninguno : none2 : sglTopCenter : tpBottomRight : tpLeft : tpNone : tpRightBottom : tpSX : tp_SX_DOWN _
            : trLeft : trRight : tr_ALTO_DESTRA : tripos : End Enum
        Public Enum _TType : None : End Enum
        Public Enum _TxtAlignment : Left : mrLeft : End Enum
        Public Enum _TxtType : Data : Money : Standard : txtGenerico : End Enum
        Public Enum _Type : AlphaNumeric : TestoData : TestoTutto : Text_Style : mrDate : mrSingleLetter : varText _
            : End Enum
        Public Enum _TypeCostants : tpIntero : End Enum
        Public Enum _TypeOf : Decimal_Placed : isDate : isNumber : End Enum
        Public Enum _TypeOfData : Stringa : End Enum
        Public Enum _Validations : mrAlphanumeric : mrDate : End Enum
        Public Enum _ValiType : ValDate : ValNone : End Enum
        Public Enum _ValueType : isString : End Enum
        Public Enum _WhatNumType : Number : End Enum
        Public Enum _WhatType : All : Classic : [Date] : LeaveAsIs : NotSet : Number : WText : mrWhatBoth _
            : mrWhatText : nmOnly : Notype : End Enum
        Public Enum _WType : AUTO_SENSE : C_ALLES : C_DATA : DATEGIS : fString : End Enum
        Public Enum Alignment : Left : End Enum
        Public Enum Appearance : Flat : End Enum
        Public Enum AppearanceType : Flat : End Enum
        Public Enum GlobalTypeAlign : NotSet : End Enum
        Public Enum GlobalTypeBorderStyle : None : End Enum
        Public Enum HorizontalAlignment : Left : End Enum
        Public Enum InputAppearance : [Single] : End Enum
        Public Enum mrBorder : FixedSingle : NoBorder : End Enum
        Public Enum mrType : OnlyText : End Enum
        Public Enum String_Constants : DATA : [DEFAULT] : End Enum
        Public Enum TextboxAlignmentType : Left : End Enum
        Public Enum TextType : AlphaNumeric : mrString : End Enum
        Public Enum [Type] : CalendarCorrect : Ptext : End Enum
        Public Enum TypeOfData : TheString : End Enum
        Public Enum WhatKeyPress : OnlyNumber : End Enum
    End Class
    Public Enum _Alignment : Left : End Enum
    Public Enum _Appearance : Flat : End Enum
    Public Enum _BorderStyle : FixedSingle : End Enum
    Public Enum _TextType : IntegerType : Plain : Short_Date : End Enum
    Public Enum _typeCostante : mrCodiceMastro : End Enum
    Public Enum _WhatType : All : [Date] : End Enum
    Public Enum Appearance : Normal : End Enum
    Public Enum HorizontalAlignment : Left : End Enum
    Public Enum TextType : AlfanumericText : End Enum
End Namespace
