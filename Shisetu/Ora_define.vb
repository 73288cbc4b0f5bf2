Option Strict Off
Option Explicit On
Namespace Ora_define
    ''' <summary>
    ''' Level of the facility table being entered, compared with giOyaKoFlg.
    ''' </summary>
    Public Enum EnuOyaKo
        gintOya = 0
        gintKo = 1
        gintMago = 2
    End Enum

    ''' <summary>
    ''' New entry or modification of a facility, compared with giShisetu.
    ''' </summary>
    Public Enum EnuShisetu
        gintNew = 0
        gintModify = 1
    End Enum
End Namespace
