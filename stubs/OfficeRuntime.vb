' Stand-in for Office's add-in runtime (Microsoft.Office.Tools, .Outlook and .Ribbon, and
' Microsoft.VisualStudio.Tools.Applications.Runtime): the base classes and factory that the add-in's
' generated files call, and AddInHost, which does what Outlook does to load an add-in.
Namespace Microsoft.VisualStudio.Tools.Applications.Runtime

    ''' <summary>Marks the class that the host constructs to start the add-in.</summary>
    <AttributeUsage(AttributeTargets.Class)>
    Public NotInheritable Class StartupObjectAttribute
        Inherits Attribute

        Public Sub New(index As Integer)
        End Sub
    End Class

    ''' <summary>The data cache that a document's host keeps; Outlook add-ins have none.</summary>
    Public Interface ICachedDataHost
        ReadOnly Property IsCacheInitialized As Boolean
        Sub FillCachedData(hostItem As Object)
        Sub StartCaching(hostItem As Object, memberName As String)
        Sub StopCaching(hostItem As Object, memberName As String)
        Function IsCached(hostItem As Object, memberName As String) As Boolean
        Function NeedsFill(hostItem As Object, memberName As String) As Boolean
    End Interface

End Namespace

Namespace Microsoft.Office.Tools

    ''' <summary>The add-in's task panes; it has none, and disposing it ends the collection.</summary>
    Public Class CustomTaskPaneCollection
        Inherits Component

        Public Sub BeginInit()
        End Sub

        Public Sub EndInit()
        End Sub
    End Class

End Namespace

Namespace Microsoft.Office.Tools.Outlook

    Public Class Factory
        Private ReadOnly ribbonFactory As New Ribbon.RibbonFactory()

        Public Function GetRibbonFactory() As Ribbon.RibbonFactory
            Return ribbonFactory
        End Function

        Public Function CreateCustomTaskPaneCollection(serviceProvider As IServiceProvider, hostItemProvider As Object, primaryCookie As String, identifier As String, containerComponent As Object) As CustomTaskPaneCollection
            Return New CustomTaskPaneCollection()
        End Function
    End Class

    Public MustInherit Class OutlookAddInBase
        Private ReadOnly serviceProvider As IServiceProvider

        Public Event Startup As EventHandler

        Protected Sub New(factory As Factory, serviceProvider As IServiceProvider, primaryCookie As String, identifier As String)
            Me.serviceProvider = serviceProvider
        End Sub

        ''' <summary>Outlook add-ins keep no cached data, so there is no data host.</summary>
        Protected ReadOnly Property DataHost As Global.Microsoft.VisualStudio.Tools.Applications.Runtime.ICachedDataHost
            Get
                Return Nothing
            End Get
        End Property

        Protected Function GetHostItem(Of T)(type As Type, primaryCookie As String) As T
            Return DirectCast(serviceProvider.GetService(type), T)
        End Function

        Protected Overridable Sub Initialize()
        End Sub

        Protected Overridable Sub InitializeDataBindings()
        End Sub

        Protected Overridable Sub FinishInitialization()
        End Sub

        Protected Overridable Sub OnStartup()
            RaiseEvent Startup(Me, EventArgs.Empty)
        End Sub

        Protected Overridable Sub OnShutdown()
        End Sub

        Public Sub BeginInit()
        End Sub

        Public Sub EndInit()
        End Sub

        Friend Sub Start()
            Initialize()
            InitializeDataBindings()
            FinishInitialization()
        End Sub

        Friend Sub [Stop]()
            OnShutdown()
        End Sub
    End Class

    ''' <summary>
    ''' Loads an add-in as Outlook does: constructs the class marked StartupObject with the runtime's
    ''' factory and a service provider that hands out Outlook's Application, initialises it (Startup
    ''' runs), creates the add-in's ribbons and raises their Load. Unload shuts the add-in down.
    ''' </summary>
    Public NotInheritable Class AddInHost
        Private ReadOnly factory As New Factory()

        Public ReadOnly Property AddIn As OutlookAddInBase

        Public Sub New(addInAssembly As Global.System.Reflection.Assembly, application As Global.Microsoft.Office.Interop.Outlook.Application)
            Dim services As New Design.ServiceContainer()
            services.AddService(GetType(Global.Microsoft.Office.Interop.Outlook.Application), application)
            Dim types As Type() = addInAssembly.GetTypes()
            Dim startupType As Type = types.First(Function(t) t.IsDefined(GetType(Global.Microsoft.VisualStudio.Tools.Applications.Runtime.StartupObjectAttribute), False))
            AddIn = DirectCast(Activator.CreateInstance(startupType, factory, services), OutlookAddInBase)
            AddIn.Start()
            For Each ribbonType As Type In types.Where(Function(t) t.IsSubclassOf(GetType(Ribbon.RibbonBase)))
                Activator.CreateInstance(ribbonType)
            Next
            For Each loaded As Ribbon.RibbonBase In Ribbons
                loaded.OnLoad()
            Next
        End Sub

        Public ReadOnly Property Ribbons As IList(Of Ribbon.RibbonBase)
            Get
                Return factory.GetRibbonFactory().Ribbons
            End Get
        End Property

        Public Sub Unload()
            AddIn.Stop()
            For Each loaded As Ribbon.RibbonBase In Ribbons
                loaded.Dispose()
            Next
        End Sub
    End Class

End Namespace

Namespace Microsoft.Office.Tools.Ribbon

    Public Class RibbonUIEventArgs
        Inherits EventArgs
    End Class

    Public Class RibbonControlEventArgs
        Inherits EventArgs
    End Class

    Public Class RibbonFactory
        Friend ReadOnly Ribbons As New List(Of RibbonBase)

        Public Function CreateRibbonTab() As RibbonTab
            Return New RibbonTab()
        End Function

        Public Function CreateRibbonGroup() As RibbonGroup
            Return New RibbonGroup()
        End Function

        Public Function CreateRibbonCheckBox() As RibbonCheckBox
            Return New RibbonCheckBox()
        End Function
    End Class

    ''' <summary>
    ''' A part of a ribbon. Office draws and lays out the ribbon, so the layout calls have nothing
    ''' to do here.
    ''' </summary>
    Public MustInherit Class RibbonComponent
        Inherits Component

        Public Property Name As String
        Public Property Label As String

        Public Sub SuspendLayout()
        End Sub

        Public Sub ResumeLayout(performLayout As Boolean)
        End Sub

        Public Sub PerformLayout()
        End Sub
    End Class

    Public Class RibbonTab
        Inherits RibbonComponent

        Public ReadOnly Property Groups As New List(Of RibbonGroup)
    End Class

    Public Class RibbonGroup
        Inherits RibbonComponent

        Public ReadOnly Property Items As New List(Of RibbonComponent)
    End Class

    Public Class RibbonCheckBox
        Inherits RibbonComponent

        Public Property Checked As Boolean
        Public Property Enabled As Boolean = True

        Public Event Click(sender As Object, e As RibbonControlEventArgs)

        ''' <summary>
        ''' What a user's click on an enabled box does: the box toggles, then Click is raised
        ''' (stand-in only; Office takes the click).
        ''' </summary>
        Public Sub PerformClick()
            If Not Enabled Then Return
            Checked = Not Checked
            RaiseEvent Click(Me, New RibbonControlEventArgs())
        End Sub
    End Class

    Public MustInherit Class RibbonBase
        Inherits RibbonComponent

        Public ReadOnly Property Factory As RibbonFactory
        Public Property RibbonType As String
        Public ReadOnly Property Tabs As New List(Of RibbonTab)

        Public Event Load(sender As Object, e As RibbonUIEventArgs)

        Protected Sub New(factory As RibbonFactory)
            Me.Factory = factory
            factory.Ribbons.Add(Me)
        End Sub

        Friend Sub OnLoad()
            RaiseEvent Load(Me, New RibbonUIEventArgs())
        End Sub
    End Class

    Public MustInherit Class RibbonCollectionBase
        Private ReadOnly factory As RibbonFactory

        Protected Sub New(factory As RibbonFactory)
            Me.factory = factory
        End Sub

        Protected Function GetRibbon(Of T As RibbonBase)() As T
            Return factory.Ribbons.OfType(Of T)().FirstOrDefault()
        End Function

        ''' <summary>The ribbons of one window; there is one window here, so they are these.</summary>
        Protected Function GetRibbonContextCollection(Of T As RibbonCollectionBase)(context As Object) As T
            Return DirectCast(CObj(Me), T)
        End Function
    End Class

End Namespace
