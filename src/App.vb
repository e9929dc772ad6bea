''' <summary>
''' Provides application-specific behavior to supplement the default Application class.
''' </summary>
Public Class App
    Inherits Application
    Implements IXamlMetadataProvider

    Private ReadOnly _provider As New HelloWorld_XamlTypeInfo.XamlTypeInfoProvider()

    ''' <summary>
    ''' The program's entry point: hands the app to the framework.
    ''' </summary>
    Shared Sub Main()
        Application.Start(Function(p) New App())
    End Sub

    ''' <summary>
    ''' Invoked when the application is launched: shows the photo page in a new frame.
    ''' </summary>
    Protected Overrides Sub OnLaunched(args As LaunchActivatedEventArgs)
        Dim rootFrame As New Frame()
        Window.Current.Content = rootFrame
        rootFrame.Navigate(GetType(PhotoPage), args.Arguments)
        Window.Current.Activate()
    End Sub

    Public Function GetXamlType(type As Type) As IXamlType Implements IXamlMetadataProvider.GetXamlType
        Return _provider.GetXamlTypeByType(type)
    End Function

    Public Function GetXamlType(fullName As String) As IXamlType Implements IXamlMetadataProvider.GetXamlType
        Return _provider.GetXamlTypeByName(fullName)
    End Function
End Class
