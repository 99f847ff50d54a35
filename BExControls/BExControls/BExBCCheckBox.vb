' A CheckBox that loads and stores its Checked state under a registry app key and value key
' through BExRegistryServices. RegGetValue reads the stored value and marks the control as
' initialised. After that, each change of Checked is written back, but only in ModeSet or
' ModeSetGet. The mGettingFromRegistry flag stops a value that was just read from being written
' straight back.
Imports System.Drawing.Design
Namespace BExControls
Public Class BExBCCheckBox
    Inherits System.Windows.Forms.CheckBox
    Implements IBExBCRegSetGet
    Implements IBExBCHighlightControl

    ''' <summary>
    ''' Writes only after RegGetValue or RegSetValue has set mRegInit, only with a non-empty app
    ''' key, and never for a change caused by the registry read itself.
    ''' </summary>
    Protected Overloads Overrides Sub OnCheckedChanged(ByVal e As System.EventArgs)
        If mRegInit AndAlso _
            Not (mRegKeyAppKey Is Nothing) AndAlso mRegKeyAppKey.Length > 0 AndAlso _
            Me.RegMode <> BExControlsConst.EnumRegMode.ModeGet AndAlso _
            Me.RegMode <> BExControlsConst.EnumRegMode.ModeExplicit _
            AndAlso Not mGettingFromRegistry Then
            BExRegistryServices.RegistrySetBool(mRegKeyAppKey, mRegKeyValueKey, Me.Checked)
        End If
        MyBase.OnCheckedChanged(e)
    End Sub

#Region "Implementation of interace IBExBCRegSetGet"
    Private mRegKeyAppKey As String = ""
    Private mRegKeyValueKey As String = ""
    Private mRegInit As Boolean = False
    ''' <summary>
    ''' ModeExplicit by default, so no automatic write happens until a mode is set, for example
    ''' through the RegGetValue overload, whose mode defaults to ModeSetGet.
    ''' </summary>
    Private mRegMode As BExControlsConst.EnumRegMode = BExControlsConst.EnumRegMode.ModeExplicit

    Private mGettingFromRegistry As Boolean = False
    Public Sub RegGetValue(ByVal iRegKeyAppKey As String, ByVal iRegKeyValue As String, Optional ByVal iRegMode As BExControlsConst.EnumRegMode = BExControlsConst.EnumRegMode.ModeSetGet) Implements IBExBCRegSetGet.RegGetValue
        Me.RegKeyAppKey = iRegKeyAppKey
        Me.RegKeyValueKey = iRegKeyValue
        Me.RegMode = iRegMode
        RegGetValue()
    End Sub
    Public Sub RegGetValue() Implements IBExBCRegSetGet.RegGetValue
        mRegInit = True
        ' Raised around the read because setting Checked calls OnCheckedChanged while the flag is
        ' still true.
        mGettingFromRegistry = True
        If Me.RegMode <> BExControlsConst.EnumRegMode.ModeSet AndAlso Not (mRegKeyAppKey Is Nothing) AndAlso mRegKeyValueKey.Length > 0 Then
            ' The current Checked is passed as the default, so a missing registry value leaves the
            ' box unchanged.
            Me.Checked = BExRegistryServices.RegistryGetBool(mRegKeyAppKey, mRegKeyValueKey, Me.Checked)
        End If
        mGettingFromRegistry = False
    End Sub

    Public Sub RegSetValue() Implements IBExBCRegSetGet.RegSetValue
        mRegInit = True
        ' With the enum's four distinct modes, this passes only for ModeSet and ModeSetGet; in any
        ' other mode the call does nothing.
        If Me.RegMode <> BExControlsConst.EnumRegMode.ModeGet AndAlso Me.RegMode <> BExControlsConst.EnumRegMode.ModeExplicit AndAlso Not (mRegKeyAppKey Is Nothing) AndAlso Me.RegKeyValueKey.Length > 0 Then
            BExRegistryServices.RegistrySetBool(Me.RegKeyAppKey, Me.RegKeyValueKey, Me.Checked)
        End If
    End Sub
    '-----------------------------------------
    ' properties
    '----------------------------------------

    Public Property InitReg() As String
        Get
            InitReg = Me.Text
        End Get
        Set(ByVal Value As String)
            ' Assigning any value just reloads from the registry; the assigned value is ignored,
            ' and the getter returns Text.
            RegGetValue()
        End Set
    End Property

    Public Property RegKeyAppKey() As String Implements IBExBCRegSetGet.RegKeyAppKey
        Get
            RegKeyAppKey = mRegKeyAppKey
        End Get
        Set(ByVal Value As String)
            mRegKeyAppKey = Value
        End Set
    End Property

    Public Property RegKeyValueKey() As String Implements IBExBCRegSetGet.RegKeyValueKey
        Get
            RegKeyValueKey = mRegKeyValueKey
        End Get
        Set(ByVal Value As String)
            mRegKeyValueKey = Value
        End Set
    End Property

    Public Property RegMode() As BExControlsConst.EnumRegMode Implements IBExBCRegSetGet.RegMode
        Get
            RegMode = mRegMode
        End Get
        Set(ByVal Value As BExControlsConst.EnumRegMode)
            mRegMode = Value
        End Set
    End Property
#End Region
#Region "-------------------- Highlight ----------------------"
    Private mGUID As String
    Public Sub HighLight(ByVal iHighLightStyle As IBExBCHighlightControl.BExBCHighLightStyle) Implements IBExBCHighlightControl.HighLight
        ' In VB a Nothing string equals String.Empty, so the identifier is made on the first
        ' highlight and reused afterwards.
        If mGUID = String.Empty Then mGUID = BExGUID.GetGuid25
        BExBCHighLight.Highlight(Me, iHighLightStyle, mGUID)
    End Sub

#End Region
End Class
End Namespace
