Option Strict On
Option Explicit On 

Imports dramevel.bi.et.QueryDesigner.DesignTimeDomainFramework

Partial Friend Class QDfMain
    Inherits dramevel.bi.et.QueryDesigner.QDfForm

#Region "Fields"


    'Event - Dispatcher

    'p.16
    Public WithEvents oTabularView As QDuHeaderTree

    'p.12

    'Action for navigating through the QueryDesigner

    'Abstraction for the Explain Option of preconditioning 

    'p.12

    'p.15

    'p.20, p.15

    'p.15

    'p.16

    'Action for changing into RowColumn-Object for editing

    'p.16, 17, 18, 20, 21, 22, 23, 24

    'p.16, 26, 


    'p.16, 17, 18, 20, 21, 22, 23, 24

    'p.16, 17, 18, 19, 21, 22, 23, 24

    'p.16, 17, 18, 19, 21, 22, 23, 24

    'p.16, 21, 22

    'p.17, 18, 19, 23, 24

    'p.16, 20

    '968 Formulaeditor:
    'Options available for the selection property in formulas
    'Options available to delete a part of the formula

    '968 Simple Formula Editor: Insert and delete token

#Region "TBAR EDIT ELEMENT"
    'p.27 saveElementActionsFields
    ' ueberfluessig beim olap 

    'Toolbar for an element that is dropped into the query

    'p.28 elementPasteActionField 

#End Region

#Region "Section: Restore Default"

    'p.29

    'p.32
#End Region

#Region "Fields for Condition-Feature"

    'P.22 The action for the new-menue

#End Region

#Region "Fields for Exception-Feature"

    'P.23 The action for the new-menue

#End Region

#Region "overall save functions"
    'p.27 saveElementActionsFields
#End Region

#Region "Other Fields"
    'No documentation 
#End Region

#End Region 'Fields

End Class
