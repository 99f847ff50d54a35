Imports dramevel.bi.et.Communication

Friend Class QDgCapabilities


    Public Class FrontendVersion
        ''' <summary>
        ''' Max returns this constant, so raising the highest frontend version means changing
        ''' only this value.
        ''' </summary>
        Public Const ComponentGetWithFrontendVersion As String = "70018"

        Public Shared ReadOnly Property Max() As String
            Get
                Return ComponentGetWithFrontendVersion
            End Get
        End Property
    End Class

    'feature control (entry point is of course, the Call of ServerVersionCheck method)
    Private Shared Function ServerVersionCheck(ByVal iMinimumVersion As String) As Boolean
        ' All version gating goes through the connection's CheckServerVersion, so results
        ' follow whichever server is currently connected.
        Return CommunicationFactory.SAPConnection.CheckServerVersion(iMinimumVersion)
    End Function

    'feature control (entry point is of course, the Call of ServerVersionCheck method) for Design time ( overloaded )
    Private Shared Function ServerVersionCheck(ByVal iMinimumVersion700 As String, ByVal iMinimumVersion701 As String) As Boolean
        Return CommunicationFactory.SAPConnection.CheckServerVersion(iMinimumVersion700, iMinimumVersion701)
    End Function

    ''' <summary>
    ''' True when the system release matches an entry in the comma-separated custom property.
    ''' Entries are exact releases, or a prefix range ending in "+".
    ''' </summary>
    Private Shared Function ServerReleaseCheck(ByVal iCustomPropertyName As String) As Boolean
        Dim lProductVersion As String = CommunicationFactory.SAPConnection.CustomPropertyGet(iCustomPropertyName)
        Dim lCurrentSAPVersion As String = CommunicationFactory.SAPConnection.CustomPropertyGet("SYSTEM_RELEASE")
        Dim lInstalled As Boolean = False

        ' We only support releases installed on SAP BI systems from 640 upwards; hence
        ' ProductVersion is the only capability file that should contain all the releases.
        '
        '  <?xml version="1.0" encoding="utf-8"?>
        '  <System_x0020_Releases xmlns="WBK_Object">
        '      <Feature_x0020_Enablement />
        '      <Product_x0020_Version>640, 700, 710, 711, 730</Product_x0020_Version>
        '  </System_x0020_Releases>
        '
        If (lProductVersion <> "" And lCurrentSAPVersion <> "") Then
            ' Entries are trimmed of any blank after each comma, and all comparisons are on strings,
            ' character by character, so "7022" >= "7002" holds.
            Dim lReleases As String() = lProductVersion.Split(","c)
            For lIndex As Integer = 0 To lReleases.Length - 1
                Dim lRelease As String = lReleases(lIndex).Trim()
                ' The last entry is a lower bound, not an exact match: with "640,700" a system
                ' at "701" passes because "701" >= "700".
                If (lIndex = lReleases.Length - 1) Then ' last element
                    lInstalled = (lCurrentSAPVersion >= lRelease.TrimEnd("+"c))
                    Exit For
                End If

                ' Trailing plus on product version indicates that the release is supported
                ' for a range of releases identified by the common starting chars.
                ' Release range is between specified release and current SAP release.
                '
                ' (example: Feature N is supported for 700+ means that it is supported
                '           on 700, 701 ... 71x, 72x etc. but NOT on 640.)
                '
                If (lRelease.EndsWith("+")) Then
                    'Compare the relase without the +.
                    'eg. 7002 with 7002+
                    '    7020 with 7002+
                    '    7101 with 7002+
                    If lCurrentSAPVersion.Substring(0, 2) = lRelease.Substring(0, 2) AndAlso lCurrentSAPVersion >= lRelease.Trim("+"c) Then 'ex. 7022 >=7002
                        lInstalled = True
                    Else 'ex. 7022 < 7101
                        lInstalled = False
                    End If
                Else
                    ' exact release
                    lInstalled = (lCurrentSAPVersion = lRelease)
                End If
                ' The first entry that matches ends the search, so a later failing entry
                ' cannot reset the result to False.
                If lInstalled = True Then Exit For
            Next
        End If

        Return lInstalled
    End Function

#Region "Feature informations"
    'Feature Filter in Front-end requires Server versions Apollo Beta or Apollo
    Public Shared Function IsApolloBeta() As Boolean
        Return ServerVersionCheck("40")
    End Function

    'Apollo covers also the APOLLO BETA releases
    Public Shared Function IsApollo() As Boolean
        Return ServerVersionCheck("70005")
    End Function

    'Check if current release is a pre-apollo release
    Public Shared Function IsPreApollo() As Boolean
        ' Any server that fails the "40" minimum counts as pre-Apollo.
        Return Not (IsApolloBeta())
    End Function

    'Authorisations are evaluated in BW3.5 ext: Feature Folder/Role Auth.
    Public Shared Function IsWithMultipleServerErrors() As Boolean
        Return ServerVersionCheck("30A17")
    End Function

    'Associative operators
    Public Shared Function IsWithAssociativeOperators() As Boolean
        Return ServerVersionCheck("30A16")
    End Function

    'Sheets, further informations
    Public Shared Function IsWithSheets() As Boolean
        Return False
    End Function

    'Unit Conversion
    Public Shared Function IsUnitConversion() As Boolean
        Return ServerVersionCheck("70006")
    End Function

    'Empty Flag
    Public Shared Function IsEmptyFlag() As Boolean
        Return ServerVersionCheck("70008")
    End Function


    'Feature: F4-Protokoll -- Erzeugen einer Query ohne F4
    Public Shared Function IsF4QueryExec() As Boolean
        Return ServerVersionCheck("70008")
    End Function

    'Feature: Values in header for standard filter of elements or members
    Public Shared Function IsSelectionDefaultTextNew() As Boolean
        Return ServerVersionCheck("70010")
    End Function

    'BEX CODE DEF FOR BELOW FEATURE CHANGED, REPLACED REPORTING STATE WITH DRILL STATE
    'Feature: Reporting State
    'Applied with SP015 on Nov. 19th 2002; turned-off backup in case XSEL data is inconsistent
    Public Shared Function IsDrillState() As Boolean
        Return ServerVersionCheck("70010")
    End Function

    'Assign values of object variables in the inputready QDef to properties
    Public Shared Function IsIniviewPio() As Boolean
        Return ServerVersionCheck("70016")
    End Function

    'Document Integration
    Public Shared Function IsDocumentIntegration() As Boolean
        Return ServerVersionCheck("70016")
    End Function

    'Empty string member texts (removing of ghost texts)
    Public Shared Function IsEmptyStrMemText() As Boolean
        Return ServerVersionCheck("70016")
    End Function

    'Number Of Invisible Elements with displayed elements
    Public Shared Function IsNumberInfoAvailable() As Boolean
        ' The same minimum is passed for both release lines.
        Return ServerVersionCheck("17", "17")
    End Function

    'disaggregation feature
    Public Shared Function IsDisaggregation() As Boolean
        Dim lIsDisaggregationEnabled As Boolean = False
        ' The order matters here. Checked first, 70011 would also pass on 70013 systems and
        ' wrongly make them need the custom property.
        If ServerVersionCheck("70013") Then
            lIsDisaggregationEnabled = True
        ElseIf ServerVersionCheck("70011") Then
            lIsDisaggregationEnabled = (CommunicationFactory.SAPConnection.CustomPropertyGet("QD_DISAGGREGATION") <> "")
        End If
        Return lIsDisaggregationEnabled
    End Function

    'Budgeting feature
    Public Shared Function IsBudgeting() As Boolean
        ' This uses the same property as IsDisaggregation but has no version check.
        Return (CommunicationFactory.SAPConnection.CustomPropertyGet("QD_DISAGGREGATION") <> "")
    End Function

    'Does this release contain New Default values in Property sheets for filter etc with Not Assigned Nodes
    'Or do we have to keep the 30A/36A values.
    Public Shared Function IsNewPropertyDefaultValue() As Boolean
        Return False
    End Function

    Public Shared Function IsPropertyPrio_3x() As Boolean
        Return False
    End Function

    'Allows specifing the Priority for Filter
    Public Shared Function IsPropertyPrio_New() As Boolean
        Return ServerVersionCheck("70016")
    End Function

    'New feature in JBOSS ES3 and KW06 to add filter with SortInfo
    'New feature in JBOSS ES5
    Public Shared Function IsFilterWithSortInfo() As Boolean
        Dim lResult As Boolean = False
        If ServerVersionCheck("ZZ", "19") Then 'ZZ means All gt 3x, JBOSS: gt 19
            ' In offline mode the connection's custom properties are not read, and the feature
            ' is on.
            If QDgGlobal.IsOfflineMode Then
                lResult = True
            Else
                lResult = (CommunicationFactory.SAPConnection.CustomPropertyGet("QD_FILTER_SORT") <> "")
            End If
        End If
        Return lResult
    End Function

    'New feature in SP21 for enabling new inverse formula element
    Public Shared Function IsInverseFormula() As Boolean
        Return ServerReleaseCheck("QD_INVERSE_FORMULA")
    End Function

    Public Shared Function IsSwitchVisible() As Boolean
        Dim lResult As Boolean = False
        ' Offline mode always shows the switch. Online, a debug user always sees it. Anyone
        ' else needs QD_SWITCH_ENABLED set and a content system.
        If Not QDgGlobal.IsOfflineMode Then
            If QDgDebug.IsDebugUser Then
                lResult = True
            Else
                If CommunicationFactory.SAPConnection.CustomPropertyGet("QD_SWITCH_ENABLED") <> "" AndAlso CommunicationFactory.SAPConnection.BWIsContentSystem Then
                    lResult = True
                End If
            End If
        Else
            lResult = True
        End If
        Return lResult
    End Function

    Public Shared Function WithActualDataProperty() As Boolean
        ' AndAlso means the info provider is only searched when the release check passes.
        Return (ServerReleaseCheck("QD_ACTUAL_DATA") AndAlso (QDbInfoProvider.CurrentInfoProvider(QDeInfoObjectFilter.All).Contains(QDmMetaBase.MetaActualData)))
    End Function

    Public Shared Function WithNLSProperty() As Boolean
        ' As with WithActualDataProperty, the info provider is only searched when the release
        ' check passes.
        Return (ServerReleaseCheck("QD_ADD_NLS") AndAlso (QDbInfoProvider.CurrentInfoProvider(QDeInfoObjectFilter.All).Contains(QDmMetaBase.MetaAddNLS)))
    End Function

    Public Shared Function IsTechnicalNamePresentationUID() As Boolean
        'Currently bug fix for presentation was working only for debug users
        'Once presentation is available this technical Debug user fix can be removed
        Return QDgDebug.IsDebugUser
    End Function
#End Region

End Class
