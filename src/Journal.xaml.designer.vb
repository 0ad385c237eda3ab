<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>  _
Partial Public Class Journal
    Inherits System.Windows.Window
    Implements System.Windows.Markup.IComponentConnector
    
    Friend WithEvents rte1 As DevExpress.Xpf.RichEdit.RichEditControl
    
    Friend WithEvents lbDocList As System.Windows.Controls.ListBox
    
    Friend WithEvents tbDocName As DevExpress.Xpf.Editors.TextEdit
    
    Private _contentLoaded As Boolean
    
    <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("PresentationBuildTasks", "4.0.0.0")>  _
    Public Sub InitializeComponent() Implements System.Windows.Markup.IComponentConnector.InitializeComponent
        If _contentLoaded Then
            Return
        End If
        _contentLoaded = true
        Dim resourceLocater As System.Uri = New System.Uri("/PasswordInventory;component/journal.xaml", System.UriKind.Relative)
        
        System.Windows.Application.LoadComponent(Me, resourceLocater)
    End Sub
    
    <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("PresentationBuildTasks", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Never),  _
     System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Design", "CA1033:InterfaceMethodsShouldBeCallableByChildTypes"),  _
     System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Maintainability", "CA1502:AvoidExcessiveComplexity"),  _
     System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1800:DoNotCastUnnecessarily")>  _
    Sub System_Windows_Markup_IComponentConnector_Connect(ByVal connectionId As Integer, ByVal target As Object) Implements System.Windows.Markup.IComponentConnector.Connect
        If (connectionId = 1) Then
            
            AddHandler CType(target,Journal).Loaded, New System.Windows.RoutedEventHandler(AddressOf Me.Window_Loaded)
            
            AddHandler CType(target,Journal).Closing, New System.ComponentModel.CancelEventHandler(AddressOf Me.Window_Closing)
            
            Return
        End If
        If (connectionId = 2) Then
            Me.rte1 = CType(target,DevExpress.Xpf.RichEdit.RichEditControl)
            Return
        End If
        If (connectionId = 3) Then
            Me.lbDocList = CType(target,System.Windows.Controls.ListBox)
            Return
        End If
        If (connectionId = 4) Then
            
            AddHandler CType(target,DevExpress.Xpf.Core.SimpleButton).Click, New System.Windows.RoutedEventHandler(AddressOf Me.SimpleButton_Click)
            
            Return
        End If
        If (connectionId = 5) Then
            
            AddHandler CType(target,DevExpress.Xpf.Core.SimpleButton).Click, New System.Windows.RoutedEventHandler(AddressOf Me.SimpleButton_Click_1)
            
            Return
        End If
        If (connectionId = 6) Then
            
            AddHandler CType(target,DevExpress.Xpf.Core.SimpleButton).Click, New System.Windows.RoutedEventHandler(AddressOf Me.SimpleButton_Click_2)
            
            Return
        End If
        If (connectionId = 7) Then
            Me.tbDocName = CType(target,DevExpress.Xpf.Editors.TextEdit)
            Return
        End If
        Me._contentLoaded = true
    End Sub
End Class
