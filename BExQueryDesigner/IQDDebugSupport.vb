''' <exclude />
''' <remarks>
''' This is a common interface for a common way of trace debug output of QD objects
''' </remarks>
Friend Interface IQDDebugSupport

    ReadOnly Property _Debug As String

    'Protokoll eines QDs erzeugen
    Sub DebugProtocol(ByVal cProtocol As IQDProtocolOutput)

    'Debug Ausgabe im Output
    Sub DebugOutput()

    'Debug Tree ausgeben
    Sub DebugTree()

    'Tree lesen. Protokoll eines Treeknoten mit restlichen Elementen hinzufuegen
    Sub DebugTreeNode(ByVal iParent As QDbProtocolNode)


End Interface
