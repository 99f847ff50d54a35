''' <exclude />
Friend Enum QDeNodeType

    ' no assignment
    RB_NT_NONE = 0

    ' query is aeqivalent to data in this 
    ''!Query
    RB_NT_DATA = 1

    ' result a selected restricted Query 
    ''!Query
    RB_NT_SELELEMENT = 2

    ' result a selected calculated Query 
    ''!Query
    RB_NT_CALCELEMENT = 3

    ' result a selected variable Query 
    ''!Query
    RB_NT_VARIABLE = 4

    ' defined Structures for Result and Drilldown 
    ''!Query
    RB_NT_HIERARCHY = 5

    ' single hierarchy node
    ''!Query
    RB_NT_HIERARCHYNODE = 6

    ' value of a variable
    ''!Query
    RB_NT_CHARVALUE = 7

    ' characteristic node
    ''!Meta
    RB_NT_CHARACTERISTIC = 8

    ' keyfigure node
    ''!Meta
    RB_NT_KEYFIGURES = 9

    ' single keyfigure
    ''!Meta
    RB_NT_KEYFIGURE = 10

    ' area node showing all filters
    RB_NTS_FILTER = 11

    ' area node showing the aggregation levels
    ''!Meta
    RB_NTS_AGGREGATED = 12

    ' Area-Knoten, unter dem Zeilen und Spalten DrillDown-Level angezeigt werden
    RB_NTS_ROWSCOLS = 13

    ' infocube 
    ''!Query
    RB_NTS_INFOCUBE = 14

    ' area structure 
    ''!Query
    RB_NTS_STRUCTURES = 15

    ' area infoobjects 
    ''!Query
    RB_NTS_INFOOBJECTS = 16

    ' area variables 
    ''!Query
    RB_NTS_VARIABLES = 17

    ' area characteritic keys 
    ''!Meta
    RB_NTS_MEMBERS = 18

    ' area basic keyfigures 
    ''!Meta
    RB_NTS_BASICKEYFIGS = 19

    ' area calculated keyfigures 
    ''!Meta
    RB_NTS_CALCKEYFIGS = 20

    ' area restricted keyfigures 
    ''!Meta
    RB_NTS_RESTRKEYFIGS = 21

    ' Design//Attribute
    RB_NT_ATTRIBUTE = 22

    ' Design//Attribute
    RB_NTS_ATTRIBUTES = 23

    ' cell
    RB_NT_CELL = 24

    ''' <summary>
    ''' RB_NTS_CELL (25) directly follows RB_NT_CELL (24), as RB_NTS_ATTRIBUTES (23) follows
    ''' RB_NT_ATTRIBUTE (22).
    ''' </summary>
    RB_NTS_CELL = 25

    ' Dimension ^= BW Attribute "InfoObject" ....
    RB_NT_DIMENSION = 26

    ''' <summary>
    ''' Values jump from 27 to 50 after this member. The formula node types fill 50 to 57, so
    ''' values 28 to 49 are still free.
    ''' </summary>
    RB_NTS_DIMENSION = 27

    ' formula root node
    ''!Response
    RB_NT_FML_ROOT = 50

    ' formula constant 
    ''!Response
    RB_NT_FML_CONSTANT = 51

    ' formula operator
    ''!Response
    RB_NT_FML_OPERATOR = 52

    ' formula operator ohne brace
    ''!Response
    RB_NT_FML_OPERATOR_SIMPLE = 53

    ' formula brace 
    ''!Response
    RB_NT_FML_BRACE = 54

    ' formula digit 
    ''!Response
    RB_NT_FML_DIGIT = 55

    ' formula cols 
    ''!Response
    RB_NT_FML_COLS = 56

    ''' <summary>
    ''' RB_NT_FML_COMMA (57) is the highest value; a new formula node type would start at 58.
    ''' </summary>
    RB_NT_FML_COMMA = 57

End Enum
