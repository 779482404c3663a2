' Holds a single ranking table that cannot be cloned or deleted. Read fills an ID, a 32-character
' name, two Int32 values and ten Rank entries, and Write emits them back in the same order. Each
' Rank carries Points, ID and a 16-character Title, and its ToString returns the title so lists
' and editors show it.
Imports System.ComponentModel, System.Drawing.Design

Namespace Element
Class ChuHanBGRank : Inherits Element
    Sub New(ByRef ElementFile As ElementFile)
        MyBase.New(ElementFile)

        Me._ListType = Common.ListType.ChuHanBGRank
    End Sub
    Friend Overrides Function Clone() As Element
        ' Clone shows a message and returns Nothing, so callers must handle a missing clone.
        MsgBox("You cannot clone this item.")
        Return Nothing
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
        Me.UnknownIntegers.Add(BR.ReadInt32)

        ' ReDim with upper bound 9 gives ten slots, one per loop pass below.
        ReDim Me.Ranks(9)
        For a = 1 To 10
            Dim NewRank As New Rank
            NewRank.Points = BR.ReadInt32
            NewRank.ID = BR.ReadInt32
            NewRank.Title = New String(BR.ReadChars(16))
            Me.Ranks(a - 1) = NewRank
        Next
    End Sub
    Friend Overrides Sub Write()
        Dim BW = Me.ElementFile.BinaryWriter
        ' Records the stream offset at which this record begins before any field is written.
        Me._position = BW.BaseStream.Position

        BW.Write(Me.ID)
        Common.WriteString(BW, 32, Me.Name)
        BW.Write(Me.UnknownIntegers.Item(0))
        BW.Write(Me.UnknownIntegers.Item(1))

        ' Assumes Ranks holds at least ten entries and UnknownIntegers at least two, as Read
        ' leaves them; each rank writes Points, ID, then its title into a 16-character field.
        For a = 1 To 10
            BW.Write(Me.Ranks(a - 1).Points)
            BW.Write(Me.Ranks(a - 1).ID)
            Common.WriteString(BW, 16, Me.Ranks(a - 1).Title)
        Next
    End Sub

    Public Class Rank
        Public Overrides Function ToString() As String
            Return Me.Title
        End Function
        Private _Points As Integer
        Public Property Points() As Integer
            Get
                Return _Points
            End Get
            Set(ByVal value As Integer)
                _Points = value
            End Set
        End Property
        Private _ID As Integer
        Public Property ID() As Integer
            Get
                Return _ID
            End Get
            Set(ByVal value As Integer)
                _ID = value
            End Set
        End Property
        Private _Title As String
        Public Property Title() As String
            Get
                Return _Title
            End Get
            Set(ByVal value As String)
                ' Titles pass through Common.FixString on every assignment, including the one made
                ' by Read.
                _Title = Common.FixString(value)
            End Set
        End Property
    End Class

    Private _Ranks() As Rank
    <Editor(GetType(JadeEdit.UITypeEditor.FixedCollectionEditor), GetType(System.Drawing.Design.UITypeEditor))>
    Public Property Ranks() As Rank()
        Get
            Return _Ranks
        End Get
        Set(ByVal value As Rank())
            _Ranks = value
        End Set
    End Property
End Class
End Namespace
