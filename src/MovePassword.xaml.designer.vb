<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>  _
Partial Public Class MovePassword
    Inherits System.Windows.Window
    Implements System.Windows.Markup.IComponentConnector
    
    Friend WithEvents lbCategory As System.Windows.Controls.ComboBox
    
    Friend WithEvents lbPasswordToMove As System.Windows.Controls.Label
    
    Private _contentLoaded As Boolean
    
    <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("PresentationBuildTasks", "4.0.0.0")>  _
    Public Sub InitializeComponent() Implements System.Windows.Markup.IComponentConnector.InitializeComponent
        If _contentLoaded Then
            Return
        End If
        _contentLoaded = true
        Dim resourceLocater As System.Uri = New System.Uri("/PasswordInventory;component/movepassword.xaml", System.UriKind.Relative)
        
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
            Me.lbCategory = CType(target,System.Windows.Controls.ComboBox)
            Return
        End If
        If (connectionId = 2) Then
            
            AddHandler CType(target,DevExpress.Xpf.Core.SimpleButton).Click, New System.Windows.RoutedEventHandler(AddressOf Me.SimpleButton_Click)
            
            Return
        End If
        If (connectionId = 3) Then
            Me.lbPasswordToMove = CType(target,System.Windows.Controls.Label)
            Return
        End If
        Me._contentLoaded = true
    End Sub
End Class
