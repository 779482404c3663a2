' Reads and writes a deletable record of ID, 32-character name and exactly 120 Int32 values held
' in UnknownIntegers. Clone copies the list so the copy's values change independently, and adds
' the copy to the element list.
Namespace Element
Class ChuHanBGRelated3 : Inherits Element
    Sub New(ByRef ElementFile As ElementFile)
        MyBase.New(ElementFile)

        Me._ListType = Common.ListType.ChuHanBGRelated3
    End Sub
    Friend Overrides Function Clone() As Element
        Dim MyClone = New ChuHanBGRelated3(Me.ElementFile) With {.ID = Me.ID, .Name = Me.Name}

        MyClone.UnknownIntegers = New List(Of Integer)(Me.UnknownIntegers)

        Me.ElementList.Add(MyClone)

        Return MyClone
    End Function
    Friend Overrides Function CanDelete() As Boolean
        Return True
    End Function
    Friend Overrides Sub Import()
    End Sub
    Friend Overrides Sub Export()
    End Sub

    Friend Overrides Sub Read()
        Dim BR = Me.ElementFile.BinaryReader

        Me.ID = BR.ReadInt32
        Me.Name = New String(BR.ReadChars(32))
        For a = 1 To 120
            Me.UnknownIntegers.Add(BR.ReadInt32)
        Next
    End Sub
    Friend Overrides Sub Write()
        Dim BW = Me.ElementFile.BinaryWriter
        Me._position = BW.BaseStream.Position

        BW.Write(Me.ID)
        Common.WriteString(BW, 32, Me.Name)
        ' Writes indices 0 to 119 in read order, so the list must still hold at least 120 entries.
        For a = 1 To 120
            BW.Write(Me.UnknownIntegers.Item(a - 1))
        Next
    End Sub
End Class
End Namespace
