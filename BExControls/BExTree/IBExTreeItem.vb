' Declares one cell of a tree node: its column name and index, text, image, selection flag, and
' read-only links to its node and tree.
Imports System.Windows.Forms

Namespace BExTree
Public Interface IBExTreeItem

    Function ToSTring() As String

    ReadOnly Property Node() As IBExTreeNode

    ReadOnly Property ColName() As String
    ReadOnly Property ColIndex() As Integer
    Property Text() As String
    Property Image() As System.Drawing.Image

    ReadOnly Property Tree() As IBExTableTree

    Property BlnSelected() As Boolean
End Interface
End Namespace
