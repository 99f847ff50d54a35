''' <exclude/>
Friend Enum QDeInfoObjectType

    '' invalid infoobject type
    Nil = 0

    '' all detailed characteristics 
    Characteristic = 1

    '' all detailed keyfigures 
    KeyFigure = 2

    '' all time InfoObjects 
    Time = 3

    '' all data packages of the provider 
    DataPackage = 4

    '' all online and offline versions of the provider 
    Version = 5

    '' all units 
    Unit = 6

    '' all detailed attributes 
    Attribute = 7

    '' All Meta elements of the Provider
    Meta = 8

    '' all structures 
    Structures = 9

    '' complete, recent structure (not including ToDelete) 
    StructuresRecent = 10

    '' complete, recent structure of keyfigures (not including ToDelete) 
    StructuresKeyfigure = 11

    '' complete, recent structure of non-keyfigures (not including ToDelete) 
    StructuresNonKeyfigure = 12

    '' all calculated keyfigures 
    CalculatedKeyFigures = 13

    '' all restricted keyfigures 
    RestrictedKeyFigures = 14

    '' all variables 
    Variable = 15

    '' all variables with their values 
    Value = 16

    '' all sheets 
    SheetsRecent = 17

    '' 1 dimensional sheets 
    SheetsOneDimension = 18

    '' 2 dimensional sheets 
    SheetsTwoDimension = 19

    ''' <summary>
    ''' Values run from 0 to 21 without gaps, so members added after FilterAll leave existing
    ''' numbers unchanged. Nil (0) marks an invalid type, so a field that was never assigned
    ''' reads as invalid, not as Characteristic.
    ''' </summary>
    FilterRecent = 20

    FilterAll = 21

End Enum
