Module Program

    ''' <summary>
    ''' Reads the command line as one Single array, keeps the Vector3D built from it in WorkVector
    ''' and prints X, Y and Z. Other than three numbers shows the library's box, then 0, 0, 0.
    ''' </summary>
    Sub Main(ByVal args() As String)
        Dim values() As Single = args.Select(Function(a) Single.Parse(a, CultureInfo.InvariantCulture)).ToArray()
        Dim methods As New MathematicMethods()
        methods.WorkVector = New MathematicMethods.Vector3D(values)
        Console.WriteLine("{0}, {1}, {2}", methods.WorkVector.X, methods.WorkVector.Y, methods.WorkVector.Z)
    End Sub

End Module
