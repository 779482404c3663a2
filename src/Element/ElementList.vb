' Loads one typed section of an element file into a List(Of Element) and writes it back in the
' same layout. Read takes an optional prefix, an Int32 item size and an Int32 count from the
' ElementFile's shared BinaryReader. Lister then builds that many elements of the class picked by
' ListType, and the list registers itself in ElementFile.ElementLists. Write replays the stored
' prefix, the stored item size, the current Count and each element's own Write through the
' ElementFile's BinaryWriter. Read must run before Write, because only Read sets the ElementFile
' that Write gets its writer from.
Namespace Element

    Friend Class ElementList
        Inherits List(Of Element)

        ''' <summary>
        ''' Section kind set by Read. It selects the element class in Lister and is the enum value
        ''' that ToString formats.
        ''' </summary>
        Private _ListType As ListType
        ''' <summary>
        ''' Int32 read right after the prefix. It is kept only so Write can emit it unchanged; no
        ''' code here uses it to size or parse the elements.
        ''' </summary>
        Private _ListItemSize As Integer
        ''' <summary>
        ''' Bytes that some list types carry before the item size. It stays Nothing when the type
        ''' has no prefix or when the version check in ReadPreBytes skips it, and then Write emits
        ''' nothing for it.
        ''' </summary>
        Private _PreBytes() As Byte

        ''' <summary>
        ''' Owning file, saved by Read so that Write can reach its BinaryWriter and ReadPreBytes can
        ''' read its Version.
        ''' </summary>
        Private _ElementFile As ElementFile

        ''' <summary>
        ''' Reads the section starting at the reader's current position. _ElementFile must be
        ''' assigned before ReadPreBytes runs, because the prefix rules for several list types
        ''' consult _ElementFile.Version.
        ''' </summary>
        Friend Sub Read(ByRef ElementFile As ElementFile, ListType As ListType)
            _ElementFile = ElementFile
            Dim br As IO.BinaryReader = ElementFile.BinaryReader
            ReadPreBytes(br, ListType)
            _ListType = ListType
            ' After any prefix the stream holds the item size and then the item count, both
            ' little-endian Int32 values as BinaryReader reads them.
            _ListItemSize = br.ReadInt32()
            Dim ListItemCount As Integer = br.ReadInt32()

            ' A zero or negative count builds no elements. The list is still registered below, and
            ' Write later emits the stored size and a count of 0.
            If ListItemCount > 0 Then
                Lister(ElementFile, ListType, ListItemCount)
            End If

            ' Registration happens after the elements are built, and each call appends, so
            ' ElementFile.ElementLists holds the lists in the order they were read.
            ElementFile.ElementLists.Add(Me)
        End Sub

        ''' <summary>
        ''' Uses the ElementFile saved by Read. On a list that was never read, _ElementFile is
        ''' Nothing and getting its writer throws NullReferenceException.
        ''' </summary>
        Friend Sub Write()
            Dim bw As IO.BinaryWriter = _ElementFile.BinaryWriter

            ' Replays the prefix exactly as ReadPreBytes captured it. An empty array, which comes
            ' from a scan that matched at its first position, writes zero bytes.
            If _PreBytes IsNot Nothing Then
                bw.Write(_PreBytes)
            End If

            ' This is the value read from the file, not one recomputed from the elements, so
            ' changes to element contents do not change this field.
            bw.Write(_ListItemSize)
            ' Count reflects the list as it is now, so elements added or removed after Read change
            ' the count that is written.
            bw.Write(Me.Count)

            ' Elements write themselves in list order, which is the order Lister created them in
            ' unless the list was reordered since.
            For Each e As Element In Me
                e.Write()
            Next
        End Sub

        Public Overrides Function ToString() As String
            ' Takes the member name of the ListType that Read stored, not its number.
            Dim sListType As String = System.Enum.GetName(GetType(ListType), Me.ListType)

            ' A name that starts with a capital, as every member named in this file does, gains a
            ' leading space here. The returned label therefore shows two spaces after the colon.
            sListType = System.Text.RegularExpressions.Regex.Replace(sListType, "([A-Z]+)", " $1")
            ' Only BG and VIP get this split. Other capital runs, such as NPC, stay joined to the
            ' next word, so NPCDialog shows as " NPCDialog".
            sListType = System.Text.RegularExpressions.Regex.Replace(sListType, "BG([A-Z])", "BG $1")
            sListType = System.Text.RegularExpressions.Regex.Replace(sListType, "VIP([A-Z])", "VIP $1")
            ' Digit runs get a space before them, so UnknownList11 becomes " Unknown List 11" and
            ' TransformGem2 becomes " Transform Gem 2".
            sListType = System.Text.RegularExpressions.Regex.Replace(sListType, "([0-9]+)", " $1")

            ' Concatenating an enum with & gives its numeric value in VB, so the label starts with
            ' the number and then the formatted name.
            Return ListType & ": " & sListType
        End Function

        ''' <summary>
        ''' Creates iListCount elements of the class that matches ListType, one after another. Each
        ''' one is built from the shared ElementFile, whose reader Read left just after the count. A
        ''' ListType with no Case here falls out of the Select and adds nothing, even when the count
        ''' is positive.
        ''' </summary>
        Private Sub Lister(ByRef ElementFile As ElementFile, ListType As ListType, iListCount As Integer)
            ' ListType.X resolves to the enum member even though the parameter has the same name
            ' as the enum, by VB's rule for a name that is both a value and its type.
            Select Case ListType
                ' ReadPreBytes has already consumed this type's six leading bytes, so the first
                ' constructor starts after the item size and count.
                Case ListType.AddedAttribute
                    For i As Integer = 1 To iListCount
                        Add(New AddedAttribute(ElementFile))
                    Next
                Case ListType.EquipmentType
                    For i As Integer = 1 To iListCount
                        Add(New EquipmentType(ElementFile))
                    Next
                Case ListType.EquipmentSubtype
                    For i As Integer = 1 To iListCount
                        Add(New EquipmentSubtype(ElementFile))
                    Next
                Case ListType.Equipment
                    For i As Integer = 1 To iListCount
                        Add(New Equipment(ElementFile))
                    Next

                Case ListType.RemedyType
                    For i As Integer = 1 To iListCount
                        Add(New RemedyType(ElementFile))
                    Next
                Case ListType.RemedySubtype
                    For i As Integer = 1 To iListCount
                        Add(New RemedySubtype(ElementFile))
                    Next
                Case ListType.Remedy
                    For i As Integer = 1 To iListCount
                        Add(New Remedy(ElementFile))
                    Next

                Case ListType.MaterialType
                    For i As Integer = 1 To iListCount
                        Add(New MaterialType(ElementFile))
                    Next
                Case ListType.MaterialSubtype
                    For i As Integer = 1 To iListCount
                        Add(New MaterialSubtype(ElementFile))
                    Next
                Case ListType.Material
                    For i As Integer = 1 To iListCount
                        Add(New Material(ElementFile))
                    Next

                Case ListType.AuxilaryRefineItem
                    For i As Integer = 1 To iListCount
                        Add(New AuxilaryRefineItem(ElementFile))
                    Next
                Case ListType.UnknownList1
                    For i As Integer = 1 To iListCount
                        Add(New UnknownList1(ElementFile))
                    Next
                Case ListType.UnknownList2
                    For i As Integer = 1 To iListCount
                        Add(New UnknownList2(ElementFile))
                    Next
                ' For version 130 or later, the eight-byte prefix of TeleportItem lists was taken
                ' in ReadPreBytes before the size and count were read.
                Case ListType.TeleportItem
                    For i As Integer = 1 To iListCount
                        Add(New TeleportItem(ElementFile))
                    Next
                Case ListType.DeathProtector
                    For i As Integer = 1 To iListCount
                        Add(New DeathProtector(ElementFile))
                    Next
                Case ListType.PortalCharm
                    For i As Integer = 1 To iListCount
                        Add(New PortalCharm(ElementFile))
                    Next

                Case ListType.UnknownList3
                    For i As Integer = 1 To iListCount
                        Add(New UnknownList3(ElementFile))
                    Next
                Case ListType.TaskBagItem
                    For i As Integer = 1 To iListCount
                        Add(New TaskBagItem(ElementFile))
                    Next
                Case ListType.ItemDropTableType
                    For i As Integer = 1 To iListCount
                        Add(New ItemDropTableType(ElementFile))
                    Next
                Case ListType.ItemDropTable
                    For i As Integer = 1 To iListCount
                        Add(New ItemDropTable(ElementFile))
                    Next
                Case ListType.MonsterType
                    For i As Integer = 1 To iListCount
                        Add(New MonsterType(ElementFile))
                    Next
                Case ListType.Monster
                    For i As Integer = 1 To iListCount
                        Add(New Monster(ElementFile))
                    Next

                ' VB identifiers are case-insensitive, so listtype here names the same enum as
                ' ListType in the other cases.
                Case listtype.DreamItem
                    For i As Integer = 1 To iListCount
                        Add(New DreamItem(ElementFile))
                    Next
                ' NPCDialog's variable-length prefix was found by the scan in ReadPreBytes, so
                ' these constructors start right after the count that followed it.
                Case listtype.NPCDialog
                    For i As Integer = 1 To iListCount
                        Add(New NPCDialog(ElementFile))
                    Next
                Case ListType.Shop
                    For i As Integer = 1 To iListCount
                        Add(New Shop(ElementFile))
                    Next

                Case listtype.UnknownList4
                    For i As Integer = 1 To iListCount
                        Add(New UnknownList4(ElementFile))
                    Next
                Case ListType.TaskEndMap
                    For i As Integer = 1 To iListCount
                        Add(New TaskEndMap(ElementFile))
                    Next
                Case ListType.TaskStartMap
                    For i As Integer = 1 To iListCount
                        Add(New TaskStartMap(ElementFile))
                    Next
                Case ListType.UnknownList5
                    For i As Integer = 1 To iListCount
                        Add(New UnknownList5(ElementFile))
                    Next
                Case ListType.UnknownList6
                    For i As Integer = 1 To iListCount
                        Add(New UnknownList6(ElementFile))
                    Next

                Case ListType.Skylord
                    For i As Integer = 1 To iListCount
                        Add(New Skylord(ElementFile))
                    Next
                Case ListType.UnknownList7
                    For i As Integer = 1 To iListCount
                        Add(New UnknownList7(ElementFile))
                    Next
                Case ListType.Stash
                    For i As Integer = 1 To iListCount
                        Add(New Stash(ElementFile))
                    Next

                Case ListType.NPCType
                    For i As Integer = 1 To iListCount
                        Add(New NPCType(ElementFile))
                    Next
                Case ListType.NPC
                    For i As Integer = 1 To iListCount
                        Add(New NPC(ElementFile))
                    Next

                Case ListType.CraftType
                    For i As Integer = 1 To iListCount
                        Add(New CraftType(ElementFile))
                    Next
                ' CraftSubtype has the same version-dependent eight-byte prefix as TeleportItem,
                ' already consumed before this point.
                Case ListType.CraftSubtype
                    For i As Integer = 1 To iListCount
                        Add(New CraftSubtype(ElementFile))
                    Next
                Case ListType.Crafting
                    For i As Integer = 1 To iListCount
                        Add(New Crafting(ElementFile))
                    Next

                Case ListType.UnknownList8
                    For i As Integer = 1 To iListCount
                        Add(New UnknownList8(ElementFile))
                    Next
                Case ListType.TierFactionStats
                    For i As Integer = 1 To iListCount
                        Add(New TierFactionStats(ElementFile))
                    Next
                Case ListType.Adjustments
                    For i As Integer = 1 To iListCount
                        Add(New Adjustments(ElementFile))
                    Next
                Case ListType.SocialCenter
                    For i As Integer = 1 To iListCount
                        Add(New SocialCenter(ElementFile))
                    Next
                Case ListType.TaskActivatingItem
                    For i As Integer = 1 To iListCount
                        Add(New TaskActivatingItem(ElementFile))
                    Next
                Case ListType.NormalItem
                    For i As Integer = 1 To iListCount
                        Add(New NormalItem(ElementFile))
                    Next

                Case ListType.MineType
                    For i As Integer = 1 To iListCount
                        Add(New MineType(ElementFile))
                    Next
                Case ListType.Mine
                    For i As Integer = 1 To iListCount
                        Add(New Mine(ElementFile))
                    Next
                Case ListType.UnknownList11
                    For i As Integer = 1 To iListCount
                        Add(New UnknownList11(ElementFile))
                    Next
                Case ListType.UnknownList12
                    For i As Integer = 1 To iListCount
                        Add(New UnknownList12(ElementFile))
                    Next

                Case ListType.Firework
                    For i As Integer = 1 To iListCount
                        Add(New Firework(ElementFile))
                    Next
                Case ListType.LevelCurve
                    For i As Integer = 1 To iListCount
                        Add(New LevelCurve(ElementFile))
                    Next
                Case ListType.UnknownList13
                    For i As Integer = 1 To iListCount
                        Add(New UnknownList13(ElementFile))
                    Next
                Case ListType.UnknownList14
                    For i As Integer = 1 To iListCount
                        Add(New UnknownList14(ElementFile))
                    Next

                Case ListType.ResetService
                    For i As Integer = 1 To iListCount
                        Add(New ResetService(ElementFile))
                    Next
                Case ListType.RefineTalisman
                    For i As Integer = 1 To iListCount
                        Add(New RefineTalisman(ElementFile))
                    Next
                Case ListType.ImbueTalisman
                    For i As Integer = 1 To iListCount
                        Add(New ImbueTalisman(ElementFile))
                    Next

                Case ListType.UnknownList15
                    For i As Integer = 1 To iListCount
                        Add(New UnknownList15(ElementFile))
                    Next

                ' CraftRecipeType follows a scanned prefix, which ended at the position where the
                ' Int32 value 68 was found.
                Case ListType.CraftRecipeType
                    For i As Integer = 1 To iListCount
                        Add(New CraftRecipeType(ElementFile))
                    Next
                Case ListType.CraftRecipeSubtype
                    For i As Integer = 1 To iListCount
                        Add(New CraftRecipeSubtype(ElementFile))
                    Next
                Case ListType.CraftRecipe
                    For i As Integer = 1 To iListCount
                        Add(New CraftRecipe(ElementFile))
                    Next

                Case ListType.EquipmentSet
                    For i As Integer = 1 To iListCount
                        Add(New EquipmentSet(ElementFile))
                    Next

                Case ListType.DoubleExpItem
                    For i As Integer = 1 To iListCount
                        Add(New DoubleExpItem(ElementFile))
                    Next
                Case ListType.SpecialStatusItem
                    For i As Integer = 1 To iListCount
                        Add(New SpecialStatusItem(ElementFile))
                    Next

                ' UnknownList16 has the same version-dependent eight-byte prefix, already consumed
                ' in ReadPreBytes.
                Case ListType.UnknownList16
                    For i As Integer = 1 To iListCount
                        Add(New UnknownList16(ElementFile))
                    Next
                Case ListType.UnknownList17
                    For i As Integer = 1 To iListCount
                        Add(New UnknownList17(ElementFile))
                    Next
                Case ListType.UnknownList18
                    For i As Integer = 1 To iListCount
                        Add(New UnknownList18(ElementFile))
                    Next

                Case ListType.BuffItem
                    For i As Integer = 1 To iListCount
                        Add(New BuffItem(ElementFile))
                    Next

                Case ListType.Mount
                    For i As Integer = 1 To iListCount
                        Add(New Mount(ElementFile))
                    Next
                Case ListType.CoupleTeleportItem
                    For i As Integer = 1 To iListCount
                        Add(New CoupleTeleportItem(ElementFile))
                    Next
                Case ListType.Lottery
                    For i As Integer = 1 To iListCount
                        Add(New Lottery(ElementFile))
                    Next
                Case ListType.UnknownList19
                    For i As Integer = 1 To iListCount
                        Add(New UnknownList19(ElementFile))
                    Next
                Case ListType.TitleAttribute
                    For i As Integer = 1 To iListCount
                        Add(New TitleAttribute(ElementFile))
                    Next

                Case ListType.SpecialDefinition
                    For i As Integer = 1 To iListCount
                        Add(New SpecialDefinition(ElementFile))
                    Next
                Case ListType.UnknownList20
                    For i As Integer = 1 To iListCount
                        Add(New UnknownList20(ElementFile))
                    Next

                Case ListType.Esper
                    For i As Integer = 1 To iListCount
                        Add(New Esper(ElementFile))
                    Next
                Case ListType.EsperCatalyst
                    For i As Integer = 1 To iListCount
                        Add(New EsperCatalyst(ElementFile))
                    Next
                Case ListType.EsperMedium
                    For i As Integer = 1 To iListCount
                        Add(New EsperMedium(ElementFile))
                    Next
                Case ListType.EsperEnergy
                    For i As Integer = 1 To iListCount
                        Add(New EsperEnergy(ElementFile))
                    Next

                Case ListType.ChatSmiley
                    For i As Integer = 1 To iListCount
                        Add(New ChatSmiley(ElementFile))
                    Next

                Case ListType.TomeSkillPointTable
                    For i As Integer = 1 To iListCount
                        Add(New TomeSkillPointTable(ElementFile))
                    Next
                Case ListType.SkillPointTable
                    For i As Integer = 1 To iListCount
                        Add(New SkillPointTable(ElementFile))
                    Next
                Case ListType.UnknownList21
                    For i As Integer = 1 To iListCount
                        Add(New UnknownList21(ElementFile))
                    Next

                Case ListType.SiegeAssetAttribute
                    For i As Integer = 1 To iListCount
                        Add(New SiegeAssetAttribute(ElementFile))
                    Next
                Case ListType.SiegeArcherSummon
                    For i As Integer = 1 To iListCount
                        Add(New SiegeArcherSummon(ElementFile))
                    Next
                Case ListType.SiegeAssistantSummon
                    For i As Integer = 1 To iListCount
                        Add(New SiegeAssistantSummon(ElementFile))
                    Next
                Case ListType.Pet
                    For i As Integer = 1 To iListCount
                        Add(New Pet(ElementFile))
                    Next
                Case ListType.PetRemedy
                    For i As Integer = 1 To iListCount
                        Add(New PetRemedy(ElementFile))
                    Next
                Case ListType.UnknownPetRelated
                    For i As Integer = 1 To iListCount
                        Add(New UnknownPetRelated(ElementFile))
                    Next
                Case ListType.PetGear
                    For i As Integer = 1 To iListCount
                        Add(New PetGear(ElementFile))
                    Next
                Case ListType.PetRemedyBattery
                    For i As Integer = 1 To iListCount
                        Add(New PetRemedyBattery(ElementFile))
                    Next
                Case ListType.PetTraining
                    For i As Integer = 1 To iListCount
                        Add(New PetTraining(ElementFile))
                    Next
                Case ListType.AuxilaryPetTraining
                    For i As Integer = 1 To iListCount
                        Add(New AuxilaryPetTraining(ElementFile))
                    Next

                Case ListType.AscensionSkillsTable
                    For i As Integer = 1 To iListCount
                        Add(New AscensionSkillsTable(ElementFile))
                    Next
                Case ListType.AscensionStatsTable
                    For i As Integer = 1 To iListCount
                        Add(New AscensionStatsTable(ElementFile))
                    Next
                Case ListType.UnknownList22
                    For i As Integer = 1 To iListCount
                        Add(New UnknownList22(ElementFile))
                    Next
                Case ListType.UnknownList23
                    For i As Integer = 1 To iListCount
                        Add(New UnknownList23(ElementFile))
                    Next

                Case ListType.Exchange
                    For i As Integer = 1 To iListCount
                        Add(New Exchange(ElementFile))
                    Next
                Case ListType.MessageScroll
                    For i As Integer = 1 To iListCount
                        Add(New MessageScroll(ElementFile))
                    Next
                Case ListType.GearSeal
                    For i As Integer = 1 To iListCount
                        Add(New GearSeal(ElementFile))
                    Next
                Case ListType.NPCCrafting
                    For i As Integer = 1 To iListCount
                        Add(New NPCCrafting(ElementFile))
                    Next

                Case ListType.ChuHanBGItem
                    For i As Integer = 1 To iListCount
                        Add(New ChuHanBGItem(ElementFile))
                    Next
                Case ListType.ChuHanBGItemList
                    For i As Integer = 1 To iListCount
                        Add(New ChuHanBGItemList(ElementFile))
                    Next
                Case ListType.ChuHanBGRank
                    For i As Integer = 1 To iListCount
                        Add(New ChuHanBGRank(ElementFile))
                    Next
                Case ListType.ChuHanBGRelated1
                    For i As Integer = 1 To iListCount
                        Add(New ChuHanBGRelated1(ElementFile))
                    Next
                ' ChuHanBGRelated2 is the last type with a version-dependent eight-byte prefix
                ' taken before the size and count.
                Case ListType.ChuHanBGRelated2
                    For i As Integer = 1 To iListCount
                        Add(New ChuHanBGRelated2(ElementFile))
                    Next
                Case ListType.ChuHanBGRelated3
                    For i As Integer = 1 To iListCount
                        Add(New ChuHanBGRelated3(ElementFile))
                    Next
                Case ListType.ItemPack
                    For i As Integer = 1 To iListCount
                        Add(New ItemPack(ElementFile))
                    Next

                Case ListType.VIPCard
                    For i As Integer = 1 To iListCount
                        Add(New VIPCard(ElementFile))
                    Next
                Case ListType.UnknownList24
                    For i As Integer = 1 To iListCount
                        Add(New UnknownList24(ElementFile))
                    Next

                Case ListType.TransformGem
                    For i As Integer = 1 To iListCount
                        Add(New TransformGem(ElementFile))
                    Next
                Case ListType.TransformGemTraining
                    For i As Integer = 1 To iListCount
                        Add(New TransformGemTraining(ElementFile))
                    Next
                Case ListType.TransformGem2
                    For i As Integer = 1 To iListCount
                        Add(New TransformGem2(ElementFile))
                    Next
                Case ListType.UnknownList25
                    For i As Integer = 1 To iListCount
                        Add(New UnknownList25(ElementFile))
                    Next

                Case ListType.UnknownList26
                    For i As Integer = 1 To iListCount
                        Add(New UnknownList26(ElementFile))
                    Next
                Case ListType.UnknownList27
                    For i As Integer = 1 To iListCount
                        Add(New UnknownList27(ElementFile))
                    Next
                Case ListType.UnknownList28
                    For i As Integer = 1 To iListCount
                        Add(New UnknownList28(ElementFile))
                    Next

                Case ListType.Astrolabe
                    For i As Integer = 1 To iListCount
                        Add(New Astrolabe(ElementFile))
                    Next
                Case ListType.AstrolabeRecharger
                    For i As Integer = 1 To iListCount
                        Add(New AstrolabeRecharger(ElementFile))
                    Next
                Case ListType.UnknownList29
                    For i As Integer = 1 To iListCount
                        Add(New UnknownList29(ElementFile))
                    Next
                Case ListType.UnknownList30
                    For i As Integer = 1 To iListCount
                        Add(New UnknownList30(ElementFile))
                    Next
                Case ListType.YuanCrystal
                    For i As Integer = 1 To iListCount
                        Add(New YuanCrystal(ElementFile))
                    Next
                Case ListType.UnknownList31
                    For i As Integer = 1 To iListCount
                        Add(New UnknownList31(ElementFile))
                    Next
                Case ListType.UnknownList32
                    For i As Integer = 1 To iListCount
                        Add(New UnknownList32(ElementFile))
                    Next
                ' Last Case. Any other ListType value leaves the list empty, while the item size
                ' and count read earlier stay stored.
                Case ListType.UnknownList33
                    For i As Integer = 1 To iListCount
                        Add(New UnknownList33(ElementFile))
                    Next

            End Select
        End Sub

        ''' <summary>
        ''' Consumes only the bytes that come before the item size and leaves the reader positioned
        ''' on it, saving what it took in _PreBytes for Write. List types not tested here read
        ''' nothing, and _PreBytes stays Nothing for them.
        ''' </summary>
        Private Sub ReadPreBytes(ByRef br As IO.BinaryReader, ListType As ListType)
            'A few list types have extra bytes that introduce them
            'and thus, break my reading mechanism of the element
            '	files. I need to "legalize" them by meticulously
            '	reading them from the file beforehand. 
            If ListType = ListType.AddedAttribute Then
                ' AddedAttribute always takes six bytes, whatever the file version.
                _PreBytes = br.ReadBytes(6)
            ElseIf ListType = ListType.TeleportItem Then
                ' Only files with Version 130 or later carry these eight bytes. For older files
                ' nothing is read and _PreBytes stays Nothing.
                If _ElementFile.Version >= 130 Then _PreBytes = br.ReadBytes(8)
            ElseIf ListType = ListType.NPCDialog Then
                ' Scans forward one byte at a time over at most 48 positions, peeking an Int32 at
                ' each one; the first position whose Int32 equals &H48 ends the prefix. For
                ' example, if that value starts five bytes in, the first five passes each store
                ' one byte. The sixth pass matches, _PreBytes gets those five bytes, and the
                ' reader rests on the match.
                Dim ba As New List(Of Byte)
                For i As Integer = 1 To 48
                    ' This is a peek: it reads four bytes and then seeks back four. That needs a
                    ' seekable BaseStream, and a read past the end throws EndOfStreamException.
                    If br.ReadInt32 = &H48 Then
                        ' Rewinding leaves the matched Int32 unread, so the next ReadInt32 in Read
                        ' takes it as _ListItemSize.
                        br.BaseStream.Seek(-4, IO.SeekOrigin.Current)
                        ' When the match is at the first position, ba is empty and b(0 To -1) is a
                        ' zero-length array, so _PreBytes becomes empty rather than Nothing.
                        Dim b(0 To ba.Count - 1) As Byte
                        For ii As Integer = 1 To ba.Count
                            b(ii - 1) = ba.Item(ii - 1)
                        Next
                        _PreBytes = b
                        ' Exit For stops at the first match. Without a match, all 48 passes run,
                        ' 48 bytes end up consumed into ba, and _PreBytes is not assigned.
                        Exit For
                    Else
                        ' On a miss, the reader rewinds and then advances exactly one byte, and
                        ' that byte becomes part of the prefix.
                        br.BaseStream.Seek(-4, IO.SeekOrigin.Current)
                        ba.Add(br.ReadByte)
                    End If
                Next
            ElseIf ListType = ListType.CraftSubtype Then
                ' CraftSubtype uses the same eight-byte rule for Version 130 or later as
                ' TeleportItem.
                If _ElementFile.Version >= 130 Then _PreBytes = br.ReadBytes(8)
            ElseIf ListType = ListType.CraftRecipeType Then
                ' Uses the same peek-and-step scan as NPCDialog, but looks for the Int32 value 68
                ' and allows up to 96 positions.
                Dim ba As New List(Of Byte)
                For i As Integer = 1 To 96
                    If br.ReadInt32 = 68 Then
                        br.BaseStream.Seek(-4, IO.SeekOrigin.Current)
                        Dim b(0 To ba.Count - 1) As Byte
                        For ii As Integer = 1 To ba.Count
                            b(ii - 1) = ba.Item(ii - 1)
                        Next
                        _PreBytes = b
                        ' Stops at the first match. If 68 is not found within 96 passes, 96 bytes
                        ' are consumed and _PreBytes is left unassigned.
                        Exit For
                    Else
                        ' A miss rewinds the peek and moves one byte into the prefix, so each pass
                        ' advances the stream by exactly one byte.
                        br.BaseStream.Seek(-4, IO.SeekOrigin.Current)
                        ba.Add(br.ReadByte)
                    End If
                Next
            ElseIf ListType = ListType.UnknownList16 Then
                ' UnknownList16 takes eight bytes only when Version is 130 or later.
                If _ElementFile.Version >= 130 Then _PreBytes = br.ReadBytes(8)
            ElseIf ListType = ListType.ChuHanBGRelated2 Then
                ' ChuHanBGRelated2 takes eight bytes only when Version is 130 or later.
                If _ElementFile.Version >= 130 Then _PreBytes = br.ReadBytes(8)
            End If
        End Sub

        ''' <summary>
        ''' The value Read took from the file, which Write emits unchanged.
        ''' </summary>
        Friend ReadOnly Property ListItemSize As Integer
            Get
                Return _ListItemSize
            End Get
        End Property

        ''' <summary>
        ''' Set only by Read. Before Read runs, it holds the enum's default value.
        ''' </summary>
        Friend ReadOnly Property ListType As ListType
            Get
                Return _ListType
            End Get
        End Property

    End Class

End Namespace
