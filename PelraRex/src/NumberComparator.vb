''' <summary>
''' Treats two phone numbers as equal when they match once formatting and prefixes are stripped.
''' Each string loses spaces, brackets and a '(0)' marker. Then a leading '+' or '00' splits off a
''' two-character country code, or a single leading '0' is dropped. The remaining digits must match
''' exactly, and the country codes are compared only when both numbers carry one.
''' </summary>
Public Class NumberComparator
    Implements IEqualityComparer(Of String)

    Public Overloads Function Equals(ByVal x As String, ByVal y As String) As Boolean Implements IEqualityComparer(Of String).Equals
        ' USA case 1: 999 123 456 
        ' USA case 2: (999) 123 456
        ' EU  case 1: +3211123456
        ' EU  case 2: 00321123456
        '
        ' Local numbers:
        ' USA case: (.)999#######
        ' EU  case: +32(0)11######

        ' Implement no code: GIGO
        Dim x_cc As String = ""
        Dim x_isint As Boolean
        Dim x_rest As String
        Dim y_cc As String = ""

        ' For example '+32 (0)11 123456', '0032 11 123456' and '011 123456' all reduce to the rest
        ' '11123456'. The first two also carry country code '32'. A Nothing argument throws on
        ' Replace.
        x = x.Replace("(0)", "").Replace(" ", "").Replace("(", "").Replace(")", "")
        y = y.Replace("(0)", "").Replace(" ", "").Replace("(", "").Replace(")", "")

        ' The country code is always taken as exactly two characters. If fewer than two characters
        ' follow the prefix, Substring throws ArgumentOutOfRangeException.
        If x.StartsWith("+") Then
            x_cc = x.Substring(1, 2)
            x_rest = x.Substring(3)
            x_isint = True
        ElseIf x.StartsWith("00") Then
            x_cc = x.Substring(2, 2)
            x_rest = x.Substring(4)
            x_isint = True
        ElseIf x.StartsWith("0") Then
            x_rest = x.Substring(1)
        Else
            x_rest = x
        End If

        Dim y_isint As Boolean
        Dim y_rest As String
        If y.StartsWith("+") Then
            y_cc = y.Substring(1, 2)
            y_rest = y.Substring(3)
            y_isint = True
        ElseIf y.StartsWith("00") Then
            y_cc = y.Substring(2, 2)
            y_rest = y.Substring(4)
            y_isint = True
        ElseIf y.StartsWith("0") Then
            y_rest = y.Substring(1)
        Else
            y_rest = y
        End If

        ' A national number such as '011123456' therefore equals both '+3211123456' and
        ' '+4411123456', since one side has no code to compare.
        If x_rest = y_rest Then
            ' Only if both international, check the country code
            If x_isint AndAlso y_isint Then
                If x_cc = y_cc Then
                    Return True
                End If
            Else
                Return True
            End If
        End If
        Return False
    End Function

    ''' <summary>
    ''' This hashes the raw text rather than the reduced form. Contains with this comparer checks
    ''' element by element through Equals, which is how SimpleContactStore uses it.
    ''' </summary>
    Public Overloads Function GetHashCode(ByVal obj As String) As Integer Implements IEqualityComparer(Of String).GetHashCode
        Return obj.GetHashCode()
    End Function
End Class
