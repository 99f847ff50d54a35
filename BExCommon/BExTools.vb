' Loads designer components from assemblies in a given folder by reflection and hands them out
' through interfaces. Each designer property first checks a weak reference, and only loads and
' creates a new instance when nothing is cached or the cached object has been collected. Repeated
' calls therefore share one instance while something else keeps it alive.
Imports System
Imports System.Windows.Forms
Imports System.Reflection
Partial Public NotInheritable Class BExTools

    Private Const cReportDesignerClass As String = "dramevel.bi.et.ReportDesigner.RDbReportDesigner"
    Private Const cReportDesignerAssemblyFile As String = "BExReportDesigner.dll"

    Private Const cQueryDesignerClass As String = "dramevel.bi.et.QueryDesigner.QDbQueryDesigner"
    Private Const cQueryDesignerAssemblyFile As String = "BExQueryDesigner.dll"


    ''' <summary>
    ''' Loads the file with LoadFrom, looks the class up by its full name and creates it through its
    ''' parameterless constructor. If the class is not found, GetType returns Nothing and
    ''' CreateInstance then throws.
    ''' </summary>
    Private Shared Function GetClassFromAssembly(ByVal iPath As String, ByVal iAssemblyName As String, ByVal iFullSpecifiedClassName As String) As Object

        Dim lPath As String = IO.Path.Combine(iPath, iAssemblyName)

        Dim lAssembly As Reflection.Assembly = Assembly.LoadFrom(lPath)
        Dim lType As Type = lAssembly.GetType(iFullSpecifiedClassName)
        GetClassFromAssembly = Activator.CreateInstance(lType)

    End Function

    Private Shared mReportDesignerWeakRef As WeakReference
    ''' <summary>
    ''' iPath is used only when a new instance has to be created, so a cached designer is returned
    ''' even when a different folder is passed.
    ''' </summary>
    Public Shared ReadOnly Property ReportDesigner(ByVal iPath As String) As IReportDesigner
        Get
            Dim lDesigner As IReportDesigner = Nothing
            If mReportDesignerWeakRef IsNot Nothing Then lDesigner = CType(mReportDesignerWeakRef.Target, IReportDesigner)
            If lDesigner Is Nothing Then
                lDesigner = CType(GetClassFromAssembly(iPath, cReportDesignerAssemblyFile, cReportDesignerClass), IReportDesigner)
                ' The weak reference does not keep the designer alive, so callers must hold the
                ' returned object themselves for it to be reused.
                mReportDesignerWeakRef = New WeakReference(lDesigner)
            End If
            Return lDesigner
        End Get
    End Property

    Private Shared mQueryDesignerWeakRef As WeakReference
    ''' <summary>
    ''' Follows the same caching rule as ReportDesigner, with its own weak reference, assembly file
    ''' and class name.
    ''' </summary>
    Public Shared ReadOnly Property QueryDesigner(ByVal iPath As String) As IQueryDesigner
        Get

            Dim lDesigner As IQueryDesigner = Nothing
            If mQueryDesignerWeakRef IsNot Nothing Then lDesigner = CType(mQueryDesignerWeakRef.Target, IQueryDesigner)
            If lDesigner Is Nothing Then
                lDesigner = CType(GetClassFromAssembly(iPath, cQueryDesignerAssemblyFile, cQueryDesignerClass), IQueryDesigner)
                mQueryDesignerWeakRef = New WeakReference(lDesigner)
            End If
            Return lDesigner
        End Get
    End Property

End Class
