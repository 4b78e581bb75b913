Imports Microsoft.Office.Tools.Ribbon

Partial Class RibConfirm
    Inherits Microsoft.Office.Tools.Ribbon.RibbonBase

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New(ByVal container As System.ComponentModel.IContainer)
        MyClass.New()

        'Required for Windows.Forms Class Composition Designer support
        If (container IsNot Nothing) Then
            container.Add(Me)
        End If

    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New()
        MyBase.New(Globals.Factory.GetRibbonFactory())

        'This call is required by the Component Designer.
        InitializeComponent()

    End Sub

    'Component overrides dispose to clean up component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso (components IsNot Nothing) Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    ' Required by the Component Designer
    Private components As System.ComponentModel.IContainer

    'The Component Designer requires the following procedure.
    'You can modify the following procedure using the Component Designer. 
    'Do not try to modify this procedure by using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.tbConfirm = Me.Factory.CreateRibbonTab
        Me.grpConfirm = Me.Factory.CreateRibbonGroup
        Me.chkConfirm = Me.Factory.CreateRibbonCheckBox
        Me.chkDelay = Me.Factory.CreateRibbonCheckBox
        Me.chkCopy = Me.Factory.CreateRibbonCheckBox
        Me.tbConfirm.SuspendLayout()
        Me.grpConfirm.SuspendLayout()
        Me.SuspendLayout()
        '
        'tbConfirm
        '
        Me.tbConfirm.Groups.Add(Me.grpConfirm)
        Me.tbConfirm.Label = "CONFIRM SEND"
        Me.tbConfirm.Name = "tbConfirm"
        '
        'grpConfirm
        '
        Me.grpConfirm.Items.Add(Me.chkConfirm)
        Me.grpConfirm.Items.Add(Me.chkDelay)
        Me.grpConfirm.Items.Add(Me.chkCopy)
        Me.grpConfirm.Label = "Confirm Send"
        Me.grpConfirm.Name = "grpConfirm"
        '
        'chkConfirm
        '
        Me.chkConfirm.Checked = True
        Me.chkConfirm.Label = "Enable Confirm Send ?"
        Me.chkConfirm.Name = "chkConfirm"
        '
        'chkDelay
        '
        Me.chkDelay.Label = "Do you want to add a 10 second Delay ?"
        Me.chkDelay.Name = "chkDelay"
        '
        'chkCopy
        '
        Me.chkCopy.Label = "File email after sending ?"
        Me.chkCopy.Name = "chkCopy"
        '
        'RibConfirm
        '
        Me.Name = "RibConfirm"
        Me.RibbonType = "Microsoft.Outlook.Explorer"
        Me.Tabs.Add(Me.tbConfirm)
        Me.tbConfirm.ResumeLayout(False)
        Me.tbConfirm.PerformLayout()
        Me.grpConfirm.ResumeLayout(False)
        Me.grpConfirm.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents tbConfirm As RibbonTab
    Friend WithEvents grpConfirm As RibbonGroup
    Friend WithEvents chkConfirm As RibbonCheckBox
    Friend WithEvents chkDelay As RibbonCheckBox
    Friend WithEvents chkCopy As RibbonCheckBox
End Class

<System.Diagnostics.DebuggerNonUserCode()>
<System.CodeDom.Compiler.GeneratedCode("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "15.0.0.0")>
Friend NotInheritable Class ThisRibbonCollection
    Inherits Microsoft.Office.Tools.Ribbon.RibbonCollectionBase

    <System.Diagnostics.DebuggerNonUserCode()> _
    Friend ReadOnly Property RibConfirm() As RibConfirm
        Get
            Return Me.GetRibbon(Of RibConfirm)()
        End Get
    End Property

    Friend Sub New(ByVal factory As Microsoft.Office.Tools.Ribbon.RibbonFactory)
        MyBase.New(factory)
    End Sub

    Default Friend ReadOnly Property Item(ByVal inspector As Microsoft.Office.Interop.Outlook.Inspector) As ThisRibbonCollection
        Get
            Return Me.GetRibbonContextCollection(Of ThisRibbonCollection)(inspector)
        End Get
    End Property

    Default Friend ReadOnly Property Item(ByVal explorer As Microsoft.Office.Interop.Outlook.Explorer) As ThisRibbonCollection
        Get
            Return Me.GetRibbonContextCollection(Of ThisRibbonCollection)(explorer)
        End Get
    End Property
End Class
