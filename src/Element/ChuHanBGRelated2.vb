' Reads and writes a record of ID, 32-character name and 21 Int32 values, all stored in
' UnknownIntegers. Clone copies the list into a new instance in the element list, and deletion is
' refused.
Namespace Element
Class ChuHanBGRelated2 : Inherits Element
    Sub New(ByRef ElementFile As ElementFile)
        MyBase.New(ElementFile)

        Me._ListType = Common.ListType.ChuHanBGRelated2
    End Sub
    Friend Overrides Function Clone() As Element
        Dim MyClone = New ChuHanBGRelated2(Me.ElementFile) With {.ID = Me.ID, .Name = Me.Name}

        MyClone.UnknownIntegers = New List(Of Integer)(Me.UnknownIntegers)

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
        ' One leading value plus ten passes of two gives 1 + 20 = 21 entries, which is why Write
        ' loops straight through 21 indices with no pairing.
        For a = 1 To 10
            Me.UnknownIntegers.Add(BR.ReadInt32)
            Me.UnknownIntegers.Add(BR.ReadInt32)
        Next
    End Sub
    Friend Overrides Sub Write()
        Dim BW = Me.ElementFile.BinaryWriter
        Me._position = BW.BaseStream.Position

        BW.Write(Me.ID)
        Common.WriteString(BW, 32, Me.Name)
        For a = 1 To 21
            BW.Write(Me.UnknownIntegers.Item(a - 1))
        Next
    End Sub
End Class
End Namespace
