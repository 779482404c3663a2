' Defines the crafting recipe element: an ID, type, subtype, name, crafting level, three weighted
' results, six materials, skill requirements and a cooldown, plus two integers kept in
' UnknownIntegers. Read fills these from the element file's BinaryReader in a fixed order. Write
' puts the same fields back through its BinaryWriter in that order, and Export writes them as XML
' through its XmlWriter. Read and Clone create the three-entry Results and six-entry Materials
' arrays that Clone, Export and Write index directly, so those arrays must exist at those sizes
' before any of them runs.
Imports System.IO
Imports System.ComponentModel
Imports System.Xml

Namespace Element
    Friend Class Crafting : Inherits Element

        ''' <summary>
        ''' Passes the shared ElementFile to the base and sets _ListType to Crafting, which tags
        ''' this instance as a crafting list entry.
        ''' </summary>
        Public Sub New(ByRef ElementFile As ElementFile)
            MyBase.New(ElementFile)
            _ListType = ListType.Crafting
        End Sub

#Region " Software Methods & Variables "
        ''' <summary>
        ''' One possible output of the recipe: an item, the chance of getting it and a quantity
        ''' range. Read fills each entry from four consecutive values.
        ''' </summary>
        Public Class Result
            Private _Chance As Single
            Private _ItemID As Integer
            Private _MaxQty As Integer
            Private _MinQty As Integer
            ''' <summary>
            ''' FormatPercent multiplies Chance by 100, and -1 asks for the locale's default number
            ''' of decimals, so item 100 with Chance 0.25 shows as 100 followed by 25 percent in
            ''' brackets.
            ''' </summary>
            Public Overrides Function ToString() As String
                Return ItemID & " (" & FormatPercent(_Chance, -1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault) & ")"
            End Function
            Public Property ItemID() As Integer
                Get
                    Return _ItemID
                End Get
                Set(ByVal value As Integer)
                    _ItemID = value
                End Set
            End Property
            Public Property Chance() As Single
                Get
                    Return _Chance
                End Get
                Set(ByVal value As Single)
                    _Chance = value
                End Set
            End Property
            Public Property MinQty() As Integer
                Get
                    Return _MinQty
                End Get
                Set(ByVal value As Integer)
                    _MinQty = value
                End Set
            End Property
            Public Property MaxQty() As Integer
                Get
                    Return _MaxQty
                End Get
                Set(ByVal value As Integer)
                    _MaxQty = value
                End Set
            End Property
        End Class
        ''' <summary>
        ''' One ingredient, given as an item ID and how many are needed. Each entry is stored as two
        ''' 32-bit integers.
        ''' </summary>
        Public Class Material
            Private _ItemID As Integer
            Private _Qty As Integer
            ''' <summary>
            ''' For example, ItemID 500 with Qty 3 gives "500 (x3)".
            ''' </summary>
            Public Overrides Function ToString() As String
                Return ItemID & " (x" & Qty & ")"
            End Function
            Public Property ItemID() As Integer
                Get
                    Return _ItemID
                End Get
                Set(ByVal value As Integer)
                    _ItemID = value
                End Set
            End Property
            Public Property Qty() As Integer
                Get
                    Return _Qty
                End Get
                Set(ByVal value As Integer)
                    _Qty = value
                End Set
            End Property
        End Class
#End Region
#Region " Exported Variables "
        Private _Type As Integer

        ''' <summary>
        ''' The property grid edits Type with ListValidateEditor, tagged with the CraftType list.
        ''' SubType below does the same with the CraftSubtype list.
        ''' </summary>
        <UITypeEditor.ListValidate(ListType.CraftType)> _
        <Editor(GetType(UITypeEditor.ListValidateEditor), GetType(System.Drawing.Design.UITypeEditor))> _
        Public Property Type() As Integer
            Get
                Return _Type
            End Get
            Set(ByVal value As Integer)
                _Type = value
            End Set
        End Property
        Private _Subtype As Integer
        <UITypeEditor.ListValidate(ListType.CraftSubtype)> _
        <Editor(GetType(UITypeEditor.ListValidateEditor), GetType(System.Drawing.Design.UITypeEditor))> _
        Public Property SubType() As Integer
            Get
                Return _Subtype
            End Get
            Set(ByVal value As Integer)
                _Subtype = value
            End Set
        End Property
        Private _CraftingLevel As Integer
        Public Property CraftingLevel() As Integer
            Get
                Return _CraftingLevel
            End Get
            Set(ByVal value As Integer)
                _CraftingLevel = value
            End Set
        End Property
        ''' <summary>
        ''' Holds three entries after Read or Clone. Clone, Export and Write index entries 0 to 2
        ''' directly, so the array must keep at least three entries.
        ''' </summary>
        Private _Results() As Result
        <Editor(GetType(UITypeEditor.FixedCollectionEditor), GetType(System.Drawing.Design.UITypeEditor))> _
               Public Property Results() As Result()
            Get
                Return _Results
            End Get
            Set(ByVal value() As Result)
                _Results = value
            End Set
        End Property
        Public Unknown1 As Integer
        Private _CraftTime As Single
        Public Property CraftTime() As Single
            Get
                Return _CraftTime
            End Get
            Set(ByVal value As Single)
                _CraftTime = value
            End Set
        End Property
        ''' <summary>
        ''' Holds six entries after Read or Clone. Clone, Export and Write index 0 to 5 directly, so
        ''' the array length must stay at least six.
        ''' </summary>
        Private _Materials() As Material
        <Editor(GetType(UITypeEditor.FixedCollectionEditor), GetType(System.Drawing.Design.UITypeEditor))> _
               Public Property Materials() As Material()
            Get
                Return _Materials
            End Get
            Set(ByVal value() As Material)
                _Materials = value
            End Set
        End Property
        ''' <summary>
        ''' Read assigns this from a 32-bit integer in the record.
        ''' </summary>
        Private _PetWorkshop As YesNo
        Public Property PetWorkshop() As YesNo
            Get
                Return _PetWorkshop
            End Get
            Set(ByVal value As YesNo)
                _PetWorkshop = value
            End Set
        End Property
        Private _RequiredFarmingTech As Integer
        Public Property RequiredFarmingTech() As Integer
            Get
                Return _RequiredFarmingTech
            End Get
            Set(ByVal value As Integer)
                _RequiredFarmingTech = value
            End Set
        End Property
        Private _RequiredWoodworkTech As Integer
        Public Property RequiredWoodworkTech() As Integer
            Get
                Return _RequiredWoodworkTech
            End Get
            Set(ByVal value As Integer)
                _RequiredWoodworkTech = value
            End Set
        End Property
        Private _RequiredHuntingTech As Integer
        Public Property RequiredHuntingTech() As Integer
            Get
                Return _RequiredHuntingTech
            End Get
            Set(ByVal value As Integer)
                _RequiredHuntingTech = value
            End Set
        End Property
        Private _RequiredFishingTech As Integer
        Public Property RequiredFishingTech() As Integer
            Get
                Return _RequiredFishingTech
            End Get
            Set(ByVal value As Integer)
                _RequiredFishingTech = value
            End Set
        End Property
        Private _RequiredMiningTech As Integer
        Public Property RequiredMiningTech() As Integer
            Get
                Return _RequiredMiningTech
            End Get
            Set(ByVal value As Integer)
                _RequiredMiningTech = value
            End Set
        End Property
        Private _RequiredTreasureTech As Integer
        Public Property RequiredTreasureTech() As Integer
            Get
                Return _RequiredTreasureTech
            End Get
            Set(ByVal value As Integer)
                _RequiredTreasureTech = value
            End Set
        End Property
        Private _RequiredDevelopment As Integer
        Public Property RequiredDevelopment() As Integer
            Get
                Return _RequiredDevelopment
            End Get
            Set(ByVal value As Integer)
                _RequiredDevelopment = value
            End Set
        End Property
        Private _Cooldown As Integer
        Public Property Cooldown() As Integer
            Get
                Return _Cooldown
            End Get
            Set(ByVal value As Integer)
                _Cooldown = value
            End Set
        End Property
        Public Unknown2 As Integer
#End Region
#Region " Subroutines "
        ''' <summary>
        ''' Builds a new Crafting on the same ElementFile, copying the ID, name and recipe fields.
        ''' Results and Materials get fresh Result and Material objects, so editing the copy's
        ''' entries leaves this record's entries unchanged.
        ''' </summary>
        Friend Overrides Function Clone() As Element
            Dim copy As New Crafting(Me.ElementFile)
            copy.ID = Me.ID
            copy.Type = Me.Type
            copy.SubType = Me.SubType
            copy.Name = Me.Name
            copy.CraftingLevel = Me.CraftingLevel
            ' ReDim (2) creates three slots, indices 0 to 2, matching the three results Read
            ' produces. The loop runs i from 1 to 3 and uses i - 1.
            ReDim copy.Results(2)
            For i As Integer = 1 To 3
                Dim r As New Result
                r.ItemID = Me.Results(i - 1).ItemID
                r.Chance = Me.Results(i - 1).Chance
                r.MaxQty = Me.Results(i - 1).MaxQty
                r.MinQty = Me.Results(i - 1).MinQty
                copy.Results(i - 1) = r
            Next
            copy.CraftTime = Me.CraftTime
            ' Six slots, indices 0 to 5, one for each material.
            ReDim copy.Materials(5)
            For i As Integer = 1 To 6
                Dim m As New Material
                m.ItemID = Me.Materials(i - 1).ItemID
                m.Qty = Me.Materials(i - 1).Qty
                copy.Materials(i - 1) = m
            Next
            copy.PetWorkshop = Me.PetWorkshop
            copy.RequiredFarmingTech = Me.RequiredFarmingTech
            copy.RequiredHuntingTech = Me.RequiredHuntingTech
            copy.RequiredFishingTech = Me.RequiredFishingTech
            copy.RequiredMiningTech = Me.RequiredMiningTech
            copy.RequiredTreasureTech = Me.RequiredTreasureTech
            copy.RequiredWoodworkTech = Me.RequiredWoodworkTech
            copy.RequiredDevelopment = Me.RequiredDevelopment
            copy.Cooldown = Me.Cooldown
            ' A new List is built from the old one, so changing the copy's unknown integers does
            ' not touch this record's list.
            copy.UnknownIntegers = New List(Of Integer)(Me.UnknownIntegers)
            ' The copy is appended to this element's ElementList before it is returned, so the
            ' caller gets an entry that is already listed.
            Me.ElementList.Add(copy)
            Return copy
        End Function
        ''' <summary>
        ''' Crafting entries place no conditions on deletion.
        ''' </summary>
        Friend Overrides Function CanDelete() As Boolean
            Return True
        End Function
        ''' <summary>
        ''' Writes one Crafting element with a version attribute. Each scalar field becomes a child
        ''' element; results become Result1 to Result3 and materials Material1 to Material6,
        ''' numbered from 1, with their values as attributes.
        ''' </summary>
        Friend Overrides Sub Export()
            Dim xw As XmlWriter = Me.ElementFile.XmlWriter
            With xw
                .WriteStartElement("Crafting")
                .WriteAttributeString("ver", Version)
                .WriteElementString("ID", ID)
                .WriteElementString("Type", Type)
                .WriteElementString("Subtype", SubType)
                .WriteElementString("Name", Name)
                .WriteElementString("CraftingLevel", CraftingLevel)
                .WriteStartElement("Results")
                For i As Integer = 1 To 3
                    .WriteStartElement("Result" & i)
                    ' The attributes go ItemID, Chance, MinQty, MaxQty, unlike the binary record,
                    ' which stores MaxQty before MinQty.
                    .WriteAttributeString("ItemID", Results(i - 1).ItemID)
                    .WriteAttributeString("Chance", Results(i - 1).Chance)
                    .WriteAttributeString("MinQty", Results(i - 1).MinQty)
                    .WriteAttributeString("MaxQty", Results(i - 1).MaxQty)
                    .WriteEndElement()
                Next
                .WriteEndElement()
                .WriteElementString("CraftTime", CraftTime)
                .WriteStartElement("Materials")
                For i As Integer = 1 To 6
                    .WriteStartElement("Material" & i)
                    .WriteAttributeString("ItemID", Materials(i - 1).ItemID)
                    .WriteAttributeString("Qty", Materials(i - 1).Qty)
                    .WriteEndElement()
                Next
                .WriteEndElement()
                .WriteElementString("PetWorkshop", PetWorkshop)
                .WriteElementString("RequiredFarmingTech", RequiredFarmingTech)
                .WriteElementString("RequiredWoodworkTech", RequiredWoodworkTech)
                .WriteElementString("RequiredHuntingTech", RequiredHuntingTech)
                .WriteElementString("RequiredFishingTech", RequiredFishingTech)
                .WriteElementString("RequiredMiningTech", RequiredMiningTech)
                .WriteElementString("RequiredTreasureTech", RequiredTreasureTech)
                .WriteElementString("RequiredDevelopment", RequiredDevelopment)
                .WriteElementString("Cooldown", Cooldown)

                ' Writes as many values as the list holds, numbered Integer1 upward; after Read
                ' that is two.
                .WriteStartElement("UnknownIntegers")
                For i As Integer = 1 To UnknownIntegers.Count
                    .WriteElementString("Integer" & i, UnknownIntegers(i - 1))
                Next
                .WriteEndElement()
                ' Closes the Crafting element opened at the start, keeping the writer's nesting
                ' balanced.
                .WriteEndElement()
            End With
        End Sub
        Friend Overrides Sub Import()
        End Sub
        ''' <summary>
        ''' Reads one record from the BinaryReader's current position, so the stream must sit at the
        ''' start of a Crafting record. Each value is consumed in file order, leaving the reader
        ''' just past the record's final integer.
        ''' </summary>
        Friend Overrides Sub Read()

            Dim br As BinaryReader = Me.ElementFile.BinaryReader
            With br
                ID = .ReadInt32()
                Type = .ReadInt32()
                SubType = .ReadInt32()
                ' Takes 32 characters as they are, with no trimming, so any padding characters
                ' stay in Name.
                Name = New String(.ReadChars(32))
                CraftingLevel = .ReadInt32()
                ' The results block has three entries of four values each (Chance, ItemID, MaxQty,
                ' MinQty). Since Single and Int32 take four bytes each, that is 3 x 16 = 48 bytes.
                ReDim _Results(2)
                For i As Integer = 1 To 4 - 1
                    Dim r As New Result
                    r.Chance = .ReadSingle()
                    r.ItemID = .ReadInt32()
                    r.MaxQty = .ReadInt32()
                    r.MinQty = .ReadInt32()
                    _Results(i - 1) = r
                Next
                ' This integer sits between the results and CraftTime. It is appended to
                ' UnknownIntegers first, so Write can put it back from index 0.
                UnknownIntegers.Add(.ReadInt32())
                CraftTime = .ReadSingle()
                ' Six materials of two Int32 values each, 6 x 8 = 48 bytes.
                ReDim _Materials(5)
                For i As Integer = 1 To 6
                    Dim m As New Material
                    m.ItemID = .ReadInt32()
                    m.Qty = .ReadInt32()
                    _Materials(i - 1) = m
                Next
                PetWorkshop = .ReadInt32()
                RequiredFarmingTech = .ReadInt32()
                RequiredWoodworkTech = .ReadInt32()
                RequiredHuntingTech = .ReadInt32()
                RequiredFishingTech = .ReadInt32()
                RequiredMiningTech = .ReadInt32()
                RequiredTreasureTech = .ReadInt32()
                RequiredDevelopment = .ReadInt32()
                Cooldown = .ReadInt32()
                ' The record's last value is the second one appended, and Write emits it from
                ' index 1.
                UnknownIntegers.Add(.ReadInt32())
            End With
        End Sub
        ''' <summary>
        ''' Writes the record back in exactly Read's order and widths, so data read by Read is laid
        ''' out the same way again.
        ''' </summary>
        Friend Overrides Sub Write()
            Dim bw As BinaryWriter = Me.ElementFile.BinaryWriter
            With bw
                ' Stores where this record begins in the output stream before any of its bytes are
                ' written.
                _position = CInt(.BaseStream.Position)
                .Write(ID)
                .Write(Type)
                .Write(SubType)
                ' WriteString is given a width of 32 to match the 32 characters Read takes for
                ' Name.
                WriteString(bw, 32, Name)
                .Write(CraftingLevel)
                For i As Integer = 1 To 4 - 1
                    ' Same order as Read: Chance, ItemID, MaxQty, MinQty.
                    .Write(_Results(i - 1).Chance)
                    .Write(_Results(i - 1).ItemID)
                    .Write(_Results(i - 1).MaxQty)
                    .Write(_Results(i - 1).MinQty)
                Next
                ' UnknownIntegers(0) goes between the results and CraftTime and UnknownIntegers(1)
                ' goes at the end, mirroring where Read took them, so the list needs at least two
                ' values.
                .Write(UnknownIntegers(0))
                .Write(CraftTime)
                For i As Integer = 1 To 6
                    .Write(_Materials(i - 1).ItemID)
                    .Write(_Materials(i - 1).Qty)
                Next
                .Write(PetWorkshop)
                .Write(RequiredFarmingTech)
                .Write(RequiredWoodworkTech)
                .Write(RequiredHuntingTech)
                .Write(RequiredFishingTech)
                .Write(RequiredMiningTech)
                .Write(RequiredTreasureTech)
                .Write(RequiredDevelopment)
                .Write(Cooldown)
                .Write(UnknownIntegers(1))
            End With
        End Sub
#End Region
    End Class
End Namespace
