' Models a record of an Int32 ID followed by a 32-character name, read and written through its
' ElementFile's shared binary reader and writer, exported as one XML element, and duplicated by
' Clone into the same element list.
Namespace Element
Class CraftSubtype
    Inherits Element

    Sub New(ByRef ElementFile As ElementFile) 'Constructor
        MyBase.New(ElementFile)
        _ListType = ListType.CraftSubtype
    End Sub

    'Element specific functions
    'Base functions

    Friend Overrides Function Clone() As Element
        ' The copy shares this ElementFile and is appended to ElementList before it is returned,
        ' so the caller receives an element already in the list.
        Dim NewElement As New CraftSubtype(Me.ElementFile)
        'Add Values
        NewElement.ID = Me.ID
        NewElement.Name = Me.Name

        'Add to list
        Me.ElementList.Add(NewElement)
        Return NewElement
    End Function
    Friend Overrides Function CanDelete() As Boolean
        Return True
    End Function
    Friend Overrides Sub Export()
        With Me.ElementFile.XmlWriter
            .WriteStartElement("CraftSubtype") ' Start Element
            .WriteAttributeString("ver", Version)

            'Attributes

            .WriteElementString("ID", ID)
            .WriteElementString("Name", Name)

            .WriteEndElement()
        End With
    End Sub
    Friend Overrides Sub Import()

    End Sub
    Friend Overrides Sub Read()
        With Me.ElementFile.BinaryReader
            Me.ID = .ReadInt32
            ' Read and Write both use a width of 32 characters, which keeps each record the same
            ' size in the file.
            Me.Name = New String(.ReadChars(32))
        End With
    End Sub
    Friend Overrides Sub Write()
        With Me.ElementFile.BinaryWriter
            .Write(Me.ID)
            WriteString(Me.ElementFile.BinaryWriter, 32, Me.Name)
        End With
    End Sub
End Class
End Namespace
