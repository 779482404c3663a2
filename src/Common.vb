Imports System.Net
Imports System.Text

Module Common
    'Checks the Value parameter if the specified Mask is ON (1) or OFF (0)
    Function CheckBitMask(ByRef Value As Integer, ByVal Mask As Integer) As Boolean
        Return (Value And Mask) > 0
    End Function

    ''' <summary>
    ''' Both conversions use code page 936; unmappable characters or bytes become the encoding's
    ''' replacement character instead of raising an error.
    ''' </summary>
    Function ConvertFromBig5(ByVal bytes() As Byte) As String
        ' In the following, you should set "936" to your code page
        Dim ecBig5 As Encoding = Encoding.GetEncoding(936)

        ' Convert the byte data into Unicode bytes.
        Dim utfunicode As Byte() = Encoding.Convert(ecBig5, Encoding.Unicode, bytes)

        ' Convert the new byte[] into a string.
        Return Encoding.Unicode.GetString(utfunicode)
    End Function

    Function ConvertToBig5(ByVal str As String) As Byte()
        ' In the following, you should set "936" to your code page
        Dim ecBig5 As Encoding = Encoding.GetEncoding(936)

        ' Convert the string into a byte[]
        Dim unicodebytes As Byte() = Encoding.Unicode.GetBytes(str)

        ' Perform the conversion from one encoding to the other
        Dim Bigbytes As Byte() = Encoding.Convert(Encoding.Unicode, ecBig5, unicodebytes)

        Return Bigbytes
    End Function

    Sub WriteString(ByRef bw As IO.BinaryWriter, ByVal length As Integer, ByVal value As String)
        ' PadRight never truncates, so a longer value is written whole. Each char goes through the
        ' writer's encoding, so 16 characters under UTF-16 take 32 bytes.
        value = value.PadRight(length, Chr(0))

        For i = 0 To value.Length - 1
            bw.Write(value(i))
        Next
    End Sub

    ''' <summary>
    ''' Keeps the text before the first NUL, e.g. "Orc" followed by two NULs gives "Orc"; strings
    ''' without a NUL pass unchanged.
    ''' </summary>
    Function FixString(ByVal str As String) As String
        Dim length As Integer = str.Length

        If str.Contains(vbNullChar) Then
            Return str.Substring(0, str.IndexOf(vbNullChar, StringComparison.Ordinal))
        End If

        Return str
    End Function

    Sub CheckUpdates(Optional ByVal promptalways As Boolean = False)
        With New WebClient
            Dim p As Preferences = frmMain.Preferences

            If Not p.CheckUpdatesUseProxy Then
                ' Nothing bypasses the system proxy; otherwise WebClient uses the default one.
                .Proxy = Nothing
            End If

            ' Network errors throw from here; nothing in this method catches them.
            Dim t As String = .DownloadString("http://editor-updates.example/version")
            Dim a() As String = t.Split(".")

            Dim update As Boolean = False

            ' Anything other than four dot-separated parts counts as no update.
            If (a.Length = 4) Then
                With My.Application.Info.Version
                    ' String parts are converted to numbers for comparison; a non-numeric part
                    ' throws InvalidCastException.
                    If a(0) > .Major Then
                        update = True
                    ElseIf a(1) > .Minor Then
                        update = True
                    ElseIf a(2) > .MajorRevision Then
                        update = True
                    ElseIf a(3) > .MinorRevision Then
                        update = True
                    End If
                End With
            End If

            If update Then
                Dim msgres As MsgBoxResult
                msgres = MsgBox("There is a new version. Click OK for more information.", MsgBoxStyle.OkCancel, "New version detected")

                If msgres = MsgBoxResult.Ok Then
                    Process.Start("http://editor-updates.example/")
                End If
            Else
                If promptalways Then
                    MsgBox("Program version up to date.")
                End If
            End If
        End With
    End Sub

    Sub ExceptionHandler(ByVal sender As Object, ByVal e As System.UnhandledExceptionEventArgs)
        With New frmException
            .Sender = sender
            .Exception = e.ExceptionObject
            .Populate()
            .ShowDialog()
        End With
    End Sub

    Sub ThreadExceptionHandler(ByVal sender As Object, ByVal e As System.Threading.ThreadExceptionEventArgs)
        With New frmException
            .Sender = sender
            .Exception = e.Exception
            .Populate()
            .ShowDialog()
        End With
    End Sub
End Module
