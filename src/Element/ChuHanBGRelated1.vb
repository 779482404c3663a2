' Reads and writes a record of ID, 32-character name, one leading Int32 and then 100 interleaved
' Int32/Single pairs. Clone copies both lists into a new instance and adds it to the element list,
' and deletion is refused.
Namespace Element
Class ChuHanBGRelated1 : Inherits Element
    Sub New(ByRef ElementFile As ElementFile)
        MyBase.New(ElementFile)

        Me._ListType = Common.ListType.ChuHanBGRelated1
    End Sub
    Friend Overrides Function Clone() As Element
        Dim MyClone = New ChuHanBGRelated1(Me.ElementFile) With {.ID = Me.ID, .Name = Me.Name}

        MyClone.UnknownIntegers = New List(Of Integer)(Me.UnknownIntegers)
        MyClone.UnknownFloats = New List(Of Single)(Me.UnknownFloats)

        Me.ElementList.Add(MyClone)

        Return MyClone
    End Function
    Friend Overrides Function CanDelete() As Boolean
        Return False
    End Function
    Friend Overrides Sub Import()
    End Sub
    Friend Overrides Sub Export()
    End Sub

    Friend Overrides Sub Read()
        Dim BR = Me.ElementFile.BinaryReader

        Me.ID = BR.ReadInt32
        Me.Name = New String(BR.ReadChars(32))
        Me.UnknownIntegers.Add(BR.ReadInt32)
        ' The leading integer lands at UnknownIntegers(0), so pair n puts its integer at index n
        ' and its float at UnknownFloats(n - 1); for n = 1 those are indices 1 and 0, which is the
        ' pairing Write uses.
        For a = 1 To 100
            Me.UnknownIntegers.Add(BR.ReadInt32)
            Me.UnknownFloats.Add(BR.ReadSingle)
        Next
    End Sub
    Friend Overrides Sub Write()
        Dim BW = Me.ElementFile.BinaryWriter
        Me._position = BW.BaseStream.Position

        BW.Write(Me.ID)
        Common.WriteString(BW, 32, Me.Name)
        BW.Write(Me.UnknownIntegers.Item(0))
        For a = 1 To 100
            BW.Write(Me.UnknownIntegers.Item(a))
            BW.Write(Me.UnknownFloats.Item(a - 1))
        Next

    End Sub
End Class
End Namespace
