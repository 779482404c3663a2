' Holds three element list types whose fields are only partly named, so they pass through read and
' write mostly as raw integers. UnknownList31 holds an ID, a 32-character name and one integer.
' UnknownList32 holds an ID, a name and a fixed run of 1800 integers. UnknownList33 is an
' item-like record with a table of 32 sub-entries. Each Read consumes fields in the order its
' Write emits them, and only UnknownList31 allows cloning and deletion.
Namespace Element

Class UnknownList31
    Inherits Element

    Sub New(ByRef ElementFile As ElementFile)
        MyBase.New(ElementFile)
        _ListType = ListType.UnknownList31
    End Sub

    Friend Overrides Function Clone() As Element
        Dim E As New UnknownList31(ElementFile)
        E.ID = Me.ID
        E.Name = Me.Name
        ' A new list is built so the clone's integers can change without touching this element's.
        E.UnknownIntegers = New List(Of Integer)(Me.UnknownIntegers)
        ' Registers the clone in this element's list before returning it.
        Me.ElementList.Add(E)
        Return E
    End Function
    Friend Overrides Function CanDelete() As Boolean
        Return True
    End Function
    Friend Overrides Sub Export()
    End Sub
    Friend Overrides Sub Import()
    End Sub

    Friend Overrides Sub Read()
        With ElementFile.BinaryReader
            ID = .ReadInt32
            Name = New String(.ReadChars(32))
            UnknownIntegers.Add(.ReadInt32)
        End With
    End Sub

    Friend Overrides Sub Write()
        With ElementFile.BinaryWriter
            .Write(Me.ID)
            Common.WriteString(ElementFile.BinaryWriter, 32, Name)
            ' Only the first integer is written, matching the single value Read adds, so the list
            ' must hold at least one entry.
            .Write(Me.UnknownIntegers(0))
        End With
    End Sub

End Class

Class UnknownList32
    Inherits Element

    Sub New(ByRef ElementFile As ElementFile)
        MyBase.New(ElementFile)
        _ListType = ListType.UnknownList32
    End Sub

    Friend Overrides Function Clone() As Element
        MsgBox("This item cannot be cloned.")
        Return Nothing
    End Function
    Friend Overrides Function CanDelete() As Boolean
        Return False
    End Function
    Friend Overrides Sub Export()
    End Sub
    Friend Overrides Sub Import()
    End Sub
    Friend Overrides Sub Read()
        With ElementFile.BinaryReader
            ID = .ReadInt32
            Name = New String(.ReadChars(32))
            ' Exactly 1800 integers follow the name, with no count stored in the file.
            For i As Integer = 1 To 1800
                UnknownIntegers.Add(.ReadInt32)
            Next
        End With
    End Sub

    Friend Overrides Sub Write()
        With ElementFile.BinaryWriter
            .Write(Me.ID)
            Common.WriteString(ElementFile.BinaryWriter, 32, Name)
            ' Writes whatever the list holds, so it must keep exactly the 1800 values Read loaded
            ' for the record to keep its length.
            For Each value As Integer In UnknownIntegers
                .Write(value)
            Next
        End With
    End Sub

End Class

Class UnknownList33
    Inherits ElementItem

    Friend Overrides Function CanDelete() As Boolean
        Return False
    End Function

    Sub New(ByRef ElementFile As ElementFile)
        MyBase.New(ElementFile)
        _ListType = ListType.UnknownList33
    End Sub

    Friend Overrides Function Clone() As Element
        MsgBox("This item cannot be cloned (yet).")
        Return Nothing
    End Function
    Friend Overrides Sub Export()
    End Sub
    Friend Overrides Sub Import()
    End Sub
    Friend Overrides Sub Read()
        With ElementFile.BinaryReader
            ID = .ReadInt32
            Name = New String(.ReadChars(32))
            DropPathID = .ReadInt32
            IconPathID = .ReadInt32
            ' Two unnamed integers sit between the icon path ID and the item table, and Write puts
            ' them back from indices 0 and 1.
            UnknownIntegers.Add(.ReadInt32)
            UnknownIntegers.Add(.ReadInt32)

            Dim i As Integer
            Dim newItem As Item
            ' An upper bound of 31 gives 32 slots, which the loop from 1 to 32 fills as Items(0)
            ' through Items(31).
            ReDim Items(31)
            For i = 1 To 32
                newItem = New Item
                ' Each entry is a 16-character name followed by its icon path ID.
                newItem.Name = New String(.ReadChars(16))
                newItem.IconPathID = .ReadInt32
                Items(i - 1) = newItem
            Next

            SellPrice = .ReadInt32
            BuyPrice = .ReadInt32
            StackAmount = .ReadInt32
            TradeBehavior = .ReadInt32

        End With
    End Sub

    Friend Overrides Sub Write()
        With ElementFile.BinaryWriter
            .Write(Me.ID)
            Common.WriteString(ElementFile.BinaryWriter, 32, Name)
            .Write(DropPathID)
            .Write(IconPathID)
            .Write(UnknownIntegers(0))
            .Write(UnknownIntegers(1))
            ' Walks the whole array, so Items must hold the 32 entries Read created for the record
            ' to keep its size.
            For Each newItem As Item In Items
                Common.WriteString(ElementFile.BinaryWriter, 16, newItem.Name)
                .Write(newItem.IconPathID)
            Next
            .Write(SellPrice)
            .Write(BuyPrice)
            .Write(StackAmount)
            ' CInt makes this a four-byte integer write, the same width Read took with ReadInt32.
            .Write(CInt(TradeBehavior))
        End With
    End Sub

#Region "variables"

    Friend Class Item
        Private _Name As String
        Private _IconPathID As Integer

        Public Property Name As String
            Get
                Return _Name
            End Get
            Set(value As String)
                ' A longer value is refused with a message box and the old name kept; unlike the
                ' dialog name, an accepted value is stored without Common.FixString.
                If value.Length > 16 Then
                    MsgBox("Cannot be longer than 16 unicode characters.")
                    Exit Property
                End If
                _Name = value
            End Set
        End Property

        Public Property IconPathID As Integer
            Get
                Return _IconPathID

            End Get
            Set(value As Integer)
                _IconPathID = value
            End Set
        End Property

    End Class

    Private _Items() As Item
    Public Property Items As Item()
        Get
            Return _Items
        End Get
        Set(value As Item())
            _Items = value
        End Set
    End Property


#End Region

End Class
End Namespace
