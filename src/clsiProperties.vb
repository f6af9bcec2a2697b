' Wraps the four standard property sets of an Inventor document, or of a virtual component
' definition, behind one object: built-in properties are read and written by fixed PropId, and
' user-defined ones by display name. Every constructor fetches the sets and then calls
' CollectAllInventorProps, which snapshots built-in properties into m_InventorProps, user
' properties into AllUserProps, and properties whose Expression starts with "=" into
' AllExpressionProps. The name lookups run over those snapshots, while GetUserProperty,
' SetUserProperty, the deletes and the typed properties work on the live sets. Every write is
' gated by the WriteAble flag chosen at construction. Properties added or deleted later reach the
' snapshots only after RefreshPropertiesFromFile rebuilds them.
Imports System.Reflection

Friend Class clsiProperties
    ''' <summary>
    ''' Keys passed to PropertySets.Item to fetch the user-defined, Summary, Document Summary and
    ''' Design Tracking sets; if any lookup fails, the constructor throws its wrapped exception.
    ''' </summary>
    Private Const USER_DEFINED As String = "{D5CDD505-2E9C-101B-9397-08002B2CF9AE}"
    Private Const SUMMARY As String = "{F29F85E0-4FF9-1068-AB91-08002B27B3D9}"
    Private Const DOC_SUMMARY As String = "{D5CDD502-2E9C-101B-9397-08002B2CF9AE}"
    Private Const DESIGN_TRACKING As String = "{32853F0F-3444-11D1-9E93-0060B03C1CA6}"
    ''' <summary>
    ''' Kept so that RefreshPropertiesFromFile can pass the same application back to CreateMember;
    ''' InventorApplication returns it.
    ''' </summary>
    Private m_InvApplication As Inventor.Application
    ''' <summary>
    ''' Nothing when the instance was built from a virtual component definition, because those
    ''' property sets belong to the definition and not to a document.
    ''' </summary>
    Private m_Document As Inventor.Document
    ''' <summary>
    ''' Write gate fixed at construction: the typed setters, SetInventorPropertyByName,
    ''' SetUserProperty, the deletes and CleanAllInventorProperties all check it, and when it is
    ''' False they either do nothing or return False.
    ''' </summary>
    Private m_WriteAble As Boolean
    ''' <summary>
    ''' The four set fields are public and are reassigned by each CreateMember call, so code that
    ''' holds them should read them again after a refresh.
    ''' </summary>
    Public PropSet_SummaryInfo As Inventor.PropertySet
    Public PropSet_DocSummaryInfo As Inventor.PropertySet
    Public PropSet_DesignTracking As Inventor.PropertySet
    Public PropSet_UserDefined As Inventor.PropertySet
    ''' <summary>
    ''' Properties from all four sets whose Expression starts with "=", filled once per build; user
    ''' properties can appear here as well as in AllUserProps.
    ''' </summary>
    Public AllExpressionProps As New List(Of Inventor.Property)
    ''' <summary>
    ''' Snapshot of every user-defined property at build time. GetProperty and GetUserPropertyForced
    ''' search this list, so a property added later with SetUserProperty is not found here until a
    ''' refresh.
    ''' </summary>
    Public AllUserProps As New List(Of Inventor.Property)
    ''' <summary>
    ''' Built-in properties only, in the order Design Tracking, Document Summary, Summary; user
    ''' properties are never added, so the by-name lookups below cannot find them.
    ''' </summary>
    Private m_InventorProps As New List(Of Inventor.Property)
    ''' <summary>
    ''' PropIds that GetProperty and SetUserProperty pass over when matching;
    ''' InventorPropertyExistsByDisplayName and GetInventorPropertyByName do not filter them.
    ''' </summary>
    Private badPropIDs() As Long = {53, 54}

    ''' <summary>
    ''' Each document overload hands its document to CreateMember and wraps any failure in an
    ''' Exception whose message names the overload; the real cause is in InnerException.
    ''' </summary>
    Public Sub New(ByVal invApplication As Inventor.Application, ByVal PartDocument As Inventor.PartDocument, Optional WriteAble As Boolean = False)
        Try
            Me.CreateMember(invApplication, PartDocument, WriteAble)
        Catch ex As Exception
            Throw New Exception("Problems during creating class member (clsiProperties.NewPart)", ex)
        End Try
    End Sub
    ''' <summary>
    ''' The overloads without an application take it from the document's Parent, so the document
    ''' must not be Nothing; that NullReferenceException is also wrapped.
    ''' </summary>
    Public Sub New(ByVal PartDocument As Inventor.PartDocument, Optional WriteAble As Boolean = False)
        Try
            Me.CreateMember(PartDocument.Parent, PartDocument, WriteAble)
        Catch ex As Exception
            Throw New Exception("Problems during creating class member (clsiProperties.NewPart)", ex)
        End Try
    End Sub
    Public Sub New(ByVal invApplication As Inventor.Application, ByVal AssemblyDocument As Inventor.AssemblyDocument, Optional WriteAble As Boolean = False)
        Try
            Me.CreateMember(invApplication, AssemblyDocument, WriteAble)
        Catch ex As Exception
            Throw New Exception("Problems during creating class member (clsiProperties.NewAssembly)", ex)
        End Try
    End Sub
    Public Sub New(ByVal AssemblyDocument As Inventor.AssemblyDocument, Optional WriteAble As Boolean = False)
        Try
            Me.CreateMember(AssemblyDocument.Parent, AssemblyDocument, WriteAble)
        Catch ex As Exception
            Throw New Exception("Problems during creating class member (clsiProperties.NewAssembly)", ex)
        End Try
    End Sub
    Public Sub New(ByVal invApplication As Inventor.Application, ByVal DrawingDocument As Inventor.DrawingDocument, Optional WriteAble As Boolean = False)
        Try
            Me.CreateMember(invApplication, DrawingDocument, WriteAble)
        Catch ex As Exception
            Throw New Exception("Problems during creating class member (clsiProperties.NewDrawing)", ex)
        End Try
    End Sub
    Public Sub New(ByVal DrawingDocument As Inventor.DrawingDocument, Optional WriteAble As Boolean = False)
        Try
            Me.CreateMember(DrawingDocument.Parent, DrawingDocument, WriteAble)
        Catch ex As Exception
            Throw New Exception("Problems during creating class member (clsiProperties.NewDrawing)", ex)
        End Try
    End Sub
    Public Sub New(ByVal invApplication As Inventor.Application, ByVal InventorDocument As Inventor.Document, Optional WriteAble As Boolean = False)
        Try
            Me.CreateMember(invApplication, InventorDocument, WriteAble)
        Catch ex As Exception
            Throw New Exception("Problems during creating class member (clsiProperties.InventorDocument)", ex)
        End Try
    End Sub
    Public Sub New(ByVal InventorDocument As Inventor.Document, Optional WriteAble As Boolean = False)
        Try
            Me.CreateMember(InventorDocument.Parent, InventorDocument, WriteAble)
        Catch ex As Exception
            Throw New Exception("Problems during creating class member (clsiProperties.InventorDocument)", ex)
        End Try
    End Sub
    ''' <summary>
    ''' A virtual definition has no document of its own to store, so this path fills the fields
    ''' itself instead of calling CreateMember, and it leaves m_Document as Nothing.
    ''' </summary>
    Public Sub New(ByVal Occurrence As Inventor.ComponentOccurrence, Optional WriteAble As Boolean = False)
        Try
            ' The ArgumentException thrown here is caught by the outer Catch just below, so
            ' callers see it as the InnerException of the wrapping Exception.
            If Occurrence Is Nothing Then
                Throw New ArgumentException("Occurrence is null")
            End If
            If TypeOf Occurrence.Definition Is Inventor.VirtualComponentDefinition Then
                Dim VirtualCompDef As Inventor.VirtualComponentDefinition = Occurrence.Definition
                ' The application is reached through the definition's owning document, even though
                ' m_Document stays Nothing.
                Me.m_InvApplication = VirtualCompDef.Document.Parent
                Me.m_Document = Nothing
                Me.m_WriteAble = WriteAble
                Me.PropSet_SummaryInfo = VirtualCompDef.PropertySets.Item(SUMMARY)
                Me.PropSet_DocSummaryInfo = VirtualCompDef.PropertySets.Item(DOC_SUMMARY)
                Me.PropSet_DesignTracking = VirtualCompDef.PropertySets.Item(DESIGN_TRACKING)
                Me.PropSet_UserDefined = VirtualCompDef.PropertySets.Item(USER_DEFINED)
                ' The lists are still empty in a new instance; they are cleared here in the same
                ' order CreateMember uses before refilling them.
                Me.AllExpressionProps.Clear()
                Me.AllUserProps.Clear()
                Me.m_InventorProps.Clear()
                Me.CollectAllInventorProps()
            Else
                ' A real component is handled like any other document: its definition's document
                ' is passed to CreateMember.
                Dim invDoc As Inventor.Document = Occurrence.Definition.Document
                Me.CreateMember(invDoc.Parent, invDoc, WriteAble)
            End If
        Catch ex As Exception
            Throw New Exception("Problems during creating class member (clsiProperties.Occurrence)", ex)
        End Try
    End Sub
    ''' <summary>
    ''' Does the same setup as the virtual branch of the Occurrence constructor, for callers that
    ''' already hold the definition.
    ''' </summary>
    Public Sub New(ByVal VirtualCompDef As Inventor.VirtualComponentDefinition, Optional WriteAble As Boolean = False)
        Try
            If VirtualCompDef Is Nothing Then
                Throw New ArgumentException("VirtualComponentDefinition is null")
            End If
            Me.m_InvApplication = VirtualCompDef.Document.Parent
            Me.m_Document = Nothing
            Me.m_WriteAble = WriteAble
            Me.PropSet_SummaryInfo = VirtualCompDef.PropertySets.Item(SUMMARY)
            Me.PropSet_DocSummaryInfo = VirtualCompDef.PropertySets.Item(DOC_SUMMARY)
            Me.PropSet_DesignTracking = VirtualCompDef.PropertySets.Item(DESIGN_TRACKING)
            Me.PropSet_UserDefined = VirtualCompDef.PropertySets.Item(USER_DEFINED)
            Me.AllExpressionProps.Clear()
            Me.AllUserProps.Clear()
            Me.m_InventorProps.Clear()
            Me.CollectAllInventorProps()
        Catch ex As Exception
            Throw New Exception("Problems during creating class member (clsiProperties.VirtualComponentDefinition)", ex)
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds the set fields and all three snapshot lists from the stored document, for example
    ''' after SetUserProperty has added a property. For an instance built from a virtual definition
    ''' m_Document is Nothing, so CreateMember throws on its PropertySets access; the catch then
    ''' leaves the sets and lists as they were.
    ''' </summary>
    Public Sub RefreshPropertiesFromFile()
        Try
            Me.CreateMember(Me.m_InvApplication, Me.m_Document, Me.m_WriteAble)
        Catch ex As Exception
            'Ignore
        End Try
    End Sub
    ''' <summary>
    ''' Writes the first built-in property whose programmatic Name matches exactly, with case
    ''' respected; user properties are never reached. Returns False when writing is disabled or
    ''' nothing matches, and errors from the write are rethrown.
    ''' </summary>
    Public Function SetInventorPropertyByName(Name As String, Value As Object) As Boolean
        Try
            If Me.m_WriteAble = True Then
                For Each prop As Inventor.Property In Me.m_InventorProps
                    If prop.Name = Name Then
                        prop.Value = Value
                        Return True
                    End If
                Next
            End If
            Return False
        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Compares DisplayName exactly, with case respected, over the built-in snapshot only. A user
    ''' property with that display name gives False.
    ''' </summary>
    Public Function InventorPropertyExistsByDisplayName(DisplayName As String) As Boolean
        Try
            For Each prop As Inventor.Property In Me.m_InventorProps
                If prop.DisplayName = DisplayName Then
                    Return True
                End If
            Next
            Return False
        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Returns the value of the first built-in property whose Name matches exactly, or Nothing when
    ''' there is no match; a property whose value is Nothing looks the same as a missing one.
    ''' </summary>
    Public Function GetInventorPropertyByName(Name As String) As Object
        Try
            For Each prop As Inventor.Property In Me.m_InventorProps
                If prop.Name = Name Then
                    Return prop.Value
                End If
            Next
            Return Nothing
        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Looks up a display name, ignoring case, first in the built-in snapshot and then in
    ''' AllUserProps, and reports which list held it. For example, with a built-in and a user
    ''' property both displayed as "Stock", GetProperty("STOCK") returns the built-in one and
    ''' InventorProp.
    ''' </summary>
    Public Function GetProperty(DisplayName As String, ByRef Prop As Inventor.Property) As PropertyTypeEnum
        ' DisplayName must not be Nothing: this ToLower runs before the Try, so that exception
        ' reaches the caller instead of becoming None.
        Dim compString As String = DisplayName.ToLower
        ' Prop is cleared first, so on None, including any exception caught below, the caller
        ' always gets Nothing back.
        Prop = Nothing
        Try
            For Each itemProp As Inventor.Property In Me.m_InventorProps
                ' PropIds in badPropIDs are passed over, so a display name that only they carry
                ' falls through to the user search.
                If badPropIDs.Contains(itemProp.PropId) Then Continue For
                If itemProp.DisplayName.ToLower = compString Then
                    Prop = itemProp
                    Return PropertyTypeEnum.InventorProp
                End If
            Next
            ' This list is only reached when no built-in matched, so a user property never shadows
            ' a built-in with the same display name.
            For Each itemProp In Me.AllUserProps
                If itemProp.DisplayName.ToLower = compString Then
                    Prop = itemProp
                    Return PropertyTypeEnum.UserProp
                End If
            Next
            Return PropertyTypeEnum.None
        Catch ex As Exception
            Return PropertyTypeEnum.None
        End Try
    End Function
    ''' <summary>
    ''' Same matching as the user half of GetProperty, but built-ins are skipped, so a user property
    ''' is found even when a built-in shares its display name. The search runs over the snapshot
    ''' list, not the live set.
    ''' </summary>
    Public Function GetUserPropertyForced(DisplayName As String, ByRef Prop As Inventor.Property) As PropertyTypeEnum
        Dim compString As String = DisplayName.ToLower
        Prop = Nothing
        Try
            For Each itemProp In Me.AllUserProps
                If itemProp.DisplayName.ToLower = compString Then
                    Prop = itemProp
                    Return PropertyTypeEnum.UserProp
                End If
            Next
            Return PropertyTypeEnum.None
        Catch ex As Exception
            Return PropertyTypeEnum.None
        End Try
    End Function
    ''' <summary>
    ''' Clears built-in property values when writing is enabled. "Part Number" is always kept, along
    ''' with any names in Skip; names are compared with Property.Name and case matters. Summary and
    ''' Document Summary values are all set to "". Design Tracking values are set to "" when they
    ''' hold a String and to 0 when they hold a Decimal; values of every other type are kept. An
    ''' entry that refuses the new value, such as the thumbnail, keeps its value and the clean-up
    ''' goes on; any other exception ends the whole clean-up silently.
    ''' </summary>
    Public Sub CleanAllInventorProperties(Optional Skip() As String = Nothing)
        ' "Part Number" is always kept. Skip entries are added after it and compared with
        ' Property.Name exactly, with case respected.
        Dim skipProps As New List(Of String) From {"Part Number"}
        If Skip IsNot Nothing Then skipProps.AddRange(Skip)

        Try
            If Me.m_WriteAble Then
                ' Items are taken by 1-based index from Count down to 1; nothing is removed here,
                ' so the direction does not change which items get written.
                For i As Integer = Me.PropSet_SummaryInfo.Count To 1 Step -1
                    If skipProps.Contains(Me.PropSet_SummaryInfo.Item(i).Name) Then
                        Continue For
                    Else
                        Try
                            Me.PropSet_SummaryInfo.Item(i).Value = ""
                        Catch ex As Exception
                            'Read-only entry: keep its value
                        End Try
                    End If
                Next
                For i As Integer = Me.PropSet_DocSummaryInfo.Count To 1 Step -1
                    If skipProps.Contains(Me.PropSet_DocSummaryInfo.Item(i).Name) Then
                        Continue For
                    Else
                        Try
                            Me.PropSet_DocSummaryInfo.Item(i).Value = ""
                        Catch ex As Exception
                            'Read-only entry: keep its value
                        End Try
                    End If
                Next
                For i As Integer = Me.PropSet_DesignTracking.Count To 1 Step -1
                    ' The item is fetched once so that the type tests and the write below act on
                    ' the same Property object.
                    Dim oProperty As Inventor.Property = Me.PropSet_DesignTracking.Item(i)
                    If skipProps.Contains(Me.PropSet_DesignTracking.Item(i).Name) Then
                        Continue For
                    Else
                        ' Select Case True runs only the first Case whose TypeOf test holds; the
                        ' empty Cases that follow just end the Select, so those types keep their
                        ' values.
                        Select Case True
                            Case TypeOf oProperty.Value Is String
                                Try
                                    oProperty.Value = ""
                                Catch ex As Exception
                                    'Read-only entry: keep its value
                                End Try
                            Case TypeOf oProperty.Value Is Decimal
                                Try
                                    oProperty.Value = 0
                                Catch ex As Exception
                                    'Read-only entry: keep its value
                                End Try
                            Case TypeOf oProperty.Value Is Double
                            Case TypeOf oProperty.Value Is Integer
                            Case TypeOf oProperty.Value Is DateTime
                            Case TypeOf oProperty.Value Is Boolean
                            Case Else
                        End Select
                    End If
                Next
            End If
        Catch ex As Exception
            'Ignore
        End Try
    End Sub
#Region "Backend Functions"
    ''' <summary>
    ''' Shared setup for the document constructors and for RefreshPropertiesFromFile. The
    ''' application, document and write flag are stored before the sets are fetched, so if a fetch
    ''' throws, those fields already hold the new values while the later sets and lists keep their
    ''' earlier ones.
    ''' </summary>
    Private Sub CreateMember(ByVal invApplication As Inventor.Application, ByRef Document As Inventor.Document, ByVal WriteAble As Boolean)
        Try
            Me.m_InvApplication = invApplication
            Me.m_Document = Document
            Me.m_WriteAble = WriteAble
            Me.PropSet_SummaryInfo = Me.m_Document.PropertySets.Item(SUMMARY)
            Me.PropSet_DocSummaryInfo = Me.m_Document.PropertySets.Item(DOC_SUMMARY)
            Me.PropSet_DesignTracking = Me.m_Document.PropertySets.Item(DESIGN_TRACKING)
            Me.PropSet_UserDefined = Me.m_Document.PropertySets.Item(USER_DEFINED)
            ' Clearing before CollectAllInventorProps keeps a refresh from appending a second copy
            ' of every property to the lists.
            Me.AllExpressionProps.Clear()
            Me.AllUserProps.Clear()
            Me.m_InventorProps.Clear()
            Me.CollectAllInventorProps()
        Catch ex As Exception
            Throw New Exception("Problems during creatring class member (clsiProperties.CreateMember)", ex)
        End Try
    End Sub
    ''' <summary>
    ''' Reads a built-in property by PropId from one set. Any failure, such as an id that is not in
    ''' the set, gives Nothing, which is the same result as a stored value of Nothing.
    ''' </summary>
    Private Function GetInventorProperty(ByVal PropSet As Inventor.PropertySet, ByVal PropID As Integer) As Object
        Try
            Return PropSet.ItemByPropId(PropID).Value
        Catch ex As Exception
            'Ignore
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Case-insensitive match on DisplayName over the live set; the first match wins, and no match
    ''' or an exception gives Nothing.
    ''' </summary>
    Private Function GetInventorProperty(ByVal PropSet As Inventor.PropertySet, ByVal DisplayName As String) As Object
        Try
            For Each oProperty As Inventor.Property In PropSet
                If (String.Compare(oProperty.DisplayName, DisplayName, True) = 0) Then
                    Return oProperty.Value
                End If
            Next
            Return Nothing
        Catch ex As Exception
            'Ignore
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Writes by PropId when writing is enabled. Unlike the getter, it rethrows, so a write that is
    ''' refused surfaces through the typed property setter that called it.
    ''' </summary>
    Private Function SetInventorProperty(ByVal PropSet As Inventor.PropertySet, ByVal PropID As Integer, ByVal Value As Object) As Boolean
        Try
            If Me.m_WriteAble Then
                PropSet.ItemByPropId(PropID).Value = Value
                Return True
            End If
            Return False
        Catch ex As Exception
            Throw
        End Try
    End Function
    Private Function SetInventorProperty(ByVal PropSet As Inventor.PropertySet, ByVal DisplayName As String, ByVal Value As Object) As Boolean
        Try
            If Me.m_WriteAble Then
                PropSet.Item(DisplayName).Value = Value
                Return True
            End If
            Return False
        Catch ex As Exception
            Throw
        End Try
    End Function
#Region "Properties"
    ''' <summary>
    ''' Fills the three lists from the current set fields. Because the built-in sets are walked in
    ''' the order Design Tracking, Document Summary, Summary, the first-match lookups over
    ''' m_InventorProps prefer Design Tracking entries.
    ''' </summary>
    Private Sub CollectAllInventorProps()
        '#####################################################
        'Design Tracking
        '#####################################################
        For Each oProperty As Inventor.Property In Me.PropSet_DesignTracking
            ' The Add comes before the Try, so a property whose Expression cannot be read is still
            ' listed as built-in and is only left out of AllExpressionProps.
            Me.m_InventorProps.Add(oProperty)
            Try
                If oProperty.Expression IsNot Nothing Then
                    If oProperty.Expression.StartsWith("=") Then
                        Me.AllExpressionProps.Add(oProperty)
                    End If
                End If
            Catch ex As Exception
                'Ignore
            End Try
        Next

        '#####################################################
        'Document Summary
        '#####################################################
        For Each oProperty As Inventor.Property In Me.PropSet_DocSummaryInfo
            Me.m_InventorProps.Add(oProperty)
            Try
                If oProperty.Expression IsNot Nothing Then
                    If oProperty.Expression.StartsWith("=") Then
                        Me.AllExpressionProps.Add(oProperty)
                    End If
                End If
            Catch ex As Exception
                'Ignore
            End Try
        Next

        '#####################################################
        'Summary Info
        '#####################################################
        For Each oProperty As Inventor.Property In Me.PropSet_SummaryInfo
            Me.m_InventorProps.Add(oProperty)
            Try
                If oProperty.Expression IsNot Nothing Then
                    If oProperty.Expression.StartsWith("=") Then
                        Me.AllExpressionProps.Add(oProperty)
                    End If
                End If
            Catch ex As Exception
                'Ignore
            End Try
        Next

        '#####################################################
        'UserProps
        '#####################################################
        For Each oProperty As Inventor.Property In Me.PropSet_UserDefined
            ' Only the expression check is guarded here; user properties go into AllUserProps in
            ' the separate loop below.
            Try
                If oProperty.Expression IsNot Nothing Then
                    If oProperty.Expression.StartsWith("=") Then
                        Me.AllExpressionProps.Add(oProperty)
                    End If
                End If
            Catch ex As Exception
                'Ignore
            End Try
        Next
        For Each oProperty As Inventor.Property In Me.PropSet_UserDefined
            Try
                ' Every user property is listed, including any whose PropId is in badPropIDs;
                ' GetProperty and GetUserPropertyForced do not filter them on this list.
                Me.AllUserProps.Add(oProperty)
            Catch ex As Exception
                'Ignore
            End Try
        Next
    End Sub
    Private Sub DebugWriteAllInventorbuiltInProps()
        For Each prop As Inventor.Property In Me.m_InventorProps
        Next
    End Sub
    ''' <summary>
    ''' Reads the live user-defined set by display name, ignoring case, so a property added after
    ''' construction is found without a refresh; missing and Nothing-valued properties both give
    ''' Nothing.
    ''' </summary>
    Public Function GetUserProperty(ByVal DisplayName As String) As Object
        Try
            Dim Result As Object = Me.GetInventorProperty(Me.PropSet_UserDefined, DisplayName)
            If Result IsNot Nothing Then
                Return Result
            Else
                Return Nothing
            End If
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Same lookup as the other overload, with the result in an out parameter. A property that
    ''' exists but holds Nothing makes it return False, as if the property were missing.
    ''' </summary>
    Public Function GetUserProperty(ByVal DisplayName As String, ByRef Result As Object) As Boolean
        Try
            Dim retVal As Object = Me.GetInventorProperty(Me.PropSet_UserDefined, DisplayName)
            If retVal IsNot Nothing Then
                Result = retVal
                Return True
            Else
                Result = Nothing
                Return False
            End If
        Catch ex As Exception
            Result = Nothing
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Matches user properties by display name, ignoring case, and updates the first match. If
    ''' nothing matches and CreateIfNotExist is True, a new property is added. Returns False when
    ''' writing is disabled, when an empty value is refused, when nothing matched and creation is
    ''' off, or when any step throws. For example, with AcceptEmptyValue False, a Value whose
    ''' ToString is "", or a Value of Nothing, is refused and nothing is written.
    ''' </summary>
    Public Function SetUserProperty(ByVal DisplayName As String, Optional ByVal Value As Object = Nothing, Optional ByVal CreateIfNotExist As Boolean = True, Optional AcceptEmptyValue As Boolean = True) As Boolean
        Dim Result As Boolean = False
        Try
            If Me.m_WriteAble Then
                ' With Value Nothing, Value?.ToString is Nothing, and VB treats Nothing = "" as
                ' True, which is why a Nothing value counts as empty. And evaluates both sides,
                ' which is harmless here.
                If Value?.ToString = "" And AcceptEmptyValue = False Then
                    Result = False
                Else
                    Dim existentProperty As Inventor.Property = Nothing
                    ' The live set is searched rather than AllUserProps, so a property added
                    ' earlier in the same session is updated instead of being added twice.
                    For i As Integer = 1 To Me.PropSet_UserDefined.Count
                        Dim oProperty As Inventor.Property = Me.PropSet_UserDefined.Item(i)
                        If badPropIDs.Contains(oProperty.PropId) Then Continue For
                        ' Both sides are lowered, so "Color" and "COLOR" match the same property.
                        If oProperty.DisplayName.ToLower = DisplayName.ToLower Then
                            existentProperty = oProperty
                            Exit For
                        End If
                    Next
                    If existentProperty IsNot Nothing Then
                        existentProperty.Value = Value
                        Result = True
                    Else
                        If CreateIfNotExist Then
                            ' Missing.Value, from the System.Reflection import, leaves the
                            ' optional PropId argument of PropertySet.Add at its default. The new
                            ' property is not put into AllUserProps or AllExpressionProps.
                            Me.PropSet_UserDefined.Add(Value, DisplayName, Missing.Value)
                            Result = True
                        End If
                    End If
                End If
            Else
                Result = False
            End If
        Catch ex As Exception
            Result = False
        End Try
        Return Result
    End Function
    ''' <summary>
    ''' Deletes the user property found by Item(DisplayName). Returns False only when writing is
    ''' disabled; with writing enabled the result is True even when no property had that name.
    ''' </summary>
    Public Function DeleteUserProperty(ByVal DisplayName As String) As Boolean
        Try
            If Me.m_WriteAble Then
                Try
                    Me.PropSet_UserDefined.Item(DisplayName).Delete()
                    Return True
                Catch ex As Exception
                    Return True
                End Try
            Else
                Return False
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Deletes all user-defined properties except those whose display name, ignoring case, is in
    ''' Skip. Counts from Count down to 1 because deleting an item shifts the indices of the items
    ''' after it. The first failure ends the loop silently, and the properties not yet reached stay
    ''' in place.
    ''' </summary>
    Public Sub DeleteAllUserProperties(Optional Skip() As String = Nothing)
        Try
            If Me.m_WriteAble Then
                ' Without Skip, every user-defined property is deleted.
                If Skip Is Nothing Then
                    For i As Integer = Me.PropSet_UserDefined.Count To 1 Step -1
                        Me.PropSet_UserDefined.Item(i).Delete()
                    Next
                Else
                    For i As Integer = Me.PropSet_UserDefined.Count To 1 Step -1
                        Dim oProperty As Inventor.Property = Me.PropSet_UserDefined.Item(i)
                        ' Display names and Skip entries are compared ignoring case.
                        If Skip.Contains(oProperty.DisplayName, StringComparer.OrdinalIgnoreCase) Then
                            Continue For
                        Else
                            oProperty.Delete()
                        End If
                    Next
                End If
            Else
                'skip
            End If
        Catch ex As Exception
            'Ignore
        End Try
    End Sub
#End Region
#End Region
#Region "Enums"
    ''' <summary>
    ''' The numbers match those the DesignStatus getter compares and the setter writes.
    ''' </summary>
    Public Enum DesignStatusEnum
        kWorkInProcess = 1
        kPending = 2
        kReleased = 3
    End Enum
    ''' <summary>
    ''' Result of GetProperty and GetUserPropertyForced; None covers both not found and an exception
    ''' during the search.
    ''' </summary>
    Public Enum PropertyTypeEnum As Byte
        None = 0
        InventorProp = 1
        UserProp = 2
    End Enum
#End Region
#Region "Properties"
#Region "Summary Info"
    ''' <summary>
    ''' Each typed property below maps to one PropId in one set. The getter gives Nothing when the
    ''' id is absent; the setter does nothing when writing is disabled and lets write errors reach
    ''' the caller. Category, Manager and Company use the Document Summary set even though they sit
    ''' in this region.
    ''' </summary>
    Public Property Category() As Object
        Get
            Return Me.GetInventorProperty(Me.PropSet_DocSummaryInfo, 2)
        End Get
        Set(ByVal value As Object)
            If Me.m_WriteAble Then
                Me.SetInventorProperty(Me.PropSet_DocSummaryInfo, 2, value)
            End If
        End Set
    End Property
    Public Property Manager() As Object
        Get
            Return Me.GetInventorProperty(Me.PropSet_DocSummaryInfo, 14)
        End Get
        Set(ByVal value As Object)
            If Me.m_WriteAble Then
                Me.SetInventorProperty(Me.PropSet_DocSummaryInfo, 14, value)
            End If
        End Set
    End Property
    Public Property Company() As Object
        Get
            Return Me.GetInventorProperty(Me.PropSet_DocSummaryInfo, 15)
        End Get
        Set(ByVal value As Object)
            If Me.m_WriteAble Then
                Me.SetInventorProperty(Me.PropSet_DocSummaryInfo, 15, value)
            End If
        End Set
    End Property
    ''' <summary>
    ''' PropId 2 is also used by Category, but in a different set, so a PropId only identifies a
    ''' property together with its set.
    ''' </summary>
    Public Property Title() As Object
        Get
            Return Me.GetInventorProperty(Me.PropSet_SummaryInfo, 2)
        End Get
        Set(ByVal value As Object)
            If Me.m_WriteAble Then
                Me.SetInventorProperty(Me.PropSet_SummaryInfo, 2, value)
            End If
        End Set
    End Property
    Public Property Subject() As Object
        Get
            Return Me.GetInventorProperty(Me.PropSet_SummaryInfo, 3)
        End Get
        Set(ByVal value As Object)
            If Me.m_WriteAble Then
                Me.SetInventorProperty(Me.PropSet_SummaryInfo, 3, value)
            End If
        End Set
    End Property
    Public Property Author() As Object
        Get
            Return Me.GetInventorProperty(Me.PropSet_SummaryInfo, 4)
        End Get
        Set(ByVal value As Object)
            If Me.m_WriteAble Then
                Me.SetInventorProperty(Me.PropSet_SummaryInfo, 4, value)
            End If
        End Set
    End Property
    Public Property Keywords() As Object
        Get
            Return Me.GetInventorProperty(Me.PropSet_SummaryInfo, 5)
        End Get
        Set(ByVal value As Object)
            If Me.m_WriteAble Then
                Me.SetInventorProperty(Me.PropSet_SummaryInfo, 5, value)
            End If
        End Set
    End Property
    Public Property Comments() As Object
        Get
            Return Me.GetInventorProperty(Me.PropSet_SummaryInfo, 6)
        End Get
        Set(ByVal value As Object)
            If Me.m_WriteAble Then
                Me.SetInventorProperty(Me.PropSet_SummaryInfo, 6, value)
            End If
        End Set
    End Property
    Public Property LastSavedBy() As Object
        Get
            Return Me.GetInventorProperty(Me.PropSet_SummaryInfo, 8)
        End Get
        Set(ByVal value As Object)
            If Me.m_WriteAble Then
                Me.SetInventorProperty(Me.PropSet_SummaryInfo, 8, value)
            End If
        End Set
    End Property
    Public Property RevisionNumber() As Object
        Get
            Return Me.GetInventorProperty(Me.PropSet_SummaryInfo, 9)
        End Get
        Set(ByVal value As Object)
            If Me.m_WriteAble Then
                Me.SetInventorProperty(Me.PropSet_SummaryInfo, 9, value)
            End If
        End Set
    End Property
    Public Property Thumbnail() As Object
        Get
            Return Me.GetInventorProperty(Me.PropSet_SummaryInfo, 17)
        End Get
        Set(ByVal value As Object)
            If Me.m_WriteAble Then
                Me.SetInventorProperty(Me.PropSet_SummaryInfo, 17, value)
            End If
        End Set
    End Property
#End Region
#Region "Design Tracking Properties"
    ''' <summary>
    ''' From here on, the properties use the Design Tracking set.
    ''' </summary>
    Public Property CreationTime() As Object
        Get
            Return Me.GetInventorProperty(Me.PropSet_DesignTracking, 4)
        End Get
        Set(ByVal value As Object)
            If Me.m_WriteAble Then
                Me.SetInventorProperty(Me.PropSet_DesignTracking, 4, value)
            End If
        End Set
    End Property
    ''' <summary>
    ''' PropId 5 is also read and written by Bauteilnummer, so the two are one value, and
    ''' CleanAllInventorProperties always keeps it when its Name is "Part Number".
    ''' </summary>
    Public Property PartNumber() As Object
        Get
            Return Me.GetInventorProperty(Me.PropSet_DesignTracking, 5)
        End Get
        Set(ByVal value As Object)
            If Me.m_WriteAble Then
                Me.SetInventorProperty(Me.PropSet_DesignTracking, 5, value)
            End If
        End Set
    End Property
    Public Property Project() As Object
        Get
            Return Me.GetInventorProperty(Me.PropSet_DesignTracking, 7)
        End Get
        Set(ByVal value As Object)
            If Me.m_WriteAble Then
                Me.SetInventorProperty(Me.PropSet_DesignTracking, 7, value)
            End If
        End Set
    End Property
    Public Property CostCenter() As Object
        Get
            Return Me.GetInventorProperty(Me.PropSet_DesignTracking, 9)
        End Get
        Set(ByVal value As Object)
            If Me.m_WriteAble Then
                Me.SetInventorProperty(Me.PropSet_DesignTracking, 9, value)
            End If
        End Set
    End Property
    Public Property CheckedBy() As Object
        Get
            Return Me.GetInventorProperty(Me.PropSet_DesignTracking, 10)
        End Get
        Set(ByVal value As Object)
            If Me.m_WriteAble Then
                Me.SetInventorProperty(Me.PropSet_DesignTracking, 10, value)
            End If
        End Set
    End Property
    Public Property DateChecked() As Object
        Get
            Return Me.GetInventorProperty(Me.PropSet_DesignTracking, 11)
        End Get
        Set(ByVal value As Object)
            If Me.m_WriteAble Then
                Me.SetInventorProperty(Me.PropSet_DesignTracking, 11, value)
            End If
        End Set
    End Property
    Public Property EngineerApprovedBy() As Object
        Get
            Return Me.GetInventorProperty(Me.PropSet_DesignTracking, 12)
        End Get
        Set(ByVal value As Object)
            If Me.m_WriteAble Then
                Me.SetInventorProperty(Me.PropSet_DesignTracking, 12, value)
            End If
        End Set
    End Property
    Public Property EngineerDateApproved() As Object
        Get
            Return Me.GetInventorProperty(Me.PropSet_DesignTracking, 13)
        End Get
        Set(ByVal value As Object)
            If Me.m_WriteAble Then
                Me.SetInventorProperty(Me.PropSet_DesignTracking, 13, value)
            End If
        End Set
    End Property
    Public Property UserStatus() As Object
        Get
            Return Me.GetInventorProperty(Me.PropSet_DesignTracking, 17)
        End Get
        Set(ByVal value As Object)
            If Me.m_WriteAble Then
                Me.SetInventorProperty(Me.PropSet_DesignTracking, 17, value)
            End If
        End Set
    End Property
    Public Property Material() As Object
        Get
            Return Me.GetInventorProperty(Me.PropSet_DesignTracking, 20)
        End Get
        Set(ByVal value As Object)
            If Me.m_WriteAble Then
                Me.SetInventorProperty(Me.PropSet_DesignTracking, 20, value)
            End If
        End Set
    End Property
    Public Property PartPropertyRevisionID() As Object
        Get
            Return Me.GetInventorProperty(Me.PropSet_DesignTracking, 21)
        End Get
        Set(ByVal value As Object)
            If Me.m_WriteAble Then
                Me.SetInventorProperty(Me.PropSet_DesignTracking, 21, value)
            End If
        End Set
    End Property
    Public Property CatalogWebLink() As Object
        Get
            Return Me.GetInventorProperty(Me.PropSet_DesignTracking, 23)
        End Get
        Set(ByVal value As Object)
            If Me.m_WriteAble Then
                Me.SetInventorProperty(Me.PropSet_DesignTracking, 23, value)
            End If
        End Set
    End Property
    Public Property PartIcon() As Object
        Get
            Return Me.GetInventorProperty(Me.PropSet_DesignTracking, 28)
        End Get
        Set(ByVal value As Object)
            If Me.m_WriteAble Then
                Me.SetInventorProperty(Me.PropSet_DesignTracking, 28, value)
            End If
        End Set
    End Property
    Public Property Description() As Object
        Get
            Return Me.GetInventorProperty(Me.PropSet_DesignTracking, 29)
        End Get
        Set(ByVal value As Object)
            If Me.m_WriteAble Then
                Me.SetInventorProperty(Me.PropSet_DesignTracking, 29, value)
            End If
        End Set
    End Property
    Public Property Vendor() As Object
        Get
            Return Me.GetInventorProperty(Me.PropSet_DesignTracking, 30)
        End Get
        Set(ByVal value As Object)
            If Me.m_WriteAble Then
                Me.SetInventorProperty(Me.PropSet_DesignTracking, 30, value)
            End If
        End Set
    End Property
    Public Property DocumentSubType() As Object
        Get
            Return Me.GetInventorProperty(Me.PropSet_DesignTracking, 31)
        End Get
        Set(ByVal value As Object)
            If Me.m_WriteAble Then
                Me.SetInventorProperty(Me.PropSet_DesignTracking, 31, value)
            End If
        End Set
    End Property
    Public Property ProxyRefreshDate() As Object
        Get
            Return Me.GetInventorProperty(Me.PropSet_DesignTracking, 33)
        End Get
        Set(ByVal value As Object)
            If Me.m_WriteAble Then
                Me.SetInventorProperty(Me.PropSet_DesignTracking, 33, value)
            End If
        End Set
    End Property
    Public Property MfgApprovedBy() As Object
        Get
            Return Me.GetInventorProperty(Me.PropSet_DesignTracking, 34)
        End Get
        Set(ByVal value As Object)
            If Me.m_WriteAble Then
                Me.SetInventorProperty(Me.PropSet_DesignTracking, 34, value)
            End If
        End Set
    End Property
    Public Property MfgDateApproved() As Object
        Get
            Return Me.GetInventorProperty(Me.PropSet_DesignTracking, 35)
        End Get
        Set(ByVal value As Object)
            If Me.m_WriteAble Then
                Me.SetInventorProperty(Me.PropSet_DesignTracking, 35, value)
            End If
        End Set
    End Property
    Public Property Cost() As Object
        Get
            Return Me.GetInventorProperty(Me.PropSet_DesignTracking, 36)
        End Get
        Set(ByVal value As Object)
            If Me.m_WriteAble Then
                Me.SetInventorProperty(Me.PropSet_DesignTracking, 36, value)
            End If
        End Set
    End Property
    Public Property Standard() As Object
        Get
            Return Me.GetInventorProperty(Me.PropSet_DesignTracking, 37)
        End Get
        Set(ByVal value As Object)
            If Me.m_WriteAble Then
                Me.SetInventorProperty(Me.PropSet_DesignTracking, 37, value)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Maps the stored number to DesignStatusEnum.
    ''' </summary>
    Public Property DesignStatus() As DesignStatusEnum
        Get
            Dim Result As Object = Me.GetInventorProperty(Me.PropSet_DesignTracking, 40)
            ' Result is Object, so these are late-bound comparisons. Nothing compares as 0,
            ' matches none of the three, and falls through to CInt(Nothing), which gives 0.
            If Result = 1 Then
                Return DesignStatusEnum.kWorkInProcess
            ElseIf Result = 2 Then
                Return DesignStatusEnum.kPending
            ElseIf Result = 3 Then
                Return DesignStatusEnum.kReleased
            Else
                ' A value outside 1 to 3 is passed through as its Integer; for example, 5 comes
                ' back as DesignStatusEnum 5, which has no name in the enum.
                Return CInt(Result)
            End If
        End Get
        Set(ByVal value As DesignStatusEnum)
            If Me.m_WriteAble Then
                ' Stores the enum's number, for example kReleased writes 3.
                Me.SetInventorProperty(Me.PropSet_DesignTracking, 40, CInt(value))
            End If
        End Set
    End Property
    Public Property Designer() As Object
        Get
            Return Me.GetInventorProperty(Me.PropSet_DesignTracking, 41)
        End Get
        Set(ByVal value As Object)
            If Me.m_WriteAble Then
                Me.SetInventorProperty(Me.PropSet_DesignTracking, 41, value)
            End If
        End Set
    End Property
    Public Property Engineer() As Object
        Get
            Return Me.GetInventorProperty(Me.PropSet_DesignTracking, 42)
        End Get
        Set(ByVal value As Object)
            If Me.m_WriteAble Then
                Me.SetInventorProperty(Me.PropSet_DesignTracking, 42, value)
            End If
        End Set
    End Property
    Public Property Authority() As Object
        Get
            Return Me.GetInventorProperty(Me.PropSet_DesignTracking, 43)
        End Get
        Set(ByVal value As Object)
            If Me.m_WriteAble Then
                Me.SetInventorProperty(Me.PropSet_DesignTracking, 43, value)
            End If
        End Set
    End Property
    Public Property ParameterizedTemplate() As Object
        Get
            Return Me.GetInventorProperty(Me.PropSet_DesignTracking, 44)
        End Get
        Set(ByVal value As Object)
            If Me.m_WriteAble Then
                Me.SetInventorProperty(Me.PropSet_DesignTracking, 44, value)
            End If
        End Set
    End Property
    Public Property TemplateRow() As Object
        Get
            Return Me.GetInventorProperty(Me.PropSet_DesignTracking, 45)
        End Get
        Set(ByVal value As Object)
            If Me.m_WriteAble Then
                Me.SetInventorProperty(Me.PropSet_DesignTracking, 45, value)
            End If
        End Set
    End Property
    Public Property ExternalPropertyRevisionID() As Object
        Get
            Return Me.GetInventorProperty(Me.PropSet_DesignTracking, 46)
        End Get
        Set(ByVal value As Object)
            If Me.m_WriteAble Then
                Me.SetInventorProperty(Me.PropSet_DesignTracking, 46, value)
            End If
        End Set
    End Property
    Public Property StandardRevision() As Object
        Get
            Return Me.GetInventorProperty(Me.PropSet_DesignTracking, 47)
        End Get
        Set(ByVal value As Object)
            If Me.m_WriteAble Then
                Me.SetInventorProperty(Me.PropSet_DesignTracking, 47, value)
            End If
        End Set
    End Property
    Public Property Manufacturer() As Object
        Get
            Return Me.GetInventorProperty(Me.PropSet_DesignTracking, 48)
        End Get
        Set(ByVal value As Object)
            If Me.m_WriteAble Then
                Me.SetInventorProperty(Me.PropSet_DesignTracking, 48, value)
            End If
        End Set
    End Property
    Public Property StandardsOrganization() As Object
        Get
            Return Me.GetInventorProperty(Me.PropSet_DesignTracking, 49)
        End Get
        Set(ByVal value As Object)
            If Me.m_WriteAble Then
                Me.SetInventorProperty(Me.PropSet_DesignTracking, 49, value)
            End If
        End Set
    End Property
    Public Property Language() As Object
        Get
            Return Me.GetInventorProperty(Me.PropSet_DesignTracking, 50)
        End Get
        Set(ByVal value As Object)
            If Me.m_WriteAble Then
                Me.SetInventorProperty(Me.PropSet_DesignTracking, 50, value)
            End If
        End Set
    End Property
    Public Property DeferUpdates() As Object
        Get
            Return Me.GetInventorProperty(Me.PropSet_DesignTracking, 51)
        End Get
        Set(ByVal value As Object)
            If Me.m_WriteAble Then
                Me.SetInventorProperty(Me.PropSet_DesignTracking, 51, value)
            End If
        End Set
    End Property
    Public Property SizeDesignation() As Object
        Get
            Return Me.GetInventorProperty(Me.PropSet_DesignTracking, 52)
        End Get
        Set(ByVal value As Object)
            If Me.m_WriteAble Then
                Me.SetInventorProperty(Me.PropSet_DesignTracking, 52, value)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Categories uses PropId 56 and StockNumber uses 55; the order in the file does not follow the
    ''' ids.
    ''' </summary>
    Public Property Categories() As Object
        Get
            Return Me.GetInventorProperty(Me.PropSet_DesignTracking, 56)
        End Get
        Set(ByVal value As Object)
            If Me.m_WriteAble Then
                Me.SetInventorProperty(Me.PropSet_DesignTracking, 56, value)
            End If
        End Set
    End Property
    Public Property StockNumber() As Object
        Get
            Return Me.GetInventorProperty(Me.PropSet_DesignTracking, 55)
        End Get
        Set(ByVal value As Object)
            If Me.m_WriteAble Then
                Me.SetInventorProperty(Me.PropSet_DesignTracking, 55, value)
            End If
        End Set
    End Property
    Public Property WeldMaterial() As Object
        Get
            Return Me.GetInventorProperty(Me.PropSet_DesignTracking, 57)
        End Get
        Set(ByVal value As Object)
            If Me.m_WriteAble Then
                Me.SetInventorProperty(Me.PropSet_DesignTracking, 57, value)
            End If
        End Set
    End Property
#End Region
#Region "german ..."
    ''' <summary>
    ''' The German-named properties are aliases: each one reads and writes the same set and PropId
    ''' as an English one above, here the same as PartNumber.
    ''' </summary>
    Public Property Bauteilnummer() As Object
        Get
            Return Me.GetInventorProperty(Me.PropSet_DesignTracking, 5)
        End Get
        Set(ByVal value As Object)
            If Me.m_WriteAble Then
                Me.SetInventorProperty(Me.PropSet_DesignTracking, 5, value)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Same value as Description, PropId 29 in Design Tracking.
    ''' </summary>
    Public Property Bezeichnung() As Object
        Get
            Return Me.GetInventorProperty(Me.PropSet_DesignTracking, 29)
        End Get
        Set(ByVal value As Object)
            If Me.m_WriteAble Then
                Me.SetInventorProperty(Me.PropSet_DesignTracking, 29, value)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Same value as Project, PropId 7.
    ''' </summary>
    Public Property Projekt() As Object
        Get
            Return Me.GetInventorProperty(Me.PropSet_DesignTracking, 7)
        End Get
        Set(ByVal value As Object)
            If Me.m_WriteAble Then
                Me.SetInventorProperty(Me.PropSet_DesignTracking, 7, value)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Same value as Designer, PropId 41.
    ''' </summary>
    Public Property Konstrukteur() As Object
        Get
            Return Me.GetInventorProperty(Me.PropSet_DesignTracking, 41)
        End Get
        Set(ByVal value As Object)
            If Me.m_WriteAble Then
                Me.SetInventorProperty(Me.PropSet_DesignTracking, 41, value)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Same value as Engineer, PropId 42.
    ''' </summary>
    Public Property Ingenieur() As Object
        Get
            Return Me.GetInventorProperty(Me.PropSet_DesignTracking, 42)
        End Get
        Set(ByVal value As Object)
            If Me.m_WriteAble Then
                Me.SetInventorProperty(Me.PropSet_DesignTracking, 42, value)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Same value as Title, PropId 2 in the Summary set.
    ''' </summary>
    Public Property Titel() As Object
        Get
            Return Me.GetInventorProperty(Me.PropSet_SummaryInfo, 2)
        End Get
        Set(ByVal value As Object)
            If Me.m_WriteAble Then
                Me.SetInventorProperty(Me.PropSet_SummaryInfo, 2, value)
            End If
        End Set
    End Property
    Public Property Thema() As Object
        Get
            Return Me.GetInventorProperty(Me.PropSet_SummaryInfo, 3)
        End Get
        Set(ByVal value As Object)
            If Me.m_WriteAble Then
                Me.SetInventorProperty(Me.PropSet_SummaryInfo, 3, value)
            End If
        End Set
    End Property
    Public Property Autor() As Object
        Get
            Return Me.GetInventorProperty(Me.PropSet_SummaryInfo, 4)
        End Get
        Set(ByVal value As Object)
            If Me.m_WriteAble Then
                Me.SetInventorProperty(Me.PropSet_SummaryInfo, 4, value)
            End If
        End Set
    End Property
    Public Property Kommentare() As Object
        Get
            Return Me.GetInventorProperty(Me.PropSet_SummaryInfo, 6)
        End Get
        Set(ByVal value As Object)
            If Me.m_WriteAble Then
                Me.SetInventorProperty(Me.PropSet_SummaryInfo, 6, value)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Same value as Company, PropId 15 in the Document Summary set.
    ''' </summary>
    Public Property Firma() As Object
        Get
            Return Me.GetInventorProperty(Me.PropSet_DocSummaryInfo, 15)
        End Get
        Set(ByVal value As Object)
            If Me.m_WriteAble Then
                Me.SetInventorProperty(Me.PropSet_DocSummaryInfo, 15, value)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Same value as Category, PropId 2 in the Document Summary set, not the Summary Title with the
    ''' same id.
    ''' </summary>
    Public Property Kategorie() As Object
        Get
            Return Me.GetInventorProperty(Me.PropSet_DocSummaryInfo, 2)
        End Get
        Set(ByVal value As Object)
            If Me.m_WriteAble Then
                Me.SetInventorProperty(Me.PropSet_DocSummaryInfo, 2, value)
            End If
        End Set
    End Property
    Public Property Schlüsselwörter() As Object
        Get
            Return Me.GetInventorProperty(Me.PropSet_SummaryInfo, 5)
        End Get
        Set(ByVal value As Object)
            If Me.m_WriteAble Then
                Me.SetInventorProperty(Me.PropSet_SummaryInfo, 5, value)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Same value as CreationTime, PropId 4 in Design Tracking.
    ''' </summary>
    Public Property Erstellungsdatum() As Object
        Get
            Return Me.GetInventorProperty(Me.PropSet_DesignTracking, 4)
        End Get
        Set(ByVal value As Object)
            If Me.m_WriteAble Then
                Me.SetInventorProperty(Me.PropSet_DesignTracking, 4, value)
            End If
        End Set
    End Property
#End Region
#Region "Additional"
    ''' <summary>
    ''' Nothing for instances built from a virtual component definition.
    ''' </summary>
    Public ReadOnly Property Document() As Inventor.Document
        Get
            Return Me.m_Document
        End Get
    End Property
    ''' <summary>
    ''' The application stored at construction; RefreshPropertiesFromFile passes it back to
    ''' CreateMember.
    ''' </summary>
    Public ReadOnly Property InventorApplication() As Inventor.Application
        Get
            Return Me.m_InvApplication
        End Get
    End Property
#End Region
#End Region
End Class
