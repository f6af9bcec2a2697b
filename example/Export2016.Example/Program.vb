''' <summary>
''' Does the host's part in the Inventor stand-in, then reads and writes through clsiProperties.
''' </summary>
Module Program
    Sub Main()
        Dim app As New Inventor.Application
        Dim part As New Inventor.PartDocument(app)
        Dim summaryInfo As Inventor.PropertySet = part.PropertySets.Add("Summary Information", "{F29F85E0-4FF9-1068-AB91-08002B27B3D9}")
        summaryInfo.Add("Bracket", "Title", 2)
        summaryInfo.Add("Alice", "Author", 4)
        part.PropertySets.Add("Document Summary Information", "{D5CDD502-2E9C-101B-9397-08002B2CF9AE}").Add("ACME", "Company", 15)
        Dim designTracking As Inventor.PropertySet = part.PropertySets.Add("Design Tracking Properties", "{32853F0F-3444-11D1-9E93-0060B03C1CA6}")
        designTracking.Add("P-100", "Part Number", 5)
        designTracking.Add("Steel bracket", "Description", 29)
        part.PropertySets.Add("Inventor User Defined Properties", "{D5CDD505-2E9C-101B-9397-08002B2CF9AE}")

        ' True lets this wrapper write. The tests show that a wrapper made without it refuses the
        ' Description and SetUserProperty calls below.
        Dim props As New clsiProperties(app, part, True)
        Console.WriteLine("Part Number: " & props.PartNumber)
        props.Description = "Bent steel bracket"
        props.SetUserProperty("Finish", "Powder coated")
        ' GetProperty sees a user property made by SetUserProperty only after this refresh. It
        ' also matches names without regard to case, so "finish" finds Finish.
        props.RefreshPropertiesFromFile()

        Console.WriteLine("Description: " & props.Description)
        Console.WriteLine("Company: " & props.Company)
        Dim finish As Inventor.Property = Nothing
        If props.GetProperty("finish", finish) = clsiProperties.PropertyTypeEnum.UserProp Then
            Console.WriteLine("Finish (user property): " & finish.Value)
        End If
        Console.WriteLine("User properties: " & props.AllUserProps.Count)
    End Sub
End Module
