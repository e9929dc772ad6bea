' Stand-in for the Windows Runtime XAML framework (Windows.UI.Xaml), which runs only on Windows: an in-memory
' host that starts the app, loads its XAML views, prints its window as text and takes typed commands.
Namespace Windows.UI.Xaml
    Public Delegate Sub ApplicationInitializationCallback(p As ApplicationInitializationCallbackParams)

    Public NotInheritable Class ApplicationInitializationCallbackParams
    End Class

    Public Class Application
        Public Shared ReadOnly Property Current As Application

        Public Sub New()
            _Current = Me
        End Sub

        Protected Overridable Sub OnLaunched(args As LaunchActivatedEventArgs)
        End Sub

        ''' <summary>
        ''' Does the host's part: creates and launches the app, then takes commands from standard input until it
        ''' ends ("click NAME", "view STATE"), printing the window after each.
        ''' </summary>
        Public Shared Sub Start(callback As ApplicationInitializationCallback)
            Window.Current = New Window()
            ' The view always starts as FullScreenLandscape and changes only through a "view"
            ' command, whereas the framework reports the window's actual view.
            ApplicationView.Value = ApplicationViewState.FullScreenLandscape
            callback(New ApplicationInitializationCallbackParams())
            Current.OnLaunched(New LaunchActivatedEventArgs(String.Join(" ", Environment.GetCommandLineArgs().Skip(1))))
            Dim line = Console.ReadLine()
            While line IsNot Nothing
                Dim words = line.Split(" "c, 2, StringSplitOptions.TrimEntries)
                Dim state As ApplicationViewState
                If words(0) = "click" AndAlso words.Length = 2 Then
                    TryCast(CType(CType(Window.Current.Content, Frame).Content, Page).FindName(words(1)), ButtonBase)?.RaiseClick()
                ElseIf words(0) = "view" AndAlso words.Length = 2 AndAlso [Enum].TryParse(words(1), state) Then
                    ApplicationView.Value = state
                    Window.Current.RaiseSizeChanged()
                End If
                Window.Current.Print(Window.Current.Content, 0)
                line = Console.ReadLine()
            End While
        End Sub

        ''' <summary>
        ''' Builds the view that ms-appx:///NAME names, read from the program's folder, onto the component.
        ''' </summary>
        Public Shared Sub LoadComponent(component As Object, resourceLocator As Uri, componentResourceLocation As ComponentResourceLocation)
            ' The componentResourceLocation argument is ignored here, while the framework accepts
            ' Application or Nested to say where the resource lives.
            Dim root = XDocument.Load(IO.Path.Combine(AppContext.BaseDirectory, resourceLocator.AbsolutePath.TrimStart("/"c))).Root
            Build(root, component, component, 0)
        End Sub

        Private Shared ReadOnly x As XNamespace = "http://schemas.microsoft.com/winfx/2006/xaml"

        Private Shared Sub Build(element As XElement, target As Object, component As FrameworkElement, ByRef connectionId As Integer)
            For Each attribute In element.Attributes().Where(Function(a) Not a.IsNamespaceDeclaration AndAlso a.Name <> x + "Class")
                Dim name = attribute.Name.LocalName
                If attribute.Name = x + "Name" Then component.Names(attribute.Value) = target
                If target.GetType().GetEvent(name) IsNot Nothing Then
                    connectionId += 1
                    CType(component, IComponentConnector).Connect(connectionId, target)
                Else
                    CallByName(target, name, CallType.Set, attribute.Value)
                End If
            Next
            For Each child In element.Elements()
                If child.Name.LocalName = "VisualStateManager.VisualStateGroups" Then
                    For Each group In child.Elements()
                        CType(target, FrameworkElement).Groups.Add(Create(group, component, connectionId))
                    Next
                    Continue For
                End If
                Dim item = Create(child, component, connectionId)
                If TypeOf target Is Panel Then
                    target.Children.Add(item)
                ElseIf TypeOf target Is VisualStateGroup Then
                    target.States.Add(item)
                Else
                    target.Content = item
                End If
            Next
        End Sub

        Private Shared Function Create(element As XElement, component As FrameworkElement, ByRef connectionId As Integer) As Object
            Dim name = element.Name.LocalName
            ' Element types are picked by local name alone, among the types of the assembly that
            ' holds Application, and the XML namespace is ignored; the framework resolves each
            ' element through its namespace.
            Dim instance = Activator.CreateInstance(GetType(Application).Assembly.GetTypes().First(Function(t) t.Name = name))
            Build(element, instance, component, connectionId)
            Return instance
        End Function
    End Class

    Public Delegate Sub WindowSizeChangedEventHandler(sender As Object, e As WindowSizeChangedEventArgs)

    Public NotInheritable Class Window
        Public Shared Property Current As Window
        Public Property Content As UIElement
        Public Event SizeChanged As WindowSizeChangedEventHandler

        Public Sub Activate()
            Print(Content, 0)
        End Sub

        Friend Sub RaiseSizeChanged()
            RaiseEvent SizeChanged(Me, New WindowSizeChangedEventArgs())
        End Sub

        ''' <summary>
        ''' Prints an element a line, with its x:Name, a TextBlock's text and its visual state groups, then its children.
        ''' </summary>
        Friend Sub Print(element As FrameworkElement, depth As Integer)
            Dim indent = New String(" "c, depth * 2)
            Dim line = indent & element.GetType().Name & If(String.IsNullOrEmpty(element.Name), "", " " & element.Name)
            If TypeOf element Is TextBlock Then line &= " """ & CType(element, TextBlock).Text & """"
            Console.WriteLine(line)
            For Each group In element.Groups
                Console.WriteLine(indent & "  " & group.Name & ": " & If(group.CurrentState?.Name, "none"))
            Next
            If TypeOf element Is Panel Then
                For Each child In CType(element, Panel).Children
                    Print(child, depth + 1)
                Next
            ElseIf (TypeOf element Is UserControl OrElse TypeOf element Is Frame) AndAlso CObj(element).Content IsNot Nothing Then
                Print(CObj(element).Content, depth + 1)
            End If
        End Sub
    End Class

    Public Class UIElement
    End Class

    Public Class FrameworkElement
        Inherits UIElement

        Friend ReadOnly Names As New Dictionary(Of String, Object)
        Friend ReadOnly Groups As New List(Of VisualStateGroup)

        Public Property Name As String

        Public Function FindName(name As String) As Object
            Dim found As Object = Nothing
            Names.TryGetValue(name, found)
            Return found
        End Function
    End Class

    Public NotInheritable Class VisualStateManager
        ''' <summary>
        ''' Sets the current state of the group, on the control's content root, that holds a state of that name.
        ''' </summary>
        Public Shared Function GoToState(control As Control, stateName As String, useTransitions As Boolean) As Boolean
            ' useTransitions is ignored here and only CurrentState changes; the framework's
            ' GoToState also runs the state's storyboard.
            Dim root = TryCast(TryCast(control, UserControl)?.Content, FrameworkElement)
            For Each group In If(root?.Groups, New List(Of VisualStateGroup))
                Dim state = group.States.FirstOrDefault(Function(s) s.Name = stateName)
                If state IsNot Nothing Then
                    group.CurrentState = state
                    Return True
                End If
            Next
            Return False
        End Function
    End Class

    Public NotInheritable Class VisualStateGroup
        Public Property Name As String
        Public ReadOnly Property States As New List(Of VisualState)
        Public Property CurrentState As VisualState
    End Class

    Public NotInheritable Class VisualState
        Public Property Name As String
    End Class

    Public Class RoutedEventArgs
    End Class

    Public Delegate Sub RoutedEventHandler(sender As Object, e As RoutedEventArgs)
End Namespace

Namespace Windows.ApplicationModel.Activation
    Public NotInheritable Class LaunchActivatedEventArgs
        Friend Sub New(arguments As String)
            Me.Arguments = arguments
        End Sub

        Public ReadOnly Property Arguments As String
    End Class
End Namespace

Namespace Windows.UI.Core
    Public NotInheritable Class WindowSizeChangedEventArgs
    End Class
End Namespace

Namespace Windows.UI.ViewManagement
    Public Enum ApplicationViewState
        FullScreenLandscape
        Filled
        Snapped
        FullScreenPortrait
    End Enum

    Public NotInheritable Class ApplicationView
        Public Shared Property Value As ApplicationViewState
    End Class
End Namespace
