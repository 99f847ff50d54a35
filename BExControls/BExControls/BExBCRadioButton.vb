' Radio button that keeps its checked state in the registry through BExRegistryServices and allows
' only one checked BExBCRadioButton among the controls of the same parent. RegGetValue loads the
' state and arms automatic saving. After that, each change of Checked is written from
' OnCheckedChanged when the mode allows it. A flag keeps the load itself from being written back.
' HighLight passes the control and a per-instance id to BExBCHighLight.
Namespace BExControls
Public Class BExBCRadioButton
    Inherits System.Windows.Forms.RadioButton
    Implements IBExBCRegSetGet
    Implements IBExBCHighlightControl

    Private mRegKeyAppKey As String = ""
    Private mRegKeyValueKey As String = ""
    Private mRegInit As Boolean = False
    ''' <summary>
    ''' The default ModeExplicit stops automatic writes in both OnCheckedChanged and RegSetValue.
    ''' ModeGet does the same, and ModeSet skips only the read.
    ''' </summary>
    Private mRegMode As BExControlsConst.EnumRegMode = BExControlsConst.EnumRegMode.ModeExplicit
    ''' <summary>
    ''' True only while RegGetValue assigns Checked, so the value just read is not written straight
    ''' back to the registry.
    ''' </summary>
    Private mGettingFromRegistry As Boolean = False

    Public Sub New()
        MyBase.New()
    End Sub

    Protected Overrides Sub OnCheckedChanged(ByVal e As System.EventArgs)
        ' This also runs for each sibling cleared below, so an armed sibling saves its unchecked
        ' state as well.
        If mRegInit AndAlso Not mRegKeyAppKey Is Nothing AndAlso mRegKeyAppKey.Length > 0 AndAlso RegMode <> BExControlsConst.EnumRegMode.ModeGet AndAlso RegMode <> BExControlsConst.EnumRegMode.ModeExplicit AndAlso Not mGettingFromRegistry Then
            BExRegistryServices.RegistrySetBool(mRegKeyAppKey, mRegKeyValueKey, Me.Checked)
        End If
        ' Siblings are cleared by hand, and only those of this type under the same parent; each
        ' assignment raises that sibling's own OnCheckedChanged.
        If Me.Checked AndAlso Not Me.Parent Is Nothing Then
            Dim lMember As Control
            For Each lMember In Me.Parent.Controls
                If Not lMember Is Nothing AndAlso TypeOf (lMember) Is BExBCRadioButton AndAlso lMember IsNot Me Then
                    DirectCast(lMember, BExBCRadioButton).Checked = False
                End If
            Next lMember
        End If
        MyBase.OnCheckedChanged(e)
    End Sub

#Region "Registry"

    Public Sub RegGetValue(ByVal iRegKeyAppKey As String, ByVal iRegKeyValue As String, Optional ByVal iRegMode As BExControlsConst.EnumRegMode = BExControlsConst.EnumRegMode.ModeSetGet) Implements IBExBCRegSetGet.RegGetValue
        Me.RegKeyAppKey = iRegKeyAppKey
        Me.RegKeyValueKey = iRegKeyValue
        Me.RegMode = iRegMode
        Me.RegGetValue()
    End Sub

    Public Sub RegGetValue() Implements IBExBCRegSetGet.RegGetValue
        ' Saving is armed even when nothing is read, so later changes of Checked are persisted.
        mRegInit = True
        mGettingFromRegistry = True

        If Me.RegMode <> BExControlsConst.EnumRegMode.ModeSet Then
            If Not Me.mRegKeyAppKey Is Nothing AndAlso Me.mRegKeyValueKey.Length > 0 Then
                ' The current Checked value is passed along with the keys, and the result replaces
                ' it.
                Me.Checked = BExRegistryServices.RegistryGetBool(Me.mRegKeyAppKey, Me.mRegKeyValueKey, Me.Checked)
            End If
        End If

        mGettingFromRegistry = False
    End Sub

    Public Sub RegSetValue() Implements IBExBCRegSetGet.RegSetValue
        mRegInit = True
        If Me.RegMode <> BExControlsConst.EnumRegMode.ModeGet AndAlso Me.RegMode <> BExControlsConst.EnumRegMode.ModeExplicit Then
            'register
            If Not Me.mRegKeyAppKey Is Nothing AndAlso Me.RegKeyValueKey.Length > 0 Then
                BExRegistryServices.RegistrySetBool(Me.RegKeyAppKey, Me.RegKeyValueKey, Me.Checked)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Assigning any value triggers a registry load and the value itself is ignored; reading
    ''' returns Text.
    ''' </summary>
    Public Property InitReg() As String
        Get
            Return Me.Text
        End Get
        Set(ByVal Value As String)
            Me.RegGetValue()
        End Set
    End Property

    Public Property RegKeyAppKey() As String Implements IBExBCRegSetGet.RegKeyAppKey
        Get
            Return mRegKeyAppKey
        End Get

        Set(ByVal Value As String)
            mRegKeyAppKey = Value
        End Set
    End Property

    Public Property RegKeyValueKey() As String Implements IBExBCRegSetGet.RegKeyValueKey
        Get
            Return mRegKeyValueKey
        End Get

        Set(ByVal Value As String)
            mRegKeyValueKey = Value
        End Set
    End Property

    Property RegMode() As BExControlsConst.EnumRegMode Implements IBExBCRegSetGet.RegMode
        Get
            Return mRegMode
        End Get
        Set(ByVal value As BExControlsConst.EnumRegMode)
            mRegMode = value
        End Set
    End Property

#End Region

    Dim mGUID As String
    Public Sub HighLight(ByVal iHighLightStyle As BExControls.IBExBCHighlightControl.BExBCHighLightStyle) Implements BExControls.IBExBCHighlightControl.HighLight
        ' Created on the first call only, so every highlight of this instance passes the same id.
        If mGUID = String.Empty Then
            mGUID = BExGUID.GetGuid25()
        End If
        BExBCHighLight.Highlight(Me, iHighLightStyle, mGUID)
    End Sub

End Class
End Namespace
