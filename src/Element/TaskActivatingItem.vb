' Reads, writes and clones an item record that carries four task entries, each a task ID paired
' with a chance. Read and Write follow one field order: ID, 32-character name, drop and icon path
' IDs, four task pairs, six unnamed integers, then sell price, buy price, stack amount and trade
' behavior. Clone builds a new item with fresh Task objects and its own copy of the unnamed
' integers, then adds it to the element list. Write and Clone index four tasks, so Tasks must hold
' four entries first.
Imports System.ComponentModel

Namespace Element
Friend Class TaskActivatingItem
    Inherits ElementItem

#Region " Publix Class Items "
    Public Class Task
        Public Property TaskID As Integer
        Public Property Chance As Single

        Public Overrides Function ToString() As String
            ' Chance is a fraction: a TaskID of 12 with Chance 0.5 shows as 12 followed by about
            ' 50% in parentheses, formatted by the current locale.
            Return TaskID & " (" & FormatPercent(Chance) & ")"
        End Function
    End Class
#End Region

    Public Sub New(ByRef ElementFile As ElementFile)
        MyBase.New(ElementFile)
        Me._ListType = ListType.TaskActivatingItem

    End Sub

#Region " Proeprties "

    Private _Tasks() As Task
    ''' <summary>
    ''' The property grid edits Tasks through the named FixedCollectionEditor type.
    ''' </summary>
    <Editor(GetType(UITypeEditor.FixedCollectionEditor), GetType(Drawing.Design.UITypeEditor))> _
    Public Property Tasks() As Task()
        Get
            Return _Tasks
        End Get
        Set(ByVal value As Task())
            _Tasks = value
        End Set
    End Property

#End Region

#Region " Routine Functions "

    Friend Overrides Function Clone() As Element
        Dim ItemClone As New TaskActivatingItem(Me.ElementFile)
        ItemClone.ID = ID
        ItemClone.Name = Name
        ItemClone.DropPathID = DropPathID
        ItemClone.IconPathID = IconPathID
        ' Four new Task objects are built, so editing the clone's tasks does not change this
        ' item's tasks.
        ReDim ItemClone.Tasks(3)
        For i As Integer = 1 To 4
            Dim tNewTask As New Task
            tNewTask.TaskID = Tasks(i - 1).TaskID
            tNewTask.Chance = Tasks(i - 1).Chance
            ItemClone.Tasks(i - 1) = tNewTask
        Next

        ItemClone.SellPrice = SellPrice
        ItemClone.BuyPrice = BuyPrice
        ItemClone.StackAmount = StackAmount
        ItemClone.TradeBehavior = TradeBehavior
        ' Builds a new list from the old one, so the two items do not share one list object.
        ItemClone.UnknownIntegers = New List(Of Integer)(Me.UnknownIntegers)

        ' The clone joins the element list with the same ID as this item; nothing here changes
        ' that ID.
        Me.ElementList.Add(ItemClone)
        Return ItemClone
    End Function

    Friend Overrides Function CanDelete() As Boolean
        Return True
    End Function

    Friend Overrides Sub Export()
    End Sub

    Friend Overrides Sub Import()
    End Sub

    Friend Overrides Sub Read()
        With Me.ElementFile.BinaryReader
            Me.ID = .ReadInt32
            Me.Name = New String(.ReadChars(32))
            Me.DropPathID = .ReadInt32
            Me.IconPathID = .ReadInt32
            ReDim _Tasks(3)
            For i As Integer = 1 To 4
                Dim Task As New Task
                Task.TaskID = .ReadInt32
                Task.Chance = .ReadSingle
                _Tasks(i - 1) = Task
            Next

            ' These six integers are appended to UnknownIntegers, and Write sends the list's first
            ' six entries back to the same place.
            For i As Integer = 1 To 6
                UnknownIntegers.Add(.ReadInt32)
            Next

            Me.SellPrice = .ReadInt32
            Me.BuyPrice = .ReadInt32
            Me.StackAmount = .ReadInt32

            Me.TradeBehavior = .ReadInt32
        End With
    End Sub

    Friend Overrides Sub Write()
        With Me.ElementFile.BinaryWriter
            Me._position = .BaseStream.Position
            .Write(Me.ID)
            WriteString(Me.ElementFile.BinaryWriter, 32, Me.Name)
            .Write(Me.DropPathID)
            .Write(Me.IconPathID)

            For i As Integer = 1 To 4
                .Write(_Tasks(i - 1).TaskID)
                .Write(_Tasks(i - 1).Chance)
            Next

            For i As Integer = 1 To 6
                ' Uses entries 0 to 5 of the list that Read filled.
                .Write(_UnknownIntegers(i - 1))
            Next

            .Write(Me.SellPrice)
            .Write(Me.BuyPrice)
            .Write(Me.StackAmount)

            .Write(Me.TradeBehavior)
        End With
    End Sub

#End Region

End Class
End Namespace
