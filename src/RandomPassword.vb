Imports System.Security.Cryptography

''' <summary>
''' Builds passwords from four character groups in rounds: each round takes one character from every
''' group in random order, and a group repeats no character until all of its characters are used.
''' </summary>
Public Class RandomPassword

    ' Define default min and max password lengths.
    Private Shared DefaultMinLength As Integer = 8
    Private Shared DefaultMaxLength As Integer = 10

    ' Define supported password characters divided into groups.
    ' You can add (or remove) characters to (from) these groups.
    Private Shared PasswordCharsUpper As String = "ABCDEFGHJKMNLPQRSTUVWXYZ"
    Private Shared PasswordCharsLower As String = "abcdefghjkmnopqrstuvwxyz"
    Private Shared PasswordCharsNumeric As String = "0123456789"
    Private Shared PasswordCharsSpecial As String = "!*+-_."
    ''' <summary>
    ''' Generates a random password.
    ''' </summary>
    ''' <returns>
    ''' Randomly generated password.
    ''' </returns>
    ''' <remarks>
    ''' The length of the generated password will be determined at
    ''' random. It will be no shorter than the minimum default and
    ''' no longer than maximum default.
    ''' </remarks>
    Public Shared Function Generate() As String
        Return Generate(DefaultMinLength, DefaultMaxLength)
    End Function

    ''' <summary>
    ''' Generates a random password of the exact length.
    ''' </summary>
    ''' <param name="length">
    ''' Exact password length.
    ''' </param>
    ''' <returns>
    ''' Randomly generated password.
    ''' </returns>
    Public Shared Function Generate(ByVal length As Integer) As String
        Return Generate(length, length)
    End Function

    ''' <summary>
    ''' Generates a random password.
    ''' </summary>
    ''' <param name="minLength">
    ''' Minimum password length.
    ''' </param>
    ''' <param name="maxLength">
    ''' Maximum password length.
    ''' </param>
    ''' <returns>
    ''' Randomly generated password.
    ''' </returns>
    ''' <remarks>
    ''' The length of the generated password will be determined at
    ''' random and it will fall with the range determined by the
    ''' function parameters.
    ''' </remarks>
    Public Shared Function Generate(ByVal minLength As Integer,
                                    ByVal maxLength As Integer) As String
        ' Make sure that input parameters are valid.
        If (minLength <= 0 Or maxLength <= 0 Or minLength > maxLength) Then
            ' Invalid lengths return Nothing instead of throwing, so callers passing their own
            ' lengths must check the result.
            Return Nothing
        End If

        ' Create a local array containing supported password characters
        ' grouped by types. You can remove character groups from this
        ' array, but doing so will weaken the password strength.
        Dim charGroups As Char()() = New Char()() _
            {
                PasswordCharsUpper.ToCharArray(),
                PasswordCharsLower.ToCharArray(),
                PasswordCharsNumeric.ToCharArray(),
                PasswordCharsSpecial.ToCharArray()
            }

        ' Use this array to track the number of unused characters in each
        ' character group.
        Dim charsLeftInGroup As Integer() = New Integer(charGroups.Length - 1) {}

        ' Initially, all characters in each group are not used.
        Dim i As Integer
        For i = 0 To charsLeftInGroup.Length - 1
            charsLeftInGroup(i) = charGroups(i).Length
        Next i

        ' Use this array to track (iterate through) unused character groups.
        Dim leftGroupsOrder As Integer() = New Integer(charGroups.Length - 1) {}

        ' Initially, all character groups are not used.
        For i = 0 To leftGroupsOrder.Length - 1

            leftGroupsOrder(i) = i
        Next i

        ' Use a cryptographic random number generator for all random choices.
        Dim rng As New RNGCryptoServiceProvider()

        ' Create a new array holding the generated password
        Dim password As Char() = Nothing
        If minLength < maxLength Then
            ' NextRandom excludes its upper bound, so this array upper bound lies between
            ' minLength-1 and maxLength-1; for 8 and 10 that gives lengths 8, 9 or 10.
            password = New Char(NextRandom(rng, minLength - 1, maxLength)) {}
        Else
            password = New Char(minLength - 1) {}
        End If

        ' Index of the next character to be added to password.
        Dim nextCharIdx As Integer

        ' Index of the next character group to be processed.
        Dim nextGroupIdx As Integer

        ' Index which will be used to track not processed character groups.
        Dim nextLeftGroupsOrderIdx As Integer

        ' Index of the last non-processed character in a group.
        Dim lastCharIdx As Integer

        ' Index of the last non-processed group.
        Dim lastLeftGroupsOrderIdx As Integer = leftGroupsOrder.Length - 1
        ' Generate password characters one at a time.
        For i = 0 To password.Length - 1
            ' If only one character group remained unprocessed, process it;
            ' otherwise, pick a random character group from the unprocessed
            ' group list. To allow a special character to appear in the
            ' first position, increment the second parameter of the Next
            ' function call by one, i.e. lastLeftGroupsOrderIdx + 1.
            If lastLeftGroupsOrderIdx = 0 Then
                nextLeftGroupsOrderIdx = 0
            Else
                ' The upper bound here is exclusive, so the group in the top unprocessed slot is
                ' taken only once it is the last group left; in the first round that is the
                ' special group.
                nextLeftGroupsOrderIdx = NextRandom(rng, 0, lastLeftGroupsOrderIdx)
            End If

            ' Get the actual index of the character group, from which we will
            ' pick the next character.
            nextGroupIdx = leftGroupsOrder(nextLeftGroupsOrderIdx)

            ' Get the index of the last unprocessed characters in this group.
            lastCharIdx = charsLeftInGroup(nextGroupIdx) - 1

            ' If only one unprocessed character is left, pick it; otherwise,
            ' get a random character from the unused character list.
            If lastCharIdx = 0 Then
                nextCharIdx = 0
            Else
                ' Here the bound is raised by one, so every unused character, including the one in
                ' the top slot, can be chosen.
                nextCharIdx = NextRandom(rng, 0, lastCharIdx + 1)
            End If

            ' Add this character to the password.
            password(i) = charGroups(nextGroupIdx)(nextCharIdx)

            ' If we processed the last character in this group, start over.
            If lastCharIdx = 0 Then
                ' The swaps only reorder this call's arrays, because ToCharArray returns a new
                ' copy each time; resetting the count reuses the group in its shuffled order.
                charsLeftInGroup(nextGroupIdx) = charGroups(nextGroupIdx).Length
                ' There are more unprocessed characters left.
            Else
                ' Swap processed character with the last unprocessed character
                ' so that we don't pick it until we process all characters in
                ' this group.
                If lastCharIdx <> nextCharIdx Then
                    Dim temp As Char = charGroups(nextGroupIdx)(lastCharIdx)
                    charGroups(nextGroupIdx)(lastCharIdx) = charGroups(nextGroupIdx)(nextCharIdx)
                    charGroups(nextGroupIdx)(nextCharIdx) = temp
                End If
                ' Decrement the number of unprocessed characters in
                ' this group.
                charsLeftInGroup(nextGroupIdx) -= 1
            End If

            ' If we processed the last group, start all over.
            If lastLeftGroupsOrderIdx = 0 Then
                ' Groups therefore cycle in rounds of four: positions 0-3, 4-7 and so on each hold
                ' one character from every group, so a password of length 8 has exactly two of
                ' each.
                lastLeftGroupsOrderIdx = leftGroupsOrder.Length - 1
                ' There are more unprocessed groups left.
            Else
                ' Swap processed group with the last unprocessed group
                ' so that we don't pick it until we process all groups.
                If lastLeftGroupsOrderIdx <> nextLeftGroupsOrderIdx Then
                    Dim temp As Integer = leftGroupsOrder(lastLeftGroupsOrderIdx)
                    leftGroupsOrder(lastLeftGroupsOrderIdx) = leftGroupsOrder(nextLeftGroupsOrderIdx)
                    leftGroupsOrder(nextLeftGroupsOrderIdx) = temp
                End If
                ' Decrement the number of unprocessed groups.
                lastLeftGroupsOrderIdx -= 1
            End If
        Next i

        rng.Dispose()
        ' Convert password characters into a string and return the result.
        Return New [String](password)
    End Function

    ''' <summary>
    ''' Returns a uniformly distributed random integer that is greater than
    ''' or equal to minValue and less than maxValue.
    ''' </summary>
    Private Shared Function NextRandom(ByVal rng As RandomNumberGenerator,
                                       ByVal minValue As Integer,
                                       ByVal maxValue As Integer) As Integer
        If maxValue <= minValue Then
            Return minValue
        End If

        ' Widening to Long before subtracting keeps the range from overflowing Integer when the
        ' bounds are far apart.
        Dim range As UInteger = CUInt(CLng(maxValue) - minValue)
        ' Values at or above limit are drawn again so that every remainder is equally likely; for
        ' a range of 10, limit is 4294967290 and the six highest values are rejected.
        Dim limit As UInteger = (UInteger.MaxValue \ range) * range
        Dim buffer As Byte() = New Byte(3) {}
        Dim value As UInteger
        Do
            rng.GetBytes(buffer)
            value = BitConverter.ToUInt32(buffer, 0)
        Loop While value >= limit

        ' value Mod range is always below range, so the result stays below maxValue and cannot
        ' overflow.
        Return minValue + CInt(value Mod range)
    End Function
End Class
