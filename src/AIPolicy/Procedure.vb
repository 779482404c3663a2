' Reads and writes one step of an AI policy from a binary stream: an Int32 procedure type, then
' that type's parameters, then an Int32 target, then an extra Int32 only when the target is Combo.
' The constructor picks from the type how many fields to read and keeps them in Parameters in file
' order. Most are boxed Integers, with Strings for Broadcast_Message and Monster_Spawn. Save
' replays the same layout from Parameters, so both Select blocks must agree field for field, or
' every later record in the stream shifts.
Namespace AIPolicy
Public Class Procedure
    Public Enum ProcedureType
        Attack = 0
        Cast_Skill = 1
        Broadcast_Message = 2
        Reset_Agro = 3
        Execute_ActionSet = 4
        Disable_ActionSet = 5
        Enable_ActionSet = 6
        Create_Timer = 7
        Remove_Timer = 8
        Run_Away = 9
        Be_Taunted = 10
        Fade_Target = 11
        Fade_Agro = 12
        Break = 13
        NPC_Generator = 14
        Monster_Spawn = 15
        Increment_Public_Counter = 16
        Player_Aimed_NPC_Spawn = 17
    End Enum

    ''' <summary>
    ''' Combo (6) is the only target value that brings the trailing Extra field, on both read and
    ''' write.
    ''' </summary>
    Public Enum TargetType
        Aggro_First = 0
        Aggro_Second = 1
        Aggro_Second_Random = 2
        Most_Health = 3
        Most_Spirit = 4
        Least_Health = 5
        Combo = 6
        [Self] = 7
        Unknown8 = 8
        Unknown9 = 9
        Unknown10 = 10
    End Enum

    Public Type As ProcedureType
    ''' <summary>
    ''' Entries keep stream order. Save's Case Else converts each one with CInt, so entries for
    ''' those types must stay convertible to Integer.
    ''' </summary>
    Public Parameters As New List(Of Object)
    Public Target As Integer
    Public Extra As Integer

    Sub New(ByRef br As IO.BinaryReader)
        Type = br.ReadInt32()

        ' Types with no Case here read no parameters and go straight to the target, because the
        ' Select has no Case Else. These include 19, 20 and any value above 23.
        Select Case Type
            Case ProcedureType.Attack
                Parameters.Add(br.ReadInt32())
            Case ProcedureType.Cast_Skill
                Parameters.Add(br.ReadInt32()) ' Skill ID
                Parameters.Add(br.ReadInt32()) ' Skill Level
            Case ProcedureType.Broadcast_Message
                ' Since we don't know how to decrypt this yet we need to save the message separately
                Dim length As Integer = br.ReadInt32()
                ' length is a byte count. With a UTF-16 reader, a prefix of 10 reads 5 chars.
                Parameters.Add(New String(br.ReadChars(length / 2)))
            Case ProcedureType.Reset_Agro

            Case ProcedureType.Execute_ActionSet
                Parameters.Add(br.ReadInt32())
            Case ProcedureType.Disable_ActionSet
                Parameters.Add(br.ReadInt32())
            Case ProcedureType.Enable_ActionSet
                Parameters.Add(br.ReadInt32())
            Case ProcedureType.Create_Timer
                Parameters.Add(br.ReadInt32()) 'Timer ID
                Parameters.Add(br.ReadInt32()) 'Interval
                Parameters.Add(br.ReadInt32()) 'Time to Expire
            Case ProcedureType.Remove_Timer
                Parameters.Add(br.ReadInt32()) 'Timer ID
            Case ProcedureType.Run_Away

            Case ProcedureType.Be_Taunted

            Case ProcedureType.Fade_Target

            Case ProcedureType.Fade_Agro

            Case ProcedureType.Break

            Case ProcedureType.NPC_Generator
                Parameters.Add(br.ReadInt32())
                Parameters.Add(br.ReadInt32())
            Case ProcedureType.Monster_Spawn
                Parameters.Add(br.ReadInt32())
                Parameters.Add(br.ReadInt32())
                Parameters.Add(br.ReadInt32())
                Parameters.Add(br.ReadInt32())

                ' Sixteen chars are read through the reader's encoding and any NUL padding is
                ' kept. Save writes them back at the same width through Common.WriteString.
                Parameters.Add(New String(br.ReadChars(16))) 'p4

                Parameters.Add(br.ReadInt32())
                Parameters.Add(br.ReadInt32())  'p6

            Case ProcedureType.Increment_Public_Counter
                Parameters.Add(br.ReadInt32())
                Parameters.Add(br.ReadInt32())
            Case ProcedureType.Player_Aimed_NPC_Spawn
                Parameters.Add(br.ReadInt32()) 'Parameters(0)
                Parameters.Add(br.ReadInt32()) 'Parameters(1)
                Parameters.Add(br.ReadInt32()) 'Parameters(2)
                Parameters.Add(br.ReadInt32()) 'Parameters(3)
                Parameters.Add(br.ReadInt32()) 'Parameters(4)
                Parameters.Add(br.ReadInt32()) 'Parameters(5)
            ' Codes 18 and 21 have no enum member and carry no parameters. Codes 22 and 23 carry
            ' two Int32s each, which Save's Case Else writes back in order.
            Case &H12
            Case &H15

            Case &H16
                Parameters.Add(br.ReadInt32())
                Parameters.Add(br.ReadInt32())
            Case &H17
                Parameters.Add(br.ReadInt32())
                Parameters.Add(br.ReadInt32())
        End Select

        Target = br.ReadInt32()

        ' If this was a combo then read the extra parameter
        If Target = TargetType.Combo Then
            Extra = br.ReadInt32()
        End If
    End Sub

    Sub Save(ByRef bw As IO.BinaryWriter)
        bw.Write(Type)

        Select Case Type
            Case ProcedureType.Broadcast_Message
                Dim t As String = Parameters(0)
                ' The prefix is in bytes, to match the reader's halving. "Hi" writes 4, and with a
                ' UTF-16 writer its two chars fill exactly those 4 bytes.
                bw.Write(t.Length * 2)
                bw.Write(t.ToCharArray(), 0, t.Length)
            Case ProcedureType.Monster_Spawn
                bw.Write(Parameters(0))
                bw.Write(Parameters(1))
                bw.Write(Parameters(2))
                bw.Write(Parameters(3))
                Common.WriteString(bw, 16, Parameters(4))
                bw.Write(Parameters(5))
                bw.Write(Parameters(6))
            Case Else
                ' Every other type writes its Integers in list order, including types that were
                ' read with no parameters. An empty list writes nothing between the type and the
                ' target.
                For Each param In Parameters
                    bw.Write(CInt(param))
                Next
        End Select

        bw.Write(Target)

        ' If this was a combo then write the extra parameter
        If Target = TargetType.Combo Then
            bw.Write(Extra)
        End If
    End Sub

End Class
End Namespace
