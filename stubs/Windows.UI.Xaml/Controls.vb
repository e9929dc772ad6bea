' Stand-in for the Windows Runtime XAML framework's controls and page navigation, which run only on Windows:
' in-memory elements with the members that the app and the stand-in's XAML loader use.
Namespace Windows.UI.Xaml.Controls
    Public Class Control
        Inherits FrameworkElement
    End Class

    Public Class UserControl
        Inherits Control
        Public Property Content As UIElement
    End Class

    Public Class Page
        Inherits UserControl

        Public ReadOnly Property Frame As Frame

        Protected Overridable Sub OnNavigatedTo(e As NavigationEventArgs)
        End Sub

        Protected Overridable Sub OnNavigatedFrom(e As NavigationEventArgs)
        End Sub

        Friend Sub NavigatedTo(frame As Frame, e As NavigationEventArgs)
            _Frame = frame
            OnNavigatedTo(e)
        End Sub

        Friend Sub NavigatedFrom(e As NavigationEventArgs)
            OnNavigatedFrom(e)
        End Sub
    End Class

    ''' <summary>
    ''' Shows one page at a time, created through the app's IXamlMetadataProvider, and keeps a back stack.
    ''' </summary>
    Public Class Frame
        Inherits Control

        Private ReadOnly _backStack As New List(Of Tuple(Of Type, Object))
        Private _current As Tuple(Of Type, Object)

        Public Property Content As Object

        Public ReadOnly Property BackStackDepth As Integer
            Get
                Return _backStack.Count
            End Get
        End Property

        Public ReadOnly Property CanGoBack As Boolean
            Get
                Return _backStack.Count > 0
            End Get
        End Property

        Public Function Navigate(sourcePageType As Type, parameter As Object) As Boolean
            Show(Tuple.Create(sourcePageType, parameter), NavigationMode.New)
            Return True
        End Function

        Public Sub GoBack()
            Show(_backStack.Last(), NavigationMode.Back)
        End Sub

        Private Sub Show(entry As Tuple(Of Type, Object), mode As NavigationMode)
            Dim page As Page = CType(Application.Current, IXamlMetadataProvider).GetXamlType(entry.Item1).ActivateInstance()
            Dim e As New NavigationEventArgs(entry.Item2, mode)
            TryCast(Content, Page)?.NavigatedFrom(e)
            If mode = NavigationMode.Back Then
                _backStack.RemoveAt(_backStack.Count - 1)
            ElseIf _current IsNot Nothing Then
                _backStack.Add(_current)
            End If
            _current = entry
            Content = page
            page.NavigatedTo(Me, e)
        End Sub
    End Class

    Public Class Panel
        Inherits FrameworkElement
        Public ReadOnly Property Children As New List(Of UIElement)
    End Class

    Public Class Grid
        Inherits Panel
    End Class

    Public Class StackPanel
        Inherits Panel
    End Class

    Public Class Image
        Inherits FrameworkElement
    End Class

    Public Class TextBlock
        Inherits FrameworkElement
        Public Property Text As String
    End Class

    Public Class Button
        Inherits ButtonBase
    End Class
End Namespace

Namespace Windows.UI.Xaml.Controls.Primitives
    Public Class ButtonBase
        Inherits Control

        Public Event Click As RoutedEventHandler

        Friend Sub RaiseClick()
            RaiseEvent Click(Me, New RoutedEventArgs())
        End Sub
    End Class

    ''' <summary>
    ''' Only Application is declared here; the framework's enum also has Nested.
    ''' </summary>
    Public Enum ComponentResourceLocation
        Application
    End Enum
End Namespace

Namespace Windows.UI.Xaml.Navigation
    ''' <summary>
    ''' Only New and Back exist here; the framework's NavigationMode also has Forward and Refresh.
    ''' </summary>
    Public Enum NavigationMode
        [New]
        Back
    End Enum

    Public NotInheritable Class NavigationEventArgs
        Friend Sub New(parameter As Object, mode As NavigationMode)
            Me.Parameter = parameter
            NavigationMode = mode
        End Sub

        Public ReadOnly Property Parameter As Object
        Public ReadOnly Property NavigationMode As NavigationMode
    End Class
End Namespace
