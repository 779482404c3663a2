' Holds a tome skill point table with the same layout as SkillPointTable: an ID, a 32-wide name
' and four 200-integer arrays, one per ascension stage. Read allocates and fills each array in
' turn from ElementFile.BinaryReader, and Write emits them back in that order. Clone shows a
' message box and returns Nothing, so callers receive no element, and CanDelete reports False.
Namespace Element
Friend Class TomeSkillPointTable
    Inherits JadeEdit.Element.Element

    Public Sub New(ByRef ElementFile As ElementFile)
        MyBase.New(ElementFile)
        _ListType = Common.ListType.TomeSkillPointTable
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

            ' Upper bound 199 gives 200 slots, matching the 200 reads of the loop that follows.
            NonAscended = New Integer(199) {}
            For intA = 1 To 200
                NonAscended(intA - 1) = .ReadInt32
            Next
            Ascended = New Integer(199) {}
            For intA = 1 To 200
                Ascended(intA - 1) = .ReadInt32
            Next
            TwiceAscended = New Integer(199) {}
            For intA = 1 To 200
                TwiceAscended(intA - 1) = .ReadInt32
            Next
            ' The last block holds the thrice-ascended values; nothing follows it in this record.
            ThriceAscended = New Integer(199) {}
            For intA = 1 To 200
                ThriceAscended(intA - 1) = .ReadInt32
            Next
        End With
    End Sub

    Friend Overrides Sub Write()
        With ElementFile.BinaryWriter
            ' Takes the offset of this record's start before any field is written.
            _position = .BaseStream.Position
            .Write(ID)
            WriteString(ElementFile.BinaryWriter, 32, Name)

            ' Write indexes 0 to 199 of each array. A replacement array shorter than 200 cannot be
            ' written, and entries past index 199 are not saved.
            For intA = 1 To 200
                .Write(NonAscended(intA - 1))
            Next
            For intA = 1 To 200
                .Write(Ascended(intA - 1))
            Next
            For intA = 1 To 200
                .Write(TwiceAscended(intA - 1))
            Next
            For intA = 1 To 200
                .Write(ThriceAscended(intA - 1))
            Next
        End With
    End Sub

#Region "Properties"

    Private _NonAscended() As Integer
    ''' <summary>
    ''' Tells the property grid to open this array with FixedCollectionEditor.
    ''' </summary>
    <System.ComponentModel.Editor(GetType(UITypeEditor.FixedCollectionEditor), GetType(System.Drawing.Design.UITypeEditor))> _
    Public Property NonAscended() As Integer()
        Get
            Return _NonAscended
        End Get
        Set(ByVal value() As Integer)
            _NonAscended = value
        End Set
    End Property

    Private _Ascended() As Integer
    <System.ComponentModel.Editor(GetType(UITypeEditor.FixedCollectionEditor), GetType(System.Drawing.Design.UITypeEditor))> _
    Public Property Ascended() As Integer()
        Get
            Return _Ascended
        End Get
        Set(ByVal value() As Integer)
            _Ascended = value
        End Set
    End Property

    Private _TwiceAscended() As Integer
    <System.ComponentModel.Editor(GetType(UITypeEditor.FixedCollectionEditor), GetType(System.Drawing.Design.UITypeEditor))> _
    Public Property TwiceAscended() As Integer()
        Get
            Return _TwiceAscended
        End Get
        Set(ByVal value() As Integer)
            _TwiceAscended = value
        End Set
    End Property

    Private _ThriceAscended() As Integer
    <System.ComponentModel.Editor(GetType(UITypeEditor.FixedCollectionEditor), GetType(System.Drawing.Design.UITypeEditor))> _
    Public Property ThriceAscended() As Integer()
        Get
            Return _ThriceAscended
        End Get
        Set(ByVal value() As Integer)
            _ThriceAscended = value
        End Set
    End Property

#End Region

End Class
End Namespace
