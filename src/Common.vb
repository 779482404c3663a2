' Shared helpers for the editor. They test bits in a Long, convert text to and from code page 936
' bytes, and write fixed-width NUL-padded strings that FixString trims back. CheckUpdates compares
' a downloaded version string with the running assembly's version and can open the update page.
' The two exception handlers show a modal frmException for unhandled errors. The enums name the
' element lists and the 16-bit flag fields used elsewhere.
Imports System.Net
Imports System.Text

Public Module Common
    'Checks the Value parameter if the specified Mask is ON (1) or OFF (0)
    Function CheckBitMask(ByRef Value As Long, ByVal Mask As Long) As Boolean
        ' The result is true if any bit of Mask is set in Value, so a multi-bit mask passes on a
        ' partial match. With Value 5, Mask 4 gives 4 > 0, which is True, and Mask 2 gives 0,
        ' which is False. A shared bit that is only the sign bit yields a negative result and so
        ' False.
        Return (Value And Mask) > 0
    End Function

    ''' <summary>
    ''' Decodes code page 936 bytes by first converting them to UTF-16 bytes and then reading those
    ''' as a string. Bytes the code page cannot map come out as the encoding's replacement character
    ''' rather than throwing.
    ''' </summary>
    Function ConvertFromGB2312(ByVal bytes() As Byte) As String
        ' In the following, you should set "936" to your code page
        Dim ecGB2312 As Encoding = Encoding.GetEncoding(936)

        ' Convert the byte data into Unicode bytes.
        Dim utfunicode As Byte() = Encoding.Convert(ecGB2312, Encoding.Unicode, bytes)

        ' Convert the new byte[] into a string.
        Return Encoding.Unicode.GetString(utfunicode)
    End Function

    ''' <summary>
    ''' Reverse of ConvertFromGB2312: the string's UTF-16 bytes are converted to code page 936.
    ''' Characters with no mapping become the encoding's replacement byte.
    ''' </summary>
    Function ConvertToGB2312(ByVal str As String) As Byte()
        ' In the following, you should set "936" to your code page
        Dim ecGB2312 As Encoding = Encoding.GetEncoding(936)

        ' Convert the string into a byte[]
        Dim unicodebytes As Byte() = Encoding.Unicode.GetBytes(str)

        ' Perform the conversion from one encoding to the other
        Return Encoding.Convert(Encoding.Unicode, ecGB2312, unicodebytes)
    End Function

    ''' <summary>
    ''' A short value is filled with NULs up to length: "abc" at length 16 writes abc followed by 13
    ''' NUL chars. FixString strips that padding when the text is read back.
    ''' </summary>
    Sub WriteString(ByRef bw As IO.BinaryWriter, ByVal length As Integer, ByVal value As String)
        ' Exactly length characters are written: a longer value is cut there. Each char goes
        ' through the writer's encoding, so 16 characters under UTF-16 take 32 bytes.
        value = value.PadRight(length, Chr(0))

        For i = 0 To length - 1
            bw.Write(value(i))
        Next
    End Sub

    ''' <summary>
    ''' Cuts at the first NUL and drops everything after it, so "ab", NUL, "c" gives "ab". A string
    ''' without a NUL comes back unchanged.
    ''' </summary>
    Function FixString(ByVal str As String) As String
        If str.Contains(vbNullChar) Then
            Return str.Substring(0, str.IndexOf(vbNullChar, StringComparison.Ordinal))
        End If

        Return str
    End Function

    ''' <summary>
    ''' Downloads a version string and offers the update page only when the string is a newer
    ''' four-part version. Network errors from DownloadString are not caught here and reach the
    ''' caller.
    ''' </summary>
    Sub CheckUpdates(Optional ByVal promptalways As Boolean = False)
        With New WebClient
            Dim p As Preferences = frmMain.Preferences

            ' Setting Proxy to Nothing makes the WebClient connect directly instead of through the
            ' default system proxy.
            If Not p.CheckUpdatesUseProxy Then
                .Proxy = Nothing
            End If

            Dim t As String = .DownloadString("http://editor-updates.example/version")
            Dim a() As String = t.Split(".")

            Dim update As Boolean = False

            If (a.Length = 4) Then
                ' Compared part by part from the major number on; a non-numeric part throws.
                update = New Version(t) > My.Application.Info.Version
            End If

            If update Then
                Dim msgres As MsgBoxResult
                msgres = MsgBox("There is a new version. Click OK for more information.", MsgBoxStyle.OkCancel, "New version detected")

                If msgres = MsgBoxResult.Ok Then
                    Process.Start("http://editor-updates.example/")
                End If
            Else
                ' With the default False, the up-to-date case stays silent. Passing True confirms
                ' the result to the user.
                If promptalways Then
                    MsgBox("Program version up to date.")
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' The signature matches UnhandledExceptionEventHandler. Sender and exception are assigned
    ''' before Populate so the form has them when it fills itself, and ShowDialog then blocks until
    ''' the user closes it.
    ''' </summary>
    Sub ExceptionHandler(ByVal sender As Object, ByVal e As System.UnhandledExceptionEventArgs)
        With New frmException
            .Sender = sender
            .Exception = e.ExceptionObject
            .Populate()
            .ShowDialog()
        End With
    End Sub

    ''' <summary>
    ''' Same flow as ExceptionHandler, with the signature of ThreadExceptionEventHandler, whose args
    ''' carry the exception directly.
    ''' </summary>
    Sub ThreadExceptionHandler(ByVal sender As Object, ByVal e As System.Threading.ThreadExceptionEventArgs)
        With New frmException
            .Sender = sender
            .Exception = e.Exception
            .Populate()
            .ShowDialog()
        End With
    End Sub
    ''' <summary>
    ''' The lists of an elements file in file order; ElementFile.GetList(n) is list n.
    ''' </summary>
    Public Enum ListType As Integer
        ''' <summary>
        ''' Each value is written out explicitly, and they run from 1 to 123 without gaps. A new
        ''' member must take the number of its position in the file.
        ''' </summary>
        AddedAttribute = 1
        EquipmentType = 2
        EquipmentSubtype = 3
        Equipment = 4
        RemedyType = 5
        RemedySubtype = 6
        Remedy = 7
        MaterialType = 8
        MaterialSubtype = 9
        Material = 10
        AuxilaryRefineItem = 11
        UnknownList1 = 12
        UnknownList2 = 13
        TeleportItem = 14
        DeathProtector = 15
        PortalCharm = 16
        UnknownList3 = 17
        TaskBagItem = 18
        ItemDropTableType = 19
        ItemDropTable = 20
        MonsterType = 21
        Monster = 22
        DreamItem = 23
        NPCDialog = 24
        Shop = 25
        UnknownList4 = 26
        TaskEndMap = 27
        TaskStartMap = 28
        UnknownList5 = 29
        UnknownList6 = 30
        Skylord = 31
        UnknownList7 = 32
        Stash = 33
        NPCType = 34
        NPC = 35
        CraftType = 36
        CraftSubtype = 37
        Crafting = 38
        UnknownList8 = 39
        TierFactionStats = 40
        Adjustments = 41
        SocialCenter = 42
        TaskActivatingItem = 43
        NormalItem = 44
        MineType = 45
        Mine = 46
        UnknownList11 = 47
        UnknownList12 = 48
        Firework = 49
        LevelCurve = 50
        UnknownList13 = 51
        UnknownList14 = 52
        ResetService = 53
        RefineTalisman = 54
        ImbueTalisman = 55
        UnknownList15 = 56
        CraftRecipeType = 57
        CraftRecipeSubtype = 58
        CraftRecipe = 59
        EquipmentSet = 60
        DoubleExpItem = 61
        SpecialStatusItem = 62
        UnknownList16 = 63
        UnknownList17 = 64
        UnknownList18 = 65
        BuffItem = 66
        Mount = 67
        CoupleTeleportItem = 68
        Lottery = 69
        UnknownList19 = 70
        TitleAttribute = 71
        SpecialDefinition = 72
        UnknownList20 = 73
        Esper = 74
        EsperCatalyst = 75
        EsperMedium = 76
        EsperEnergy = 77
        ChatSmiley = 78
        TomeSkillPointTable = 79
        SkillPointTable = 80
        UnknownList21 = 81
        SiegeAssetAttribute = 82
        SiegeArcherSummon = 83
        SiegeAssistantSummon = 84
        Pet = 85
        PetRemedy = 86
        UnknownPetRelated = 87
        PetGear = 88
        PetRemedyBattery = 89
        PetTraining = 90
        AuxilaryPetTraining = 91
        AscensionSkillsTable = 92
        AscensionStatsTable = 93
        UnknownList22 = 94
        UnknownList23 = 95
        Exchange = 96
        MessageScroll = 97
        GearSeal = 98
        NPCCrafting = 99
        ChuHanBGItem = 100
        ChuHanBGItemList = 101
        ChuHanBGRank = 102
        ChuHanBGRelated1 = 103
        ChuHanBGRelated2 = 104
        ChuHanBGRelated3 = 105
        ItemPack = 106
        VIPCard = 107
        UnknownList24 = 108
        TransformGem = 109
        TransformGemTraining = 110
        TransformGem2 = 111
        UnknownList25 = 112
        UnknownList26 = 113
        UnknownList27 = 114
        UnknownList28 = 115
        Astrolabe = 116
        AstrolabeRecharger = 117
        UnknownList29 = 118
        UnknownList30 = 119
        YuanCrystal = 120
        UnknownList31 = 121
        UnknownList32 = 122
        UnknownList33 = 123
    End Enum

    Public Enum YesNo As Integer
        No = 0
        Yes = 1
    End Enum

    ''' <summary>
    ''' Each member is one of bits 0 to 15, named after its hex value. A field combines them with
    ''' Or, and CheckBitMask tests them one at a time. GearSlotType, Factions and Sides follow the
    ''' same layout.
    ''' </summary>
    <Flags()> Public Enum TradeBehavior As Integer
        Unknown1 = &H1
        Unknown2 = &H2
        Unknown4 = &H4
        Unknown8 = &H8
        Unknown10 = &H10
        Unknown20 = &H20
        Unknown40 = &H40
        Unknown80 = &H80
        Unknown100 = &H100
        Unknown200 = &H200
        Unknown400 = &H400
        Unknown800 = &H800
        Unknown1000 = &H1000
        Unknown2000 = &H2000
        Unknown4000 = &H4000
        Unknown8000 = &H8000
    End Enum

    <Flags()> Public Enum GearSlotType As Integer
        Unknown1 = &H1
        Unknown2 = &H2
        Unknown4 = &H4
        Unknown8 = &H8
        Unknown10 = &H10
        Unknown20 = &H20
        Unknown40 = &H40
        Unknown80 = &H80
        Unknown100 = &H100
        Unknown200 = &H200
        Unknown400 = &H400
        Unknown800 = &H800
        Unknown1000 = &H1000
        Unknown2000 = &H2000
        Unknown4000 = &H4000
        Unknown8000 = &H8000
    End Enum

    <Flags()> Public Enum Factions As Integer
        Unknown1 = &H1
        Unknown2 = &H2
        Unknown4 = &H4
        Unknown8 = &H8
        Unknown10 = &H10
        Unknown20 = &H20
        Unknown40 = &H40
        Unknown80 = &H80
        Unknown100 = &H100
        Unknown200 = &H200
        Unknown400 = &H400
        Unknown800 = &H800
        Unknown1000 = &H1000
        Unknown2000 = &H2000
        Unknown4000 = &H4000
        Unknown8000 = &H8000
    End Enum

    <Flags()> Public Enum Sides As Integer
        Unknown1 = &H1
        Unknown2 = &H2
        Unknown4 = &H4
        Unknown8 = &H8
        Unknown10 = &H10
        Unknown20 = &H20
        Unknown40 = &H40
        Unknown80 = &H80
        Unknown100 = &H100
        Unknown200 = &H200
        Unknown400 = &H400
        Unknown800 = &H800
        Unknown1000 = &H1000
        Unknown2000 = &H2000
        Unknown4000 = &H4000
        Unknown8000 = &H8000
    End Enum

    ''' <summary>
    ''' Plain values from 0 to 3, not flags, so only one applies at a time.
    ''' </summary>
    Public Enum Race As Integer
        Unknown0 = 0
        Unknown1 = 1
        Unknown2 = 2
        Unknown3 = 3
    End Enum
End Module
