' Handles an element list whose records hold only an ID, a 32-character name and 32 integers, all
' kept in UnknownIntegers. Read, Write and Export each walk the same 32 values in index order, and
' Clone copies them into a new list.
Imports System.IO
Imports System.Xml

Namespace Element
    Friend Class UnknownList8 : Inherits Element

        Public Sub New(ByRef ElementFile As ElementFile)
            MyBase.New(ElementFile)
            _ListType = ListType.UnknownList8
        End Sub

#Region " Subroutines "
        ''' <summary>
        ''' The copy shares the ElementFile, gets its own copy of the integer list and is added to
        ''' ElementList before it is returned.
        ''' </summary>
        Friend Overrides Function Clone() As Element
            Dim copy As New UnknownList8(Me.ElementFile)
            copy.ID = Me.ID
            copy.Name = Me.Name
            copy.UnknownIntegers = New List(Of Integer)(Me.UnknownIntegers)
            Me.ElementList.Add(copy)
            Return copy
        End Function
        Friend Overrides Function CanDelete() As Boolean
            Return True
        End Function
        Friend Overrides Sub Export()
            Dim xw As XmlWriter = Me.ElementFile.XmlWriter
            With xw
                .WriteStartElement("UnknownList8")
                .WriteAttributeString("ver", Version)
                .WriteElementString("ID", ID)
                .WriteElementString("Name", Name)
                .WriteStartElement("UnknownIntegers")
                ' Exactly 32 values are written, Integer1 to Integer32, so the list must hold at
                ' least 32 entries, as Read leaves it.
                For i As Integer = 1 To 32
                    .WriteElementString("Integer" & i, UnknownIntegers(i - 1))
                Next
                .WriteEndElement()
                .WriteEndElement()
            End With
        End Sub
        Friend Overrides Sub Import()
        End Sub
        ''' <summary>
        ''' Record layout: the ID, 32 characters of name, then 32 Int32 values appended in order to
        ''' UnknownIntegers.
        ''' </summary>
        Friend Overrides Sub Read()
            Dim br As BinaryReader = Me.ElementFile.BinaryReader
            With br
                ID = .ReadInt32()
                Name = New String(.ReadChars(32))
                For i As Integer = 1 To 32
                    UnknownIntegers.Add(.ReadInt32())
                Next
            End With
        End Sub
        ''' <summary>
        ''' Mirrors Read's order and widths, writing the first 32 list values.
        ''' </summary>
        Friend Overrides Sub Write()
            Dim bw As BinaryWriter = Me.ElementFile.BinaryWriter
            With bw
                .Write(ID)
                WriteString(bw, 32, Name)
                For i As Integer = 1 To 32
                    .Write(UnknownIntegers(i - 1))
                Next
            End With
        End Sub
#End Region
    End Class
End Namespace
