' Supplies fixed names for meta-info objects and OLAP message types, and builds a table of icon
' positions in the shared image list held by BExImageServices. The first use of IconId runs its
' shared constructor, which fills every icon field by loading images through BExImageServices or
' by copying images from a local image list and drawing overlays on them. Each ImageIndex overload
' ends by returning a position in BExImageServices.ImageList, so a field's value depends on what
' the list already holds and on the order of the assignments. IconKey keeps the icon key strings
' as constants, and LocalIconIndex gives positions in the local image list.
Imports dramevel.bi.et.common
Imports dramevel.bi.et.generated

''' <summary>
''' Holds only constants and nested classes; the private constructor means it cannot be
''' instantiated, so every member is used through the class name.
''' </summary>
Public NotInheritable Class QDgConstants

  ''' <summary>
  '''   Transparent color of SAP images
  ''' </summary>
  Public Const TransparentColorSAP As Integer = 16711935 ' RGB (255,0,255) = magenta

  ' Test: .Net in release mode get image in different color every time
  Public Const TransparentColorNET As Integer = 16711935

  ' Prevent class instantiation
  Private Sub New()
  End Sub

  ''' <summary>
  '''   Metainfo name
  ''' </summary>
  Public NotInheritable Class MetaInfoObjectName
    ''' <summary>
    ''' Meta-info names are fixed strings, so callers must match them exactly, including case and
    ''' the leading digit.
    ''' </summary>
    Public Const KeyFigure As String = "1KYFNM"
    Public Const Condition As String = "1CONDITION"
    Public Const Exception As String = "1EXCEPTION"

    ' Prevent class instantiation
    Private Sub New()
    End Sub
  End Class

  ''' <summary>
  '''   Message types for OLAP-API errors
  ''' </summary>
  Public NotInheritable Class ErrorMessageType
    ' be compatible to old OLAP API
    Public Const Success As String = "S"       ' not used any more
    ''' <summary>
    ''' One-letter message type codes; Success is kept only to stay compatible with the older OLAP
    ''' API.
    ''' </summary>
    Public Const Information As String = "I"
    Public Const Warning As String = "W"
    ''' <summary>
    ''' Error is a Visual Basic keyword, so the name needs brackets to be used as a constant.
    ''' </summary>
    Public Const [Error] As String = "E"
    Public Const Abort As String = "A"

    ' Prevent class instantiation
    Private Sub New()
    End Sub
  End Class

  ''' <summary> Image icon identification
  '''   Index of the icon in the shared image list
  ''' </summary>
  ''' <remarks>
  '''   Image index for tree list box starts with 0, Nil (-1) is used for no image
  ''' </remarks>
  Public NotInheritable Class IconId
    ''' <summary>
    ''' A field set to Nil means its tree node or button is drawn without an image; any valid index
    ''' is zero or above.
    ''' </summary>
    Public Const Nil As Integer = -1 ' Any invalid icon index

    ' Information provider (InfoCube)
    Public Shared ReadOnly InfoProvider As Integer

    ' Filter
    Public Shared ReadOnly Filter As Integer
    ''' <summary>
    ''' Aggregated, Rows and Columns use images from the local list, and each Add variant draws the
    ''' local Add image over that base.
    ''' </summary>
    Public Shared ReadOnly Aggregated As Integer
    Public Shared ReadOnly AggregatedAdd As Integer
    Public Shared ReadOnly Rows As Integer
    Public Shared ReadOnly RowsAdd As Integer
    Public Shared ReadOnly Columns As Integer
    Public Shared ReadOnly ColumnsAdd As Integer

    ' QueryView
    Public Shared ReadOnly QueryView As Integer

    ' Keyfigure
    Public Shared ReadOnly Keyfigures As Integer
    ''' <summary>
    ''' Active and inactive variants request different keys, so each state gets its own image.
    ''' </summary>
    Public Shared ReadOnly KeyfigureActive As Integer
    Public Shared ReadOnly CharacteristicActive As Integer
    Public Shared ReadOnly KeyfigureInactive As Integer
    Public Shared ReadOnly CharacteristicInactive As Integer

    ' Dimension, Characteristic
    Public Shared ReadOnly Dimensions As Integer
    Public Shared ReadOnly Dimension As Integer

    ''' <summary>
    ''' Conditions and Condition request the same key, and so do Exceptions and Exception, so each
    ''' pair shows one image.
    ''' </summary>
    Public Shared ReadOnly Conditions As Integer
    Public Shared ReadOnly Condition As Integer
    Public Shared ReadOnly Exceptions As Integer
    Public Shared ReadOnly Exception As Integer

    ' Characteristic, variable
    Public Shared ReadOnly StaticFilter As Integer
    Public Shared ReadOnly DynamicFilter As Integer

    ' Tree nodes
    Public Shared ReadOnly TaskList As Integer
    Public Shared ReadOnly Documents As Integer

    ' Buttons
    Public Shared ReadOnly Ok As Integer
    ''' <summary>
    ''' This is a button icon, separate from the message type code ErrorMessageType.Abort.
    ''' </summary>
    Public Shared ReadOnly Abort As Integer
    Public Shared ReadOnly NewQuery As Integer
    Public Shared ReadOnly Open As Integer
    Public Shared ReadOnly Save As Integer
    Public Shared ReadOnly SaveAs As Integer
    Public Shared ReadOnly Delete As Integer
    Public Shared ReadOnly Remove As Integer
    ''' <summary>
    ''' Cell and Cells request the same key and show the same image.
    ''' </summary>
    Public Shared ReadOnly Cell As Integer ' Cell picker
    Public Shared ReadOnly Cells As Integer ' Cell picker
    Public Shared ReadOnly Properties As Integer
    Public Shared ReadOnly Check As Integer
    Public Shared ReadOnly WhereUsed As Integer
    Public Shared ReadOnly Edit As Integer
    Public Shared ReadOnly EditChange As Integer
    Public Shared ReadOnly FlatMode As Integer ' same as SAP GUI
    Public Shared ReadOnly TechicalNames As Integer
    Public Shared ReadOnly ContextMenu As Integer
    Public Shared ReadOnly Help As Integer
    Public Shared ReadOnly ErrorHelp As Integer

    ' Editor actions
    Public Shared ReadOnly Cut As Integer
    Public Shared ReadOnly Copy As Integer
    Public Shared ReadOnly Paste As Integer
    Public Shared ReadOnly Undo As Integer
    Public Shared ReadOnly Redo As Integer
    Public Shared ReadOnly Search As Integer
    Public Shared ReadOnly SearchNext As Integer

    ' Structure
    Public Shared ReadOnly Structures As Integer
    ''' <summary>
    ''' The structure group fields are set to Nil, so only single structures carry an image.
    ''' </summary>
    Public Shared ReadOnly StructuresKeyfigure As Integer
    Public Shared ReadOnly StructuresCharacteristic As Integer
    Public Shared ReadOnly StructureLocal As Integer
    Public Shared ReadOnly StructureShared As Integer

    ' Structure: Navigation in table
    Public Shared ReadOnly Drilldown As Integer
    ''' <summary>
    ''' The Shared variants are built by drawing the local Shared overlay on the same SAP image as
    ''' the plain variant.
    ''' </summary>
    Public Shared ReadOnly DrilldownHierarchy As Integer
    Public Shared ReadOnly DrilldownShared As Integer
    Public Shared ReadOnly DrilldownHierarchyShared As Integer

    Public Shared ReadOnly StructureMemberSelection As Integer
    Public Shared ReadOnly StructureMemberFormula As Integer
    Public Shared ReadOnly StructureMemberKeyfigSelection As Integer
    Public Shared ReadOnly StructureMemberKeyfigFormula As Integer
    ''' <summary>
    ''' Calculated and restricted key figures reuse the key figure formula and selection images,
    ''' each with the Shared overlay drawn on top.
    ''' </summary>
    Public Shared ReadOnly CalculatedKeyfigure As Integer
    Public Shared ReadOnly RestrictedKeyfigure As Integer

    ' Variable
    Public Shared ReadOnly Variable As Integer
    ''' <summary>
    ''' Variables has no image; each single variable and every variable restriction gets the Shared
    ''' overlay.
    ''' </summary>
    Public Shared ReadOnly Variables As Integer

    ' Variable restriction
    Public Shared ReadOnly VariableHierarchy As Integer
    Public Shared ReadOnly VariableNotHierarchy As Integer
    Public Shared ReadOnly VariableEqual As Integer
    Public Shared ReadOnly VariableNotEqual As Integer
    Public Shared ReadOnly VariableGreaterEqual As Integer
    Public Shared ReadOnly VariableGreater As Integer
    Public Shared ReadOnly VariableLessEqual As Integer
    Public Shared ReadOnly VariableLess As Integer
    Public Shared ReadOnly VariableInterval As Integer
    Public Shared ReadOnly VariableNotInterval As Integer

    ' Value restriction
    Public Shared ReadOnly Value As Integer
    ''' <summary>
    ''' Value restrictions use plain SAP images with no overlay, which sets them apart from the
    ''' variable restrictions above.
    ''' </summary>
    Public Shared ReadOnly Values As Integer
    Public Shared ReadOnly ValueHierarchy As Integer
    Public Shared ReadOnly ValueNotHierarchy As Integer
    Public Shared ReadOnly ValueEqual As Integer
    Public Shared ReadOnly ValueNotEqual As Integer
    Public Shared ReadOnly ValueGreaterEqual As Integer
    Public Shared ReadOnly ValueGreater As Integer
    Public Shared ReadOnly ValueLessEqual As Integer
    Public Shared ReadOnly ValueLess As Integer
    Public Shared ReadOnly ValueInterval As Integer
    Public Shared ReadOnly ValueNotInterval As Integer

    ' Attribute
    Public Shared ReadOnly Attribute As Integer
    Public Shared ReadOnly Attributes As Integer

    Public Shared ReadOnly ExecuteWeb As Integer
    Public Shared ReadOnly Wait As Integer

    Public Shared ReadOnly Expand As Integer
    Public Shared ReadOnly Collapse As Integer
    Public Shared ReadOnly OpenFolder As Integer
    Public Shared ReadOnly ClosedFolder As Integer

    ' Message icons
    Public Shared ReadOnly MessageSuccess As Integer ' not used any more
    ''' <summary>
    ''' These message icons are loaded like all other SAP icons; MessageSuccess reuses the key of
    ''' the Ok button.
    ''' </summary>
    Public Shared ReadOnly MessageInformation As Integer
    Public Shared ReadOnly MessageWarning As Integer
    Public Shared ReadOnly MessageError As Integer
    Public Shared ReadOnly MessageAbort As Integer

    ' More icons
    Public Shared ReadOnly InsertFavorites As Integer
    Public Shared ReadOnly SystemUserMenu As Integer
    Public Shared ReadOnly Change As Integer
    Public Shared ReadOnly Display As Integer
    Public Shared ReadOnly WorkingPlan As Integer
    Public Shared ReadOnly Assistant As Integer
    Public Shared ReadOnly About As Integer

    Public Shared ReadOnly ServerError As Integer

    ' TaskBar
    Public Shared ReadOnly TaskBar As Integer

    ' Tab strip
    Public Shared ReadOnly Sheets As Integer

    ' Selection object
    Public Shared ReadOnly SelectionObjects As Integer
    ''' <summary>
    ''' The shared and local selection object icons start from the same SAP image; only the shared
    ''' one gets the overlay.
    ''' </summary>
    Public Shared ReadOnly SelectionObjectShared As Integer
    Public Shared ReadOnly SelectionObjectLocal As Integer

    ' Broken navigation attribute
    Public Shared ReadOnly ErrorNavigate As Integer

    ' - - - Implementation - - -

    Private Shared mLocalImages As New QDuLocalImages

    ' Load icons to image list
    Shared Sub New()

      ' Sets the transparent color before any image is added below; &HFFFF00FF is opaque magenta,
      ' the same red, green and blue as TransparentColorSAP (16711935 = &HFF00FF).
      BExImageServices.ImageList.TransparentColor = Color.FromArgb(&HFFFF00FF)

      ' Assignments run in this order at first use of IconId, and the local and overlay overloads
      ' append to the list, so changing the order changes the indices they return.
      InfoProvider = ImageIndex("ICON_BIW_INFO_CUBE")
      Filter = ImageIndex("ICON_FILTER")
      QueryView = ImageIndex("ICON_BIW_REPORT_VIEW")
      ' Folder-like nodes get Nil instead of loading an image.
      Keyfigures = Nil
      KeyfigureActive = ImageIndex("ICON_KEYFIGURE_ACT")
      CharacteristicActive = ImageIndex("ICON_CHARACTERISTICS_ACT")
      KeyfigureInactive = ImageIndex("ICON_KEYFIGURE_INA")
      CharacteristicInactive = ImageIndex("ICON_CHARACTERISTICS_INA")
      Dimensions = Nil
      Dimension = ImageIndex("ICON_DIMENSION")
      ' Value is assigned here and again later with the same key; inside a shared constructor a
      ' ReadOnly field may be set more than once, and the last assignment is the one kept.
      Value = ImageIndex("ICON_EQUAL")
      Conditions = ImageIndex("ICON_SUMMARIZE")
      Condition = ImageIndex("ICON_SUMMARIZE")
      Exceptions = ImageIndex("ICON_BW_EXCEPTION_MONITOR")
      Exception = ImageIndex("ICON_BW_EXCEPTION_MONITOR")
      StaticFilter = ImageIndex("ICON_IO_ATTRIBUTE")
      DynamicFilter = ImageIndex("ICON_IO_PREDEFINED_VALUE")
      TaskList = ImageIndex("ICON_TASK")
      Documents = ImageIndex("ICON_DOCUMENT")
      ' The enum widens to Integer, so this calls the local-list overload; for example, with 20
      ' images already in the list, the copy lands at 20.
      Aggregated = ImageIndex(QDgConstants.LocalIconIndex.Aggregated)
      ' Two enum arguments pick the base-and-overlay overload: the Add image is drawn on a fresh
      ' copy of the Aggregated image, and the result is appended.
      AggregatedAdd = ImageIndex(QDgConstants.LocalIconIndex.Aggregated, QDgConstants.LocalIconIndex.Add)
      Rows = ImageIndex(QDgConstants.LocalIconIndex.Rows)
      RowsAdd = ImageIndex(QDgConstants.LocalIconIndex.Rows, QDgConstants.LocalIconIndex.Add)
      Columns = ImageIndex(QDgConstants.LocalIconIndex.Columns)
      ColumnsAdd = ImageIndex(QDgConstants.LocalIconIndex.Columns, QDgConstants.LocalIconIndex.Add)
      Ok = ImageIndex("ICON_SYSTEM_OKAY")
      Abort = ImageIndex("ICON_SYSTEM_CANCEL")
      NewQuery = ImageIndex("ICON_CREATE")
      Open = ImageIndex("ICON_OPEN")
      Save = ImageIndex("ICON_SYSTEM_SAVE")
      SaveAs = ImageIndex("ICON_CREATE_COPY")
      Delete = ImageIndex("ICON_DELETE")
      Remove = ImageIndex("ICON_DELETE")
      Cell = ImageIndex("ICON_ALV_VARIANT_CHOOSE")
      Cells = ImageIndex("ICON_ALV_VARIANT_CHOOSE")
      Properties = ImageIndex("ICON_ICON_LIST")
      Check = ImageIndex("ICON_CHECK")
      WhereUsed = ImageIndex("ICON_REFERENCE_LIST")
      Edit = ImageIndex("ICON_CHANGE")
      EditChange = ImageIndex("ICON_TOGGLE_DISPLAY_CHANGE")
      FlatMode = ImageIndex("ICON_PPE_OPNODE")
      TechicalNames = ImageIndex("ICON_TOOLS")
      ContextMenu = ImageIndex("ICON_DESELECT_ALL")
      Help = ImageIndex("ICON_SYSTEM_HELP")
      ErrorHelp = ImageIndex("ICON_DIALOGHELPACTIV")
      Cut = ImageIndex("ICON_SYSTEM_CUT")
      Copy = ImageIndex("ICON_SYSTEM_COPY")
      Paste = ImageIndex("ICON_SYSTEM_PASTE")
      Undo = ImageIndex("ICON_SYSTEM_UNDO")
      Redo = ImageIndex("ICON_SYSTEM_REDO")
      Search = ImageIndex("ICON_SEARCH")
      SearchNext = ImageIndex("ICON_SEARCH_NEXT")
      Structures = Nil
      StructuresKeyfigure = Nil
      StructuresCharacteristic = Nil
      StructureLocal = ImageIndex("ICON_BIW_REF_STRUCTURE")
      ' A String plus an enum picks the overload that draws the local Shared image over a copy of
      ' the SAP image.
      StructureShared = ImageIndex("ICON_BIW_REF_STRUCTURE", QDgConstants.LocalIconIndex.Shared)
      Drilldown = ImageIndex("ICON_CHARACTERISTICS_ACT")
      DrilldownHierarchy = ImageIndex("ICON_CHARACTERISTICS_HIER")
      DrilldownShared = ImageIndex("ICON_CHARACTERISTICS_ACT", QDgConstants.LocalIconIndex.Shared)
      DrilldownHierarchyShared = ImageIndex("ICON_CHARACTERISTICS_HIER", QDgConstants.LocalIconIndex.Shared)
      StructureMemberSelection = ImageIndex("ICON_CHARACTERISTICS_ACT")
      StructureMemberFormula = ImageIndex("ICON_CHARACTERISTICS_FML")
      StructureMemberKeyfigSelection = ImageIndex("ICON_KEYFIGURE_ACT")
      StructureMemberKeyfigFormula = ImageIndex("ICON_KEYFIGURE_FML")
      ' These two overlay fields are set after the structure member fields that use the same keys,
      ' so their own appended bitmaps get new indices.
      RestrictedKeyfigure = ImageIndex("ICON_KEYFIGURE_ACT", QDgConstants.LocalIconIndex.Shared)
      CalculatedKeyfigure = ImageIndex("ICON_KEYFIGURE_FML", QDgConstants.LocalIconIndex.Shared)
      Variable = ImageIndex("ICON_VARIABLE", QDgConstants.LocalIconIndex.Shared)
      Variables = Nil
      VariableHierarchy = ImageIndex("ICON_HIERARCHY_VAR_GREEN", QDgConstants.LocalIconIndex.Shared)
      VariableNotHierarchy = ImageIndex("ICON_HIERARCHY_VAR_RED", QDgConstants.LocalIconIndex.Shared)
      VariableEqual = ImageIndex("ICON_VAR_EQUAL_GREEN", QDgConstants.LocalIconIndex.Shared)
      VariableNotEqual = ImageIndex("ICON_VAR_EQUAL_RED", QDgConstants.LocalIconIndex.Shared)
      VariableGreaterEqual = ImageIndex("ICON_VAR_GR_EQUAL_GREEN", QDgConstants.LocalIconIndex.Shared)
      VariableGreater = ImageIndex("ICON_VAR_GREATER_GREEN", QDgConstants.LocalIconIndex.Shared)
      VariableLessEqual = ImageIndex("ICON_VAR_LESS_EQUAL_GREEN", QDgConstants.LocalIconIndex.Shared)
      VariableLess = ImageIndex("ICON_VAR_LESS_GREEN", QDgConstants.LocalIconIndex.Shared)
      VariableInterval = ImageIndex("ICON_VAR_INT_INCLUDE_GREEN", QDgConstants.LocalIconIndex.Shared)
      VariableNotInterval = ImageIndex("ICON_VAR_INT_INCLUDE_RED", QDgConstants.LocalIconIndex.Shared)
      ' This second assignment to Value requests the same key as the first, so Value keeps the
      ' image found for that key.
      Value = ImageIndex("ICON_EQUAL")
      Values = Nil
      ValueHierarchy = ImageIndex("ICON_HIERARCHY_ACT")
      ValueNotHierarchy = ImageIndex("ICON_HIERARCHY_RED")
      ValueEqual = ImageIndex("ICON_EQUAL_GREEN")
      ValueNotEqual = ImageIndex("ICON_EQUAL_RED")
      ValueGreaterEqual = ImageIndex("ICON_GREATER_EQUAL_GREEN")
      ValueGreater = ImageIndex("ICON_GREATER_GREEN")
      ValueLessEqual = ImageIndex("ICON_LESS_EQUAL_GREEN")
      ValueLess = ImageIndex("ICON_LESS_GREEN")
      ValueInterval = ImageIndex("ICON_INTERVAL_INCLUDE_GREEN")
      ValueNotInterval = ImageIndex("ICON_INTERVAL_INCLUDE_RED")
      ' Attribute comes from the local list with no overlay; Attributes stays Nil.
      Attribute = ImageIndex(QDgConstants.LocalIconIndex.Attribute)
      Attributes = Nil
      ExecuteWeb = ImageIndex("ICON_BW_WEB_REPORT")
      Wait = ImageIndex("ICON_TIME")
      Expand = ImageIndex("ICON_EXPAND")
      Collapse = ImageIndex("ICON_COLLAPSE")
      OpenFolder = ImageIndex("ICON_OPEN_FOLDER")
      ClosedFolder = ImageIndex("ICON_CLOSED_FOLDER")
      MessageSuccess = ImageIndex("ICON_SYSTEM_OKAY")
      MessageInformation = ImageIndex("ICON_MESSAGE_INFORMATION_SMALL")
      MessageWarning = ImageIndex("ICON_MESSAGE_WARNING_SMALL")
      MessageError = ImageIndex("ICON_MESSAGE_ERROR_SMALL")
      MessageAbort = ImageIndex("ICON_MESSAGE_CRITICAL_SMALL")
      InsertFavorites = ImageIndex("ICON_INSERT_FAVORITES")
      SystemUserMenu = ImageIndex("ICON_SYSTEM_USER_MENU")
      Change = ImageIndex("ICON_CHANGE")
      Display = ImageIndex("ICON_DISPLAY")
      WorkingPlan = ImageIndex("ICON_WORKING_PLAN")
      Assistant = ImageIndex("ICON_POSITION_HR")
      About = ImageIndex("ICON_SAP")
      ServerError = ImageIndex("ICON_ALERT")
      TaskBar = ImageIndex("ICON_DATA_AREA_EXPAND")
      ' Sheets and SelectionObjects are set to Nil and get no image.
      Sheets = Nil
      SelectionObjects = Nil
      SelectionObjectShared = ImageIndex("ICON_RANKING", QDgConstants.LocalIconIndex.Shared)
      SelectionObjectLocal = ImageIndex("ICON_RANKING")
      ' Last assignment; every field the constructor never assigns keeps the default 0, which is a
      ' valid index and not Nil.
      ErrorNavigate = ImageIndex("ICON_OTHER_OBJECT")

    End Sub

    ' Get image index from SAP image list
    Private Shared Function ImageIndex(iKey As String) As Integer

      ' Ensure that image is available in image list
      Call BExImageServices.SAPImage(iKey, TransparentColorSAP)

      ' GetImage first loads image to image list
      Return BExImageServices.SAPImageListIndexByKey(iKey)

    End Function

    ' Get image index from local image list
    Private Shared Function ImageIndex(iIndex As Integer) As Integer

      ' Appends the local image to the end of the shared list without loading any SAP key.
      BExImageServices.ImageList.Images.Add(mLocalImages.LocalImageList.Images(iIndex))

      ' Add appends at the end, so the new image's position is the count minus one; this holds
      ' only while nothing else adds to the list between the two calls.
      Return BExImageServices.ImageList.Images.Count - 1

    End Function

    ' Get overlayed image index: local image over SAP image
    Private Shared Function ImageIndex(iKey As String, iIndex As Integer) As Integer

      ' Clone image because ImageIndex
      Return OverlayImage(mLocalImages.LocalImageList.Images(iIndex), New Bitmap(BExImageServices.SAPImage(iKey, -1)))

    End Function

    ' Get overlayed image index: SAP image iKey2 over SAP image iKey1
    Private Shared Function ImageIndex(iKey1 As String, iKey2 As String) As Integer

      ' Draws the image for iKey2 over a new bitmap copied from the image for iKey1, so the image
      ' returned for iKey1 is left unchanged.
      Return OverlayImage(BExImageServices.SAPImage(iKey2, -1), New Bitmap(BExImageServices.SAPImage(iKey1, -1)))

    End Function

    ' Get overlayed image index: local overlay image over local base image
    Private Shared Function ImageIndex(iBaseIndex As Integer, iOverlayIndex As Integer) As Integer

      ' Clone image because ImageIndex
      Return OverlayImage(mLocalImages.LocalImageList.Images(iOverlayIndex), New Bitmap(mLocalImages.LocalImageList.Images(iBaseIndex)))

    End Function

    ' Overlay image: draw source image on target bitmap and add it to image list
    Private Shared Function OverlayImage(iSourceImage As Image, iTargetBitmap As Bitmap) As Integer

      ' Add overlay
      Dim lGraphics As Graphics = Graphics.FromImage(iTargetBitmap)
      ' Draws the overlay at the top left corner at its own size, so an overlay smaller than the
      ' base covers only that corner, and its transparent pixels let the base show through.
      lGraphics.DrawImageUnscaled(iSourceImage, 0, 0)
      ' The Graphics object is released before the bitmap is handed to the image list.
      lGraphics.Dispose()

      ' Add overlayed image to image list
      BExImageServices.ImageList.Images.Add(iTargetBitmap)

      ' Same rule as the local overload: the appended bitmap's index is the count minus one.
      Return BExImageServices.ImageList.Images.Count - 1

    End Function

    ' Prevent class instantiation
    Private Sub New()
    End Sub

  End Class

  ' - - - Pseudo Enumeration - - -

  ' Icon keys
  Private NotInheritable Class IconKey

    ' Information provider (InfoCube)
    Public Const InfoProvider As String = "ICON_BIW_INFO_CUBE"

    ' Filter
    Public Const Filter As String = "ICON_FILTER"
    ''' <summary>
    ''' Aggregated, Rows and Columns have keys here, yet IconId takes its images for them from the
    ''' local list.
    ''' </summary>
    Public Const Aggregated As String = "ICON_DATA_AREA_COLLAPSE"
    Public Const Rows As String = "ICON_NEXT_PAGE"
    Public Const Columns As String = "ICON_NEXT_OBJECT"

    ' QueryView
    Public Const QueryView As String = "ICON_BIW_REPORT_VIEW"

    ' Keyfigure
    Public Const Keyfigures As String = "ICON_OPEN_FOLDER"
    ''' <summary>
    ''' Same key strings as the literals in the IconId constructor; a key changed here has no effect
    ''' on IconId.
    ''' </summary>
    Public Const KeyfigureActive As String = "ICON_KEYFIGURE_ACT"
    Public Const CharacteristicActive As String = "ICON_CHARACTERISTICS_ACT"
    Public Const KeyfigureInactive As String = "ICON_KEYFIGURE_INA"
    Public Const CharacteristicInactive As String = "ICON_CHARACTERISTICS_INA"

    ' Dimension, Characteristic
    Public Const Dimensions As String = "ICON_OPEN_FOLDER"
    Public Const Dimension As String = "ICON_DIMENSION"

    ''' <summary>
    ''' Conditions and Condition share one key, and so do Exceptions and Exception.
    ''' </summary>
    Public Const Conditions As String = "ICON_SUMMARIZE"
    Public Const Condition As String = "ICON_SUMMARIZE"
    Public Const Exceptions As String = "ICON_BW_EXCEPTION_MONITOR"
    Public Const Exception As String = "ICON_BW_EXCEPTION_MONITOR"

    ' Characteristic, variable
    Public Const StaticFilter As String = "ICON_IO_ATTRIBUTE"
    Public Const DynamicFilter As String = "ICON_IO_PREDEFINED_VALUE"

    ' Tree nodes
    Public Const TaskList As String = "ICON_TASK"
    Public Const Documents As String = "ICON_DOCUMENT"

    ' Buttons
    Public Const Ok As String = "ICON_SYSTEM_OKAY"
    ''' <summary>
    ''' Button keys; Delete and Remove share a key, and Edit uses the same key as Change further
    ''' down.
    ''' </summary>
    Public Const Abort As String = "ICON_SYSTEM_CANCEL"
    Public Const NewQuery As String = "ICON_CREATE"
    Public Const Open As String = "ICON_OPEN"
    Public Const Save As String = "ICON_SYSTEM_SAVE"
    Public Const SaveAs As String = "ICON_CREATE_COPY"
    Public Const Delete As String = "ICON_DELETE"
    Public Const Remove As String = "ICON_DELETE"
    Public Const Cell As String = "ICON_ALV_VARIANT_CHOOSE" ' Cell picker
    Public Const Cells As String = "ICON_ALV_VARIANT_CHOOSE" ' Cell picker
    Public Const Properties As String = "ICON_ICON_LIST"
    Public Const Check As String = "ICON_CHECK"
    Public Const WhereUsed As String = "ICON_REFERENCE_LIST"
    Public Const Edit As String = "ICON_CHANGE"
    Public Const EditChange As String = "ICON_TOGGLE_DISPLAY_CHANGE"
    Public Const FlatMode As String = "ICON_PPE_OPNODE" ' same as SAP GUI
    Public Const TechicalNames As String = "ICON_TOOLS"
    Public Const ContextMenu As String = "ICON_DESELECT_ALL"

    Public Const Help As String = "ICON_SYSTEM_HELP"
    Public Const ErrorHelp As String = "ICON_DIALOGHELPACTIV"

    ' Editor actions
    Public Const Cut As String = "ICON_SYSTEM_CUT"
    Public Const Copy As String = "ICON_SYSTEM_COPY"
    Public Const Paste As String = "ICON_SYSTEM_PASTE"
    Public Const Undo As String = "ICON_SYSTEM_UNDO"
    Public Const Redo As String = "ICON_SYSTEM_REDO"
    Public Const Search As String = "ICON_SEARCH"
    Public Const SearchNext As String = "ICON_SEARCH_NEXT"

    ' Structure
    Public Const Structures As String = "ICON_OPEN_FOLDER"
    ''' <summary>
    ''' All three structure group keys name the open folder image, while IconId sets those fields to
    ''' Nil.
    ''' </summary>
    Public Const StructuresKeyfigure As String = "ICON_OPEN_FOLDER"
    Public Const StructuresCharacteristic As String = "ICON_OPEN_FOLDER"
    Public Const StructureLocal As String = "ICON_BIW_REF_STRUCTURE"
    Public Const StructureShared As String = "ICON_BIW_REF_STRUCTURE"

    ' Structure: Navigation in table
    Public Const CharacteristicDrilldown As String = "ICON_CHARACTERISTICS_ACT"
    Public Const CharacteristicHierarchy As String = "ICON_CHARACTERISTICS_HIER"
    Public Const CharacteristicDrilldownShared As String = "ICON_CHARACTERISTICS_ACT"
    Public Const CharacteristicHierarchyShared As String = "ICON_CHARACTERISTICS_HIER"
    Public Const StructureMemberSelection As String = "ICON_CHARACTERISTICS_ACT"
    Public Const StructureMemberFormula As String = "ICON_CHARACTERISTICS_FML"
    Public Const StructureMemberKeyfigSelection As String = "ICON_KEYFIGURE_ACT"
    Public Const StructureMemberKeyfigFormula As String = "ICON_KEYFIGURE_FML"
    Public Const RestrictedKeyfigure As String = "ICON_KEYFIGURE_ACT"
    Public Const CalculatedKeyfigure As String = "ICON_KEYFIGURE_FML"

    ' Variable
    Public Const Variable As String = "ICON_VARIABLE" '  Shared icon is used for variable
    ''' <summary>
    ''' Group keys such as Variables, Values and Attributes name the open folder image.
    ''' </summary>
    Public Const Variables As String = "ICON_OPEN_FOLDER"

    ' Variable restriction
    Public Const VariableHierarchy As String = "ICON_HIERARCHY_VAR_GREEN"
    ''' <summary>
    ''' Variable restriction keys come in green and red pairs, matching the include and exclude
    ''' fields of IconId.
    ''' </summary>
    Public Const VariableNotHierarchy As String = "ICON_HIERARCHY_VAR_RED"
    Public Const VariableEqual As String = "ICON_VAR_EQUAL_GREEN"
    Public Const VariableNotEqual As String = "ICON_VAR_EQUAL_RED"
    Public Const VariableGreaterEqual As String = "ICON_VAR_GR_EQUAL_GREEN"
    Public Const VariableGreater As String = "ICON_VAR_GREATER_GREEN"
    Public Const VariableLessEqual As String = "ICON_VAR_LESS_EQUAL_GREEN"
    Public Const VariableLess As String = "ICON_VAR_LESS_GREEN"
    Public Const VariableInterval As String = "ICON_VAR_INT_INCLUDE_GREEN"
    Public Const VariableNotInterval As String = "ICON_VAR_INT_INCLUDE_RED"

    ' Value restriction
    Public Const Value As String = "ICON_EQUAL"
    Public Const Values As String = "ICON_OPEN_FOLDER"
    Public Const ValueHierarchy As String = "ICON_HIERARCHY_ACT"
    Public Const ValueNotHierarchy As String = "ICON_HIERARCHY_RED"
    Public Const ValueEqual As String = "ICON_EQUAL_GREEN"
    Public Const ValueNotEqual As String = "ICON_EQUAL_RED"
    Public Const ValueGreaterEqual As String = "ICON_GREATER_EQUAL_GREEN"
    Public Const ValueGreater As String = "ICON_GREATER_GREEN"
    Public Const ValueLessEqual As String = "ICON_LESS_EQUAL_GREEN"
    Public Const ValueLess As String = "ICON_LESS_GREEN"
    Public Const ValueInterval As String = "ICON_INTERVAL_INCLUDE_GREEN"
    Public Const ValueNotInterval As String = "ICON_INTERVAL_INCLUDE_RED"

    Public Const Attributes As String = "ICON_OPEN_FOLDER"

    Public Const ExecuteWeb As String = "ICON_BW_WEB_REPORT"
    Public Const Wait As String = "ICON_TIME"

    Public Const Expand As String = "ICON_EXPAND"
    Public Const Collapse As String = "ICON_COLLAPSE"
    Public Const OpenFolder As String = "ICON_OPEN_FOLDER"
    Public Const ClosedFolder As String = "ICON_CLOSED_FOLDER"

    ''' <summary>
    ''' Element and Structure have no field of the same name in IconId; Structure is bracketed
    ''' because it is a keyword.
    ''' </summary>
    Public Const Element As String = "ICON_ELEMENT"
    Public Const [Structure] As String = "ICON_STRUCTURE"

    ' Message icons
    Public Const MessageSuccess As String = "ICON_SYSTEM_OKAY" ' not used any more
    ''' <summary>
    ''' Message keys, in the same order as the message icons in IconId.
    ''' </summary>
    Public Const MessageInformation As String = "ICON_MESSAGE_INFORMATION_SMALL"
    Public Const MessageWarning As String = "ICON_MESSAGE_WARNING_SMALL"
    Public Const MessageError As String = "ICON_MESSAGE_ERROR_SMALL"
    Public Const MessageAbort As String = "ICON_MESSAGE_CRITICAL_SMALL"

    ' More icons
    Public Const InsertFavorites As String = "ICON_INSERT_FAVORITES"
    Public Const SystemUserMenu As String = "ICON_SYSTEM_USER_MENU"
    Public Const Change As String = "ICON_CHANGE"
    Public Const Display As String = "ICON_DISPLAY"
    Public Const WorkingPlan As String = "ICON_WORKING_PLAN"
    Public Const Assistant As String = "ICON_POSITION_HR"
    Public Const About As String = "ICON_SAP"

    Public Const ServerError As String = "ICON_ALERT"

    ' TaskBar
    Public Const TaskBar As String = "ICON_DATA_AREA_EXPAND"

    ' Selection object
    Public Const SelectionObject As String = "ICON_RANKING"

    ' Broken navigation attribute
    Public Const ErrorNavigate As String = "ICON_OTHER_OBJECT"

    ' - - - Implementation - - -

    ' Prevent class instantiation
    Private Sub New()
    End Sub

  End Class

  ' Local icons
  Private Enum LocalIconIndex
    ''' <summary>
    ''' With no explicit values the members are numbered from 0 (Aggregated 0 through Add 7), and
    ''' they are used as positions in mLocalImages.LocalImageList, so this order must match the
    ''' order of the images in that list.
    ''' </summary>
    Aggregated
    Rows
    Columns
    Attribute
    ''' <summary>
    ''' Shared and Static are keywords, so these members need brackets.
    ''' </summary>
    [Shared]
    Dynamic
    [Static]
    ''' <summary>
    ''' Add is drawn as an overlay on the Aggregated, Rows and Columns images.
    ''' </summary>
    Add
  End Enum

End Class
