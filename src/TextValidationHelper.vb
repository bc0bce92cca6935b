''' <summary>
''' Screens strings for characters and substrings the application rejects, with one function per
''' category and two combined checks built on them. Each Contains function returns True when the
''' input holds something to reject, so True means the input fails. Input must not be Nothing,
''' because every check calls a member on it.
''' </summary>
Public Module TextValidationHelper

    Public Function SimpleValidation(input As String) As Boolean
        ' Or, not OrElse, so all three checks run even after one has matched.
        Return ContainsSpecialCharacters(input) Or ContainsSQLInjection(input) Or ContainsPathInjection(input)
    End Function

    Public Function StrongValidation(input As String) As Boolean
        Return ContainsSpecialCharacters(input) Or ContainsSQLInjection(input) Or ContainsPathInjection(input) Or
               ContainsXSS(input) Or ContainsNonAsciiCharacters(input) Or ContainsInvalidEscapeCharacters(input)
    End Function


    Public Function ContainsSpecialCharacters(input As String) As Boolean
        ' Matching is per character, so any single one of these anywhere rejects the input; for
        ' example "a_b" fails on the underscore.
        Dim specialChars As String = "<>!@#%^&*()_+{}|<>?[];~"

        For Each c As Char In input
            If specialChars.Contains(c) Then
                Return True
            End If
        Next

        Return False
    End Function

    Public Function ContainsSQLInjection(input As String) As Boolean
        Dim sqlInjectionPatterns() As String = {"SELECT", "DROP", "INSERT", "DELETE", "UPDATE", "--"}

        For Each pattern As String In sqlInjectionPatterns
            ' Upper-casing makes the match case-insensitive, and it is a substring test, so
            ' "updated" also matches UPDATE.
            If input.ToUpper().Contains(pattern) Then
                Return True
            End If
        Next

        Return False
    End Function


    Public Function ContainsXSS(input As String) As Boolean
        If input.Contains("<script>") OrElse input.Contains("</script>") OrElse input.Contains("<img") OrElse input.Contains("onerror=") Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Function ContainsNonAsciiCharacters(input As String) As Boolean
        For Each c As Char In input
            ' Any code point above 127 counts, so "año" fails on ñ.
            If (AscW(c) > 127) Then
                Return True
            End If
        Next

        Return False
    End Function

    Private Function ContainsInvalidEscapeCharacters(input As String) As Boolean
        ' Simplified example: Reject input containing the null terminator character
        If input.Contains(ControlChars.NullChar) Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Function IsNumericInput(input As String) As Boolean
        ' All over an empty string is True, so "" counts as numeric.
        Return input.All(AddressOf Char.IsDigit)
    End Function

    Public Function ContainsPathInjection(input As String) As Boolean
        Dim list As String() = {"C:\", "\\", "../", "..\"}

        For Each i In list
            If input.Contains(i) Then
                Return True
            End If
        Next
        Return False
    End Function


End Module
