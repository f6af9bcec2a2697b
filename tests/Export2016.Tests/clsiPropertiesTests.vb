''' <summary>
''' Exercises clsiProperties against documents filled by Fixture. It covers construction from each
''' kind of document, from an occurrence and from a virtual component definition, the typed
''' accessors and the set and id each one maps to, lookups by name, display name and user name, and
''' writing, deleting and clearing. Tests build documents and wrap them both with and without the
''' True write flag. They then check the Property objects directly through PropertySets.Item and
''' ItemByPropId. Wrappers made without the flag leave documents unchanged. Cached property lists
''' change only on RefreshPropertiesFromFile.
''' </summary>
Public Class clsiPropertiesTests
    ''' <summary>
    ''' Returns the User Defined set by internal name. PropertySets.Item throws when a document has
    ''' no such set.
    ''' </summary>
    Private Shared Function UserSet(ByVal Doc As Inventor.Document) As Inventor.PropertySet
        Return Doc.PropertySets.Item(USER_DEFINED)
    End Function

    <Fact>
    Public Sub WrapsEachKindOfDocumentWithOrWithoutTheApplication()
        Dim app As New Inventor.Application
        Dim other As New Inventor.Application
        Dim part As New Inventor.PartDocument(app)
        Dim assembly As New Inventor.AssemblyDocument(app)
        Dim drawing As New Inventor.DrawingDocument(app)
        Dim plain As New Inventor.Document(app)
        For Each doc As Inventor.Document In {part, assembly, drawing, plain}
            Fill(doc.PropertySets)
        Next
        ' These wrappers get the application explicitly, which differs from the documents' Parent.
        ' So InventorApplication comes from that argument, not from the document.
        Dim given() As clsiProperties = {New clsiProperties(other, part), New clsiProperties(other, assembly), New clsiProperties(other, drawing), New clsiProperties(other, plain)}
        ' Without an application argument, the wrapper takes it from Document.Parent, which here
        ' is app.
        Dim fromParent() As clsiProperties = {New clsiProperties(part), New clsiProperties(assembly), New clsiProperties(drawing), New clsiProperties(plain)}
        For Each props As clsiProperties In given
            Assert.Same(other, props.InventorApplication)
            Assert.Equal(Of Object)("P-100", props.PartNumber)
        Next
        For Each props As clsiProperties In fromParent
            Assert.Same(app, props.InventorApplication)
            Assert.Equal(Of Object)("Bracket drawing", props.Title)
        Next
        ' Index 2 is the drawing wrapper, and it keeps the very document it was given.
        Assert.Same(drawing, fromParent(2).Document)

        ' None of these documents has the User Defined set, and construction fails without it. The
        ' constructor then throws a plain Exception whose message names the failing path in
        ' parentheses, with the original error kept as InnerException.
        Dim lackingPart As Inventor.PartDocument = NewPart(WithUserSet:=False)
        Dim lackingAssembly As New Inventor.AssemblyDocument(app)
        Fill(lackingAssembly.PropertySets, False)
        Dim lackingDrawing As New Inventor.DrawingDocument(app)
        Fill(lackingDrawing.PropertySets, False)
        ' Keys are the tags expected in each message. The same part is tagged NewPart when passed
        ' alone but InventorDocument when passed with the app as a Document, because overloads are
        ' picked by static type.
        Dim failures As New Dictionary(Of String, Func(Of Object)) From {
            {"(clsiProperties.NewPart)", Function() New clsiProperties(lackingPart)},
            {"(clsiProperties.NewAssembly)", Function() New clsiProperties(app, lackingAssembly)},
            {"(clsiProperties.NewDrawing)", Function() New clsiProperties(lackingDrawing)},
            {"(clsiProperties.InventorDocument)", Function() New clsiProperties(app, CType(lackingPart, Inventor.Document))}}
        For Each failure In failures
            ' Assert.Throws requires exactly Exception, not a subclass of it.
            Dim ex As Exception = Assert.Throws(Of Exception)(failure.Value)
            Assert.Contains(failure.Key, ex.Message)
            Assert.NotNull(ex.InnerException)
        Next
    End Sub

    <Fact>
    Public Sub WrapsAnOccurrence()
        Dim part As Inventor.PartDocument = NewPart()
        ' A normal occurrence resolves to its definition's Document, and the application comes
        ' from that document's Parent.
        Dim normal As New clsiProperties(New Inventor.ComponentOccurrence(New Inventor.ComponentDefinition(part)))
        Assert.Same(part, normal.Document)
        Assert.Same(part.Parent, normal.InventorApplication)
        Assert.Equal(Of Object)("P-100", normal.PartNumber)

        Dim definition As Inventor.VirtualComponentDefinition = NewVirtualDefinition()
        ' Id 5 is changed in the definition's own sets. The holding assembly's sets stay empty, so
        ' V-7 can only come from the definition.
        definition.PropertySets.Item(DESIGN_TRACKING).ItemByPropId(5).Value = "V-7"
        Dim virtualProps As New clsiProperties(New Inventor.ComponentOccurrence(definition), True)
        ' Document is Nothing for a virtual component, while the application is still taken from
        ' the assembly that holds the definition.
        Assert.Null(virtualProps.Document)
        Assert.Same(definition.Document.Parent, virtualProps.InventorApplication)
        Assert.Equal(Of Object)("V-7", virtualProps.PartNumber)
        ' With the write flag, the user property is written into the definition's own User Defined
        ' set.
        Assert.True(virtualProps.SetUserProperty("Color", "blue"))
        Assert.Equal(Of Object)("blue", definition.PropertySets.Item(USER_DEFINED).Item("Color").Value)

        ' A Nothing occurrence is reported as an Exception tagged Occurrence, with an
        ' ArgumentException inside.
        Dim ex As Exception = Assert.Throws(Of Exception)(Function() New clsiProperties(CType(Nothing, Inventor.ComponentOccurrence)))
        Assert.Contains("(clsiProperties.Occurrence)", ex.Message)
        Assert.IsType(Of ArgumentException)(ex.InnerException)
    End Sub

    <Fact>
    Public Sub WrapsAVirtualComponentDefinition()
        Dim definition As Inventor.VirtualComponentDefinition = NewVirtualDefinition()
        Dim props As New clsiProperties(definition, True)
        Assert.Null(props.Document)
        Assert.Same(definition.Document.Parent, props.InventorApplication)
        ' Description writes id 29 of the definition's Design Tracking set.
        props.Description = "Screw"
        Assert.Equal(Of Object)("Screw", definition.PropertySets.Item(DESIGN_TRACKING).ItemByPropId(29).Value)

        ' A Nothing definition gets its own tag, VirtualComponentDefinition, again with an
        ' ArgumentException inside.
        Dim ex As Exception = Assert.Throws(Of Exception)(Function() New clsiProperties(CType(Nothing, Inventor.VirtualComponentDefinition)))
        Assert.Contains("(clsiProperties.VirtualComponentDefinition)", ex.Message)
        Assert.IsType(Of ArgumentException)(ex.InnerException)
    End Sub

    <Fact>
    Public Sub TypedAccessorsReadAndWriteTheirIds()
        Dim doc As Inventor.PartDocument = NewPart()
        Dim props As New clsiProperties(doc, True)
        ' Titel, Firma and Bauteilnummer write the same ids that Title, Company and PartNumber
        ' read: 2 in Summary, 15 in Doc Summary and 5 in Design Tracking.
        props.Titel = "Plate"
        props.Firma = "Initech"
        props.Bauteilnummer = "P-200"
        Assert.Equal(Of Object)("Plate", doc.PropertySets.Item(SUMMARY).ItemByPropId(2).Value)
        Assert.Equal(Of Object)("Initech", doc.PropertySets.Item(DOC_SUMMARY).ItemByPropId(15).Value)
        Assert.Equal(Of Object)("P-200", doc.PropertySets.Item(DESIGN_TRACKING).ItemByPropId(5).Value)
        Assert.Equal(Of Object)("Plate", props.Title)
        Assert.Equal(Of Object)("Initech", props.Company)
        Assert.Equal(Of Object)("P-200", props.PartNumber)
        ' Kategorie reads id 2 of Doc Summary, and CreationTime reads the date Fill stored at id 4
        ' of Design Tracking.
        Assert.Equal(Of Object)("Sheet metal", props.Kategorie)
        Assert.Equal(Of Object)(#1/2/2020#, props.CreationTime)

        ' Without the write flag, setters do nothing and raise nothing. PartNumber stays P-200,
        ' and Vendor, whose id Fill never adds, does not throw.
        Dim readOnlyProps As New clsiProperties(doc)
        readOnlyProps.PartNumber = "P-300"
        readOnlyProps.Vendor = "ignored"
        Assert.Equal(Of Object)("P-200", readOnlyProps.PartNumber)

        ' Reading the missing Vendor id gives Nothing, but writing it with the flag throws.
        Assert.Null(props.Vendor)
        Assert.ThrowsAny(Of Exception)(Sub() props.Vendor = "Bolts Inc.")

        ' Every accessor reads back what it wrote, in a document that holds ids 1 to 60 in each set.
        Dim full As New Inventor.PartDocument(New Inventor.Application)
        ' Ids 1 to 60 in the three built-in sets let each Object-typed accessor below find its
        ' property. The User Defined set is left empty.
        For Each internalName As String In {SUMMARY, DOC_SUMMARY, DESIGN_TRACKING, USER_DEFINED}
            Dim propSet As Inventor.PropertySet = full.PropertySets.Add(internalName, internalName)
            If internalName <> USER_DEFINED Then
                For id As Integer = 1 To 60
                    ' Names join the set name and the id so that none collide, and every value
                    ' starts as Nothing.
                    propSet.Add(Nothing, internalName & id, id)
                Next
            End If
        Next
        Dim fullProps As New clsiProperties(full, True)
        ' Reflection picks every public Object-typed property, so a new accessor is covered
        ' automatically. Writing its own name and reading it back catches a getter and setter that
        ' use different ids.
        For Each accessor In GetType(clsiProperties).GetProperties().Where(Function(p) p.PropertyType Is GetType(Object))
            accessor.SetValue(fullProps, accessor.Name)
            Assert.Equal(Of Object)(accessor.Name, accessor.GetValue(fullProps))
        Next
    End Sub

    <Fact>
    Public Sub DesignStatusReadsAndWritesId40()
        Dim doc As Inventor.PartDocument = NewPart()
        ' The test holds the Property itself, so it can change and delete the stored value behind
        ' the wrapper.
        Dim status As Inventor.Property = doc.PropertySets.Item(DESIGN_TRACKING).ItemByPropId(40)
        Dim props As New clsiProperties(doc, True)
        ' Fill stores 3 at id 40, and that reads as kReleased.
        Assert.Equal(clsiProperties.DesignStatusEnum.kReleased, props.DesignStatus)
        props.DesignStatus = clsiProperties.DesignStatusEnum.kPending
        ' The setter stores a plain Integer, which is 2 for kPending.
        Assert.IsType(Of Integer)(status.Value)
        Assert.Equal(Of Object)(2, status.Value)
        ' A value that matches no named member still reads back as its number, 7.
        status.Value = 7
        Assert.Equal(7, CInt(props.DesignStatus))
        ' Once id 40 is deleted, the getter returns 0 instead of throwing.
        status.Delete()
        Assert.Equal(0, CInt(props.DesignStatus))
    End Sub

    <Fact>
    Public Sub BuiltInPropertiesByNameAndDisplayName()
        Dim doc As Inventor.PartDocument = NewPart()
        doc.PropertySets.Item(DESIGN_TRACKING).ItemByPropId(5).DisplayName = "Bauteilnummer"
        doc.PropertySets.Item(SUMMARY).Add("summary text", "Description", 7)
        Dim props As New clsiProperties(doc, True)
        ' Name lookup is exact and case-sensitive and ignores user properties. For Description it
        ' returns the Design Tracking value, not the one added to Summary.
        Assert.Equal(Of Object)("P-100", props.GetInventorPropertyByName("Part Number"))
        Assert.Equal(Of Object)("Bracket", props.GetInventorPropertyByName("Description"))
        Assert.Null(props.GetInventorPropertyByName("part number"))
        Assert.Null(props.GetInventorPropertyByName("Color"))

        ' SetInventorPropertyByName returns True only when it wrote. It returns False for a name
        ' found only among user properties, and False on a wrapper without the write flag.
        Assert.True(props.SetInventorPropertyByName("Part Number", "P-2"))
        Assert.Equal(Of Object)("P-2", props.PartNumber)
        Assert.False(props.SetInventorPropertyByName("Color", "blue"))
        Assert.Equal(Of Object)("red", props.GetUserProperty("Color"))
        Assert.False(New clsiProperties(doc).SetInventorPropertyByName("Part Number", "P-3"))
        Assert.Equal(Of Object)("P-2", props.PartNumber)

        ' Display-name matching is exact and case-sensitive and does not fall back to Name, so
        ' only Bauteilnummer matches.
        Assert.True(props.InventorPropertyExistsByDisplayName("Bauteilnummer"))
        Assert.False(props.InventorPropertyExistsByDisplayName("Part Number"))
        Assert.False(props.InventorPropertyExistsByDisplayName("bauteilnummer"))
        Assert.False(props.InventorPropertyExistsByDisplayName("Color"))
    End Sub

    <Fact>
    Public Sub GetPropertySearchesBuiltInFirstThenUser()
        Dim doc As Inventor.PartDocument = NewPart()
        doc.PropertySets.Item(SUMMARY).Add("summary text", "Description", 7)
        doc.PropertySets.Item(DESIGN_TRACKING).Add("built-in", "Hidden", 53)
        UserSet(doc).Add("user text", "Description")
        UserSet(doc).Add("user hidden", "Hidden")
        Dim props As New clsiProperties(doc)
        Dim prop As Inventor.Property = Nothing

        ' GetProperty ignores case and tries built-in sets before the user set, returning the kind
        ' it found. Description resolves to the Design Tracking value, although Summary and the
        ' user set each hold one too.
        Assert.Equal(clsiProperties.PropertyTypeEnum.InventorProp, props.GetProperty("DESCRIPTION", prop))
        Assert.Equal(Of Object)("Bracket", prop.Value)
        Assert.Equal(clsiProperties.PropertyTypeEnum.UserProp, props.GetProperty("COLOR", prop))
        Assert.Equal(Of Object)("red", prop.Value)
        ' The built-in search does not find Hidden at id 53 of Design Tracking, so the user entry
        ' is returned.
        Assert.Equal(clsiProperties.PropertyTypeEnum.UserProp, props.GetProperty("hidden", prop))
        Assert.Equal(Of Object)("user hidden", prop.Value)
        ' On no match, prop is reset to Nothing and the kind is None. A Nothing name throws
        ' NullReferenceException.
        Assert.Equal(clsiProperties.PropertyTypeEnum.None, props.GetProperty("Weight", prop))
        Assert.Null(prop)
        Assert.Throws(Of NullReferenceException)(Function() props.GetProperty(Nothing, prop))

        ' GetUserPropertyForced searches only the user set, ignoring case. It finds the user
        ' Description and finds nothing for Part Number.
        Assert.Equal(clsiProperties.PropertyTypeEnum.UserProp, props.GetUserPropertyForced("description", prop))
        Assert.Equal(Of Object)("user text", prop.Value)
        Assert.Equal(clsiProperties.PropertyTypeEnum.None, props.GetUserPropertyForced("Part Number", prop))
        Assert.Null(prop)
    End Sub

    <Fact>
    Public Sub GetUserPropertyInBothForms()
        Dim props As New clsiProperties(NewPart())
        Dim result As Object = "stale"
        ' Both forms ignore case and see only user properties. The ByRef form returns success and
        ' sets result to Nothing on a miss, overwriting "stale".
        Assert.Equal(Of Object)("red", props.GetUserProperty("COLOR"))
        Assert.Null(props.GetUserProperty("Weight"))
        Assert.Null(props.GetUserProperty("Part Number"))
        Assert.True(props.GetUserProperty("color", result))
        Assert.Equal(Of Object)("red", result)
        Assert.False(props.GetUserProperty("Weight", result))
        Assert.Null(result)
    End Sub

    <Fact>
    Public Sub SetUserPropertyUpdatesCreatesOrRefuses()
        Dim doc As Inventor.PartDocument = NewPart()
        ' Two extra entries are added: a second user entry named COLOR, and one at fixed id 54.
        Dim second As Inventor.Property = UserSet(doc).Add("dark", "COLOR")
        Dim legacy As Inventor.Property = UserSet(doc).Add("old", "Legacy", 54)
        Dim props As New clsiProperties(doc, True)
        Dim prop As Inventor.Property = Nothing

        ' Only the first case-insensitive match is written, which is the Color from Fill. The
        ' later COLOR keeps dark.
        Assert.True(props.SetUserProperty("color", "blue"))
        Assert.Equal(Of Object)("blue", UserSet(doc).Item("Color").Value)
        Assert.Equal(Of Object)("dark", second.Value)

        ' A missing name is created, but GetProperty misses it until RefreshPropertiesFromFile
        ' rebuilds the cached lists.
        Assert.True(props.SetUserProperty("Weight", 3))
        Assert.Equal(clsiProperties.PropertyTypeEnum.None, props.GetProperty("Weight", prop))
        props.RefreshPropertiesFromFile()
        Assert.Equal(clsiProperties.PropertyTypeEnum.UserProp, props.GetProperty("Weight", prop))
        Assert.Equal(Of Object)(3, prop.Value)

        ' The call returns True, yet the entry at id 54 keeps old. A new Legacy is added instead,
        ' taking the set from 4 entries (Color, COLOR, Legacy, Weight) to 5.
        Assert.True(props.SetUserProperty("Legacy", "new"))
        Assert.Equal(Of Object)("old", legacy.Value)
        Assert.Equal(5, UserSet(doc).Count)

        ' AcceptEmptyValue False refuses an empty string, while the default writes it.
        ' CreateIfNotExist False refuses a missing name. A call with no value creates the name
        ' holding Nothing, which makes 6 entries.
        Assert.False(props.SetUserProperty("Color", "", AcceptEmptyValue:=False))
        Assert.Equal(Of Object)("blue", props.GetUserProperty("Color"))
        Assert.True(props.SetUserProperty("Color", ""))
        Assert.Equal(Of Object)("", UserSet(doc).Item("Color").Value)
        Assert.False(props.SetUserProperty("Finish", "matt", CreateIfNotExist:=False))
        Assert.True(props.SetUserProperty("Finish"))
        Assert.Null(UserSet(doc).Item("Finish").Value)
        Assert.Equal(6, UserSet(doc).Count)

        ' Without the write flag, the call returns False and the value stays empty.
        Assert.False(New clsiProperties(doc).SetUserProperty("Color", "green"))
        Assert.Equal(Of Object)("", UserSet(doc).Item("Color").Value)
    End Sub

    <Fact>
    Public Sub DeleteUserPropertyRemovesItWhenWritable()
        Dim doc As Inventor.PartDocument = NewPart()
        UserSet(doc).Add("steel", "Finish")
        ' A wrapper without the write flag refuses to delete, so both entries remain.
        Assert.False(New clsiProperties(doc).DeleteUserProperty("Finish"))
        Assert.Equal(2, UserSet(doc).Count)

        Dim props As New clsiProperties(doc, True)
        ' The document loses Finish, but the cached AllUserProps still lists 2. A second delete
        ' still returns True while the set stays at 1.
        Assert.True(props.DeleteUserProperty("Finish"))
        Assert.Equal(1, UserSet(doc).Count)
        Assert.Equal(2, props.AllUserProps.Count)
        Assert.True(props.DeleteUserProperty("Finish"))
        Assert.Equal(1, UserSet(doc).Count)
    End Sub

    <Fact>
    Public Sub DeleteAllUserPropertiesKeepsSkips()
        Dim doc As Inventor.PartDocument = NewPart()
        UserSet(doc).Add("yes", "Keep")
        UserSet(doc).Add("no", "Mixed")
        ' Without the write flag, nothing is deleted.
        Call New clsiProperties(doc).DeleteAllUserProperties()
        Assert.Equal(3, UserSet(doc).Count)

        Dim props As New clsiProperties(doc, True)
        ' Names to keep match without regard to case, so "keep" keeps Keep. A call with no names
        ' then removes every user property.
        props.DeleteAllUserProperties({"keep", "Mixed"})
        Assert.Equal(2, UserSet(doc).Count)
        Assert.Equal(Of Object)("yes", UserSet(doc).Item("Keep").Value)
        Assert.Equal(Of Object)("no", UserSet(doc).Item("Mixed").Value)
        props.DeleteAllUserProperties()
        Assert.Equal(0, UserSet(doc).Count)
    End Sub

    <Fact>
    Public Sub CleanAllInventorPropertiesClearsByType()
        Dim doc As Inventor.PartDocument = NewPart()
        ' Revision Number holds an Integer here. Thumbnail and Document SubType are marked
        ' read-only, so any write to them throws.
        doc.PropertySets.Item(SUMMARY).Add(5, "Revision Number", 9)
        doc.PropertySets.Item(SUMMARY).Add(New Object, "Thumbnail", 17).IsReadOnly = True
        doc.PropertySets.Item(DESIGN_TRACKING).Add("{4D29B490-49B2-11D0-93C3-7E0706000000}", "Document SubType", 31).IsReadOnly = True
        ' Without the write flag, nothing is cleared.
        Call New clsiProperties(doc).CleanAllInventorProperties()
        Assert.Equal(Of Object)("Bracket drawing", doc.PropertySets.Item(SUMMARY).ItemByPropId(2).Value)

        Dim props As New clsiProperties(doc, True)
        ' Title, Revision Number (though it held 5) and Company become empty strings, and Cost
        ' becomes 0. Part Number, the date, Design Status, the kept Description and the user
        ' properties stay unchanged. The read-only entries raise no error.
        props.CleanAllInventorProperties({"Description"})
        Assert.Equal(Of Object)("", props.Title)
        Assert.Equal(Of Object)("", props.RevisionNumber)
        Assert.Equal(Of Object)("", props.Company)
        Assert.Equal(Of Object)("P-100", props.PartNumber)
        Assert.Equal(Of Object)("Bracket", props.Description)
        Assert.Equal(Of Object)(0, props.Cost)
        Assert.Equal(Of Object)(#1/2/2020#, props.CreationTime)
        Assert.Equal(clsiProperties.DesignStatusEnum.kReleased, props.DesignStatus)
        Assert.Equal(Of Object)("red", props.GetUserProperty("Color"))
        ' With no names to keep, Description is cleared as well.
        props.CleanAllInventorProperties()
        Assert.Equal(Of Object)("", props.Description)
    End Sub

    <Fact>
    Public Sub CollectsExpressionAndUserProperties()
        Dim doc As Inventor.PartDocument = NewPart()
        Dim title As Inventor.Property = doc.PropertySets.Item(SUMMARY).ItemByPropId(2)
        title.Expression = "=<Part Number>"
        doc.PropertySets.Item(DESIGN_TRACKING).ItemByPropId(29).Expression = "plain"
        doc.PropertySets.Item(DOC_SUMMARY).ItemByPropId(2).Expression = ""
        Dim formula As Inventor.Property = UserSet(doc).Add("10", "Length")
        formula.Expression = "=2*5"
        ' Expressions beginning with = are collected from built-in and user sets alike, but
        ' "plain" and empty ones are not.
        Dim props As New clsiProperties(doc)
        Assert.Equal({title, formula}, props.AllExpressionProps)
        ' AllUserProps lists the user set in its order, Fill's Color and then Length.
        Assert.Equal({UserSet(doc).Item(1), formula}, props.AllUserProps)
    End Sub

    <Fact>
    Public Sub RefreshSeesAddedAndDeletedProperties()
        Dim doc As Inventor.PartDocument = NewPart()
        Dim props As New clsiProperties(doc, True)
        ' AllUserProps returns a cached list that does not follow later changes to the set.
        Dim userProps As List(Of Inventor.Property) = props.AllUserProps
        UserSet(doc).Item("Color").Delete()
        Dim weight As Inventor.Property = UserSet(doc).Add(3, "Weight")
        Assert.Equal(Of Object)("Color", userProps.Single().Name)
        ' The refresh refills the same list object in place. The earlier reference now holds only
        ' Weight, and the new property can be written.
        props.RefreshPropertiesFromFile()
        Assert.Same(userProps, props.AllUserProps)
        Assert.Same(weight, userProps.Single())
        Assert.True(props.SetUserProperty("Weight", 4))

        Dim definition As Inventor.VirtualComponentDefinition = NewVirtualDefinition()
        Dim virtualProps As New clsiProperties(definition)
        definition.PropertySets.Item(USER_DEFINED).Add(3, "Weight")
        ' For a virtual definition, the refresh does not pick up the added Weight, and the list
        ' still holds only Color.
        virtualProps.RefreshPropertiesFromFile()
        Assert.Equal(Of Object)("Color", virtualProps.AllUserProps.Single().Name)
    End Sub
End Class
