' Holds one node of a condition tree stored in prefix order: an operator, a length-prefixed
' argument payload, and a type code that decides which child nodes follow. The constructor and
' Save walk the tree recursively with matching branches, so an unchanged node is written back in
' the order it was read.
Namespace AIPolicy
Public Class Condition
    Public OperatorID As OperatorType
    Public ArgumentBytes As Integer
    Public Value As Byte()          ' read ArgumentBytes
    Public Type As Integer          ' read 1 int32
    ' if Type is one, then it's two Conditions and two Subnodes

    Public ConditionLeft As Condition
    Public SubNode2 As Integer

    Public ConditionRight As Condition
    Public SubNode3 As Integer

    Public Sub New(ByRef br As IO.BinaryReader)
        OperatorID = br.ReadInt32()
        ArgumentBytes = br.ReadInt32
        ' ArgumentBytes sets how many payload bytes follow; for example, 4 reads four bytes and 0
        ' reads an empty array.
        Value = br.ReadBytes(ArgumentBytes)
        Type = br.ReadInt32

        If Type = 1 Then
            ' is a conditional node
            ConditionLeft = New Condition(br)
            SubNode2 = br.ReadInt32
            ConditionRight = New Condition(br)
            SubNode3 = br.ReadInt32
        ElseIf Type = 2 Then
            ConditionRight = New Condition(br)
            SubNode2 = br.ReadInt32
        End If
    End Sub

    Public Sub Save(ByRef bw As IO.BinaryWriter)
        ' The enum is cast to Int32 so that exactly four bytes are written, matching the ReadInt32
        ' in the constructor.
        bw.Write(CType(OperatorID, Int32))
        bw.Write(ArgumentBytes)
        bw.Write(Value)
        bw.Write(Type)

        If Type = 1 Then
            ' is a conditional node
            ConditionLeft.Save(bw)
            bw.Write(SubNode2)
            ConditionRight.Save(bw)
            bw.Write(SubNode3)
        ElseIf Type = 2 Then
            ConditionRight.Save(bw)
            bw.Write(SubNode2)
        End If
    End Sub

    Public Enum OperatorType As Integer
        Is_Timer_Ticking = 0
        Is_Health_Less = 1
        Is_Combat_Started = 2
        Randomize = 3
        Is_Target_Killed = 4
        xNOT = 5
        xxOR = 6
        xAND = 7
        Is_Dead = 8
        Plus = 9
        Minus = 10
        Equals = 11
        Greater_Than = 12
        Greater_Equal = 13
        Less_Than = 14
        Less_Equal = 15
        Public_Counter = 16
        Value = 17
        Unknown18 = 18
        Global_Counter = 19
        Unknown20 = 20
    End Enum
End Class
End Namespace
