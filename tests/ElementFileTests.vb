Imports System.IO
Imports System.Reflection
Imports JadeEdit

''' <summary>
''' The records of every list, in every supported version of the elements file.
''' </summary>
Public Class ElementFileTests

    <Fact>
    Public Sub EveryRecordIsWrittenBackAsItWasRead()
        ' Four-byte words whose bytes are letters: no zero byte ends a string early, every pair of
        ' bytes is a valid character and every word differs from the others.
        Dim distinct(262143) As Byte
        For i As Integer = 0 To distinct.Length - 1
            distinct(i) = &H41 + (i \ 4) \ CInt(26 ^ (i Mod 4)) Mod 26
        Next
        Dim faults As New List(Of String)
        For Each file In {(109S, 106), (112S, 107), (123S, 114), (135S, 121), (137S, 122), (138S, 123)}
            Dim data As Element.ElementFile = EmptyElementFile(IO.Path.Combine(ScratchFolder(), "elements.data"), file.Item1, file.Item2)
            For list As Integer = 1 To file.Item2
                Dim name As String = [Enum].GetName(GetType(ListType), list)
                Dim type As Type = GetType(Element.Element).Assembly.GetType("JadeEdit.Element." & name)
                Dim record As Byte() = distinct.Clone()
                For Each word In Fed(name)
                    BitConverter.GetBytes(word.Value).CopyTo(record, 4 * word.Key)
                Next
                data.BinaryReader = New BinaryReader(New MemoryStream(record), Text.Encoding.Unicode)
                Dim item As Element.Element = Nothing
                For Each message In AnswerDialogs(Sub() item = Activator.CreateInstance(type, BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic, Nothing, {data}, Nothing))
                    faults.Add($"{name} v{file.Item1}: {message}")
                Next
                Dim read As Byte() = record.Take(CInt(data.BinaryReader.BaseStream.Position)).ToArray()
                Dim written As New MemoryStream
                data.BinaryWriter = New BinaryWriter(written, Text.Encoding.Unicode)
                Try
                    item.Write()
                    If Not written.ToArray().SequenceEqual(read) Then faults.Add($"{name} v{file.Item1}: {written.Length} bytes written for {read.Length} read")
                    ' Two exports stand side by side in the XML.
                    Dim exported As New StringWriter
                    data.XmlWriter = Xml.XmlWriter.Create(exported)
                    data.XmlWriter.WriteStartElement("Elements")
                    item.Export()
                    item.Export()
                    data.XmlWriter.Close()
                    Dim document As New Xml.XmlDocument
                    document.LoadXml(exported.ToString())
                    If document.DocumentElement.ChildNodes.Count = 1 Then faults.Add($"{name} v{file.Item1}: export left open")
                    ' A clone writes the same bytes as its source (TierFactionStats says it can't clone yet).
                    If item.CanClone() And read.Length > 0 And name <> "TierFactionStats" Then
                        written.SetLength(0)
                        data.BinaryReader = Nothing
                        For Each message In AnswerDialogs(Sub() item.Clone().Write())
                            faults.Add($"{name} v{file.Item1} clone: {message}")
                        Next
                        If Not written.ToArray().SequenceEqual(read) Then faults.Add($"{name} v{file.Item1}: clone differs")
                    End If
                Catch ex As Exception
                    faults.Add($"{name} v{file.Item1}: {ex.GetType.Name}")
                End Try
            Next
        Next
        Assert.True(faults.Count = 0, String.Join(vbLf, faults))
    End Sub

    ''' <summary>
    ''' Words fed in place of distinct ones, by index: values that setters accept (Remedy's
    ''' behaviour, a Skylord destination's level, a tier), NPC flags with the top bit, and what the code
    ''' writes on purpose (AddedAttribute's value count of its type and no third value,
    ''' SocialCenter's -1 and 0 in the slots it skips).
    ''' </summary>
    Private Function Fed(ByVal name As String) As Dictionary(Of Integer, Integer)
        Dim words As New Dictionary(Of Integer, Integer)
        Select Case name
            Case "Remedy" : words(25) = 1
            Case "TierFactionStats" : words(22) = 1
            Case "NPC"
                ' Word 186 is SpecialMode3 from version 130 (185 from 123, 184 before): its top bit set.
                For i As Integer = 184 To 186
                    words(i) = Integer.MinValue
                Next
            Case "AddedAttribute" : words(18) = 1 : words(21) = 0
            Case "Skylord"
                For i As Integer = 0 To 15
                    words(30 + 14 * i) = 1
                Next
            Case "SocialCenter"
                For i As Integer = 0 To 3
                    For Each skipped In {0, 3, 5, 7, 9, 10, 12, 13, 14, 15}
                        words(17 + 16 * i + skipped) = -1
                    Next
                Next
                For i As Integer = 81 To 96
                    words(i) = 0
                Next
        End Select
        Return words
    End Function
End Class
