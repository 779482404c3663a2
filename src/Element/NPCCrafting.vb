' Stores a record of ID, 32-character name and exactly 500 Int32 values in the Crafting array.
' Read and Write walk the array from index 0 to 499 in stream order, and Clone copies it into a
' new array on a new instance that joins the element list.
Imports System.ComponentModel, System.Drawing.Design

Namespace Element
Class NPCCrafting : Inherits Element
    Sub New(ByRef ElementFile As ElementFile)
        MyBase.New(ElementFile)

        Me._ListType = Common.ListType.NPCCrafting
    End Sub
    Friend Overrides Function Clone() As Element
        Dim MyClone = New NPCCrafting(Me.ElementFile) With {.ID = Me.ID, .Name = Me.Name}

        ' A fresh array is allocated so the clone's entries can change without touching this
        ' record; the values are Integers, so each copy is independent.
        ReDim MyClone.Crafting(499)
        For a = 1 To 500
            MyClone.Crafting(a - 1) = Me.Crafting(a - 1)
        Next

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

        ReDim Me.Crafting(499)
        For a = 1 To 500
            Me.Crafting(a - 1) = BR.ReadInt32
        Next
    End Sub
    Friend Overrides Sub Write()
        Dim BW = Me.ElementFile.BinaryWriter
        Me._position = BW.BaseStream.Position

        BW.Write(Me.ID)
        Common.WriteString(BW, 32, Me.Name)

        ' Assumes Crafting still has 500 entries, as Read and Clone leave it.
        For a = 1 To 500
            BW.Write(Me.Crafting(a - 1))
        Next
    End Sub

    Private _Crafting() As Integer
    <Editor(GetType(JadeEdit.UITypeEditor.FixedCollectionEditor), GetType(System.Drawing.Design.UITypeEditor))>
    Public Property Crafting() As Integer()
        Get
            Return _Crafting
        End Get
        Set(ByVal value As Integer())
            _Crafting = value
        End Set
    End Property

End Class
End Namespace
