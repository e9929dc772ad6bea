''' <summary>
''' A basic page that provides common navigation.
''' </summary>
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public NotInheritable Class PhotoPage
    Inherits HelloWorld.Common.LayoutAwarePage
    Implements Global.Windows.UI.Xaml.Markup.IComponentConnector
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.Windows.UI.Xaml.Build.Tasks", "4.0.0.0")>  _
    Private WithEvents pageRoot As Global.HelloWorld.Common.LayoutAwarePage
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.Windows.UI.Xaml.Build.Tasks", "4.0.0.0")>  _
    Private WithEvents contentGrid As Global.Windows.UI.Xaml.Controls.Grid
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.Windows.UI.Xaml.Build.Tasks", "4.0.0.0")>  _
    Private WithEvents imagePanel As Global.Windows.UI.Xaml.Controls.StackPanel
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.Windows.UI.Xaml.Build.Tasks", "4.0.0.0")>  _
    Private WithEvents displayImage As Global.Windows.UI.Xaml.Controls.Image
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.Windows.UI.Xaml.Build.Tasks", "4.0.0.0")>  _
    Private WithEvents backButton As Global.Windows.UI.Xaml.Controls.Button
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.Windows.UI.Xaml.Build.Tasks", "4.0.0.0")>  _
    Private WithEvents pageTitle As Global.Windows.UI.Xaml.Controls.TextBlock
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.Windows.UI.Xaml.Build.Tasks", "4.0.0.0")>  _
    Private WithEvents ApplicationViewStates As Global.Windows.UI.Xaml.VisualStateGroup
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.Windows.UI.Xaml.Build.Tasks", "4.0.0.0")>  _
    Private WithEvents FullScreenLandscape As Global.Windows.UI.Xaml.VisualState
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.Windows.UI.Xaml.Build.Tasks", "4.0.0.0")>  _
    Private WithEvents Filled As Global.Windows.UI.Xaml.VisualState
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.Windows.UI.Xaml.Build.Tasks", "4.0.0.0")>  _
    Private WithEvents FullScreenPortrait As Global.Windows.UI.Xaml.VisualState
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.Windows.UI.Xaml.Build.Tasks", "4.0.0.0")>  _
    Private WithEvents Snapped As Global.Windows.UI.Xaml.VisualState
    
    Private _contentLoaded As Boolean
    
    '''<summary>
    '''InitializeComponent
    '''</summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.Windows.UI.Xaml.Build.Tasks", "4.0.0.0")>  _
    Public Sub InitializeComponent()
        If (_contentLoaded = true) Then
            Return
        End If
        _contentLoaded = true
        Dim resourceLocator As System.Uri = New System.Uri("ms-appx:///PhotoPage.xaml")
        Global.Windows.UI.Xaml.Application.LoadComponent(Me, resourceLocator, Global.Windows.UI.Xaml.Controls.Primitives.ComponentResourceLocation.Application)
        Me.pageRoot = CType(Me.FindName("pageRoot"),Global.HelloWorld.Common.LayoutAwarePage)
        Me.contentGrid = CType(Me.FindName("contentGrid"),Global.Windows.UI.Xaml.Controls.Grid)
        Me.imagePanel = CType(Me.FindName("imagePanel"),Global.Windows.UI.Xaml.Controls.StackPanel)
        Me.displayImage = CType(Me.FindName("displayImage"),Global.Windows.UI.Xaml.Controls.Image)
        Me.backButton = CType(Me.FindName("backButton"),Global.Windows.UI.Xaml.Controls.Button)
        Me.pageTitle = CType(Me.FindName("pageTitle"),Global.Windows.UI.Xaml.Controls.TextBlock)
        Me.ApplicationViewStates = CType(Me.FindName("ApplicationViewStates"),Global.Windows.UI.Xaml.VisualStateGroup)
        Me.FullScreenLandscape = CType(Me.FindName("FullScreenLandscape"),Global.Windows.UI.Xaml.VisualState)
        Me.Filled = CType(Me.FindName("Filled"),Global.Windows.UI.Xaml.VisualState)
        Me.FullScreenPortrait = CType(Me.FindName("FullScreenPortrait"),Global.Windows.UI.Xaml.VisualState)
        Me.Snapped = CType(Me.FindName("Snapped"),Global.Windows.UI.Xaml.VisualState)
    End Sub
    
    <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.Windows.UI.Xaml.Build.Tasks", "4.0.0.0")>  _
    Public Sub Connect(ByVal connectionId As Integer, ByVal target As Object) Implements Windows.UI.Xaml.Markup.IComponentConnector.Connect
        If (connectionId = 1) Then
            Dim element1 As Global.Windows.UI.Xaml.Controls.Primitives.ButtonBase = CType(target,Global.Windows.UI.Xaml.Controls.Primitives.ButtonBase)
            AddHandler element1.Click, AddressOf Me.GoBack
        End If
        Me._contentLoaded = true
    End Sub
End Class
