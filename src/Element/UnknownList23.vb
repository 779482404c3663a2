' Reads and writes an item record laid out as ID, 32-character name, drop and icon path IDs, six
' Int32 values kept in UnknownIntegers, then sell price, buy price, stack amount and trade
' behavior. Write mirrors Read field for field. Clone copies the shared fields and the list into a
' new instance that it adds to the element list.
Namespace Element
Class UnknownList23 : Inherits ElementItem
    Sub New(ByRef ElementFile As ElementFile)
        MyBase.New(ElementFile)

        Me._ListType = Common.ListType.UnknownList23
    End Sub
    Friend Overrides Function Clone() As Element
        Dim MyClone = New UnknownList23(Me.ElementFile) With {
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

        ' Appended in stream order, so Write's indices 0 to 5 match only when the list was empty
        ' before Read.
        For a = 1 To 6
            Me.UnknownIntegers.Add(BR.ReadInt32)
        Next

        Me.SellPrice = BR.ReadInt32
        Me.BuyPrice = BR.ReadInt32
        Me.StackAmount = BR.ReadInt32
        Me.TradeBehavior = BR.ReadInt32
    End Sub
    Friend Overrides Sub Write()
        Dim BW = Me.ElementFile.BinaryWriter
        ' Records where this record starts in the output stream.
        Me._position = BW.BaseStream.Position

        BW.Write(Me.ID)
        Common.WriteString(BW, 32, Me.Name)
        BW.Write(Me.DropPathID)
        BW.Write(Me.IconPathID)
        For a = 1 To 6
            BW.Write(Me.UnknownIntegers.Item(a - 1))
        Next
        BW.Write(Me.SellPrice)
        BW.Write(Me.BuyPrice)
        BW.Write(Me.StackAmount)
        BW.Write(Me.TradeBehavior)
    End Sub
End Class
End Namespace
