' Question and Answer read and write contest entries from a binary stream. A question is a
' correct-answer byte, a length-prefixed text and a counted list of answers, and each answer is a
' length-prefixed text. The prefixes count chars, which are decoded by the reader's encoding. Each
' Save writes fields in exactly the order its reader constructor consumes them. Entries built with
' the parameterless constructors need Text set before Save, since Save reads its Length.
Namespace Contest
Public Class Question
    Private _Question As String
    Private _CorrectAnswer As Integer
    Public Answers As New List(Of Answer)

    Sub New(ByRef br As IO.BinaryReader)
        ' The correct answer is stored as one byte. Save writes it with CByte, which throws for
        ' values outside 0 to 255.
        _CorrectAnswer = br.ReadByte()
        Dim length As Integer = br.ReadInt32()
        Text = New String(br.ReadChars(length))
        Dim size As Integer = br.ReadInt32()

        ' Size 0 gives a question with no answers, and Save then writes a count of 0.
        For i = 1 To size
            Answers.Add(New Answer(br))
        Next
    End Sub

    Sub New()

    End Sub

    Sub Save(ByRef bw As IO.BinaryWriter)
        bw.Write(CByte(_CorrectAnswer))
        bw.Write(_Question.Length)
        bw.Write(_Question.ToCharArray(), 0, _Question.Length)
        bw.Write(Answers.Count)
        For i = 0 To Answers.Count - 1
            Answers(i).Save(bw)
        Next
    End Sub

    Property Text As String
        Get
            Return _Question
        End Get
        Set(ByVal Value As String)
            _Question = Value
        End Set
    End Property

    Property CorrectAnswer As Integer
        Get
            Return _CorrectAnswer
        End Get
        Set(ByVal Value As Integer)
            _CorrectAnswer = Value
        End Set
    End Property

    Sub AddAnswer(ByVal Answer As Answer)
        Answers.Add(Answer)
    End Sub

    Sub RemoveAnswer(ByVal Answer As Answer)
        Answers.Remove(Answer)
    End Sub

End Class

Public Class Answer
    Private _Answer As String

    Sub New(ByRef br As IO.BinaryReader)
        Dim length As Integer = br.ReadInt32()
        Text = New String(br.ReadChars(length))
    End Sub

    Sub New()

    End Sub

    Sub Save(ByRef bw As IO.BinaryWriter)
        bw.Write(_Answer.Length)
        bw.Write(_Answer.ToCharArray(), 0, _Answer.Length)
    End Sub

    Property Text As String
        Get
            Return _Answer
        End Get
        Set(ByVal Value As String)
            _Answer = Value
        End Set
    End Property

End Class
End Namespace
