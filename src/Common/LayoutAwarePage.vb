Namespace Common

    ''' <summary>
    ''' Typical implementation of Page that provides back navigation, page state kept across navigation,
    ''' and visual states that follow the window's view.
    ''' </summary>
    Public Class LayoutAwarePage
        Inherits Page

        Private Shared ReadOnly _pageStates As New Dictionary(Of String, Dictionary(Of String, Object))
        Private _pageKey As String

        ''' <summary>
        ''' Goes back in the page's frame when there is a page to go back to.
        ''' </summary>
        Protected Overridable Sub GoBack(sender As Object, e As RoutedEventArgs)
            If Me.Frame IsNot Nothing AndAlso Me.Frame.CanGoBack Then Me.Frame.GoBack()
        End Sub

        ''' <summary>
        ''' Invoked when this page is about to be displayed: loads its state and follows the window's view.
        ''' </summary>
        Protected Overrides Sub OnNavigatedTo(e As NavigationEventArgs)
            _pageKey = "Page-" & Me.Frame.BackStackDepth
            If e.NavigationMode = NavigationMode.New Then
                ' A new page at this place in the back stack: state kept for it before is stale
                _pageStates.Remove(_pageKey)
                LoadState(e.Parameter, Nothing)
            Else
                LoadState(e.Parameter, _pageStates(_pageKey))
            End If
            AddHandler Window.Current.SizeChanged, AddressOf WindowSizeChanged
            WindowSizeChanged(Me, Nothing)
        End Sub

        ''' <summary>
        ''' Invoked when this page will no longer be displayed: saves its state and stops following the view.
        ''' </summary>
        Protected Overrides Sub OnNavigatedFrom(e As NavigationEventArgs)
            RemoveHandler Window.Current.SizeChanged, AddressOf WindowSizeChanged
            Dim pageState As New Dictionary(Of String, Object)
            SaveState(pageState)
            _pageStates(_pageKey) = pageState
        End Sub

        ''' <summary>
        ''' Goes to the visual state named after the window's current view.
        ''' </summary>
        Private Sub WindowSizeChanged(sender As Object, e As WindowSizeChangedEventArgs)
            VisualStateManager.GoToState(Me, ApplicationView.Value.ToString(), False)
        End Sub

        ''' <summary>
        ''' Populates the page with content passed during navigation and any state saved when it was last left.
        ''' </summary>
        ''' <param name="navigationParameter">The parameter passed to Frame.Navigate.</param>
        ''' <param name="pageState">The state this page saved, or Nothing the first time it is visited.</param>
        Protected Overridable Sub LoadState(navigationParameter As Object, pageState As Dictionary(Of String, Object))
        End Sub

        ''' <summary>
        ''' Preserves state associated with this page when the page is left.
        ''' </summary>
        ''' <param name="pageState">An empty dictionary to be populated with serializable state.</param>
        Protected Overridable Sub SaveState(pageState As Dictionary(Of String, Object))
        End Sub
    End Class

End Namespace
