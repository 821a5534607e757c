Namespace Infrastructure.Control

    ''' <summary>
    ''' Which typed characters an entry field takes (set on a text box through the WICExtender,
    ''' and on a WICComboBox for its type-ahead).
    ''' </summary>
    Public Enum AcceptedType
        ''' <summary>No rule: the field takes keys as it normally would.</summary>
        None = 0
        ''' <summary>Letters, digits, white space and punctuation; symbols such as + = &lt; &gt; $ | ~ are refused.</summary>
        text = 1
        ''' <summary>As text, with every letter put in lower case.</summary>
        low = 2
        ''' <summary>Every printable character, symbols included.</summary>
        ALL = 3
    End Enum

    Friend Module AcceptedTypeRules

        ''' <summary>
        ''' The character a field of the given type puts in for a typed character, or Nothing when
        ''' it refuses it. Control characters (backspace, enter, tab...) always pass unchanged.
        ''' </summary>
        Friend Function Admit(ByVal type As AcceptedType, ByVal typed As Char) As Char?
            If Char.IsControl(typed) OrElse type = AcceptedType.None Then
                Return typed
            End If
            Select Case type
                Case AcceptedType.ALL
                    Return typed
                Case AcceptedType.text
                    If IsTextCharacter(typed) Then
                        Return typed
                    End If
                Case AcceptedType.low
                    If IsTextCharacter(typed) Then
                        Return Char.ToLower(typed)
                    End If
            End Select
            Return Nothing
        End Function

        Private Function IsTextCharacter(ByVal typed As Char) As Boolean
            Return Char.IsLetterOrDigit(typed) OrElse Char.IsWhiteSpace(typed) OrElse Char.IsPunctuation(typed)
        End Function

    End Module

End Namespace
