' Defines value types for 2D and 3D points and vectors and for 2x2, 3x3 and 4x4 matrices of Single
' values, nested in one class that also holds two Double constants and a single working vector.
' Each structure can be built from separate components or from a zero-based array. The array
' constructors check the upper bound first: on a mismatch they show a modal message box and
' return, so the instance keeps its zero defaults. No arithmetic is defined here; the types only
' carry and expose their components through read/write properties.
Option Explicit On
Imports System.Windows.Forms

''' <summary>
''' Container class; the nested structures are reached as MathematicMethods.Point3D,
''' MathematicMethods.Matrix4x4 and so on, and need no instance of the class.
''' </summary>
Public Class MathematicMethods

    ''' <summary>
    ''' Per-instance field of a value type, so it starts as (0, 0, 0), and assigning it to another
    ''' variable copies all three components rather than sharing them.
    ''' </summary>
    Public WorkVector As Vector3D
    ''' <summary>
    ''' Const members are implicitly Shared in VB, so this is read as MathematicMethods.Epsilon
    ''' without an instance; it is a Double while the structures store Single components.
    ''' </summary>
    Public Const Epsilon As Double = 0.00000001
    ''' <summary>
    ''' Also implicitly Shared and Double; its value is 500 times Epsilon.
    ''' </summary>
    Public Const Tolerance As Double = 0.000005


#Region "3D Vector"

    ''' <summary>
    ''' Value type with three Single components; the parameterless form, always available for
    ''' structures, yields (0, 0, 0).
    ''' </summary>
    Public Structure Point3D '3D Vector

        Private xValue As Single
        Private yValue As Single
        Private zValue As Single



        Public Sub New(ByVal X As Single, ByVal Y As Single, ByVal Z As Single)
            xValue = X
            yValue = Y
            zValue = Z
        End Sub
        ''' <summary>
        ''' Expects exactly three elements, P(0) to P(2); UBound of a Nothing array raises an
        ''' exception before the check can show its message.
        ''' </summary>
        Public Sub New(ByVal P() As Single)

            ' For an array of length 3 UBound returns 2; a length of 4 gives 3 and an empty array
            ' gives -1, and both take the message-box path.
            If Not UBound(P) = 2 Then
                MsgBox("The array must agree the P(2) dimensions!")
                Exit Sub
            End If
            ' Reached only after the bound check, so indexes 0 to 2 are known to exist; element
            ' order maps straight to X, Y, Z.
            xValue = P(0)
            yValue = P(1)
            zValue = P(2)
        End Sub


        ''' <summary>
        ''' Because Point3D is a structure, setting X on a copy, such as an element read from a
        ''' List, changes only that copy and not the stored value.
        ''' </summary>
        Public Property X() As Single
            Get
                Return xValue
            End Get
            Set(ByVal value As Single)
                xValue = value
            End Set
        End Property

        Public Property Y() As Single
            Get
                Return yValue
            End Get
            Set(ByVal value As Single)
                yValue = value
            End Set
        End Property

        Public Property Z() As Single
            Get
                Return zValue
            End Get
            Set(ByVal value As Single)
                zValue = value
            End Set
        End Property

    End Structure

    ''' <summary>
    ''' Two-component counterpart of Point3D, with the same array-validation behaviour and zero
    ''' defaults.
    ''' </summary>
    Public Structure Point2D '2D Vector
        Private xValue As Single
        Private yValue As Single

        Public Sub New(ByVal X As Single, ByVal Y As Single)
            xValue = X
            yValue = Y
        End Sub
        ''' <summary>
        ''' Expects exactly two elements, P(0) and P(1); any other length shows the message and
        ''' leaves both components at zero.
        ''' </summary>
        Public Sub New(ByVal P() As Single)

            ' A length-2 array has upper bound 1, so only that length passes; the message text
            ' refers to P(1) for that reason.
            If Not UBound(P) = 1 Then
                MsgBox("The array must agree the P(1) dimensions!")
                Exit Sub
            End If
            xValue = P(0)
            yValue = P(1)
        End Sub
        Public Property X() As Single
            Get
                Return xValue
            End Get
            Set(ByVal value As Single)
                xValue = value
            End Set
        End Property

        Public Property Y() As Single
            Get
                Return yValue
            End Get
            Set(ByVal value As Single)
                yValue = value
            End Set
        End Property
    End Structure

    ''' <summary>
    ''' Same layout as Point3D but a separate type, so a Point3D cannot be assigned to a Vector3D
    ''' without copying X, Y and Z one by one.
    ''' </summary>
    Public Structure Vector3D '3D Vector

        Private xValue As Single
        Private yValue As Single
        Private zValue As Single

        Public Sub New(ByVal X As Single, ByVal Y As Single, ByVal Z As Single)
            xValue = X
            yValue = Y
            zValue = Z
        End Sub
        ''' <summary>
        ''' Same validation as the Point3D array constructor: a length other than three shows a
        ''' message box and returns with all components still zero.
        ''' </summary>
        Public Sub New(ByVal V() As Single)

            If Not UBound(V) = 2 Then
                MsgBox("The array must agree the P(2) dimensions!")
                Exit Sub
            End If
            xValue = V(0)
            yValue = V(1)
            zValue = V(2)
        End Sub


        Public Property X() As Single
            Get
                Return xValue
            End Get
            Set(ByVal value As Single)
                xValue = value
            End Set
        End Property

        Public Property Y() As Single
            Get
                Return yValue
            End Get
            Set(ByVal value As Single)
                yValue = value
            End Set
        End Property

        Public Property Z() As Single
            Get
                Return zValue
            End Get
            Set(ByVal value As Single)
                zValue = value
            End Set
        End Property


    End Structure

    ''' <summary>
    ''' Two-component vector type matching Point2D in layout and behaviour but not interchangeable
    ''' with it.
    ''' </summary>
    Public Structure Vector2D '2D Vector

        Private xValue As Single
        Private yValue As Single

        Public Sub New(ByVal X As Single, ByVal Y As Single)
            xValue = X
            yValue = Y
        End Sub
        ''' <summary>
        ''' On a wrong-sized array the message box appears and the constructor returns, so the
        ''' vector stays (0, 0).
        ''' </summary>
        Public Sub New(ByVal V() As Single)

            If Not UBound(V) = 1 Then
                MsgBox("The array must agree the P(1) dimensions!")
                Exit Sub
            End If
            xValue = V(0)
            yValue = V(1)
        End Sub
        Public Property X() As Single
            Get
                Return xValue
            End Get
            Set(ByVal value As Single)
                xValue = value
            End Set
        End Property

        Public Property Y() As Single
            Get
                Return yValue
            End Get
            Set(ByVal value As Single)
                yValue = value
            End Set
        End Property
    End Structure

#End Region


#Region "The Matrix Structures2x2,3x3,4x4"

    ''' <summary>
    ''' Stores a 2x2 matrix as four named Single fields; in each name the first digit is the row and
    ''' the second the column, both counted from 1.
    ''' </summary>
    Public Structure Matrix2x2

        Private m11Value As Single
        Private m12Value As Single
        Private m21Value As Single
        Private m22Value As Single

        ''' <summary>
        ''' Arguments come row by row: m11, m12 form the first row and m21, m22 the second.
        ''' </summary>
        Public Sub New(ByVal m11 As Single, ByVal m12 As Single, ByVal m21 As Single, ByVal m22 As Single)
            m11Value = m11
            m12Value = m12
            m21Value = m21
            m22Value = m22

        End Sub
        ''' <summary>
        ''' No access modifier is given, and procedures in a structure default to Public, so this
        ''' constructor is as visible as the one above it.
        ''' </summary>
        Sub New(ByVal m(,) As Single)
            ' Or evaluates both tests, and either failing rejects the array; a 2x3 array has
            ' UBound(m, 2) = 2 and is refused.
            If Not UBound(m, 1) = 1 Or Not UBound(m, 2) = 1 Then
                MsgBox("Error: Matrix dimensions must agree 2x2", vbCritical)
                Exit Sub
            End If
            ' Array indexes are zero-based while the names start at 1, so m(r, c) goes to field
            ' m(r+1)(c+1); for example m(1, 0) becomes m21.
            m11Value = m(0, 0)
            m12Value = m(0, 1)
            m21Value = m(1, 0)
            m22Value = m(1, 1)

        End Sub


        ''' <summary>
        ''' Each property reads or writes one field directly, with no validation and no change to
        ''' the other entries.
        ''' </summary>
        Public Property m11() As Single
            Get
                Return m11Value
            End Get
            Set(ByVal value As Single)
                m11Value = value
            End Set
        End Property
        Public Property m12() As Single
            Get
                Return m12Value
            End Get
            Set(ByVal value As Single)
                m12Value = value
            End Set
        End Property
        Public Property m21() As Single
            Get
                Return m21Value
            End Get
            Set(ByVal value As Single)
                m21Value = value
            End Set
        End Property
        Public Property m22() As Single
            Get
                Return m22Value
            End Get
            Set(ByVal value As Single)
                m22Value = value
            End Set
        End Property

    End Structure


    ''' <summary>
    ''' 3x3 matrix stored as nine row-major named fields; a default instance has every entry zero,
    ''' not the identity.
    ''' </summary>
    Public Structure Matrix3x3   'Matrix  3x3

        Private m11Value As Single
        Private m12Value As Single
        Private m13Value As Single
        Private m21Value As Single
        Private m22Value As Single
        Private m23Value As Single
        Private m31Value As Single
        Private m32Value As Single
        Private m33Value As Single


        ''' <summary>
        ''' Nine arguments in row order: the first three fill row 1, the next three row 2 and the
        ''' last three row 3.
        ''' </summary>
        Public Sub New(ByVal m11 As Single, ByVal m12 As Single, ByVal m13 As Single, _
                       ByVal m21 As Single, ByVal m22 As Single, ByVal m23 As Single, _
                       ByVal m31 As Single, ByVal m32 As Single, ByVal m33 As Single)

            m11Value = m11
            m12Value = m12
            m13Value = m13
            m21Value = m21
            m22Value = m22
            m23Value = m23
            m31Value = m31
            m32Value = m32
            m33Value = m33
        End Sub

        ''' <summary>
        ''' Copies a zero-based 3x3 array into the named fields; only a rank-2 array can be passed,
        ''' since the parameter is typed m(,).
        ''' </summary>
        Public Sub New(ByVal m(,) As Single)

            ' Both upper bounds must be 2; a 3x4 array has UBound(m, 2) = 3, fails, shows a
            ' critical-style message and leaves all nine entries zero.
            If Not UBound(m, 1) = 2 Or Not UBound(m, 2) = 2 Then
                MsgBox("Error: Matrix dimensions must agree 3x3", vbCritical)
                Exit Sub
            End If

            ' Row r and column c of the array (0 to 2) go to field m(r+1)(c+1); for example m(2,
            ' 1) becomes m32.
            m11Value = m(0, 0)
            m12Value = m(0, 1)
            m13Value = m(0, 2)
            m21Value = m(1, 0)
            m22Value = m(1, 1)
            m23Value = m(1, 2)
            m31Value = m(2, 0)
            m32Value = m(2, 1)
            m33Value = m(2, 2)

        End Sub

        Public Property m11() As Single
            Get
                Return m11Value
            End Get
            Set(ByVal value As Single)
                m11Value = value
            End Set
        End Property
        Public Property m12() As Single
            Get
                Return m12Value
            End Get
            Set(ByVal value As Single)
                m12Value = value
            End Set
        End Property
        Public Property m13() As Single
            Get
                Return m13Value
            End Get
            Set(ByVal value As Single)
                m13Value = value
            End Set
        End Property
        Public Property m21() As Single
            Get
                Return m21Value
            End Get
            Set(ByVal value As Single)
                m21Value = value
            End Set
        End Property
        Public Property m22() As Single
            Get
                Return m22Value
            End Get
            Set(ByVal value As Single)
                m22Value = value
            End Set
        End Property
        Public Property m23() As Single
            Get
                Return m23Value
            End Get
            Set(ByVal value As Single)
                m23Value = value
            End Set
        End Property
        Public Property m31() As Single
            Get
                Return m31Value
            End Get
            Set(ByVal value As Single)
                m31Value = value
            End Set
        End Property
        Public Property m32() As Single
            Get
                Return m32Value
            End Get
            Set(ByVal value As Single)
                m32Value = value
            End Set
        End Property
        Public Property m33() As Single
            Get
                Return m33Value
            End Get
            Set(ByVal value As Single)
                m33Value = value
            End Set
        End Property

    End Structure


    ''' <summary>
    ''' 4x4 matrix held as sixteen named Single fields in row-major order; the blank lines between
    ''' groups separate the rows.
    ''' </summary>
    Public Structure Matrix4x4 'Matrix 4x4

        Private m11Value As Single
        Private m12Value As Single
        Private m13Value As Single
        Private m14Value As Single

        Private m21Value As Single
        Private m22Value As Single
        Private m23Value As Single
        Private m24Value As Single

        Private m31Value As Single
        Private m32Value As Single
        Private m33Value As Single
        Private m34Value As Single

        Private m41Value As Single
        Private m42Value As Single
        Private m43Value As Single
        Private m44Value As Single


        ''' <summary>
        ''' Sixteen arguments read row by row: m11 to m14, then m21 to m24, m31 to m34 and m41 to
        ''' m44.
        ''' </summary>
        Public Sub New(ByVal m11 As Single, ByVal m12 As Single, ByVal m13 As Single, ByVal m14 As Single, _
                        ByVal m21 As Single, ByVal m22 As Single, ByVal m23 As Single, ByVal m24 As Single, _
                        ByVal m31 As Single, ByVal m32 As Single, ByVal m33 As Single, ByVal m34 As Single, _
                        ByVal m41 As Single, ByVal m42 As Single, ByVal m43 As Single, ByVal m44 As Single)


            m11Value = m11
            m12Value = m12
            m13Value = m13
            m14Value = m14

            m21Value = m21
            m22Value = m22
            m23Value = m23
            m24Value = m24

            m31Value = m31
            m32Value = m32
            m33Value = m33
            m34Value = m34

            m41Value = m41
            m42Value = m42
            m43Value = m43
            m44Value = m44

        End Sub

        ''' <summary>
        ''' Array form of the 4x4 constructor; on success every one of the sixteen entries is
        ''' overwritten from the array.
        ''' </summary>
        Public Sub New(ByVal m(,) As Single)
            ' Only an array declared with upper bounds (3, 3) passes; on a mismatch the message
            ' box shows and all sixteen fields stay zero.
            If Not UBound(m, 1) = 3 Or Not UBound(m, 2) = 3 Then
                MsgBox("Error: Matrix dimensions must agree 4x4", vbCritical)
                Exit Sub
            End If
            ' First array row, index 0, fills the m1x fields; each later row shifts the first
            ' digit by one.
            m11Value = m(0, 0)
            m12Value = m(0, 1)
            m13Value = m(0, 2)
            m14Value = m(0, 3)

            m21Value = m(1, 0)
            m22Value = m(1, 1)
            m23Value = m(1, 2)
            m24Value = m(1, 3)

            m31Value = m(2, 0)
            m32Value = m(2, 1)
            m33Value = m(2, 2)
            m34Value = m(2, 3)

            ' Last array row, index 3, fills m41 to m44; for example m(3, 2) becomes m43.
            m41Value = m(3, 0)
            m42Value = m(3, 1)
            m43Value = m(3, 2)
            m44Value = m(3, 3)
        End Sub

        Public Property m11() As Single
            Get
                Return m11Value
            End Get
            Set(ByVal value As Single)
                m11Value = value
            End Set
        End Property
        Public Property m12() As Single
            Get
                Return m12Value
            End Get
            Set(ByVal value As Single)
                m12Value = value
            End Set
        End Property
        Public Property m13() As Single
            Get
                Return m13Value
            End Get
            Set(ByVal value As Single)
                m13Value = value
            End Set
        End Property
        Public Property m14() As Single
            Get
                Return m14Value
            End Get
            Set(ByVal value As Single)
                m14Value = value
            End Set
        End Property

        Public Property m21() As Single
            Get
                Return m21Value
            End Get
            Set(ByVal value As Single)
                m21Value = value
            End Set
        End Property
        Public Property m22() As Single
            Get
                Return m22Value
            End Get
            Set(ByVal value As Single)
                m22Value = value
            End Set
        End Property
        Public Property m23() As Single
            Get
                Return m23Value
            End Get
            Set(ByVal value As Single)
                m23Value = value
            End Set
        End Property
        Public Property m24() As Single
            Get
                Return m24Value
            End Get
            Set(ByVal value As Single)
                m24Value = value
            End Set
        End Property

        Public Property m31() As Single
            Get
                Return m31Value
            End Get
            Set(ByVal value As Single)
                m31Value = value
            End Set
        End Property
        Public Property m32() As Single
            Get
                Return m32Value
            End Get
            Set(ByVal value As Single)
                m32Value = value
            End Set
        End Property
        Public Property m33() As Single
            Get
                Return m33Value
            End Get
            Set(ByVal value As Single)
                m33Value = value
            End Set
        End Property
        Public Property m34() As Single
            Get
                Return m34Value
            End Get
            Set(ByVal value As Single)
                m34Value = value
            End Set
        End Property


        Public Property m41() As Single
            Get
                Return m41Value
            End Get
            Set(ByVal value As Single)
                m41Value = value
            End Set
        End Property
        Public Property m42() As Single
            Get
                Return m42Value
            End Get
            Set(ByVal value As Single)
                m42Value = value
            End Set
        End Property
        Public Property m43() As Single
            Get
                Return m43Value
            End Get
            Set(ByVal value As Single)
                m43Value = value
            End Set
        End Property
        ''' <summary>
        ''' As with the other matrix properties, setting m44 on a copy of the structure, such as one
        ''' returned by a property, changes only that copy.
        ''' </summary>
        Public Property m44() As Single
            Get
                Return m44Value
            End Get
            Set(ByVal value As Single)
                m44Value = value
            End Set
        End Property

    End Structure


#End Region


End Class
