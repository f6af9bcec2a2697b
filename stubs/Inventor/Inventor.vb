' A plain in-memory stand-in for the Inventor API, not the host: only the members that
' clsiProperties calls, plus what a caller needs to fill a document with property sets.
Namespace Inventor
    ''' <summary>
    ''' Empty: the code only hands the application on.
    ''' </summary>
    Public Class Application
    End Class

    Public Class Document
        Public ReadOnly Parent As Application
        Public ReadOnly PropertySets As New PropertySets

        Public Sub New(ByVal Parent As Application)
            Me.Parent = Parent
        End Sub
    End Class

    Public Class PartDocument
        Inherits Document
        Public Sub New(ByVal Parent As Application)
            MyBase.New(Parent)
        End Sub
    End Class

    Public Class AssemblyDocument
        Inherits Document
        Public Sub New(ByVal Parent As Application)
            MyBase.New(Parent)
        End Sub
    End Class

    Public Class DrawingDocument
        Inherits Document
        Public Sub New(ByVal Parent As Application)
            MyBase.New(Parent)
        End Sub
    End Class

    Public Class PropertySets
        Private ReadOnly m_Sets As New Dictionary(Of String, PropertySet)

        Friend Sub New()
        End Sub
        ''' <summary>
        ''' Finds a set by its internal name; throws when there is none.
        ''' </summary>
        Public Function Item(ByVal InternalName As String) As PropertySet
            Dim found As PropertySet = Nothing
            If Not Me.m_Sets.TryGetValue(InternalName, found) Then
                Throw New ArgumentException("No property set " & InternalName)
            End If
            Return found
        End Function
        Public Function Add(ByVal Name As String, ByVal InternalName As String) As PropertySet
            Dim newSet As New PropertySet
            Me.m_Sets.Add(InternalName, newSet)
            Return newSet
        End Function
    End Class

    Public Class PropertySet
        Implements IEnumerable

        Private ReadOnly m_Properties As New List(Of [Property])

        Friend Sub New()
        End Sub
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.m_Properties.Count
            End Get
        End Property
        ''' <summary>
        ''' Takes a 1-based number or a property's Name; throws when nothing matches.
        ''' </summary>
        Public Function Item(ByVal Index As Object) As [Property]
            If TypeOf Index Is String Then
                For Each oProperty As [Property] In Me.m_Properties
                    If oProperty.Name = Index Then Return oProperty
                Next
                Throw New ArgumentException("No property named " & Index)
            End If
            Return Me.m_Properties(CInt(Index) - 1)
        End Function
        Public Function ItemByPropId(ByVal PropId As Integer) As [Property]
            For Each oProperty As [Property] In Me.m_Properties
                If oProperty.PropId = PropId Then Return oProperty
            Next
            Throw New ArgumentException("No property with id " & PropId)
        End Function
        ''' <summary>
        ''' A PropId left out or passed as Missing.Value takes the first free id from 2 on.
        ''' </summary>
        Public Function Add(ByVal PropValue As Object, ByVal Name As String, Optional ByVal PropId As Object = Nothing) As [Property]
            Dim id As Integer = 2
            If PropId Is Nothing OrElse TypeOf PropId Is Reflection.Missing Then
                Do While Me.m_Properties.Exists(Function(p) p.PropId = id)
                    id += 1
                Loop
            Else
                id = CInt(PropId)
            End If
            Dim newProperty As New [Property](Me, Name, id, PropValue)
            Me.m_Properties.Add(newProperty)
            Return newProperty
        End Function
        Friend Sub Remove(ByVal oProperty As [Property])
            Me.m_Properties.Remove(oProperty)
        End Sub
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return Me.m_Properties.GetEnumerator()
        End Function
    End Class

    Public Class [Property]
        Private ReadOnly m_Parent As PropertySet
        Private m_DisplayName As String
        Private m_Value As Object

        Public ReadOnly Name As String
        Public ReadOnly PropId As Integer
        Public Expression As String
        ''' <summary>
        ''' Set by a caller to play an entry the host refuses to write, such as the thumbnail.
        ''' </summary>
        Public IsReadOnly As Boolean

        Friend Sub New(ByVal Parent As PropertySet, ByVal Name As String, ByVal PropId As Integer, ByVal Value As Object)
            Me.m_Parent = Parent
            Me.Name = Name
            Me.PropId = PropId
            Me.m_Value = Value
        End Sub
        Public Property Value() As Object
            Get
                Return Me.m_Value
            End Get
            Set(ByVal value As Object)
                If Me.IsReadOnly Then Throw New InvalidOperationException(Me.Name & " is read-only")
                Me.m_Value = value
            End Set
        End Property
        ''' <summary>
        ''' Equal to Name unless the caller sets another, as a localized host shows.
        ''' </summary>
        Public Property DisplayName() As String
            Get
                Return If(Me.m_DisplayName, Me.Name)
            End Get
            Set(ByVal value As String)
                Me.m_DisplayName = value
            End Set
        End Property
        Public Sub Delete()
            Me.m_Parent.Remove(Me)
        End Sub
    End Class

    Public Class ComponentOccurrence
        Public ReadOnly Definition As ComponentDefinition

        Public Sub New(ByVal Definition As ComponentDefinition)
            Me.Definition = Definition
        End Sub
    End Class

    ''' <summary>
    ''' The definition of a normal occurrence: Document is the occurrence's own document.
    ''' </summary>
    Public Class ComponentDefinition
        Public ReadOnly Document As Document

        Public Sub New(ByVal Document As Document)
            Me.Document = Document
        End Sub
    End Class

    ''' <summary>
    ''' Has property sets of its own; Document is the assembly that holds it.
    ''' </summary>
    Public Class VirtualComponentDefinition
        Inherits ComponentDefinition

        Public ReadOnly PropertySets As New PropertySets

        Public Sub New(ByVal Assembly As AssemblyDocument)
            MyBase.New(Assembly)
        End Sub
    End Class
End Namespace
