' Reads and writes one controller record: a signature, an ID, then a count-prefixed list of action
' sets. Save writes the fields in the same order the constructor reads them, so the record
' round-trips through one shared stream.
Namespace AIPolicy
Public Class ActionController
    Public Signature As Integer
    Public ID As Integer
    Public ActionSets As New List(Of ActionSet)

    Public Sub New(ByRef br As IO.BinaryReader)
        Signature = br.ReadInt32()
        ID = br.ReadInt32()

        Dim numActionSets As Integer = br.ReadInt32
        For i = 1 To numActionSets
            ActionSets.Add(New ActionSet(br))
        Next
    End Sub

    Public Sub Save(ByRef bw As IO.BinaryWriter)
        bw.Write(Signature)
        bw.Write(ID)

        bw.Write(ActionSets.Count)

        For Each actionset As ActionSet In ActionSets
            actionset.Save(bw)
        Next
    End Sub
End Class
End Namespace
