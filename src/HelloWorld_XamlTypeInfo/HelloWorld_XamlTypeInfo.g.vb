Namespace HelloWorld_XamlTypeInfo
    ''' <summary>
    ''' XamlUserType derives from XamlSystemBaseType. A XamlUserType is used to provide additional
    ''' information beyond the runtime Type about the members and semantics of a type.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.Windows.UI.Xaml.Build.Tasks", "4.0.0.0"),
     System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Friend Class XamlUserType
        Inherits XamlSystemBaseType
        Private _provider As XamlTypeInfoProvider
        Private _baseType As Windows.UI.Xaml.Markup.IXamlType

        Private _isArray As Boolean
        Private _isMarkupExtension As Boolean
        Private _isBindable as boolean
        Private _contentPropertyName As String
        Private _itemTypeName As String
        Private _keyTypeName As String

        Private _memberNames As Dictionary(Of String, String)
        Private _enumValues As Dictionary(Of String, Object)

        Sub New(provider as XamlTypeInfoProvider, fullName As String, fullType as Type, baseType As Windows.UI.Xaml.Markup.IXamlType)
            MyBase.New(fullName, fullType)
            _provider = provider
            _baseType = baseType
        End Sub

        Public Overrides ReadOnly Property BaseType As Windows.UI.Xaml.Markup.IXamlType
          Get
              Return _baseType
          End Get
        End Property

        Public Overrides ReadOnly Property IsArray() As Boolean
            Get
                Return _isArray
            End Get
        End Property

        Public Overrides ReadOnly Property IsCollection() As Boolean
            Get
                Return CollectionAdd IsNot Nothing
            End Get
        End Property

        Public Overrides ReadOnly Property IsConstructible() As Boolean
            Get
                Return Activator IsNot Nothing
            End Get
        End Property

        Public Overrides ReadOnly Property IsDictionary() As Boolean
            Get
                Return DictionaryAdd IsNot Nothing
            End Get
        End Property

        Public Overrides ReadOnly Property IsMarkupExtension() As Boolean
            Get
                Return _isMarkupExtension
            End Get
        End Property

        Public Overrides ReadOnly Property IsBindable as Boolean
            Get
                Return _isBindable
            End Get
        End Property

        Public Overrides ReadOnly Property ContentProperty() As Windows.UI.Xaml.Markup.IXamlMember
            Get
                Return _provider.GetMemberByLongName(_contentPropertyName)
            End Get
        End Property

        Public Overrides ReadOnly Property ItemType As Windows.UI.Xaml.Markup.IXamlType
            Get
                Return _provider.GetXamlTypeByName(_itemTypeName)
            End Get
        End Property

        Public Overrides ReadOnly Property KeyType As Windows.UI.Xaml.Markup.IXamlType
            Get
                Return _provider.GetXamlTypeByName(_keyTypeName)
            End Get
        End Property

        Public Overrides Function GetMember(name As String) As Windows.UI.Xaml.Markup.IXamlMember
            If _memberNames Is Nothing Then
                Return Nothing
            End If

            Dim longMemberName as String = Nothing
            If _memberNames.TryGetValue(name, longMemberName) Then
                Return _provider.GetMemberByLongName(longMemberName)
            End If

            Return Nothing
        End Function

        Public Overrides Function ActivateInstance() As Object
            Return Activator.Invoke()
        End Function

        Public Overrides Sub AddToMap(instance As Object, key As Object, item As Object)
            DictionaryAdd.Invoke(instance, key, item)
        End Sub

        Public Overrides Sub AddToVector(instance As Object, item As Object)
            CollectionAdd.Invoke(instance, item)
        End Sub

        Public Overrides Sub RunInitializer()
            System.Runtime.CompilerServices.RuntimeHelpers.RunClassConstructor(UnderlyingType.TypeHandle)
        End Sub

        Public Overrides Function CreateFromString(input As String) As Object
            If _enumValues IsNot Nothing Then
                ' Walk comma-delimited enum value names, accumulating value via "or" operation
                Dim value As Integer = 0
                For Each item In input.Split(","c)
                    Dim itemValue As Object = Nothing, itemIntegerValue As Integer = 0

                    Try
                        If _enumValues.TryGetValue(item.Trim(), itemValue) Then
                            ' Lookup by field name succeeded
                            itemIntegerValue = Convert.ToInt32(itemValue)
                        Else
                            ' Field name lookup failed, so look for a field with the underlying integer value
                            Try
                                itemIntegerValue = Convert.ToInt32(item.Trim())
                            Catch ex As FormatException
                                ' Lookup by field underlying integer value failed, so look for case-insensitive
                                ' match on field name
                                For Each e In _enumValues.Keys
                                    If String.Compare(item.Trim(), e, StringComparison.OrdinalIgnoreCase) = 0 Then
                                        If _enumValues.TryGetValue(e.Trim(), itemValue) Then
                                            itemIntegerValue = Convert.ToInt32(itemValue)
                                        End If
                                        Exit For
                                    End If
                                Next
                            End Try
                        End If
                        value = value Or itemIntegerValue
                    Catch err As Exception
                        Throw New ArgumentException(input, FullName)
                    End Try
                Next
                Return value
            Else
                Throw New ArgumentException(input, FullName)
            End If
        End Function

        ''' <summary>
        ''' XamlUserType.Activator Property.
        ''' </summary>
        Public Property Activator() As Activator
        Public Property CollectionAdd() As AddToCollection
        Public Property DictionaryAdd() As AddToDictionary

        Public Sub SetContentPropertyName(contentPropertyName As String)
            _contentPropertyName = contentPropertyName
        End Sub

        Public Sub SetIsArray()
          _isArray = True
        End Sub

        Public Sub SetIsMarkupExtension()
          _isMarkupExtension = True
        End Sub

        Public Sub SetIsBindable()
          _isBindable = True
        End Sub

        Public Sub SetItemTypeName(itemTypeName As String)
          _itemTypeName = itemTypeName
        End Sub

        Public Sub SetKeyTypeName(keyTypeName As String)
          _keyTypeName = keyTypeName
        End Sub

        Public Sub AddMemberName(shortName As String)
            If _memberNames Is Nothing Then
                _memberNames = New Dictionary(Of String, string)
            End If

            _memberNames.Add(shortName, Fullname + "." + shortName)
        End Sub

        Public Sub AddEnumValue(name As String, value As Object)
            If _enumValues Is Nothing Then
                _enumValues = New Dictionary(Of String, object)
            End If
            _enumValues.Add(name, value)
        End Sub
    End Class

    ''' <summary>
    ''' XamlMember implements Windows.UI.Xaml.Markup.IXamlMember and provides additional
    ''' Xaml specific information about the member.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.Windows.UI.Xaml.Build.Tasks", "4.0.0.0"),
     System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Friend Class XamlMember
        Implements Windows.UI.Xaml.Markup.IXamlMember

        Private _provider As XamlTypeInfoProvider

        ''' <summary>
        ''' XamlMember Constructor
        ''' </summary>
        Sub New(provider as XamlTypeInfoProvider, name As String, typeName As String)
            _Name = name
            _TypeName = typeName
            _provider = provider
        End Sub

        ''' <summary>
        ''' XamlMember.Name property
        ''' </summary>
        Public ReadOnly Property Name() As String Implements Windows.UI.Xaml.Markup.IXamlMember.Name
          Get
            Return _Name
          End Get
        End Property

        Private _Name As String

        ''' <summary>
        ''' XamlMember.Type
        ''' </summary>
        Public ReadOnly Property Type As Windows.UI.Xaml.Markup.IXamlType Implements Windows.UI.Xaml.Markup.IXamlMember.Type
            Get
                Return _provider.GetXamlTypeByName(_TypeName)
            End Get
        End Property

        Private _TypeName As String

        ''' <summary>
        ''' XamlMemeber.TargetType
        ''' </summary>
        Public Sub SetTargetTypeName(targetTypeName As String)
          _TargetTypeName = targetTypeName
        End Sub

        Public ReadOnly Property TargetType As Windows.UI.Xaml.Markup.IXamlType Implements Windows.UI.Xaml.Markup.IXamlMember.TargetType
          Get
              Return _provider.GetXamlTypeByName(_TargetTypeName)
          End Get
        End Property

        Private _TargetTypeName As String

        ''' <summary>
        ''' XamlMember.IsAttachable
        ''' </summary>
        Public Sub SetIsAttachable()
          _IsAttachable = True
        End Sub

        Public ReadOnly Property IsAttachable() As Boolean Implements Windows.UI.Xaml.Markup.IXamlMember.IsAttachable
          Get
            Return _IsAttachable
          End Get
        End Property

        Private _IsAttachable As Boolean

        ''' <summary>
        ''' XamlMember.IsDependencyProperty
        ''' </summary>
        Public Sub SetIsDependencyProperty()
          _IsDependencyProperty = True
        End Sub

        Public ReadOnly Property IsDependencyProperty() As Boolean Implements Windows.UI.Xaml.Markup.IXamlMember.IsDependencyProperty
          Get
            Return _IsDependencyProperty
          End Get
        End Property

        Private _IsDependencyProperty As Boolean

        ''' <summary>
        ''' XamlMember.IsReadyOnly
        ''' </summary>
        Public Sub SetIsReadOnly()
          _IsReadOnly = True
        End Sub

        Public ReadOnly Property IsReadOnly() As Boolean Implements Windows.UI.Xaml.Markup.IXamlMember.IsReadOnly
          Get
            Return _IsReadOnly
          End Get
        End Property

        Private _IsReadOnly As Boolean

        ''' <summary>
        ''' Member Getter
        ''' </summary>
        Public Property Getter() As Getter

        Public Function GetValue(instance As Object) As Object Implements Windows.UI.Xaml.Markup.IXamlMember.GetValue
          If Getter IsNot Nothing Then
              Return Getter(instance)
          End If

          Throw New InvalidOperationException("GetValue")
        End Function

        ''' <summary>
        ''' Member Setter
        ''' </summary>
        Public Property Setter() As Setter

        Public Sub SetValue(instance As Object, value As Object) Implements Windows.UI.Xaml.Markup.IXamlMember.SetValue
          If Setter IsNot Nothing Then
              Setter.Invoke(instance, value)
          Else
              Throw New InvalidOperationException("SetValue")
          End If
        End Sub
    End Class
End Namespace

Namespace HelloWorld_XamlTypeInfo
    '''<summary>
    '''Object creation helper delegates used by the compiler.
    '''</summary>
    Friend Delegate Function Activator() As Object

    '''<summary>
    '''Collection add helper delegates used by the compiler.
    '''</summary>
    Friend Delegate Sub AddToCollection(ByVal instance As Object, ByVal item As Object)

    '''<summary>
    '''Dictionary add item helper delegates used by the compiler.
    '''</summary>
    Friend Delegate Sub AddToDictionary(ByVal instance As Object, ByVal key As Object, ByVal item As Object)

    Friend Delegate Sub Setter(ByVal instance As Object, ByVal value As Object)

    Friend Delegate Function Getter(instance As Object) As Object
End Namespace
