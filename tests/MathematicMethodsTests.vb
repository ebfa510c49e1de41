''' <summary>
''' Checks that the point, vector and matrix types copy a Single array of the right shape into their
''' fields without showing a message box, and that a wrong shape shows exactly one box and leaves
''' every field zero. Each array constructor call runs through BoxesShown, which returns how many
''' boxes it closed. The value is assigned inside the lambda, then its fields are read and one is
''' set back to check the property round trip.
''' </summary>
Public Class MathematicMethodsTests

    ''' <summary>
    ''' Runs the action on this thread while a Windows Forms Timer closes every box that it opens.
    ''' Returns how many boxes were closed.
    ''' </summary>
    Private Shared Function BoxesShown(ByVal action As Action) As Integer
        ' The Tick lambda captures closed, and it is read after the Using block, so the returned
        ' count includes the forms closed on every tick.
        Dim closed As Integer = 0
        ' Tick is raised only while this thread pumps messages, as a modal box's own loop does, so
        ' an action that shows nothing gets no tick and 0 comes back.
        Using closer As New Timer()
            closer.Interval = 200
            AddHandler closer.Tick, Sub()
                                        ' ToList copies the open forms first, because closing a
                                        ' form removes it from Application.OpenForms while the
                                        ' loop is still walking it.
                                        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                            f.Close()
                                            closed += 1
                                        Next
                                    End Sub
            closer.Start()
            action()
        End Using
        Return closed
    End Function

    <Fact>
    Public Sub Point3DReadsArrayAsXYZ()
        Dim p As Point3D
        Assert.Equal(0, BoxesShown(Sub() p = New Point3D(New Single() {1.5F, -2, 3})))
        ' Elements keep the array's order: {1.5, -2, 3} gives X = 1.5, Y = -2 and Z = 3.
        Assert.Equal({1.5F, -2.0F, 3.0F}, {p.X, p.Y, p.Z})
        p.Z = 7
        Assert.Equal(7.0F, p.Z)
    End Sub

    <Fact>
    Public Sub Point2DReadsArrayAsXY()
        Dim p As Point2D
        Assert.Equal(0, BoxesShown(Sub() p = New Point2D(New Single() {4, 5})))
        Assert.Equal({4.0F, 5.0F}, {p.X, p.Y})
        p.Y = -1
        Assert.Equal(-1.0F, p.Y)
    End Sub

    <Fact>
    Public Sub Vector3DReadsArrayAsXYZ()
        Dim v As Vector3D
        Assert.Equal(0, BoxesShown(Sub() v = New Vector3D(New Single() {6, 7, 8})))
        Assert.Equal({6.0F, 7.0F, 8.0F}, {v.X, v.Y, v.Z})
        v.X = 0.25F
        Assert.Equal(0.25F, v.X)
    End Sub

    <Fact>
    Public Sub Vector2DReadsArrayAsXY()
        Dim v As Vector2D
        Assert.Equal(0, BoxesShown(Sub() v = New Vector2D(New Single() {9, 10})))
        Assert.Equal({9.0F, 10.0F}, {v.X, v.Y})
        v.X = 11
        Assert.Equal(11.0F, v.X)
    End Sub

    <Fact>
    Public Sub Matrix2x2ReadsArrayRowByRow()
        Dim a As Matrix2x2
        Assert.Equal(0, BoxesShown(Sub() a = New Matrix2x2(New Single(,) {{1, 2}, {3, 4}})))
        ' Element (i, j) of the array lands in m(i+1)(j+1): row 0 gives m11 = 1 and m12 = 2, row 1
        ' gives m21 = 3 and m22 = 4.
        Assert.Equal({1.0F, 2.0F, 3.0F, 4.0F}, {a.m11, a.m12, a.m21, a.m22})
        a.m21 = 5
        Assert.Equal(5.0F, a.m21)
    End Sub

    <Fact>
    Public Sub Matrix3x3ReadsArrayRowByRow()
        Dim a As Matrix3x3
        Assert.Equal(0, BoxesShown(Sub() a = New Matrix3x3(New Single(,) {{1, 2, 3}, {4, 5, 6}, {7, 8, 9}})))
        Assert.Equal({1.0F, 2.0F, 3.0F, 4.0F, 5.0F, 6.0F, 7.0F, 8.0F, 9.0F},
                     {a.m11, a.m12, a.m13, a.m21, a.m22, a.m23, a.m31, a.m32, a.m33})
        a.m23 = -6
        Assert.Equal(-6.0F, a.m23)
    End Sub

    <Fact>
    Public Sub Matrix4x4ReadsArrayRowByRow()
        Dim a As Matrix4x4
        Assert.Equal(0, BoxesShown(Sub() a = New Matrix4x4(New Single(,) {{1, 2, 3, 4}, {5, 6, 7, 8}, {9, 10, 11, 12}, {13, 14, 15, 16}})))
        Assert.Equal({1.0F, 2.0F, 3.0F, 4.0F, 5.0F, 6.0F, 7.0F, 8.0F, 9.0F, 10.0F, 11.0F, 12.0F, 13.0F, 14.0F, 15.0F, 16.0F},
                     {a.m11, a.m12, a.m13, a.m14, a.m21, a.m22, a.m23, a.m24,
                      a.m31, a.m32, a.m33, a.m34, a.m41, a.m42, a.m43, a.m44})
        a.m41 = 0
        Assert.Equal(0.0F, a.m41)
    End Sub

    <Fact>
    Public Sub WorkVectorIsHeldByValue()
        Dim methods As New MathematicMethods()
        methods.WorkVector = New Vector3D(1, 2, 3)
        ' WorkVector.X can stay 1 after the copy changes only if Vector3D is copied on assignment.
        Dim copy As Vector3D = methods.WorkVector
        copy.X = 10
        Assert.Equal(1.0F, methods.WorkVector.X)
    End Sub

    <Fact>
    Public Sub WrongSizeArrayShowsBoxAndLeavesZeros()
        ' Every field starts at 1, so the later zeros show that the failing array constructor
        ' replaced the whole value.
        Dim p3 As New Point3D(1, 1, 1), v3 As New Vector3D(1, 1, 1)
        Dim p2 As New Point2D(1, 1), v2 As New Vector2D(1, 1)
        Assert.Equal(1, BoxesShown(Sub() p3 = New Point3D(New Single() {1, 2})))
        Assert.Equal(1, BoxesShown(Sub() v3 = New Vector3D(New Single() {1, 2, 3, 4})))
        Assert.Equal(1, BoxesShown(Sub() p2 = New Point2D(New Single() {1, 2, 3})))
        ' An empty array counts as a wrong size, the same as a short or long one.
        Assert.Equal(1, BoxesShown(Sub() v2 = New Vector2D(New Single() {})))
        Assert.Equal({0.0F, 0.0F, 0.0F, 0.0F, 0.0F, 0.0F, 0.0F, 0.0F, 0.0F, 0.0F},
                     {p3.X, p3.Y, p3.Z, v3.X, v3.Y, v3.Z, p2.X, p2.Y, v2.X, v2.Y})
    End Sub

    <Fact>
    Public Sub MatrixWithOneWrongDimensionShowsBoxAndLeavesZeros()
        Dim a2 As New Matrix2x2(1, 1, 1, 1)
        Dim a3 As New Matrix3x3(1, 1, 1, 1, 1, 1, 1, 1, 1)
        Dim a4 As New Matrix4x4(1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1)
        ' New Single(1, 0) has upper bounds 1 and 0, so it is 2 by 1: the row count fits but the
        ' column count does not.
        Assert.Equal(1, BoxesShown(Sub() a2 = New Matrix2x2(New Single(1, 0) {})))
        Assert.Equal(1, BoxesShown(Sub() a3 = New Matrix3x3(New Single(,) {{1, 2, 3, 4}, {5, 6, 7, 8}, {9, 10, 11, 12}})))
        ' New Single(3, 2) is 4 by 3, so only the column count is wrong.
        Assert.Equal(1, BoxesShown(Sub() a4 = New Matrix4x4(New Single(3, 2) {})))
        ' Comparing with a default matrix checks every element for zero at once.
        Assert.Equal(New Matrix2x2(), a2)
        Assert.Equal(New Matrix3x3(), a3)
        Assert.Equal(New Matrix4x4(), a4)
    End Sub

End Class
