Module Program
    ''' <summary>
    ''' Loads the points named by the first argument (one "Easting,Northing" a line) into
    ''' classGlobal and opens the export dialog on them.
    ''' </summary>
    Sub Main(ByVal args() As String)
        If args.Length > 0 Then
            For Each line As String In IO.File.ReadAllLines(args(0))
                Dim point() As String = line.Split(","c)
                classGlobal.data(classGlobal.numpoints, 0) = Val(point(0))
                classGlobal.data(classGlobal.numpoints, 1) = Val(point(1))
                classGlobal.numpoints += 1
            Next
        End If
        Application.Run(New exportdxf)
    End Sub
End Module
