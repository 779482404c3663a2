' Reads and writes a message scroll item record. The shared item fields surround a block of 32
' Int32 values, plus one more when Version is at least &H82, all kept in UnknownIntegers. Clone
' copies the list into a new instance and adds it to the element list.
Namespace Element
Class MessageScroll : Inherits ElementItem
    Sub New(ByRef ElementFile As ElementFile)
        MyBase.New(ElementFile)

        Me._ListType = Common.ListType.MessageScroll
    End Sub
    Friend Overrides Function Clone() As Element
        Dim MyClone = New MessageScroll(Me.ElementFile) With {
            .ID = Me.ID, .Name = Me.Name, .DropPathID = Me.DropPathID, .IconPathID = Me.IconPathID, .SellPrice = Me.SellPrice,
        .BuyPrice = Me.BuyPrice, .StackAmount = Me.StackAmount, .TradeBehavior = Me.TradeBehavior}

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
        Me.DropPathID = BR.ReadInt32
        Me.IconPathID = BR.ReadInt32
        ' Values are appended in stream order, so the list holds 32 entries for lower versions and
        ' 33 from &H82 on.
        For a = 1 To 32
            Me.UnknownIntegers.Add(BR.ReadInt32)
        Next
        If Me.Version >= &H82 Then
            Me.UnknownIntegers.Add(BR.ReadInt32)
        End If
        Me.SellPrice = BR.ReadInt32
        Me.BuyPrice = BR.ReadInt32
        Me.StackAmount = BR.ReadInt32
        Me.TradeBehavior = BR.ReadInt32
    End Sub
    Friend Overrides Sub Write()
        Dim BW = Me.ElementFile.BinaryWriter
        Me._position = BW.BaseStream.Position

        BW.Write(Me.ID)
        Common.WriteString(BW, 32, Me.Name)
        BW.Write(Me.DropPathID)
        BW.Write(Me.IconPathID)
        For a = 1 To 32
            BW.Write(Me.UnknownIntegers.Item(a - 1))
        Next
        ' Index 32 is the extra value Read added under the same Version test; it exists only when
        ' the list has 33 entries.
        If Me.Version >= &H82 Then
            BW.Write(Me.UnknownIntegers.Item(32))
        End If
        BW.Write(Me.SellPrice)
        BW.Write(Me.BuyPrice)
        BW.Write(Me.StackAmount)
        BW.Write(Me.TradeBehavior)
    End Sub
End Class
End Namespace
