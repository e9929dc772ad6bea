<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Starts the app as its users do, through App.Main, with each line typed on standard input given by a step
''' that may first act on the running app.
''' </summary>
Public Class AppTests
    ''' <summary>
    ''' Takes the place of standard input: each ReadLine runs the next step and returns its text.
    ''' Once the queue is empty it gives Nothing, which ends the command loop in Application.Start,
    ''' so App.Main returns. Each step therefore runs while the app is live, after the previous
    ''' command's printout.
    ''' </summary>
    Private Class Typed
        Inherits TextReader

        Private ReadOnly _steps As Queue(Of Func(Of String))

        Sub New(steps As Func(Of String)())
            _steps = New Queue(Of Func(Of String))(steps)
        End Sub

        Public Overrides Function ReadLine() As String
            Return If(_steps.Count = 0, Nothing, _steps.Dequeue()())
        End Function
    End Class

    ''' <summary>
    ''' Output goes to a discarded StringWriter. Console, Window.Current and Application.Current are
    ''' process-wide, which is why the assembly turns off parallel test runs. Each run builds a new
    ''' Window, but LayoutAwarePage's Shared page states carry over from run to run.
    ''' </summary>
    Friend Shared Sub Run(ParamArray steps As Func(Of String)())
        Console.SetOut(New StringWriter())
        Console.SetIn(New Typed(steps))
        App.Main()
    End Sub

    Friend Shared Function Shown() As PhotoPage
        Return CType(CType(Window.Current.Content, Frame).Content, PhotoPage)
    End Function

    <Fact>
    Public Sub MainShowsPhotoPageWithItsParts()
        ' With no steps, the first ReadLine gives Nothing, so only the launch happens;
        ' Window.Current stays set after Main returns.
        Run()
        Dim page = Shown()
        For Each name In {"contentGrid", "imagePanel", "displayImage", "backButton", "pageTitle", "ApplicationViewStates",
                          "FullScreenLandscape", "Filled", "FullScreenPortrait", "Snapped"}
            Assert.NotNull(page.FindName(name))
        Next
        ' The x:Name on the view's root element is recorded for the page itself.
        Assert.Same(page, page.FindName("pageRoot"))
        Assert.Equal("Hello World", CType(page.FindName("pageTitle"), TextBlock).Text)
        ' The state is set at launch, with no view command: Start begins in FullScreenLandscape,
        ' and LayoutAwarePage.OnNavigatedTo applies the view at once.
        Assert.Equal("FullScreenLandscape", CType(page.FindName("ApplicationViewStates"), VisualStateGroup).CurrentState.Name)
    End Sub
End Class

''' <summary>
''' The Xaml type information that the app hands the framework.
''' </summary>
Public Class XamlTypeInfoTests
    ''' <summary>
    ''' Constructing App also makes it Application.Current, through the Application constructor.
    ''' Each test gets a new instance of this class, and so an empty type cache.
    ''' </summary>
    Private ReadOnly _provider As IXamlMetadataProvider = New App()

    <Fact>
    Public Sub PhotoPageTypeIsFoundByTypeAndNameAndCreatesItsPage()
        Dim photoPageType = _provider.GetXamlType(GetType(PhotoPage))
        Assert.Same(photoPageType, _provider.GetXamlType("HelloWorld.PhotoPage"))
        Assert.Equal("HelloWorld.Common.LayoutAwarePage", photoPageType.BaseType.FullName)
        Assert.Equal(GetType(Page), photoPageType.BaseType.BaseType.UnderlyingType)
        Assert.True(photoPageType.IsConstructible)
        Dim page = Assert.IsType(Of PhotoPage)(photoPageType.ActivateInstance())
        Assert.Equal("Hello World", CType(page.FindName("pageTitle"), TextBlock).Text)
    End Sub

    <Fact>
    Public Sub UnknownNamesAndStringsAreRefused()
        Assert.Null(_provider.GetXamlType("HelloWorld.NoSuchPage"))
        Assert.Throws(Of ArgumentException)(Function() _provider.GetXamlType(GetType(PhotoPage)).CreateFromString("Snapped"))
    End Sub
End Class

''' <summary>
''' LayoutAwarePage's back navigation and view states, through the running app.
''' </summary>
Public Class LayoutAwarePageTests
    Private Shared Function ViewState() As String
        Return CType(AppTests.Shown().FindName("ApplicationViewStates"), VisualStateGroup).CurrentState.Name
    End Function

    <Fact>
    Public Sub ViewCommandsMoveTheViewStates()
        Dim afterSnapped As String = Nothing
        AppTests.Run(Function() "view Snapped",
                     Function()
                         ' This step runs only after the "view Snapped" command has been applied
                         ' and printed, so it sees Snapped; the last assertion reads the state
                         ' after the loop has ended.
                         afterSnapped = ViewState()
                         Return "view FullScreenPortrait"
                     End Function)
        Assert.Equal("Snapped", afterSnapped)
        Assert.Equal("FullScreenPortrait", ViewState())
    End Sub

    <Fact>
    Public Sub BackWithNoHistoryLeavesThePage()
        Dim first As PhotoPage = Nothing
        AppTests.Run(Function()
                         first = AppTests.Shown()
                         Return "click backButton"
                     End Function)
        Assert.Same(first, AppTests.Shown())
    End Sub

    <Fact>
    Public Sub BackAfterASecondPageShowsANewFirstPage()
        Dim frame As Frame = Nothing, first As PhotoPage = Nothing, second As PhotoPage = Nothing
        AppTests.Run(Function()
                         frame = Window.Current.Content
                         first = AppTests.Shown()
                         ' This pushes the first page's entry, so the depth becomes 1. Going back
                         ' then pops that entry and activates a new PhotoPage rather than reusing
                         ' either instance, which leaves the depth at 0.
                         frame.Navigate(GetType(PhotoPage), Nothing)
                         Assert.Equal(1, frame.BackStackDepth)
                         second = AppTests.Shown()
                         Return "click backButton"
                     End Function)
        Assert.NotSame(second, AppTests.Shown())
        Assert.NotSame(first, AppTests.Shown())
        Assert.Equal(0, frame.BackStackDepth)
    End Sub
End Class
