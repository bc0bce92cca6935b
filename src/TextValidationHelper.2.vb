''' <summary>
''' Every check returns True when the input should be rejected and False when it passes. Passing
''' Nothing throws, because each check reads the string directly.
''' </summary>
Public Module TextValidationHelper

    ''' <summary>
    ''' This is lighter than StrongValidation: accented letters, script tags and null characters
    ''' pass here.
    ''' </summary>
    Public Function SimpleValidation(input As String) As Boolean

        Return ContainsSpecialCharacters(input) Or ContainsSQLInjection(input) Or ContainsPathInjection(input)

    End Function

    ' Method to validate the input string
    Public Function StrongValidation(input As String) As Boolean
        ' Check for dangerous special characters, SQL injection, XSS, non-ASCII characters, or invalid escape characters

        Return ContainsSpecialCharacters(input) _
            Or ContainsSQLInjection(input) _
            Or ContainsPathInjection(input) _
            Or ContainsXSS(input) _
            Or ContainsNonAsciiCharacters(input) _
            Or ContainsInvalidEscapeCharacters(input)

    End Function

    ' Method to check for dangerous special characters
    Public Function ContainsSpecialCharacters(input As String) As Boolean
        ' Underscore, parentheses and square brackets are also flagged, so text such as "Part_1"
        ' or "(caja)" is rejected.
        Dim dangerousCharacters As String = "<>!@#%^&*()_+{}|<>?[];~"

        For Each ch As Char In input
            If dangerousCharacters.Contains(ch) Then
                Return True ' Contains a dangerous character
            End If
        Next

        Return False ' No dangerous characters found
    End Function

    ' Method to check for SQL injection patterns
    Public Function ContainsSQLInjection(input As String) As Boolean
        ' List of common SQL injection patterns
        Dim sqlPatterns As String() = {"SELECT", "DROP", "INSERT", "DELETE", "UPDATE", "--"}

        For Each pattern As String In sqlPatterns
            ' The match is by substring after upper-casing, so "Selection" or "updated" is flagged
            ' too.
            If input.ToUpper().Contains(pattern) Then
                Return True ' Contains a SQL injection pattern
            End If
        Next

        Return False ' No SQL injection patterns found
    End Function

    ' Method to check for XSS patterns
    Public Function ContainsXSS(input As String) As Boolean
        ' Basic check for script tags or similar patterns

        If input.Contains("<script>") OrElse
           input.Contains("</script>") OrElse
           input.Contains("<img") OrElse
           input.Contains("onerror=") Then
            Return True ' Contains a potential XSS pattern
        End If

        Return False ' No XSS patterns found
    End Function

    ' Method to check for non-ASCII characters (Unicode attacks)
    Public Function ContainsNonAsciiCharacters(input As String) As Boolean
        For Each ch As Char In input
            ' Anything above code 127 counts, so "ñ" (241) or "é" (233) fails StrongValidation.
            If AscW(ch) > 127 Then
                Return True ' Contains non-ASCII character
            End If
        Next

        Return False ' All characters are ASCII
    End Function

    ' Method to detect invalid escape characters
    Private Function ContainsInvalidEscapeCharacters(input As String) As Boolean
        ' Null bytes are often used in attacks
        If input.Contains(vbNullChar) Then
            Return True ' Contains null characters, which could be used in attacks
        End If

        Return False ' No invalid escape characters found
    End Function

    ''' <summary>
    ''' Returns True for an empty string. Char.IsDigit also accepts digits from other scripts, not
    ''' only 0-9.
    ''' </summary>
    Public Function IsNumericInput(input As String) As Boolean
        ' Check if all characters in the string are numeric (0-9)
        Return input.All(AddressOf Char.IsDigit)
        ' Returns True if all characters are numeric (digits), False otherwise
    End Function

    Public Function ContainsPathInjection(input As String) As Boolean
        ' Lista de rutas críticas del sistema operativo que queremos evitar
        Dim dangerousPaths As String() = {"C:\", "\\", "../", "..\"}

        ' Si la entrada contiene alguna de estas rutas, entonces detectamos el path traversal
        For Each path As String In dangerousPaths
            ' The match is case-sensitive and ordinal, so only an upper-case "C:\" matches. "\\"
            ' matches any doubled backslash anywhere in the text.
            If input.Contains(path) Then
                Return True
            End If
        Next

        Return False ' No path traversal detected
    End Function

End Module
