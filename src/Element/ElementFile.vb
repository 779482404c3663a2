Namespace Element
    Class ElementFile

        ' To store this "outter" collection I'm going to use a List(of ElementList).
        ' Reason: ElementList was a structure, but I wanted it to inherit from List
        '         unfortunately, VB doesn't allow structures to inherit from other structures or classes.
        '         this allows collections to properly inherit from a List.
        Friend ElementLists As New List(Of ElementList)

        ' Now some more class variables
        Friend NPCDialogs As New List(Of NPCDialogText)

        ' Lovely file streams!
        Friend FileStream As System.IO.FileStream
        Friend BinaryReader As System.IO.BinaryReader
        Friend BinaryWriter As System.IO.BinaryWriter
        Friend XmlReader As Xml.XmlReader
        Friend XmlWriter As Xml.XmlWriter

        ' version
        Private _version As Integer

        ''' <summary>
        ''' Used to (re)build the internal collections
        ''' </summary>
        Private _BuiltCreatureList As Boolean = False
        Private _BuiltResourceList As Boolean = False
        Private _BuiltItemList As Boolean = False

        ' Collections
        Private _Creatures As New Collection
        Private _Resources As New Collection
        Private _Items As New Collection

        ''' <summary>
        ''' Load a new elements.data file and parse its contents.
        ''' </summary>
        ''' <param name="filename">Fully-qualified filename indicating the elements.data file to load</param>
        Public Sub New(ByVal filename As String)

            ' First, open the file stream and start reading.
            Try
                FileStream = New System.IO.FileStream(filename, System.IO.FileMode.Open, System.IO.FileAccess.Read)
                ' Unicode here decides how the reader decodes chars and strings, so every string
                ' in the file is read as UTF-16; Save uses the same encoding so the two stay in
                ' step.
                BinaryReader = New System.IO.BinaryReader(FileStream, System.Text.Encoding.Unicode)
            Catch ex As Exception
                MsgBox("Failed to open " & filename & " for reading:" & vbNewLine & ex.Message)
                Exit Sub
            End Try

            ' First read the version number, which'll determine how many lists to read.
            Try
                _version = BinaryReader.ReadInt16()
            Catch
                ' A file too short for its version is released before the error goes on.
                BinaryReader.Close()
                Throw
            End Try

            ' get the number of ListTypes for this file version to read in
            Dim ListCount As Integer = 106 ' I'd rather determine this algorithmically, but I don't know how to at this time.
            ' Each known version maps to a fixed number of lists. Any other version closes the
            ' file and returns with ElementLists empty, so GetList and the Get*Collection
            ' functions will fail on such an instance.
            Select Case _version
                Case 109
                    ListCount = 106
                Case 112
                    ListCount = 107
                Case 123
                    ListCount = 114
                Case 135
                    ListCount = 121
                Case 137
                    ListCount = 122
                Case 138
                    ListCount = 123
                Case Else
                    MsgBox("Unsupported elements.data version: v" & _version)
                    BinaryReader.Close()
                    FileStream.Close()
                    BinaryReader = Nothing
                    FileStream = Nothing
                    Exit Sub
            End Select


            ' Now read all the lists and add them to the Elements collection
            ' You can't ignore the Lists that you haven't explicitly defined, as the ListTypes are sequential.
            ' So a file that has 106 ListTypes will have 1-106 in order even if it's the first time the game adds 104!

            Dim lstCount As Integer, i As Integer
            Dim tmplist As ElementList
            Try

                ' Lists must be read in ListType order from 1 to ListCount, because GetList finds
                ' list i at index i - 1 of ElementLists.
                For i = 1 To ListCount
                    tmplist = New ElementList
                    tmplist.Read(Me, i)
                Next

                ' Now read in the big list of NPC dialogs
                lstCount = BinaryReader.ReadInt32()
                ' A count of zero or less reads no dialogs.
                If lstCount > 0 Then
                    For i = 1 To lstCount
                        NPCDialogs.Add(New NPCDialogText(Me))
                    Next i
                End If
            Catch ex As Exception
                ' A failure partway drops the lists and dialogs already read, so no editor opens a
                ' part of the file to save over it, and the stream is still closed below.
                MsgBox("Uh oh!!" & vbNewLine & ex.Message)
                ElementLists.Clear()
                NPCDialogs.Clear()
            End Try

            BinaryReader.Close()
            FileStream.Close()
            ' The shared reader is cleared so later code can't read from a closed stream.
            BinaryReader = Nothing
            FileStream = Nothing
        End Sub


        ''' <summary>
        ''' Save instance to a new file
        ''' </summary>
        ''' <param name="filename">Full path to save file</param>
        Public Sub Save(ByVal filename As String)
            Try
                ' FileMode.Create truncates an existing file, so a failed write leaves the target
                ' partly written.
                FileStream = New System.IO.FileStream(filename, IO.FileMode.Create, IO.FileAccess.Write)
                BinaryWriter = New System.IO.BinaryWriter(FileStream, System.Text.Encoding.Unicode)
            Catch ex As Exception
                MsgBox("Failed to open " & filename & " for writing:" & vbNewLine & ex.Message)
                Exit Sub
            End Try

            Try
                ' Write data to the file
                BinaryWriter.Write(CType(_version, Int16))

                Dim lst As ElementList
                ' Write order must mirror the read order in New: version, every list in ListType
                ' order, the dialog count as Int32, then the dialogs.
                For Each lst In ElementLists
                    lst.Write()
                Next

                BinaryWriter.Write(NPCDialogs.Count)
                Dim dialog As NPCDialogText
                For Each dialog In NPCDialogs
                    dialog.Write()
                Next
            Finally
                ' A write that throws still releases the file.
                BinaryWriter.Close()
                FileStream.Close()
                BinaryWriter = Nothing
                FileStream = Nothing
            End Try

        End Sub


        ''' <summary>
        ''' Searches for Name and ID fields for given criteria.
        ''' </summary>
        ''' <param name="criteria">A string to check against Name and ID values</param>
        Public Function Search(ByVal criteria As String) As List(Of Element)
            Dim retcoll As New List(Of Element)

            For Each lst As ElementList In Me.ElementLists
                For Each elm As Element In lst
                    ' An exact ID match is added without trying the name, so an element is never
                    ' added twice.
                    If CStr(elm.ID) = criteria Then
                        retcoll.Add(elm)
                    Else
                        Try ' want to treat the criteria as regex, but it may be bogus.  Can't have your user just not find things because their input is bad...
                            ' The pattern matches anywhere in the name unless it is anchored, e.g.
                            ' "sword" finds "Great Sword".
                            If System.Text.RegularExpressions.Regex.IsMatch(elm.Name, criteria, System.Text.RegularExpressions.RegexOptions.IgnoreCase) Then
                                retcoll.Add(elm)
                            End If
                        Catch ex As Exception ' treat criteria as standard string if we can't build a valid regex from it
                            ' An invalid pattern such as "[" falls back to a plain substring test.
                            ' InStr returns the position, so any nonzero result counts as a match,
                            ' and its case rules follow Option Compare rather than IgnoreCase.
                            If InStr(elm.Name, criteria) Then
                                retcoll.Add(elm)
                            End If
                        End Try
                    End If
                Next
            Next
            Return retcoll
        End Function

        ' Return a list from the collection
        Friend Function GetList(ByVal ListType As ListType) As ElementList
            ' Need the -1 because the ListType enum is 1-based, but the list collection is 0-based.
            Return ElementLists(CType(ListType, Integer) - 1)
        End Function

        ' Get the Type for a given ListType, in case we overrode it.
        Friend Function GetElementType(ByVal ListType As ListType) As System.Type
            ' Only these three list types have their own element classes; every other list holds
            ' plain Element.
            Select Case ListType
                Case ListType.AddedAttribute
                    Return GetType(AddedAttribute)
                Case ListType.EquipmentType
                    Return GetType(EquipmentType)
                Case ListType.EquipmentSubtype
                    Return GetType(EquipmentSubtype)
                Case Else
                    Return GetType(Element)
            End Select
        End Function

        ''' <summary>
        ''' The flags are cleared first so that the calls below rebuild even without force.
        ''' </summary>
        Public Sub BuildAllCollections()
            _BuiltCreatureList = False
            _BuiltResourceList = False
            _BuiltItemList = False

            Me.GetCreatureCollection(False)
            Me.GetResourceCollection(False)
            Me.GetItemCollection(False)

        End Sub


        Public Function GetCreatureCollection(Optional ByVal force As Boolean = False) As Microsoft.VisualBasic.Collection
            ' A cached collection is returned unless force is set.
            If _BuiltCreatureList And Not force Then Return _Creatures

            Dim retcol As New Collection
            Dim elm As Element

            For Each elm In Me.GetList(ListType.Monster)
                ' Keys are element IDs and the first name seen wins, so an NPC whose ID matches a
                ' monster is left out.
                If Not retcol.Contains(elm.ID) Then
                    retcol.Add(elm.Name, elm.ID)
                End If
            Next

            For Each elm In Me.GetList(ListType.NPC)
                If Not retcol.Contains(elm.ID) Then
                    retcol.Add(elm.Name, elm.ID)
                End If
            Next

            _Creatures = retcol
            _BuiltCreatureList = True
            Return retcol
        End Function

        Public Function GetResourceCollection(Optional ByVal force As Boolean = False) As Microsoft.VisualBasic.Collection
            If _BuiltResourceList And Not force Then Return _Resources

            Dim retcol As New Collection
            Dim elm As Element

            For Each elm In Me.GetList(ListType.Mine)
                If Not retcol.Contains(elm.ID) Then
                    retcol.Add(elm.Name, elm.ID)
                End If
            Next

            _Resources = retcol
            _BuiltResourceList = True
            Return retcol
        End Function

        Public Function GetItemCollection(Optional ByVal force As Boolean = False) As Microsoft.VisualBasic.Collection
            If _BuiltItemList And Not force Then Return _Items

            ' The order of this array decides which name is kept when several item lists share an
            ' ID.
            Dim ItemTypeList As ListType() = {ListType.Equipment, ListType.Remedy, ListType.Material, ListType.AuxilaryRefineItem, ListType.TeleportItem, _
                                              ListType.DeathProtector, ListType.PortalCharm, ListType.DreamItem, ListType.TaskActivatingItem, ListType.NormalItem, _
                                              ListType.Firework, ListType.RefineTalisman, ListType.ImbueTalisman, ListType.CraftRecipe, ListType.DoubleExpItem, _
                                              ListType.SpecialStatusItem, ListType.BuffItem, ListType.Mount, ListType.CoupleTeleportItem, ListType.Lottery, _
                                              ListType.Esper, ListType.EsperCatalyst, ListType.EsperMedium, ListType.EsperEnergy, ListType.ChatSmiley, _
                                              ListType.Pet, ListType.PetRemedy, ListType.UnknownPetRelated, ListType.PetGear, ListType.PetRemedyBattery, _
                                              ListType.PetTraining, ListType.AuxilaryPetTraining, ListType.MessageScroll, ListType.GearSeal, ListType.ChuHanBGItem, _
                                              ListType.ItemPack, ListType.VIPCard}
            Dim retcol As New Collection
            Dim elm As Element
            For Each thistype As ListType In ItemTypeList
                ' Files of older versions end before the later lists.
                If thistype > ElementLists.Count Then Continue For
                For Each elm In Me.GetList(thistype)
                    If Not retcol.Contains(elm.ID) Then
                        retcol.Add(elm.Name, elm.ID)
                    End If
                Next
            Next

            _Items = retcol
            _BuiltItemList = True
            Return retcol
        End Function

        ''' <summary>
        ''' This is the version read from the file header, and it is written back unchanged on Save.
        ''' </summary>
        Friend ReadOnly Property Version() As Integer
            Get
                Return _version
            End Get
        End Property
    End Class
End Namespace
