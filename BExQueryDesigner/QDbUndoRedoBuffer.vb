' Holds one undo/redo snapshot. The constructor sets only RootElement; CommandContext and the
' SerializedContent hashtable start as Nothing and are filled in by callers.
Option Strict On
Option Explicit On

Imports System.Collections
Imports System.Windows.Forms
Imports dramevel.bi.et
Imports dramevel.bi.et.common
Imports dramevel.bi.et.common.appl
Imports dramevel.bi.et.common.CA
Imports dramevel.bi.et.common.xml
Imports dramevel.bi.et.Communication
Imports dramevel.bi.et.Communication.RZX0
Imports dramevel.bi.et.querydesigner.comm
Imports dramevel.bi.et.querydesigner.appl
Imports dramevel.bi.et.querydesigner.QDbCommand

Partial Friend Class QDbUndoRedoBuffer
    Public CommandContext As QDbCommandContext
    Public RootElement As QDbElement
    Public SerializedContent As Hashtable

    Public Sub New(ByVal iRootElement As QDbElement)
        RootElement = iRootElement
    End Sub


End Class
