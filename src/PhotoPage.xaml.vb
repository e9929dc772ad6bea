''' <summary>
''' A basic page that provides common navigation.
''' </summary>
Partial Public NotInheritable Class PhotoPage
    Inherits HelloWorld.Common.LayoutAwarePage

    ''' <summary>
    ''' Populates the page with content passed during navigation and any saved state.
    ''' </summary>
    Protected Overrides Sub LoadState(navigationParameter As Object, pageState As Dictionary(Of String, Object))
    End Sub

    ''' <summary>
    ''' Preserves state associated with this page when the page is left.
    ''' </summary>
    Protected Overrides Sub SaveState(pageState As Dictionary(Of String, Object))
    End Sub
End Class
