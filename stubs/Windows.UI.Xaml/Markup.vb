' Stand-in for the Windows Runtime XAML framework's type information interfaces (Windows.UI.Xaml.Markup),
' which run only on Windows: the members that the app implements or calls, under the framework's names.
Namespace Windows.UI.Xaml.Markup
    Public Interface IComponentConnector
        Sub Connect(connectionId As Integer, target As Object)
    End Interface

    ''' <summary>
    ''' The framework's interface also declares GetXmlnsDefinitions, which is absent here, so
    ''' implementers of this stub need not supply it.
    ''' </summary>
    Public Interface IXamlMetadataProvider
        Function GetXamlType(type As Type) As IXamlType
        Function GetXamlType(fullName As String) As IXamlType
    End Interface

    Public Interface IXamlType
        ReadOnly Property BaseType As IXamlType
        ReadOnly Property ContentProperty As IXamlMember
        ReadOnly Property FullName As String
        ReadOnly Property IsArray As Boolean
        ReadOnly Property IsCollection As Boolean
        ReadOnly Property IsConstructible As Boolean
        ReadOnly Property IsDictionary As Boolean
        ReadOnly Property IsMarkupExtension As Boolean
        ReadOnly Property IsBindable As Boolean
        ReadOnly Property ItemType As IXamlType
        ReadOnly Property KeyType As IXamlType
        ReadOnly Property UnderlyingType As Type
        Function ActivateInstance() As Object
        Function CreateFromString(input As String) As Object
        Function GetMember(name As String) As IXamlMember
        Sub AddToMap(instance As Object, key As Object, item As Object)
        Sub AddToVector(instance As Object, item As Object)
        Sub RunInitializer()
    End Interface

    Public Interface IXamlMember
        ReadOnly Property IsAttachable As Boolean
        ReadOnly Property IsDependencyProperty As Boolean
        ReadOnly Property IsReadOnly As Boolean
        ReadOnly Property Name As String
        ReadOnly Property TargetType As IXamlType
        ReadOnly Property Type As IXamlType
        Function GetValue(instance As Object) As Object
        Sub SetValue(instance As Object, value As Object)
    End Interface
End Namespace
