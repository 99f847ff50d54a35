' Declares part of the main form class: a help toolbar item and five component fields, all
' WithEvents so that methods with matching Handles clauses receive their events.
Imports System.Data.OleDb
Imports System.Drawing.Printing
Imports Syncfusion.Windows.Forms
Imports Syncfusion.Windows.Forms.Tools.XPMenus
Imports dramevel.bi.et.commons.Common
Imports dramevel.bi.et.commons

Imports System.ComponentModel.Design

Imports dramevel.bi.et.infoprovider
Imports dramevel.bi.et.Services
Imports dramevel.bi.et.Query


Partial Friend Class QDfMain
	Inherits QDfForm

#Region "Toolbar"

	'///toolbar

	Public WithEvents barHelp As QDiBarItem


#End Region

	'==============================================================================================
	'Components





	Public WithEvents oInfoProvider As QDuHeaderTree
	''' <summary>
	''' Assigning a new object to any WithEvents field moves its Handles-bound handlers from the old
	''' object to the new one, and Nothing detaches them.
	''' </summary>
	Public WithEvents oFilter As QDuDoubleTree
	Public WithEvents oQueryView As QDuView
	Public WithEvents oConditions As QDuHeaderTree
	Public WithEvents oExceptions As QDuHeaderTree

End Class ' QDfMain
