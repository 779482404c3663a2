' Models one bonus-attribute record: an ID, a 32-character name, an attribute type and up to three
' values, read from and written to the element file's binary streams and exported as XML. The type
' drives everything else. Value1Type and Value2Type decide whether each of the first two values is
' stored as a Single or an Integer, and GetValueCount decides how many values the type uses. Read
' and Write must follow the same type-dependent layout, and the value setters refuse nonzero
' entries for slots the current type does not use.
Imports System.IO
Imports System.Xml
Imports System.ComponentModel
Imports System.Drawing.Design
Imports JadeEdit.UITypeEditor

Namespace Element
Class AddedAttribute
    Inherits Element

    ''' <summary>
    ''' MyBase.New may already have called Read before _ListType is set here, so Read must not
    ''' depend on the list type.
    ''' </summary>
    Friend Sub New(ByRef ElementFile As ElementFile)
        MyBase.New(ElementFile)
        _ListType = ListType.AddedAttribute
    End Sub

    ''' <summary>
    ''' Type is copied first because its setter zeroes the value fields. Both the integer and float
    ''' slots are copied, so whichever one the type uses survives. Value3 comes after Type so its
    ''' setter checks the same value count as the source. The copy is appended to this record's own
    ''' list before it is returned.
    ''' </summary>
    Friend Overrides Function Clone() As Element
        Dim copy As New AddedAttribute(Me.ElementFile)
        copy.ID = ID
        copy.Name = Name
        copy.Type = Type
        copy.Value1i = Value1i
        copy.Value1f = Value1f
        copy.Value2i = Value2i
        copy.Value2f = Value2f
        copy.Value3 = Value3
        Me.ElementList.Add(copy)
        Return copy
    End Function

    Friend Overrides Function CanDelete() As Boolean
        Return True
    End Function 'CanDelete

    ''' <summary>
    ''' Value1 and Value2 are written as strings formatted from whichever typed field the type
    ''' selects.
    ''' </summary>
    Friend Overrides Sub Export()
        With ElementFile.XmlWriter
            .WriteStartElement("AddedAttribute")
            .WriteAttributeString("ver", Version)
            .WriteElementString("ID", ID)
            .WriteElementString("Name", Name)
            .WriteElementString("Type", Type)
            .WriteElementString("Value1", Value1)
            .WriteElementString("Value2", Value2)
            .WriteElementString("Value3", Value3)
            .WriteEndElement()
        End With
    End Sub


    Friend Overrides Sub Import()

    End Sub


    ''' <summary>
    ''' The record layout is an Int32 ID, 32 characters of name, an Int32 type, an Int32 value
    ''' count, then values 1 and 2 (each a Single or an Int32 depending on type) and an Int32 value
    ''' 3.
    ''' </summary>
    Friend Overrides Sub Read()
        With ElementFile.BinaryReader
            ID = .ReadInt32()
            Name = New String(.ReadChars(32))
            ' The backing field is set directly so the Type setter does not zero the values. The
            ' type must be known before the two reads below choose their format.
            _Type = CType(.ReadInt32(), AttribType)
            ' The stored count is discarded; Write recomputes it from the type.
            .ReadInt32() ' Value Count
            If Value1Type() Then
                _Value1f = .ReadSingle()
            Else
                _Value1i = .ReadInt32()
            End If
            If Value2Type() Then
                _Value2f = .ReadSingle()
            Else
                _Value2i = .ReadInt32()
            End If
            _Value3 = .ReadInt32()
        End With
    End Sub

    ''' <summary>
    ''' Mirrors Read field for field. The position is taken before the first byte, so Position marks
    ''' where this record starts in the output.
    ''' </summary>
    Friend Overrides Sub Write()
        With ElementFile.BinaryWriter
            _position = .BaseStream.Position
            .Write(ID)
            Common.WriteString(ElementFile.BinaryWriter, 32, Name)
            .Write(Type)
            ' For example, Skill_Cooldown_Reduction writes 2 here and then writes value 2 as a
            ' Single, while Unknown39 writes 3.
            .Write(GetValueCount())

            If Value1Type() Then
                .Write(Value1f)
            Else
                .Write(Value1i)
            End If
            If Value2Type() Then
                .Write(Value2f)
            Else
                .Write(Value2i)
            End If
            .Write(Value3)
        End With
    End Sub

    ''' <summary>
    ''' True when value 1 is a Single; every type not listed stores value 1 as an Int32.
    ''' </summary>
    Private Function Value1Type() As Boolean
        Select Case Type
            Case AttribType.Critstrike_Rate, AttribType.Critstrike_Bonus,
                AttribType.Health_Percent, AttribType.Spirit_Percent,
                AttribType.Attack_Power_Percent, AttribType.Defense_Percent,
                AttribType.Stun_Resistance_Percent, AttribType.Weaken_Resistance_Percent,
                AttribType.Paralyze_Resistance_Percent, AttribType.Silence_Resistance_Percent,
                AttribType.Sleep_Resistance_Percent, AttribType.Slow_Resistance_Percent,
                AttribType.Movement_Speed, AttribType.Health_Recovery_Rate,
                AttribType.Spirit_Recovery_Rate, AttribType.Experience_Percent,
                AttribType.Cash_Acquired_Percent, AttribType.Damage_Reduction_Percent,
                AttribType.Flight_Speed,
                AttribType.Crit_Null, AttribType.Crit_Shield,
                AttribType.Skill_Evasion, AttribType.Skill_Accuracy,
                AttribType.Dagos_Resistance, AttribType.Felkin_Resistance,
                AttribType.Fuwa_Resistance
                Return True
            Case Else
                Return False
        End Select
    End Function

    ''' <summary>
    ''' True only for Skill_Cooldown_Reduction.
    ''' </summary>
    Private Function Value2Type() As Boolean
        Select Case Type
            Case AttribType.Skill_Cooldown_Reduction
                Return True
            Case Else
                Return False
        End Select
    End Function

    ''' <summary>
    ''' Gives the number of meaningful values for the type. All three slots are read and written
    ''' regardless, and this count is what Write stores and what the Value2 and Value3 setters
    ''' check.
    ''' </summary>
    Private Function GetValueCount() As Integer
        Select Case Type
            Case AttribType.Bonus_Skill, AttribType.Skill_Cooldown_Reduction, AttribType.Skill_Rank_Increase
                Return 2
            Case AttribType.Unknown39
                Return 3
            Case Else
                Return 1
        End Select
    End Function

    ''' <summary>
    ''' Setting a type zeroes both forms of values 1 and 2, so a leftover integer is never
    ''' reinterpreted as a float or the reverse. Value 3 keeps its old value.
    ''' </summary>
    <CategoryAttribute("Default Category"), _
    DescriptionAttribute("(no description yet)")> _
    Public Property Type() As AttribType
        Get
            Return _Type
        End Get
        Set(ByVal value As AttribType)
            _Value1i = 0
            _Value1f = 0
            _Value2i = 0
            _Value2f = 0
            _Type = value
        End Set
    End Property

    ''' <summary>
    ''' Exposed as a String and converted implicitly to the Single or Integer field chosen by the
    ''' current type. A non-numeric entry raises a conversion error.
    ''' </summary>
    <CategoryAttribute("Default Category"), _
   DescriptionAttribute("(no description yet)")> _
    Public Property Value1() As String
        Get
            If Value1Type() Then
                Return _Value1f
            Else
                Return _Value1i
            End If
        End Get
        Set(ByVal value As String)

            If Value1Type() Then
                _Value1f = value
            Else
                _Value1i = value
            End If
        End Set
    End Property

    <CategoryAttribute("Default Category"), _
    DescriptionAttribute("(no description yet)")> _
    Public Property Value2() As String
        Get
            If Value2Type() Then
                Return _Value2f
            Else
                Return _Value2i
            End If
        End Get
        Set(ByVal value As String)
            ' For types with fewer than two values, only zero is accepted. For example, with
            ' Health, entering 5 shows a message and leaves the field unchanged, while entering 0
            ' is stored.
            If GetValueCount() < 2 Then
                If Value2Type() Then
                    Dim temp As Single = value
                    If temp <> 0 Then
                        MsgBox("This attribute type does not have a 2nd value.")
                        Exit Property
                    End If
                Else
                    Dim temp As Integer = value
                    If temp <> 0 Then
                        MsgBox("This attribute type does not have a 2nd value.")
                        Exit Property
                    End If
                End If
            End If

            If Value2Type() Then
                _Value2f = value
            Else
                _Value2i = value
            End If
        End Set
    End Property

    <CategoryAttribute("Default Category"), _
    DescriptionAttribute("(no description yet)")> _
    Public Property Value3() As Integer
        Get
            Return _Value3
        End Get
        Set(ByVal value As Integer)
            ' Only Unknown39 has a third value; for any other type, a nonzero entry is refused
            ' with a message.
            If GetValueCount() <> 3 And value <> 0 Then
                MsgBox("This attribute type does not have a 3rd value.")
                Exit Property
            End If
            _Value3 = value
        End Set
    End Property

    Private Property Value1i() As Integer
        Get
            Return _Value1i
        End Get
        Set(ByVal value As Integer)
            _Value1i = value
        End Set
    End Property

    Private Property Value2i() As Integer
        Get
            Return _Value2i
        End Get
        Set(ByVal value As Integer)
            _Value2i = value
        End Set
    End Property

    Private Property Value1f() As Single
        Get
            Return _Value1f
        End Get
        Set(ByVal value As Single)
            _Value1f = value
        End Set
    End Property

    Private Property Value2f() As Single
        Get
            Return _Value2f
        End Get
        Set(ByVal value As Single)
            _Value2f = value
        End Set
    End Property

    ''' <summary>
    ''' Only one field of each integer/float pair is meaningful at a time, chosen for the current
    ''' _Type.
    ''' </summary>
    Private _Type As AttribType
    Private _Value1i As Integer
    Private _Value1f As Single
    Private _Value2i As Integer
    Private _Value2f As Single
    Private _Value3 As Integer

    ''' <summary>
    ''' These members are the Int32 codes read and written for the type field, so renumbering them
    ''' would change how existing files are interpreted.
    ''' </summary>
    Public Enum AttribType As Integer
        Health = 1
        Spirit = 2
        Attack_Power = 3
        Defense = 4
        Accuracy = 5
        Evasion = 6
        Critstrike_Rate = 7
        Critstrike_Bonus = 8
        Stun_Resistance = 9
        Weaken_Resistance = 10
        Paralyze_Resistance = 11
        Silence_Resistance = 12
        Sleep_Resistance = 13
        Slow_Resistance = 14
        Health_Percent = 15
        Spirit_Percent = 16
        Attack_Power_Percent = 17
        Defense_Percent = 18
        Stun_Resistance_Percent = 19
        Weaken_Resistance_Percent = 20
        Paralyze_Resistance_Percent = 21
        Silence_Resistance_Percent = 22
        Sleep_Resistance_Percent = 23
        Slow_Resistance_Percent = 24
        Movement_Speed = 25
        Health_Recovery_Rate = 26
        Spirit_Recovery_Rate = 27
        Experience = 28
        Experience_Percent = 29
        Cash_Acquired = 30
        Cash_Acquired_Percent = 31
        Damage_Reduction = 32
        Damage_Reduction_Percent = 33
        Skill_Rank_Increase = 34
        Skill_Cooldown_Reduction = 35
        Bonus_Damage = 36
        Unknown37 = 37
        Bonus_Skill = 38
        Unknown39 = 39
        Flight_Speed = 40
        Crit_Null = 41
        Crit_Shield = 42
        Skill_Evasion = 43
        Skill_Accuracy = 44
        Unknown45 = 45
        Unknown46 = 46
        Dagos_Resistance = 47
        Felkin_Resistance = 48
        Fuwa_Resistance = 49
    End Enum

End Class
End Namespace
