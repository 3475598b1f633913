' Holds one enum per printer and form layout, whose members come in pairs: an _L entry and an _RO
' entry with the same stem and line number. The _RO entries are row counts, most set to
' DEFAULT_ROW; the _L entries hold other fixed numbers. Enums are grouped under printer-family
' headings, and the same member name can carry different values in different enums, so callers
' pick the enum matching the layout before reading a member.
Namespace Consts.AppSetting
Public Class ReportMultiLineSetting
    ''' <summary>
    ''' Enum members set to DEFAULT_ROW are compile-time constants, so changing it changes every
    ''' such member (L_HINNAME1_RO1 is 2 today), and code in other assemblies keeps the old value
    ''' until rebuilt.
    ''' </summary>
    Public Const DEFAULT_ROW As Integer = 2    '総行数

    'Enum名と、設定値のEnum名は合わせる

    'レーザーコレ
    Public Enum LASERCOLLE_2LINE
        ''' <summary>
        ''' Several members share 26; Visual Basic allows this, but then a value can't identify its
        ''' member, since [Enum].GetName(26) may return any of them. Look members up by name, for
        ''' example with [Enum].Parse.
        ''' </summary>
        L_HINNAME1_L1 = 26
        L_HINNAME2_L1 = 26
        L_KIJIRAN_L1 = 26
        L_HINNAME1_L2 = 26
        L_HINNAME2_L2 = 26

        L_HINNAME1_RO1 = DEFAULT_ROW
        L_HINNAME2_RO1 = DEFAULT_ROW
        L_KIJIRAN_RO1 = DEFAULT_ROW
        L_HINNAME1_RO2 = DEFAULT_ROW
        L_HINNAME2_RO2 = DEFAULT_ROW
    End Enum
    ''' <summary>
    ''' L_KIJIRAN_L1 is 10 here but 26 in LASERCOLLE_2LINE, an example of one name with different
    ''' values per layout.
    ''' </summary>
    Public Enum LASERCOLLE_A4ECNOHINSYO
        L_HINNAME1_L1 = 28
        L_HINNAME2_L1 = 28
        L_KIJIRAN_L1 = 10
        C_NOSI_NAIRE_L1 = 36
        C_SYUKA_BIKO_L1 = 36
        C_KESSAI_METHOD_L1 = 36
        N_SYOHIN_M_L1 = 50

        L_HINNAME1_RO1 = DEFAULT_ROW
        L_HINNAME2_RO1 = DEFAULT_ROW
        L_KIJIRAN_RO1 = DEFAULT_ROW
        ''' <summary>
        ''' These explicit counts don't follow DEFAULT_ROW; C_KESSAI_METHOD_RO1 equals 2 only by its
        ''' own literal, so changing DEFAULT_ROW leaves the C_ rows unchanged.
        ''' </summary>
        C_NOSI_NAIRE_RO1 = 3
        C_SYUKA_BIKO_RO1 = 3
        C_KESSAI_METHOD_RO1 = 2
        N_SYOHIN_M_RO1 = DEFAULT_ROW

    End Enum
    Public Enum LASERCOLLE_A5MULTI
        L_HINNAME1_L1 = 28
        L_HINNAME2_L1 = 28
        L_KIJIRAN_L1 = 10

        L_HINNAME1_RO1 = DEFAULT_ROW
        L_HINNAME2_RO1 = DEFAULT_ROW
        L_KIJIRAN_RO1 = DEFAULT_ROW

    End Enum
    Public Enum LASERCOLLE_ECNOHINSYO
        L_HINNAME1_L1 = 26
        L_HINNAME2_L1 = 26
        L_KIJIRAN_L1 = 26
        L_HINNAME1_L2 = 26
        L_HINNAME2_L2 = 26
        C_NOSI_NAIRE_L1 = 36
        C_SYUKA_BIKO_L1 = 36
        C_KESSAI_METHOD_L1 = 36

        L_HINNAME1_RO1 = DEFAULT_ROW
        L_HINNAME2_RO1 = DEFAULT_ROW
        L_KIJIRAN_RO1 = DEFAULT_ROW
        L_HINNAME1_RO2 = DEFAULT_ROW
        L_HINNAME2_RO2 = DEFAULT_ROW
        C_NOSI_NAIRE_RO1 = 3
        C_SYUKA_BIKO_RO1 = 3
        C_KESSAI_METHOD_RO1 = 2

    End Enum
    Public Enum LASERCOLLE_LCATNOHINSYO
        ''' <summary>
        ''' This layout has no L_HINNAME members, so [Enum].Parse for such a name throws
        ''' ArgumentException instead of returning a value.
        ''' </summary>
        L_KIJIRAN_L1 = 28
        C_NOSI_NAIRE_L1 = 28
        C_SYUKA_BIKO_L1 = 28
        C_KESSAI_METHOD_L1 = 28

        L_KIJIRAN_RO1 = DEFAULT_ROW
        ''' <summary>
        ''' Four rows here, against three for the same members in the ECNOHINSYO layouts.
        ''' </summary>
        C_NOSI_NAIRE_RO1 = 4
        C_SYUKA_BIKO_RO1 = 4
        C_KESSAI_METHOD_RO1 = 2

    End Enum

    'レーザーハット
    Public Enum LASERHATU_3LINE
        L_HINNAME1_L1 = 26
        L_HINNAME2_L1 = 26
        L_KIJIRAN_L1 = 22
        L_HINNAME1_RO1 = DEFAULT_ROW    '標準行数
        L_HINNAME2_RO1 = DEFAULT_ROW    '標準行数
        L_KIJIRAN_RO1 = DEFAULT_ROW    '標準行数
    End Enum
    Public Enum LASERHATU_A4ECNOHINSYO
        L_HINNAME1_L1 = 28
        L_HINNAME2_L1 = 28
        L_KIJIRAN_L1 = 20
        ''' <summary>
        ''' Only L_HINNAME2 gets a second and third line, each paired with its own _RO2 or _RO3
        ''' entry; L_HINNAME1 has just one.
        ''' </summary>
        L_HINNAME2_L2 = 36
        L_HINNAME2_L3 = 24
        C_NOSI_NAIRE_L1 = 36
        C_SYUKA_BIKO_L1 = 36
        C_KESSAI_METHOD_L1 = 36
        N_SYOHIN_M_L1 = 50

        L_HINNAME1_RO1 = DEFAULT_ROW    '標準行数
        L_HINNAME2_RO1 = DEFAULT_ROW    '標準行数
        L_KIJIRAN_RO1 = DEFAULT_ROW    '標準行数
        L_HINNAME2_RO2 = DEFAULT_ROW    '標準行数
        L_HINNAME2_RO3 = DEFAULT_ROW    '標準行数
        C_NOSI_NAIRE_RO1 = 3
        C_SYUKA_BIKO_RO1 = 3
        C_KESSAI_METHOD_RO1 = 2
        N_SYOHIN_M_RO1 = DEFAULT_ROW

    End Enum
    Public Enum LASERHATU_A5MULTI
        L_HINNAME1_L1 = 28
        L_HINNAME2_L1 = 28
        L_KIJIRAN_L1 = 20
        L_HINNAME2_L2 = 36
        L_HINNAME2_L3 = 24

        L_HINNAME1_RO1 = DEFAULT_ROW    '標準行数
        L_HINNAME2_RO1 = DEFAULT_ROW    '標準行数
        L_KIJIRAN_RO1 = DEFAULT_ROW    '標準行数
        L_HINNAME2_RO2 = DEFAULT_ROW    '標準行数
        L_HINNAME2_RO3 = DEFAULT_ROW    '標準行数

    End Enum
    Public Enum LASERHATU_ECNOHINSYO
        ''' <summary>
        ''' No L_KIJIRAN pair exists in this layout, unlike LASERCOLLE_ECNOHINSYO.
        ''' </summary>
        L_HINNAME1_L1 = 30
        L_HINNAME2_L1 = 30
        L_HINNAME1_L2 = 30
        L_HINNAME2_L2 = 30
        C_NOSI_NAIRE_L1 = 36
        C_SYUKA_BIKO_L1 = 36
        C_KESSAI_METHOD_L1 = 36

        L_HINNAME1_RO1 = DEFAULT_ROW    '標準行数
        L_HINNAME2_RO1 = DEFAULT_ROW    '標準行数
        L_HINNAME1_RO2 = DEFAULT_ROW    '標準行数
        L_HINNAME2_RO2 = DEFAULT_ROW    '標準行数
        C_NOSI_NAIRE_RO1 = 3
        C_SYUKA_BIKO_RO1 = 3
        C_KESSAI_METHOD_RO1 = 2
    End Enum
    Public Enum LASERHATU_LCATNOHINSYO
        L_KIJIRAN_L1 = 28
        C_NOSI_NAIRE_L1 = 28
        C_SYUKA_BIKO_L1 = 28
        C_KESSAI_METHOD_L1 = 28

        L_KIJIRAN_RO1 = DEFAULT_ROW    '標準行数
        C_NOSI_NAIRE_RO1 = 4
        C_SYUKA_BIKO_RO1 = 4
        C_KESSAI_METHOD_RO1 = 2
    End Enum

    'レーザーまーる
    Public Enum LASERMAIL_ECNOHINSYO
        ''' <summary>
        ''' Holds only the three C_ pairs, with no L_ members at all.
        ''' </summary>
        C_NOSI_NAIRE_L1 = 36
        C_SYUKA_BIKO_L1 = 36
        C_KESSAI_METHOD_L1 = 36
        C_NOSI_NAIRE_RO1 = 3
        C_SYUKA_BIKO_RO1 = 3
        C_KESSAI_METHOD_RO1 = 2
    End Enum

    'レーザーねこぽす
    Public Enum LASERNEKOPOSU_A5MULTI
        ''' <summary>
        ''' Only the two L_HINNAME pairs are defined; any other name is absent from this layout.
        ''' </summary>
        L_HINNAME1_L1 = 36
        L_HINNAME2_L1 = 36

        L_HINNAME1_RO1 = DEFAULT_ROW    '標準行数
        L_HINNAME2_RO1 = DEFAULT_ROW    '標準行数
    End Enum

    'レーザータイム
    Public Enum LASERTIME_2LINE
        L_HINNAME1_L1 = 26
        L_HINNAME2_L1 = 26
        L_KIJIRAN_L1 = 24
        L_HINNAME1_L2 = 26
        L_HINNAME2_L2 = 26
        L_HINNAME1_RO1 = DEFAULT_ROW
        L_HINNAME2_RO1 = DEFAULT_ROW
        L_KIJIRAN_RO1 = DEFAULT_ROW
        L_HINNAME1_RO2 = DEFAULT_ROW
        L_HINNAME2_RO2 = DEFAULT_ROW
    End Enum

    'サーマルコレ
    Public Enum THERMALCOLLE_213
        L_HINNAME1_L1 = 26
        L_HINNAME2_L1 = 26
        L_KIJIRAN_L1 = 22
        L_HINNAME1_L2 = 26
        L_HINNAME2_L2 = 26
        L_HINNAME1_RO1 = DEFAULT_ROW
        L_HINNAME2_RO1 = DEFAULT_ROW
        L_KIJIRAN_RO1 = DEFAULT_ROW
        L_HINNAME1_RO2 = DEFAULT_ROW
        L_HINNAME2_RO2 = DEFAULT_ROW
    End Enum
    Public Enum THERMALCOLLE_240
        L_HINNAME1_L1 = 26
        L_HINNAME2_L1 = 26
        L_KIJIRAN_L1 = 26
        L_HINNAME1_L2 = 26
        L_HINNAME2_L2 = 26
        ''' <summary>
        ''' The only THERMALCOLLE layout with a second L_KIJIRAN line.
        ''' </summary>
        L_KIJIRAN_L2 = 26
        L_HINNAME1_RO1 = DEFAULT_ROW
        L_HINNAME2_RO1 = DEFAULT_ROW
        L_KIJIRAN_RO1 = DEFAULT_ROW
        L_HINNAME1_RO2 = DEFAULT_ROW
        L_HINNAME2_RO2 = DEFAULT_ROW
        L_KIJIRAN_RO2 = DEFAULT_ROW
    End Enum

    'サーマルハット
    Public Enum THERMALHATU_210
        ''' <summary>
        ''' THERMALHATU_210 and THERMALHATU_230 declare the same members with the same values.
        ''' </summary>
        L_HINNAME1_L1 = 26
        L_HINNAME2_L1 = 26
        L_KIJIRAN_L1 = 20
        L_KIJIRAN_L2 = 20
        L_HINNAME1_RO1 = DEFAULT_ROW
        L_HINNAME2_RO1 = DEFAULT_ROW
        L_KIJIRAN_RO1 = DEFAULT_ROW
        L_KIJIRAN_RO2 = DEFAULT_ROW
    End Enum
    Public Enum THERMALHATU_230
        L_HINNAME1_L1 = 26
        L_HINNAME2_L1 = 26
        L_KIJIRAN_L1 = 20
        L_KIJIRAN_L2 = 20
        L_HINNAME1_RO1 = DEFAULT_ROW
        L_HINNAME2_RO1 = DEFAULT_ROW
        L_KIJIRAN_RO1 = DEFAULT_ROW
        L_KIJIRAN_RO2 = DEFAULT_ROW
    End Enum

    'サーマルタイム
    Public Enum THERMALTIME_203
        L_HINNAME1_L1 = 26
        L_HINNAME2_L1 = 26
        L_KIJIRAN_L1 = 22
        L_HINNAME1_RO1 = DEFAULT_ROW
        L_HINNAME2_RO1 = DEFAULT_ROW
        L_KIJIRAN_RO1 = DEFAULT_ROW

    End Enum

End Class
End Namespace
