''' <exclude />
''' <remarks>
''' ABAP typing
''' </remarks>
Friend Enum QDeInternalAbapType

    Nil = 0

    '' used with field length, defined within BX_AC_CHRTYP_MAXLEN
    Character

    '' always 8 byte
    AbapDate

    ''' <summary>
    ''' No explicit values: Character 1, AbapDate 2, Float 3, and so on up to Binary 9.
    ''' </summary>
    Float

    '' field length, defined within BX_AC_CHRTYP_MAXLEN
    Numeric

    Packed

    '' always 13 byte
    TimeStamp

    '' always 3 byte
    AbapTime

    VariantChar

    Binary

End Enum
