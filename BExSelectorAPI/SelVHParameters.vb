' Holds value-help parameters in structures mapped to XML through System.Xml.Serialization.
' Sel_VHParameters is the root, mapped to an F4_PARAMETERS element, and its arrays nest
' Sel_Hierarchy and Sel_SelDr, with node, range, SID and table structures below those. Fields
' without attributes map to elements of the same name. On array fields, XmlArray names the
' wrapping element and XmlArrayItem names each child, so VAR_TX_SELDR holding RSDD_SX_SELDR items
' fills SelDr. SelVHParameters only stores one such structure and hands it out inside the
' assembly.
Imports System
Imports System.Xml.Serialization

Public Class SelVHParameters

  ''' <summary>
  ''' A structure field, so the constructor stores a copy and VHParameters returns another copy;
  ''' changes made to a returned value do not reach the stored one.
  ''' </summary>
  Private pSelVHParameters As Sel_VHParameters

  Public Sub New(iSelVHParameters As Sel_VHParameters)
    MyBase.New()
    Me.pSelVHParameters = iSelVHParameters
  End Sub
  ''' <summary>
  ''' Get the parsed definition for Selection Class Generator
  ''' </summary>
  Friend ReadOnly Property VHParameters() As Sel_VHParameters
    Get
      Return pSelVHParameters
    End Get
  End Property

  'ignored properties for class generator
#Region "Generated "

  Public Structure Sel_Hierarchy
    Public HIENM As String
    Public HIENMFLAG As String
    Public VERSION As String
    Public VERSIONFLAG As String
    Public DATETO As String
    Public DATETOFLAG As String
    Public HIESID As Int32
    Public SVER As String
  End Structure

  Public Structure Sel_NodeDescription

    Public HIESID As Int32

    Public SVER As String

    Public RESOLVE As String

    Public HIEUNIQUE As String

    Public BUFL As String

    Public MAXLEVEL As Int32

    Public RETURNL_C As Int32

    Public EXCL As String

    ''' <summary>
    ''' Serialized as a NODEDR element that wraps one RSDD_TS_NODEDR element per item.
    ''' </summary>
    <XmlArrayAttribute("NODEDR"), XmlArrayItemAttribute("RSDD_TS_NODEDR")> _
    Public NodeDrs() As Sel_NodeDr
  End Structure

  Public Structure Sel_NodeDr

    Public SNID As Int32

    Public NODELEVEL As Int32

    Public SID As Int32

    Public RETURNLEVEL As Int32

    Public HIESID As Int32

    Public SVER As Int32

    Public FLAG As String
  End Structure

  Public Structure Sel_Range

    Public KEYFL1 As String

    <XmlArrayAttribute("RANGE"), XmlArrayItemAttribute("RRRANGESID")> _
    Public Range() As Sel_RangeSID
  End Structure

  Public Structure Sel_RangeSID

    Public SIGN As String

    Public OPT As String

    Public LOW As String

    Public HIGH As String

    Public SIDLOW As Int32

    Public SIDHIGH As Int32

    Public LOWFLAG As String

    Public HIGHFLAG As String

    Public KEYFL As String
  End Structure

  Public Structure Sel_SelDr
    Public FEMS As String
    Public CHANM As String
    Public CHANMID As Int32
    Public SID As Int32
    Public SELTYP As String
    Public CUM_USED As String
    Public NCUM_USED As String
    Public FEMSN As String
    Public FDIBFL As String
    Public CONSTSEL As String
    Public STRUC As String
    Public LOCK As String
    <XmlArrayAttribute("EQSID"), XmlArrayItemAttribute("RRSI_TS_EQSID")> _
    Public EqSids() As Sel_Sids
    ''' <summary>
    ''' XmlElement on a single structure field maps it to one nested NODEDR element rather than to
    ''' an array wrapper.
    ''' </summary>
    <XmlElementAttribute("NODEDR")> _
    Public NODEDR As Sel_NodeDescription
    <XmlElementAttribute("RANGE")> _
    Public RANGE As Sel_Range
    <XmlArrayAttribute("TABLDR"), XmlArrayItemAttribute("RSDD_T_TABLDR")> _
    Public TableDr() As Sel_TablDr
  End Structure

  Public Structure Sel_Sids
    Public RSSID As Int32
  End Structure

  Public Structure Sel_TablDr

    Public TABLNM As String

    Public TABFIELD As String

    Public KEYFL As String
  End Structure

#End Region

  <XmlRoot("F4_PARAMETERS")> _
  Public Structure Sel_VHParameters
    <XmlElementAttribute("VAR_ID")> _
    Public VAR_ID As Sel_VarId

    Public IOBJNM As String

    Public F4_TYPE As String

    Public F4_MODE As String

    Public PRSNT1 As String

    Public INFOPROV As String

    Public KEY_DATE As String

    ''' <summary>
    ''' The VAR_TX_HIERARCHY wrapper holds RRX_XLS_DIM items, and each item is read into a
    ''' Sel_Hierarchy.
    ''' </summary>
    <XmlArrayAttribute("VAR_TX_HIERARCHY"), XmlArrayItemAttribute("RRX_XLS_DIM")> _
    Public Hierarchies() As Sel_Hierarchy


    <XmlArrayAttribute("VAR_TX_SELDR"), XmlArrayItemAttribute("RSDD_SX_SELDR")> _
    Public SelDr() As Sel_SelDr
  End Structure

  Public Structure Sel_VarId
    Public VNAM As String
    Public HANDLE As String
  End Structure
End Class
