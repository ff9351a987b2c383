' Gives Form1 a single integer enumeration that splits into three ranges: 0 to 13, 101 to 114, and
' 201 to 208.
Partial Class Form1

    ''' <summary>
    ''' Most Obj members are their Usr counterpart plus 100, e.g. KasyUsr 3 and KasyObj 103.
    ''' </summary>
    Public Enum opcjeEnum
        Start = 0
        ZestawieniaUsr = 1
        MagazynyUsr = 2
        MagazynyMmUsr = 12
        KasyUsr = 3
        KasyTransferUsr = 13
        ''' <summary>
        ''' KopiowanieUstawien, ZbiorczeUprawnienia and UprawnieniaPracownika have no Obj partner,
        ''' since no member holds 104, 105 or 108.
        ''' </summary>
        KopiowanieUstawien = 4
        ZbiorczeUprawnienia = 5
        TransformatyF9Usr = 6
        SlownikiUsr = 7
        UprawnieniaPracownika = 8
        UrzFiskUsr = 9
        ZestawieniaObj = 101
        MagazynyObj = 102
        MagazynyMmObj = 112
        KasyObj = 103
        KasyTransferObj = 113
        TransformatyF9Obj = 106
        SlownikiObj = 107
        ''' <summary>
        ''' This member breaks the plus-100 pattern, because UrzFiskUsr is 9 but UrzFiskObj is 114,
        ''' not 109.
        ''' </summary>
        UrzFiskObj = 114
        ''' <summary>
        ''' Members from here on use the 201 to 208 range.
        ''' </summary>
        Update = 201
        Delete = 202
        Insert = 203
        ZmianaUf = 204
        Enable = 205
        Disable = 206
        SMSTest = 207
        SendSMS = 208
    End Enum
End Class
