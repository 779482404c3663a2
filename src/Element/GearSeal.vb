' Maps a gear seal item record whose length depends on the file Version. Read fills the shared
' item fields, four seal requirement integers, an AddedAttributes array of five or seven values,
' prices, two Single values and stack and trade fields. Write emits the same sequence under the
' same Version test. Clone copies the array and the float list so the copy is independent, and
' adds it to the element list.
Namespace Element
Class GearSeal : Inherits ElementItem
    Public RequiredGearSlot As Integer
    Public RequiredGearLevel As Integer
    Public SealElement As Integer
    Public SealLevel As Integer
    ''' <summary>
    ''' Sized by Read: five entries normally, seven when Version is at least &amp;H7B.
    ''' </summary>
    Public AddedAttributes() As Integer

    Sub New(ByRef ElementFile As ElementFile)
        MyBase.New(ElementFile)

        Me._ListType = Common.ListType.GearSeal
    End Sub
    Friend Overrides Function Clone() As Element
        Dim MyClone = New GearSeal(Me.ElementFile) With {
            .ID = Me.ID, .Name = Me.Name, .DropPathID = Me.DropPathID, .IconPathID = Me.IconPathID, .RequiredGearSlot = Me.RequiredGearSlot,
            .RequiredGearLevel = Me.RequiredGearLevel, .SealElement = Me.SealElement, .SealLevel = Me.SealLevel, .SellPrice = Me.SellPrice,
            .BuyPrice = Me.BuyPrice, .StackAmount = Me.StackAmount, .TradeBehavior = Me.TradeBehavior}
        MyClone.AddedAttributes = CType(Me.AddedAttributes.Clone(), Integer())
        MyClone.UnknownFloats = New List(Of Single)(Me.UnknownFloats)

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
        Me.RequiredGearSlot = BR.ReadInt32
        Me.RequiredGearLevel = BR.ReadInt32
        Me.SealElement = BR.ReadInt32
        Me.SealLevel = BR.ReadInt32
        ReDim Me.AddedAttributes(4)
        For a = 1 To 5
            Me.AddedAttributes(a - 1) = BR.ReadInt32
        Next
        ' ReDim Preserve keeps the five values already read and adds slots 5 and 6; for a Version
        ' below &H7B the array stays at length 5.
        If Me.Version >= &H7B Then
            ReDim Preserve Me.AddedAttributes(6)
            Me.AddedAttributes(5) = BR.ReadInt32
            Me.AddedAttributes(6) = BR.ReadInt32
        End If
        Me.SellPrice = BR.ReadInt32
        Me.BuyPrice = BR.ReadInt32
        ' Two Single values sit between the prices and StackAmount, so this layout differs from
        ' items that go straight from BuyPrice to StackAmount.
        Me.UnknownFloats.Add(BR.ReadSingle)
        Me.UnknownFloats.Add(BR.ReadSingle)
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
        BW.Write(Me.RequiredGearSlot)
        BW.Write(Me.RequiredGearLevel)
        BW.Write(Me.SealElement)
        BW.Write(Me.SealLevel)
        For a = 1 To 5
            BW.Write(Me.AddedAttributes(a - 1))
        Next
        ' Uses the same Version test as Read, so the array must have seven entries whenever
        ' Version is at least &H7B, as Read leaves it.
        If Me.Version >= &H7B Then
            BW.Write(Me.AddedAttributes(5))
            BW.Write(Me.AddedAttributes(6))
        End If
        BW.Write(Me.SellPrice)
        BW.Write(Me.BuyPrice)
        BW.Write(Me.UnknownFloats.Item(0))
        BW.Write(Me.UnknownFloats.Item(1))
        BW.Write(Me.StackAmount)
        BW.Write(Me.TradeBehavior)
    End Sub

End Class
End Namespace
