' Stand-in for the netDxf library, which the package registry here does not serve. It holds only
' the members that Form2.ExportDXF calls; DxfDocument.Save writes a real ASCII DXF (R12) with the
' blocks, their lines and texts, and the document's entities.
Namespace netDxf

    Public Structure Vector2
        Public Sub New(x As Double, y As Double)
            Me.X = x
            Me.Y = y
        End Sub
        Public Property X As Double
        Public Property Y As Double
    End Structure

    Public Structure Vector3
        Public Sub New(x As Double, y As Double, z As Double)
            Me.X = x
            Me.Y = y
            Me.Z = z
        End Sub
        Public Property X As Double
        Public Property Y As Double
        Public Property Z As Double
    End Structure

    Public Class Matrix3
        Private ReadOnly m(,) As Double

        Private Sub New(values(,) As Double)
            m = values
        End Sub

        Public Shared ReadOnly Property Identity As Matrix3
            Get
                Return New Matrix3(New Double(,) {{1, 0, 0}, {0, 1, 0}, {0, 0, 1}})
            End Get
        End Property

        ''' <summary>Rotates or scales a point in the XY plane, then moves it by the translation.</summary>
        Friend Function Apply(p As Vector2, translation As Vector3) As Vector2
            ' Only the upper-left 2×2 of the matrix and the X and Y of the translation are used,
            ' so anything out of the XY plane is dropped; netDxf transforms an entity's points in
            ' three dimensions.
            Return New Vector2(m(0, 0) * p.X + m(0, 1) * p.Y + translation.X, m(1, 0) * p.X + m(1, 1) * p.Y + translation.Y)
        End Function
    End Class

    Public Class EntityCollection
        Inherits List(Of Entities.EntityObject)

        ''' <summary>A copy, so the collection may change while it is walked.</summary>
        Public ReadOnly Property All As IEnumerable(Of Entities.EntityObject)
            Get
                Return ToArray()
            End Get
        End Property
    End Class

    Public Class DxfDocument
        Public ReadOnly Property Entities As New EntityCollection
        Public ReadOnly Property Blocks As New List(Of Blocks.Block)

        ''' <summary>
        ''' Save returns nothing here; netDxf's Save returns a Boolean that tells whether the file
        ''' was written.
        ''' </summary>
        Public Sub Save(file As String)
            Using w As New StreamWriter(file, False)
                ' The version is fixed at AC1009 and no TABLES section is written; netDxf saves in
                ' the version set on the document, which is DXF 2000 or later, and cannot write
                ' R12.
                Group(w, 0, "SECTION", 2, "HEADER", 9, "$ACADVER", 1, "AC1009", 0, "ENDSEC")
                Group(w, 0, "SECTION", 2, "BLOCKS")
                For Each b In Blocks
                    Group(w, 0, "BLOCK", 8, "0", 2, b.Name, 70, 0, 10, 0, 20, 0, 30, 0, 3, b.Name)
                    For Each ent In b.Entities
                        ent.Write(w)
                    Next
                    Group(w, 0, "ENDBLK", 8, "0")
                Next
                Group(w, 0, "ENDSEC", 0, "SECTION", 2, "ENTITIES")
                For Each ent In Entities
                    ent.Write(w)
                Next
                Group(w, 0, "ENDSEC", 0, "EOF")
            End Using
        End Sub

        ''' <summary>Writes code and value pairs, one line each, numbers in invariant culture.</summary>
        Friend Shared Sub Group(w As TextWriter, ParamArray pairs() As Object)
            For i = 0 To pairs.Length - 1 Step 2
                w.WriteLine(pairs(i))
                w.WriteLine(Convert.ToString(pairs(i + 1), CultureInfo.InvariantCulture))
            Next
        End Sub
    End Class

End Namespace

Namespace netDxf.Entities

    Public Enum TextAlignment
        MiddleLeft
    End Enum

    Public MustInherit Class EntityObject
        Implements ICloneable

        Public Function Clone() As Object Implements ICloneable.Clone
            Return MemberwiseClone()
        End Function

        Public MustOverride Sub TransformBy(transformation As Matrix3, translation As Vector3)

        Friend MustOverride Sub Write(w As TextWriter)
    End Class

    Public Class Line
        Inherits EntityObject
        Private startPoint, endPoint As Vector2

        Public Sub New(startPoint As Vector2, endPoint As Vector2)
            Me.startPoint = startPoint
            Me.endPoint = endPoint
        End Sub

        Public Overrides Sub TransformBy(transformation As Matrix3, translation As Vector3)
            startPoint = transformation.Apply(startPoint, translation)
            endPoint = transformation.Apply(endPoint, translation)
        End Sub

        Friend Overrides Sub Write(w As TextWriter)
            DxfDocument.Group(w, 0, "LINE", 8, "0", 10, startPoint.X, 20, startPoint.Y, 30, 0, 11, endPoint.X, 21, endPoint.Y, 31, 0)
        End Sub
    End Class

    Public Class Text
        Inherits EntityObject
        Private ReadOnly value As String
        Private position As Vector2
        Private ReadOnly height As Double

        Public Sub New(text As String, position As Vector2, height As Double)
            value = text
            Me.position = position
            Me.height = height
        End Sub

        Public Property Alignment As TextAlignment

        Public Overrides Sub TransformBy(transformation As Matrix3, translation As Vector3)
            position = transformation.Apply(position, translation)
        End Sub

        ''' <summary>MiddleLeft is horizontal justification 0 (72) and vertical 2 (73) at the second point.</summary>
        Friend Overrides Sub Write(w As TextWriter)
            DxfDocument.Group(w, 0, "TEXT", 8, "0", 10, position.X, 20, position.Y, 30, 0, 40, height, 1, value,
                              72, 0, 11, position.X, 21, position.Y, 31, 0, 73, 2)
        End Sub
    End Class

    Public Class Insert
        Inherits EntityObject
        Private ReadOnly block As Blocks.Block
        Private position As Vector3

        Public Sub New(block As Blocks.Block, position As Vector3)
            Me.block = block
            Me.position = position
        End Sub

        Public Overrides Sub TransformBy(transformation As Matrix3, translation As Vector3)
            Dim p = transformation.Apply(New Vector2(position.X, position.Y), translation)
            position = New Vector3(p.X, p.Y, position.Z + translation.Z)
        End Sub

        Friend Overrides Sub Write(w As TextWriter)
            DxfDocument.Group(w, 0, "INSERT", 8, "0", 2, block.Name, 10, position.X, 20, position.Y, 30, position.Z)
        End Sub
    End Class

End Namespace

Namespace netDxf.Blocks

    Public Class Block
        Public Sub New(name As String)
            Me.Name = name
        End Sub

        Public ReadOnly Property Name As String
        Public ReadOnly Property Entities As New EntityCollection
    End Class

End Namespace
