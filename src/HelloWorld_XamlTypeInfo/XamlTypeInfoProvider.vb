Namespace HelloWorld_XamlTypeInfo
    ''' <summary>
    ''' XamlTypeInfoProvider gives the framework the Xaml type information of the types the app's pages and
    ''' views use, and caches what it made.
    ''' </summary>
    Friend Class XamlTypeInfoProvider
        ''' <summary>
        ''' Cache from full type name to the IXamlType made for it. Only successful creations are
        ''' stored, so a name that CreateXamlType does not know is tried again on every lookup and
        ''' gives Nothing each time.
        ''' </summary>
        Private _xamlTypes As New Dictionary(Of String, IXamlType)

        ''' <summary>
        ''' The lookup goes through the type's FullName, so lookups by Type and by name share one
        ''' cache entry: GetType(PhotoPage) gives the same object as "HelloWorld.PhotoPage", as the
        ''' tests check. A Nothing type fails when its FullName is read.
        ''' </summary>
        Public Function GetXamlTypeByType(type As Type) As IXamlType
            Return GetXamlTypeByName(type.FullName)
        End Function

        Public Function GetXamlTypeByName(typeName As String) As IXamlType
            ' A Nothing or empty name gives Nothing before the cache is touched, because a
            ' Dictionary refuses a Nothing key.
            If String.IsNullOrEmpty(typeName) Then
                Return Nothing
            End If

            Dim xamlType As IXamlType = Nothing
            If Not _xamlTypes.TryGetValue(typeName, xamlType) Then
                xamlType = CreateXamlType(typeName)
                ' Add cannot meet a duplicate key: CreateXamlType looks up only base names, never
                ' the name being made, so this key is still absent when control returns here.
                If xamlType IsNot Nothing Then
                    _xamlTypes.Add(typeName, xamlType)
                End If
            End If
            Return xamlType
        End Function

        ''' <summary>
        ''' The app's Xaml sets no member of its own types, so there is none to give.
        ''' </summary>
        Public Function GetMemberByLongName(longMemberName As String) As IXamlMember
            Return Nothing
        End Function

        ''' <summary>
        ''' Knows exactly three names. Each user type is built on its base's IXamlType, fetched
        ''' through GetXamlTypeByName so that bases are cached and shared. Asking first for
        ''' "HelloWorld.PhotoPage" creates and caches Page, then LayoutAwarePage, inside this call;
        ''' the caller then adds PhotoPage, which leaves three entries.
        ''' </summary>
        Private Function CreateXamlType(typeName As String) As IXamlType
            Select Case typeName
                Case "Windows.UI.Xaml.Controls.Page"
                    ' A framework type gets only its name and runtime Type.
                    Return New XamlSystemBaseType(typeName, GetType(Page))

                Case "HelloWorld.Common.LayoutAwarePage"
                    ' Activator is a lambda that builds a new LayoutAwarePage on every call, so
                    ' callers never share a page instance.
                    Return New XamlUserType(Me, typeName, GetType(Common.LayoutAwarePage), GetXamlTypeByName("Windows.UI.Xaml.Controls.Page")) With {
                        .Activator = Function() New Common.LayoutAwarePage()}

                Case "HelloWorld.PhotoPage"
                    ' Same pattern one level down: the base is the cached LayoutAwarePage entry,
                    ' and each call of the Activator gives a new PhotoPage.
                    Return New XamlUserType(Me, typeName, GetType(PhotoPage), GetXamlTypeByName("HelloWorld.Common.LayoutAwarePage")) With {
                        .Activator = Function() New PhotoPage()}
            End Select
            ' Any other name gives Nothing, including every other framework type;
            ' "HelloWorld.NoSuchPage" is one example.
            Return Nothing
        End Function
    End Class

    ''' <summary>
    ''' XamlSystemBaseType stands for a type of the framework's own, whose Xaml information the framework
    ''' answers itself: it gives only the type's name and runtime Type.
    ''' </summary>
    Friend Class XamlSystemBaseType
        Implements IXamlType

        Private _fullName As String
        Private _underlyingType As Type

        ''' <summary>
        ''' Both values are stored as given, with no check for Nothing, and nothing changes them
        ''' afterwards.
        ''' </summary>
        Sub New(fullName As String, underlyingType As Type)
            _fullName = fullName
            _underlyingType = underlyingType
        End Sub

        Public ReadOnly Property FullName As String Implements IXamlType.FullName
            Get
                Return _fullName
            End Get
        End Property

        Public ReadOnly Property UnderlyingType As Type Implements IXamlType.UnderlyingType
            Get
                Return _underlyingType
            End Get
        End Property

        ''' <summary>
        ''' From here on every member throws NotImplementedException, so code holding a framework
        ''' type's entry may read only FullName and UnderlyingType. The tests of PhotoPage's base
        ''' chain stop at UnderlyingType for this reason. Overridable lets a subclass answer more.
        ''' </summary>
        Public Overridable ReadOnly Property BaseType As IXamlType Implements IXamlType.BaseType
            Get
                Throw New NotImplementedException()
            End Get
        End Property

        Public Overridable ReadOnly Property ContentProperty As IXamlMember Implements IXamlType.ContentProperty
            Get
                Throw New NotImplementedException()
            End Get
        End Property

        Public Overridable ReadOnly Property IsArray As Boolean Implements IXamlType.IsArray
            Get
                Throw New NotImplementedException()
            End Get
        End Property

        Public Overridable ReadOnly Property IsCollection As Boolean Implements IXamlType.IsCollection
            Get
                Throw New NotImplementedException()
            End Get
        End Property

        Public Overridable ReadOnly Property IsConstructible As Boolean Implements IXamlType.IsConstructible
            Get
                Throw New NotImplementedException()
            End Get
        End Property

        Public Overridable ReadOnly Property IsDictionary As Boolean Implements IXamlType.IsDictionary
            Get
                Throw New NotImplementedException()
            End Get
        End Property

        Public Overridable ReadOnly Property IsMarkupExtension As Boolean Implements IXamlType.IsMarkupExtension
            Get
                Throw New NotImplementedException()
            End Get
        End Property

        Public Overridable ReadOnly Property IsBindable As Boolean Implements IXamlType.IsBindable
            Get
                Throw New NotImplementedException()
            End Get
        End Property

        Public Overridable ReadOnly Property ItemType As IXamlType Implements IXamlType.ItemType
            Get
                Throw New NotImplementedException()
            End Get
        End Property

        Public Overridable ReadOnly Property KeyType As IXamlType Implements IXamlType.KeyType
            Get
                Throw New NotImplementedException()
            End Get
        End Property

        Public Overridable Function ActivateInstance() As Object Implements IXamlType.ActivateInstance
            Throw New NotImplementedException()
        End Function

        Public Overridable Function CreateFromString(input As String) As Object Implements IXamlType.CreateFromString
            Throw New NotImplementedException()
        End Function

        Public Overridable Function GetMember(name As String) As IXamlMember Implements IXamlType.GetMember
            Throw New NotImplementedException()
        End Function

        Public Overridable Sub AddToMap(instance As Object, key As Object, item As Object) Implements IXamlType.AddToMap
            Throw New NotImplementedException()
        End Sub

        Public Overridable Sub AddToVector(instance As Object, item As Object) Implements IXamlType.AddToVector
            Throw New NotImplementedException()
        End Sub

        Public Overridable Sub RunInitializer() Implements IXamlType.RunInitializer
            Throw New NotImplementedException()
        End Sub
    End Class
End Namespace
