' Stand-in for one member of Visual Basic's run-time library, FileSystem.Dir, compiled into the
' program. On Windows, Dir lists a folder in name order, and the program relies on that (a month's
' last dream is its latest); Mono's Dir lists in the file system's own order. This Dir takes the
' same listing from the run-time library and hands it out in name order, one name a call.
Module DirInNameOrder
    Private ReadOnly Listing As New Queue(Of String)

    Public Function Dir(ByVal PathName As String, Optional ByVal Attributes As FileAttribute = FileAttribute.Normal) As String
        Dim Names As New List(Of String)
        Dim Name As String = FileSystem.Dir(PathName, Attributes)
        Do While Name <> ""
            Names.Add(Name)
            Name = FileSystem.Dir()
        Loop
        Names.Sort(StringComparer.OrdinalIgnoreCase)
        Listing.Clear()
        Names.ForEach(AddressOf Listing.Enqueue)
        Return Dir()
    End Function

    ''' <summary>The next name of the last listing, or "" after its last.</summary>
    Public Function Dir() As String
        If Listing.Count = 0 Then Return ""
        Return Listing.Dequeue()
    End Function
End Module
