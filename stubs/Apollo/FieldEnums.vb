' Stand-in for the field selector enums of the Apollo xBase engine (Apollo.VO_FieldsMov,
' Apollo.VO_FieldsListAcq). sx_GetString/sx_GetDouble take a member as the field whose name is
' the member's name (see ApolloAPI.FieldName); the numeric values carry no meaning.
Namespace Apollo

    Public Enum VO_FieldsMov
        Mov_Articolo = 1
        Mov_ChiaveMag
        Mov_Magazzino
        Mov_Magazzino2
        Mov_Numero
        Mov_Prezzo
        Mov_RegIVA1
        Mov_RegIVA2
        Mov_RegIVA3
        Mov_RegIVA4
        Mov_RegIVA5
        Mov_RegIVA6
        Mov_RegIVA7
        Mov_RegIVA8
        Mov_RegIVA9
        Mov_RegIVA10
        Mov_RegIVA11
        Mov_RegIVA12
        Mov_RegIVA13
        Mov_RegIVA14
        Mov_RegIVA15
        Mov_RegIVA16
        Mov_RegIVA17
        Mov_RegIVA18
        Mov_RegIVA19
        Mov_RegIVA20
        Mov_UltimoPrezzo
        Mov_Valori
    End Enum

    Public Enum VO_FieldsListAcq
        List_DF = 1
    End Enum

End Namespace
