''' <summary>
''' A TextBox that checks its own text: a whole number from ValidMinSize to ValidMaxSize
''' (TypeInteger), or a length from ValidMinSize to ValidMaxSize characters (TypeString). A box
''' that isn't enabled is valid.
''' </summary>
Public Class ValidatingTextBox
    Inherits TextBox

    Public Enum ValidateType
        TypeInteger
        TypeString
    End Enum

    Public Property ValidType As ValidateType
    Public Property ValidMinSize As Integer
    Public Property ValidMaxSize As Integer

    Public ReadOnly Property IsValidated As Boolean
        Get
            Return InvalidReason = ""
        End Get
    End Property

    ''' <summary>
    ''' Why the text is invalid, or an empty string when it is valid.
    ''' </summary>
    Public ReadOnly Property InvalidReason As String
        Get
            ' A box that isn't enabled holds nothing being edited.
            If Not Enabled Then Return ""
            If ValidType = ValidateType.TypeInteger Then
                Dim value As Integer
                If Not Integer.TryParse(Text, value) Then Return "Must be a whole number."
                If value < ValidMinSize Or value > ValidMaxSize Then
                    Return "Must be from " & ValidMinSize & " to " & ValidMaxSize & "."
                End If
            ElseIf Text.Length < ValidMinSize Or Text.Length > ValidMaxSize Then
                Return "Must be from " & ValidMinSize & " to " & ValidMaxSize & " characters long."
            End If
            Return ""
        End Get
    End Property
End Class
