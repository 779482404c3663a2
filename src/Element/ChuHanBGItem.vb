' Maps one fixed-layout binary item record to an ElementItem. Read pulls an ID, a 32-character
' name and six Int32 fields from the file's shared BinaryReader, and Write emits the same fields
' in the same order through its BinaryWriter. Clone copies every field into a new instance and
' also appends it to the element list.
Namespace Element
Class ChuHanBGItem : Inherits ElementItem
    Sub New(ByRef ElementFile As ElementFile)
        MyBase.New(ElementFile)

        Me._ListType = Common.ListType.ChuHanBGItem
    End Sub
    Friend Overrides Function Clone() As Element
        Dim MyClone = New ChuHanBGItem(Me.ElementFile) With {
            .ID = Me.ID, .Name = Me.Name, .DropPathID = Me.DropPathID, .IconPathID = Me.IconPathID,
            .SellPrice = Me.SellPrice, .BuyPrice = Me.BuyPrice, .StackAmount = Me.StackAmount, .TradeBehavior = Me.TradeBehavior}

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

    ''' <summary>
    ''' Field order here must match Write exactly; reading one field out of place would shift every
    ''' later record in the stream.
    ''' </summary>
    Friend Overrides Sub Read()
        Dim BR = Me.ElementFile.BinaryReader

        Me.ID = BR.ReadInt32
        Me.Name = New String(BR.ReadChars(32))
        Me.DropPathID = BR.ReadInt32
        Me.IconPathID = BR.ReadInt32
        Me.SellPrice = BR.ReadInt32
        Me.BuyPrice = BR.ReadInt32
        Me.StackAmount = BR.ReadInt32
        Me.TradeBehavior = BR.ReadInt32
    End Sub
    Friend Overrides Sub Write()
        Dim BW = Me.ElementFile.BinaryWriter

        BW.Write(Me.ID)
        Common.WriteString(BW, 32, Me.Name)
        BW.Write(Me.DropPathID)
        BW.Write(Me.IconPathID)
        BW.Write(Me.SellPrice)
        BW.Write(Me.BuyPrice)
        BW.Write(Me.StackAmount)
        BW.Write(Me.TradeBehavior)
    End Sub
End Class
End Namespace
