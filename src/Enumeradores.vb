''' <summary>
''' Declares six enums whose members carry explicit integer values. Some enums start above zero or
''' skip numbers: TABLAS_LIC_COHORTE runs 8 to 14, and TABLAS_TASA_APAR uses 2, 3, 5 and 6. Each
''' name is therefore tied to a fixed number, and changing a value changes what every caller gets
''' for that name.
''' </summary>
Public Module Enumeradores
    Public Enum TABLAS_LIC_COHORTE
        ALUM_CARR = 8
        KAR_TALL_10 = 9
        CICL_PER = 10
        INSCRIP = 11
        KAR_CIC_PER = 12
        ALUM_TIT = 13
        ID = 14
    End Enum

    Public Enum TASAS
        MIL = 0
        MIDL = 1
        MIEL = 2
        MIRL = 3
        MNLC = 4
        MNL = 5
        MILAN = 6
        MITL = 7
        METL = 8
        MELAN = 9
    End Enum

    Public Enum MOVILIDAD
        LIC = 0
        POS = 1
        MAT_LIC = 2
        MAT_POS = 3
        LIC_NAC = 4
        POS_NAC = 5
        LIC_INT = 6
        POS_INT = 7
    End Enum

    Public Enum BECAS
        LIC_CONACYT = 0
        LIC_JALVIVIO = 1
        LIC_PRONABES = 2
        LIC_OTROS = 3
        LIC_TOTALES = 4
        POS_CONACYT = 5
        POS_JALVIVIO = 6
        POS_PRONABES = 7
        POS_OTROS = 8
        POS_TOTALES = 9
        LIC_MATRICULA = 10
        POS_MATRICULA = 11
    End Enum
    Public Enum TABLAS_TASA_APAR
        ALUM_CARR = 2
        CICLO_ULT = 3
        CARR_TODOS = 5
        CIC_ACTUAL = 6
    End Enum

    Public Enum TABLAS_RECTOR
        CICL_PER = 0
        ALUM_CARR = 1
        ALUM_EGRESADOS = 2
    End Enum

End Module
