''' <summary>
''' Fills documents in the Inventor stand-in the way the host would hand them over.
''' </summary>
Friend Module Fixture
    Public Const USER_DEFINED As String = "{D5CDD505-2E9C-101B-9397-08002B2CF9AE}"
    Public Const SUMMARY As String = "{F29F85E0-4FF9-1068-AB91-08002B27B3D9}"
    Public Const DOC_SUMMARY As String = "{D5CDD502-2E9C-101B-9397-08002B2CF9AE}"
    Public Const DESIGN_TRACKING As String = "{32853F0F-3444-11D1-9E93-0060B03C1CA6}"

    ''' <summary>
    ''' Adds the four sets with a few properties; WithUserSet False leaves the User Defined set out.
    ''' </summary>
    Public Sub Fill(ByVal Sets As Inventor.PropertySets, Optional ByVal WithUserSet As Boolean = True)
        Dim summaryInfo As Inventor.PropertySet = Sets.Add("Summary Information", SUMMARY)
        summaryInfo.Add("Bracket drawing", "Title", 2)
        summaryInfo.Add("Alice", "Author", 4)
        Dim docSummaryInfo As Inventor.PropertySet = Sets.Add("Document Summary Information", DOC_SUMMARY)
        docSummaryInfo.Add("Sheet metal", "Category", 2)
        docSummaryInfo.Add("ACME", "Company", 15)
        Dim designTracking As Inventor.PropertySet = Sets.Add("Design Tracking Properties", DESIGN_TRACKING)
        designTracking.Add(#1/2/2020#, "Creation Time", 4)
        designTracking.Add("P-100", "Part Number", 5)
        designTracking.Add("Bracket", "Description", 29)
        designTracking.Add(12.5D, "Cost", 36)
        designTracking.Add(3, "Design Status", 40)
        If WithUserSet Then
            Sets.Add("Inventor User Defined Properties", USER_DEFINED).Add("red", "Color")
        End If
    End Sub

    Public Function NewPart(Optional ByVal WithUserSet As Boolean = True) As Inventor.PartDocument
        Dim doc As New Inventor.PartDocument(New Inventor.Application)
        Fill(doc.PropertySets, WithUserSet)
        Return doc
    End Function

    ''' <summary>
    ''' A virtual component with filled sets, held by an assembly of its own.
    ''' </summary>
    Public Function NewVirtualDefinition() As Inventor.VirtualComponentDefinition
        Dim definition As New Inventor.VirtualComponentDefinition(New Inventor.AssemblyDocument(New Inventor.Application))
        Fill(definition.PropertySets)
        Return definition
    End Function
End Module
