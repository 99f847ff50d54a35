' Event data carrying loaded nodes, the current folder ID, the search parameters and messages.
Option Strict On
Option Explicit On

Imports dramevel.bi.et.common

Friend Class OSCtrlEventArgsDataLoaded
    Inherits EventArgs

    Public NodeData As OSNodesTable
    Public CurFolderID As String
    Public SearchParams As OSSearchParams
    Public MsgList As BExMsg.BExMessages
End Class
