' A property page that shows a query's settings (technical name, description, key date, display
' and document-link flags, result position, zero suppression and presentation, variable order,
' planning start mode, external access and UID) in a tabbed dialog. ToDialog takes the model
' object of the command context's first view and wraps each query value in its own
' QDpPropertyMulti. It then hands each one to the matching field control, while InitUI and
' InitTexts prepare controls and captions beforehand. Change handlers on the zero suppression,
' suppression usage and result row and column controls switch dependent fields between read-only
' and editable. They also load an embedded bitmap that pictures the chosen combination. The
' variable reordering buttons are bound to shared commands once, from the constructor.
Option Explicit On
Option Strict Off

#Region " Imports "
Imports System.CodeDom
Imports System.ComponentModel
Imports System.Reflection
#End Region

#Region " class: QDuPropPageQuery "
''' -----------------------------------------------------------------------------
''' <summary>
''' Page for pressenting the properties of a query or a query template
''' </summary>
''' <remarks>
''' </remarks>
''' -----------------------------------------------------------------------------
Friend Class QDuPropPageQuery
    Inherits QDuPropPageBase
    Implements IQDEventDispatcher
#Region " Members "
  ''' <summary>
  ''' True until the first ToDialog that finds a view; it lets that first fill run the zero handlers
  ''' once to set the dependent read-only state and the picture.
  ''' </summary>
  Private mIsInitial As Boolean = True
  ''' <summary>
  ''' Display context for the query-variable area, created in InitUI and used to build the
  ''' placeholder root node.
  ''' </summary>
  Private mDisplayContext As QDbDisplayContext
  ''' <summary>
  ''' Root node of the variable order tree; InitUI sets an empty placeholder, and ToDialog replaces
  ''' it with the query's own variable order display.
  ''' </summary>
  Private mRoot As QDbViewNode
#End Region

#Region " Constructor "
  ''' -----------------------------------------------------------------------------
  ''' <summary>
  ''' Creates a new instance of the class
  ''' </summary>
  ''' <remarks>
  ''' OnNew is called in the constructor
  ''' </remarks>
  ''' -----------------------------------------------------------------------------
  Public Sub New()
    ' Base construction and InitializeComponent must run before OnNew, because OnNew assigns to
    ' designer-created buttons that would otherwise still be Nothing.
    MyBase.New()
    InitializeComponent()
    OnNew()
  End Sub
#End Region

#Region " Methods "
#Region "Strongly Named Methods"

  ''' -----------------------------------------------------------------------------
  ''' <summary>
  ''' Gets called immediately after the control is created
  ''' </summary>
  ''' <remarks>
  ''' </remarks>
  ''' -----------------------------------------------------------------------------
  Protected Overridable Sub OnNew()
    ' Commands are looked up by key in the shared application command table, so the buttons run
    ' the same command objects used elsewhere.
    Me.oButtonVariableOrderUp.Command = QDbApplicationData.Commands("VariableOrderUp")
    Me.oButtonVariableOrderDown.Command = QDbApplicationData.Commands("VariableOrderDown")
  End Sub

#End Region
#End Region

#Region " Base Overrides "

  ''' -----------------------------------------------------------------------------
  ''' <summary>
  ''' Initializes the UI
  ''' </summary>
  ''' <remarks>
  ''' </remarks>
  ''' -----------------------------------------------------------------------------
  Protected Overrides Sub InitUI()
    ' The context and the empty-named root are built before the base InitUI runs.
    mDisplayContext = New QDbDisplayContext(QDeAreaType.QueryVariable)
    mRoot = QDbViewNode.Create(mDisplayContext, "")

    ' Turns on name checking for the technical name box and binds the key date box to the date
    ' metadata.
    Me.oTextBoxTechnicalName.CheckTechnicalName = True
    Me.oTextBoxKeyDate.Characteristic = QDmMetaBase.MetaDate

    MyBase.InitUI()
  End Sub

  ''' <summary>
  ''' Stored in the base field, but the setter also forwards the value so the variable order tree
  ''' shows technical names the same way as the page.
  ''' </summary>
  Public Overrides Property TechnicalNamePresentation() As QDeTechnicalNamePresentation
    Get
      Return MyBase.mTechnicalNamePresentation
    End Get
    Set(ByVal Value As QDeTechnicalNamePresentation)
      MyBase.mTechnicalNamePresentation = Value
      Me.oTreeVariableOrder.TechnicalNamePresentation = Value
    End Set
  End Property

  ''' -----------------------------------------------------------------------------
  ''' <summary>
  ''' Initializes the dialog fields with initial data from the core object
  ''' </summary>
  ''' <remarks>
  ''' </remarks>
  ''' -----------------------------------------------------------------------------
  Protected Overrides Sub ToDialog()
    ' Reassigned on every fill, not only in InitUI, so the key date box always has its date
    ' metadata before its value is loaded.
    Me.oTextBoxKeyDate.Characteristic = QDmMetaBase.MetaDate

    'Variablen zuweisen---------------------------------------------
    Dim pPropertyMultiText As New QDpPropertyMulti
    Dim parForm As QDfForm
    ' The hosting form must be a QDfForm or absent; with any other form type CType throws, and
    ' with no form it yields Nothing.
    parForm = CType(Me.FindForm(), QDfForm)

    Dim pPropertyMultiInfoProviderName As New QDpPropertyMulti
    Dim pPropertyMultiKeyDate As New QDpPropertyMulti
    Dim pPropertyMultiActualData As New QDpPropertyMulti
    Dim pPropertyMultiAddNLS As New QDpPropertyMulti
    Dim pQuery As QDbQuery
    ' Stays False when there is no command context or view, so an empty page is left editable.
    Dim lb_ReadOnly As Boolean = False

    Dim pPropertyMultiShowStyles As QDpPropertyMulti
    Dim pPropertyMultiShowMultipleTexts As QDpPropertyMulti
    Dim pPropertyMultiShowFormats As QDpPropertyMulti
    Dim pPropertyMultiShowBorURL As QDpPropertyMulti
    Dim pPropertyMultiShowDocumentLinksInfoProvider As QDpPropertyMulti
    Dim pPropertyMultiShowDocumentLinksMasterData As QDpPropertyMulti
    Dim pPropertyMultiShowDocumentLinksMetaData As QDpPropertyMulti

    Dim pPropertyMultiResultCols As QDpPropertyMulti
    Dim pPropertyMultiResultRows As QDpPropertyMulti

    Dim pPropertyMultiZeroSuppression As QDpPropertyMulti
    Dim pPropertyMultiZeroSuppressionUsage As QDpPropertyMulti
    Dim pPropertyMultiSignPresentation As QDpPropertyMulti
    Dim pPropertyMultiZeroPresentation As QDpPropertyMulti
    Dim pPropertyMultiZeroString As QDpPropertyMulti

    Dim pPropertyMultiInputMode As QDpPropertyMulti
    Dim pPropertyMultiRfcSupport As QDpPropertyMulti
    Dim pPropertyMultiUID As QDpPropertyMulti

    Dim pView As IQDView

    pPropertyMultiShowStyles = New QDpPropertyMulti
    pPropertyMultiShowMultipleTexts = New QDpPropertyMulti
    pPropertyMultiShowFormats = New QDpPropertyMulti
    pPropertyMultiShowBorURL = New QDpPropertyMulti
    pPropertyMultiShowDocumentLinksInfoProvider = New QDpPropertyMulti
    pPropertyMultiShowDocumentLinksMasterData = New QDpPropertyMulti
    pPropertyMultiShowDocumentLinksMetaData = New QDpPropertyMulti
    pPropertyMultiResultCols = New QDpPropertyMulti
    pPropertyMultiResultRows = New QDpPropertyMulti
    pPropertyMultiZeroSuppression = New QDpPropertyMulti
    pPropertyMultiZeroSuppressionUsage = New QDpPropertyMulti
    pPropertyMultiSignPresentation = New QDpPropertyMulti
    pPropertyMultiZeroPresentation = New QDpPropertyMulti
    pPropertyMultiZeroString = New QDpPropertyMulti
    pPropertyMultiInputMode = New QDpPropertyMulti
    pPropertyMultiRfcSupport = New QDpPropertyMulti
    pPropertyMultiUID = New QDpPropertyMulti

    ' Fields are filled only when a command context holds at least one view; otherwise the
    ' controls keep their old contents, and only the read-only flag and the base ToDialog run.
    If ((Not Me.CommandContext Is Nothing) AndAlso Me.CommandContext.ViewsCount > 0) Then

      'Verweise initialisieren
      pView = Me.CommandContext.Views(0)
      ' Only the first view is shown, and its model object must be a QDbQuery for the cast to
      ' succeed.
      pQuery = CType(pView.ModelObject, QDbQuery)
      ' The page becomes read-only when the query does not grant change rights.
      lb_ReadOnly = Not pQuery.IsChangeGranted


      'Variable zuweisen
      pPropertyMultiText.Add(pQuery.Text)
      pPropertyMultiInfoProviderName.Add(pQuery.Name)

      pPropertyMultiKeyDate.Add(pQuery.KeyDate)

      pPropertyMultiShowStyles.Add(pQuery.ShowStyles)
      pPropertyMultiShowMultipleTexts.Add(pQuery.ShowMultipleTexts)
      pPropertyMultiShowFormats.Add(pQuery.ShowFormats)
      pPropertyMultiShowBorURL.Add(pQuery.ShowBorURL)

      pPropertyMultiShowDocumentLinksInfoProvider.Add(pQuery.ShowDocumentLinksInfoProvider)
      pPropertyMultiShowDocumentLinksMasterData.Add(pQuery.ShowDocumentLinksMasterData)
      pPropertyMultiShowDocumentLinksMetaData.Add(pQuery.ShowDocumentLinksMetaData)

      pPropertyMultiResultCols.Add(pQuery.ResultCols)
      pPropertyMultiResultRows.Add(pQuery.ResultRows)

      pPropertyMultiZeroSuppression.Add(pQuery.ZeroSuppression)
      pPropertyMultiZeroSuppressionUsage.Add(pQuery.ZeroSuppressionUsage)
      pPropertyMultiSignPresentation.Add(pQuery.SignPresentation)
      pPropertyMultiZeroPresentation.Add(pQuery.ZeroPresentation)
      pPropertyMultiZeroString.Add(pQuery.ZeroString)

      pPropertyMultiInputMode.Add(pQuery.InputModeQuery)
      pPropertyMultiRfcSupport.Add(pQuery.RfcSupport)
      pPropertyMultiUID.Add(pQuery._UID)
      pPropertyMultiActualData.Add(pQuery.ActualData)
      pPropertyMultiAddNLS.Add(pQuery.AddNLS)


      ' BeginInit and EndInit bracket the whole field fill; EndInit is reached only if no step in
      ' between throws.
      Me.BeginInit() ' Performance Leistung verbessern
      'Felderbelegung
      Me.oTextBoxTechnicalName.FromPropertyMulti(pPropertyMultiInfoProviderName)

      ' The InfoProvider name is written straight into the box rather than through a
      ' QDpPropertyMulti.
      Me.oTextBoxInfoProvider.Value = pQuery.InfoProvider.Name.Value


      Me.oTextBoxDescription.FromPropertyMulti(pPropertyMultiText)

      Me.oTextBoxKeyDate.FromPropertyMulti(pPropertyMultiKeyDate)

      ' The last-changed line comes from the query's LastChanged description text.
      Me.oLastChanged.Text = pQuery.Description(QDeDescriptionType.LastChanged)

      Me.oCheckBoxShowStyles.FromPropertyMulti(pPropertyMultiShowStyles)
      Me.oCheckBoxShowMultiTxt.FromPropertyMulti(pPropertyMultiShowMultipleTexts)
      Me.oCheckBoxShowFormats.FromPropertyMulti(pPropertyMultiShowFormats)
      Me.oCheckBoxShowBorUrl.FromPropertyMulti(pPropertyMultiShowBorURL)
      Me.oCheckBoxShowDocuLinksInfoProvider.FromPropertyMulti(pPropertyMultiShowDocumentLinksInfoProvider)
      Me.oCheckBoxShowDocuLinksMaster.FromPropertyMulti(pPropertyMultiShowDocumentLinksMasterData)
      Me.oCheckBoxShowDocuLinksMeta.FromPropertyMulti(pPropertyMultiShowDocumentLinksMetaData)

      ' Each radio or combo control gets its metadata provider just before its value is loaded
      ' from the matching QDpPropertyMulti.
      Me.oRadioResultCols.DataProvider = QDmMetaBase.MetaResultCols
      Me.oRadioResultCols.FromPropertyMulti(pPropertyMultiResultCols)
      Me.oRadioResultRows.DataProvider = QDmMetaBase.MetaResultRows
      Me.oRadioResultRows.FromPropertyMulti(pPropertyMultiResultRows)
      Me.oZeroSuppression.DataProvider = QDmMetaBase.MetaZeroSuppression
      Me.oZeroSuppression.FromPropertyMulti(pPropertyMultiZeroSuppression)
      Me.oZeroSuppressionUsage.DataProvider = QDmMetaBase.MetaZeroSuppressionUsage
      Me.oZeroSuppressionUsage.FromPropertyMulti(pPropertyMultiZeroSuppressionUsage)
      Me.oSignPresentation.DataProvider = QDmMetaBase.MetaSignPresentation
      Me.oSignPresentation.FromPropertyMulti(pPropertyMultiSignPresentation)
      Me.oZeroPresentation.DataProvider = QDmMetaBase.MetaZeroPresentation
      Me.oZeroPresentation.FromPropertyMulti(pPropertyMultiZeroPresentation)
      Me.oZeroString.FromPropertyMulti(pPropertyMultiZeroString)

      'Variable order
      Me.mRoot = CType(pQuery.VariableOrder.ToDisplay(QDeAreaType.Nil), QDbViewNode)
      Me.oTreeVariableOrder.Root = Me.mRoot

      Me.oInputMode.FromPropertyMulti(pPropertyMultiInputMode)
      Me.oRfcSupport.FromPropertyMulti(pPropertyMultiRfcSupport)
      Me.oUID.FromPropertyMulti(pPropertyMultiUID)
      Me.oTextBoxActualData.DataProvider = QDmMetaBase.MetaActualData
      Me.oTextBoxAddNLS.DataProvider = QDmMetaBase.MetaAddNLS

      Me.oTextBoxActualData.FromPropertyMulti(pPropertyMultiActualData)
      Me.oTextBoxAddNLS.FromPropertyMulti(pPropertyMultiAddNLS)

      ' The handlers are called directly only on the first fill. On later fills the dependent
      ' state of the zero string, the suppression usage and the picture comes only from the
      ' controls' Changed events.
      If Me.mIsInitial Then
        Me.ZeroSuppressionValueChangedHandler(Me.oZeroSuppression, QDaEventArgs.Empty)
        Me.ZeroPresentationValueChangedHandler(Me.oZeroPresentation, QDaEventArgs.Empty)
      End If
      Me.mIsInitial = False

      ' The variable order tab is enabled only when the query's variable order uses at least one
      ' variable.
      Me.oPageVariableOrder.Enabled = (pQuery.VariableOrder.Using.Count > 0)

      ' The start view setting can be edited only for planning queries.
      Me.oDefaultInputMode.ReadOnly = Not (pQuery.IsPlanningQuery)

      ' These two fields are shown or hidden by the application capabilities, not by the query.
      Me.oTextBoxActualData.Visible = QDgCapabilities.WithActualDataProperty()
      Me.oTextBoxAddNLS.Visible = QDgCapabilities.WithNLSProperty()

      ' The technical name can be edited only while the query is new.
      Me.oTextBoxTechnicalName.ReadOnly = Not pQuery.IsNew

      Me.EndInit() ' Performance Leistung verbessern
    End If

    ' Applied after the fields are filled, and also when no view was found, before the base
    ' ToDialog runs.
    Me.ReadOnly = lb_ReadOnly
    MyBase.ToDialog()
  End Sub

#End Region

#Region "Base Overrides"

  ''' <summary>
  ''' Each caption comes from the text pool by key, with the given English text as fallback; some
  ''' keys such as 274 and 287 serve several controls.
  ''' </summary>
  Protected Overrides Sub InitTexts()
    MyBase.InitTexts()
    'Alle Texte initialiseren
    Me.oPageGeneral.Text = QDgGlobal.TextPool("300", "General")

    Me.oTextBoxTechnicalName.Text = QDgGlobal.TextPool("269", "Technical name")
    Me.oTextBoxInfoProvider.Text = QDgGlobal.TextPool("020", "InfoProvider")
    Me.oTextBoxDescription.Text = QDgGlobal.TextPool("270", "Description")
    Me.oTextBoxDescription.TextDefault = QDgGlobal.TextPool("271", "Use precalculated default text")
    Me.oTextBoxKeyDate.Text = QDgGlobal.TextPool("272", "Key date")
    ' This caption is replaced further down in this method by the text for key ZTH, so that later
    ' value is the one shown.
    Me.oTextBoxActualData.Text = QDgGlobal.TextPool("ZTP", "Data actuality")
    Me.oTextBoxKeyDate.TextDefault = QDgGlobal.TextPool("273", "Use default date")

    Me.oPageVariableOrder.Text = QDgGlobal.TextPool("274", "Variable order")
    Me.oDefaultGroupVariableOrder.Text = QDgGlobal.TextPool("274", "Variable order")

    Me.oPageDisplay.Text = QDgGlobal.TextPool("275", "Display")
    Me.oDefaultGroupDisplayOptions.Text = QDgGlobal.TextPool("276", "Display options")
    Me.oCheckBoxShowStyles.Text = QDgGlobal.TextPool("277", "Adjust formatting after refresh")
    Me.oCheckBoxShowMultiTxt.Text = QDgGlobal.TextPool("278", "Suppress repeating key figures")
    Me.oCheckBoxShowFormats.Text = QDgGlobal.TextPool("279", "Show scaling factors for key figures")
    ' Only this caption is passed through FormatText after the pool lookup.
    Me.oCheckBoxShowBorUrl.Text = QDgGlobal.FormatText(QDgGlobal.TextPool("280", "Show drag and relate links"))
    Me.oDefaultGroupDocumentLinks.Text = QDgGlobal.TextPool("281", "Document links")
    Me.oCheckBoxShowDocuLinksInfoProvider.Text = QDgGlobal.TextPool("282", "for InfoProvider Data")
    Me.oCheckBoxShowDocuLinksMaster.Text = QDgGlobal.TextPool("283", "for Master Data")
    Me.oCheckBoxShowDocuLinksMeta.Text = QDgGlobal.TextPool("284", "for Meta Data")

    Me.oPageRowsCols.Text = QDgGlobal.TextPool("285", "Rows / Columns")
    Me.oGroupResultPosition.Text = QDgGlobal.TextPool("286", "Result position")
    Me.oRadioResultRows.Text = QDgGlobal.TextPool("057", "Rows")
    Me.oRadioResultRows.TextDefault = QDgGlobal.TextPool("287", "Use keyfigure setting")
    Me.oRadioResultCols.Text = QDgGlobal.TextPool("056", "Columns")
    Me.oRadioResultCols.TextDefault = QDgGlobal.TextPool("287", "Use keyfigure setting")
    Me.oGroupZeroSuppression.Text = QDgGlobal.TextPool("288", "Zero suppression")
    Me.oZeroSuppression.Text = QDgGlobal.TextPool("288", "Zero suppression")
    Me.oZeroSuppression.TextDefault = QDgGlobal.TextPool("287", "Use keyfigure setting")
    Me.oZeroSuppressionUsage.Text = QDgGlobal.TextPool("289", "Affects")
    Me.oZeroSuppressionUsage.TextDefault = QDgGlobal.TextPool("287", "Use keyfigure setting")

    Me.oPageValuePresentation.Text = QDgGlobal.TextPool("290", "Value presentation")
    Me.oSignPresentation.Text = QDgGlobal.TextPool("291", "Sign presentation")
    Me.oSignPresentation.TextDefault = QDgGlobal.TextPool("287", "Use keyfigure setting")
    Me.oGroupZeroPresentation.Text = QDgGlobal.TextPool("292", "Zero presentation")
    Me.oGroupZeroPresentation.TextDefault = QDgGlobal.TextPool("ZWN", "Use default setting")

    Me.oZeroPresentation.Text = QDgGlobal.TextPool("293", "Present zeros")
    Me.oZeroString.Text = QDgGlobal.TextPool("294", "Display zero's as...")

    Me.oDefaultRfcSupport.Text = QDgGlobal.TextPool("433", "Release for OLE DB for OLAP")
    Me.oRfcSupport.Text = QDgGlobal.TextPool("434", "Allow External Access to this Query")

    Me.oPageExtended.Text = QDgGlobal.TextPool("329", "Special")
    Me.oGroupLastChanged.Text = QDgGlobal.TextPool("440", "Last Changed On/By")

    Me.oPagePlanning.Text = QDgGlobal.TextPool("325", "Planning")
    Me.oLabelPlanning.Text = QDgGlobal.TextPool("479", "This setting defines if the query is started in edit mode or in display mode.")
    Me.oDefaultInputMode.Text = QDgGlobal.TextPool("477", "Start view")
    Me.oInputMode.Text = QDgGlobal.TextPool("478", "Start query in edit mode")

    Me.oUID.Text = QDgGlobal.TextPool("439", "UID")
    Me.oTextBoxActualData.Text = QDgGlobal.TextPool("ZTH", "Requeststatus")

    Me.oTextBoxActualData.TextDefault = QDgGlobal.TextPool("ZTF", "Use InfoProvider default")
    Me.oTextBoxAddNLS.Text = QDgGlobal.TextPool("ZTG", "Nearlinestorage")
    Me.oTextBoxAddNLS.TextDefault = QDgGlobal.TextPool("ZTF", "Use InfoProvider default")

  End Sub

  ''' <summary>
  ''' When the base accepts the object and it is a QDbQuery, the answer follows the enabled state of
  ''' the PropertiesQuery command. When the base accepts a non-query object, the function reaches
  ''' its end without Return and so yields the default False.
  ''' </summary>
  Public Overrides Function CanDisplay(ByVal iModelObject As IQDDisplayable) As Boolean
    If MyBase.CanDisplay(iModelObject) Then
      If TypeOf iModelObject Is QDbQuery Then
        Dim pCommand As QDbCommandBase

        pCommand = QDbApplicationData.Commands("PropertiesQuery")
        Return pCommand.Enabled
      End If
    Else
      Return False
    End If
  End Function

  ''' <summary>
  ''' Hands the designer's tab control to the base page.
  ''' </summary>
  Public Overrides ReadOnly Property TabControl() As System.Windows.Forms.TabControl
    Get
      Return oTabControl
    End Get
  End Property

#End Region

#Region "EventHandling"

  ''' <summary>
  ''' Reacts only when the sender is the zero presentation combo. Val reads the leading number of
  ''' the value, and the zero string stays editable only for 3. For example, a value of "3" unlocks
  ''' the zero string, while "1" or non-numeric text (Val gives 0) locks it.
  ''' </summary>
  Private Sub ZeroPresentationValueChangedHandler(ByVal iSender As Object, ByVal e As QDaEventArgs) Handles oZeroPresentation.Changed
    If iSender Is Me.oZeroPresentation Then
      Dim pQDuPropItem As QDuPropItemComboBox = CType(iSender, QDuPropItemComboBox)
      If CInt(Val(pQDuPropItem.Value)) = CInt("3") Then
        Me.oZeroString.ReadOnly = False
      Else
        Me.oZeroString.ReadOnly = True
      End If

    End If
  End Sub

  ''' <summary>
  ''' Suppression code "0" (no suppression) locks the usage field, and any other code unlocks it;
  ''' the picture is then refreshed because it depends on both values.
  ''' </summary>
  Private Sub ZeroSuppressionValueChangedHandler(ByVal iSender As Object, ByVal e As QDaEventArgs) Handles oZeroSuppression.Changed
    If oZeroSuppression.Value.ToString = "0" Then
      oZeroSuppressionUsage.ReadOnly = True
    Else
      oZeroSuppressionUsage.ReadOnly = False
    End If
    UpdateRowsColumnsValueVisualization()
  End Sub

  ''' <summary>
  ''' Each of these change handlers only refreshes the picture, since the usage and the result rows
  ''' and columns all select the bitmap.
  ''' </summary>
  Private Sub ZeroSuppressionUsageValueChangedHandler(ByVal iSender As Object, ByVal e As QDaEventArgs) Handles oZeroSuppressionUsage.Changed
    UpdateRowsColumnsValueVisualization()
  End Sub

  Private Sub ResultColsValueChanged(ByVal iSender As Object, ByVal e As QDaEventArgs) Handles oRadioResultCols.Changed
    UpdateRowsColumnsValueVisualization()
  End Sub

  Private Sub ResultRowsValueChanged(ByVal iSender As Object, ByVal e As QDaEventArgs) Handles oRadioResultRows.Changed
    UpdateRowsColumnsValueVisualization()
  End Sub
#End Region

#Region "Interface Implementations"

  ''' <summary>
  ''' Exposes the designer-created event dispatcher to callers through the interface.
  ''' </summary>
  Public ReadOnly Property EventDispatcher() As QDdEventDispatcher Implements IQDEventDispatcher.EventDispatcher
    Get
      Return Me.oEventDispatcher
    End Get
  End Property

#End Region


#Region " Control Event Handlers "

  ''' -----------------------------------------------------------------------------
  ''' <summary>
  ''' Updates the graphic which illustrates the relation between "Rows/Columns", "Zero suppression" and "affects"
  ''' </summary>
  ''' <remarks>
  ''' </remarks>
  ''' -----------------------------------------------------------------------------
  Private Function UpdateRowsColumnsValueVisualization() As Boolean
    ' All four settings are compared as strings, so only the exact codes listed below select a
    ' picture.
    Dim ls_Cols As String = Me.oRadioResultCols.Value.ToString
    Dim ls_Rows As String = Me.oRadioResultRows.Value.ToString
    Dim ls_ZeroSuppression As String = Me.oZeroSuppression.Value.ToString
    Dim ls_ZeroSuppressionUsage As String = Me.oZeroSuppressionUsage.Value.ToString
    Dim pImage As System.Drawing.Image = Nothing
    Dim ls_FileName As String = Nothing
    Dim pStream As System.IO.Stream = Nothing
    Dim pAssembly As Assembly = Assembly.GetExecutingAssembly
    Dim lb_Result As Boolean = False

    ' The result column and row codes ("0" or "1" each) pick the name suffix: cols 0 with rows 0
    ' gives _o_l, cols 0 with rows 1 gives _u_l, cols 1 with rows 0 gives _o_r, and cols 1 with
    ' rows 1 gives no suffix. Suppression 0 keeps the plain table name. Suppression 1 adds r12,
    ' c12 or c12r12, and suppression 2 adds r2, c2 or c2r2, for usage 0, 1 or 2.
    Select Case ls_Cols
      Case "0"

        Select Case ls_Rows
          Case "0"

            Select Case ls_ZeroSuppression
              Case "0" 'nicht unterdrücken
                ls_FileName = ".table_o_l.bmp"
              Case "1" 'Unterdrücken
                Select Case ls_ZeroSuppressionUsage
                  Case "0" 'nur Rows
                    ls_FileName = ".table_r12_o_l.bmp"
                  Case "1" 'nur Cols
                    ls_FileName = ".table_c12_o_l.bmp"
                  Case "2" 'Cols und Rows
                    ls_FileName = ".table_c12r12_o_l.bmp"
                End Select
              Case "2" 'Nur Nullen unterdrücken
                Select Case ls_ZeroSuppressionUsage
                  Case "0" 'nur Rows
                    ls_FileName = ".table_r2_o_l.bmp"
                  Case "1" 'nur Cols
                    ls_FileName = ".table_c2_o_l.bmp"
                  Case "2" 'Cols und Rows
                    ls_FileName = ".table_c2r2_o_l.bmp"
                End Select

            End Select

          Case "1"

            Select Case ls_ZeroSuppression
              Case "0"
                ls_FileName = ".table_u_l.bmp"
              Case "1"
                Select Case ls_ZeroSuppressionUsage
                  Case "0"
                    ls_FileName = ".table_r12_u_l.bmp"
                  Case "1"
                    ls_FileName = ".table_c12_u_l.bmp"
                  Case "2"
                    ls_FileName = ".table_c12r12_u_l.bmp"
                End Select
              Case "2"
                Select Case ls_ZeroSuppressionUsage
                  Case "0"
                    ls_FileName = ".table_r2_u_l.bmp"
                  Case "1"
                    ls_FileName = ".table_c2_u_l.bmp"
                  Case "2"
                    ls_FileName = ".table_c2r2_u_l.bmp"
                End Select

            End Select

        End Select

      Case "1"

        Select Case ls_Rows
          Case "0"

            Select Case ls_ZeroSuppression
              Case "0" 'nicht unterdrücken
                ls_FileName = ".table_o_r.bmp"
              Case "1" 'Unterdrücken
                Select Case ls_ZeroSuppressionUsage
                  Case "0" 'nur Rows
                    ls_FileName = ".table_r12_o_r.bmp"
                  Case "1" 'nur Cols
                    ls_FileName = ".table_c12_o_r.bmp"
                  Case "2" 'Cols und Rows
                    ls_FileName = ".table_c12r12_o_r.bmp"
                End Select
              ' Worked example: cols "1", rows "0", suppression "2", usage "1" ends here at
              ' .table_c2_o_r.bmp.
              Case "2" 'Nur Nullen unterdrücken
                Select Case ls_ZeroSuppressionUsage
                  Case "0" 'nur Rows
                    ls_FileName = ".table_r2_o_r.bmp"
                  Case "1" 'nur Cols
                    ls_FileName = ".table_c2_o_r.bmp"
                  Case "2" 'Cols und Rows
                    ls_FileName = ".table_c2r2_o_r.bmp"

                End Select

            End Select

          Case "1"

            Select Case ls_ZeroSuppression
              Case "0"
                ls_FileName = ".table.bmp"
              Case "1"
                Select Case ls_ZeroSuppressionUsage
                  Case "0"
                    ls_FileName = ".table_r12.bmp"
                  Case "1"
                    ls_FileName = ".table_c12.bmp"
                  Case "2"
                    ls_FileName = ".table_c12r12.bmp"
                End Select
              Case "2"
                Select Case ls_ZeroSuppressionUsage
                  Case "0"
                    ls_FileName = ".table_r2.bmp"
                  Case "1"
                    ls_FileName = ".table_c2.bmp"
                  Case "2"
                    ls_FileName = ".table_c2r2.bmp"
                End Select

            End Select

        End Select

    End Select

    ' Any code outside the listed ones leaves the name Nothing, so no resource is read and the
    ' picture is hidden.
    If Not ls_FileName Is Nothing Then
      ' The manifest resource name is the namespace of the runtime type plus the file name;
      ' GetManifestResourceStream returns Nothing when no such resource exists.
      pStream = pAssembly.GetManifestResourceStream(Me.GetType().Namespace + ls_FileName)
    End If
    If Not pStream Is Nothing Then
      pImage = CType(Image.FromStream(pStream), System.Drawing.Bitmap)
      pStream.Close()
    End If

    If Not pImage Is Nothing Then
      Me.oZeroSuppressionVisualization.Image = pImage
      lb_Result = True
    End If

    ' Visibility follows success, so a failed lookup hides the picture but leaves the previous
    ' image assigned to it.
    Me.oZeroSuppressionVisualization.Visible = lb_Result
    Return lb_Result
  End Function

  ''' <summary>
  ''' Keeps the tree filling the variable order page: its height is the page's client height minus
  ''' 62, and its top sits 5 pixels below the panel. For example, a client height of 300 gives a
  ''' tree height of 238. Both are reset only when the height differs, which avoids repeated
  ''' resizing on every layout pass.
  ''' </summary>
  Private Sub oGroupVariableOrder_Layout(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LayoutEventArgs) Handles oGroupVariableOrder.Layout
    Dim ln_height As Integer
    ln_height = Me.oPageVariableOrder.ClientSize.Height - 62
    If Me.oTreeVariableOrder.Height <> ln_height Then
      Me.oTreeVariableOrder.Top = Me.oPanelVariableOrder.Height + 5
      Me.oTreeVariableOrder.Height = ln_height
    End If
  End Sub

#End Region

End Class
#End Region
