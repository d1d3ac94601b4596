''' <summary>
''' Module members are shared, so callers use them without an instance or the module name.
''' </summary>
Module Conversions

    ''' <summary>
    ''' Returns two uppercase hex digits for 0 to 255, e.g. 200 gives "C8". Outside that range the
    ''' high part has no matching case, so only the low digit is returned.
    ''' </summary>
    Public Function DectoHex(ByVal D As Short) As String
        ' B will hold the high hex digit and A the low one, each as a value 0 to 15 when D is 0 to
        ' 255.
        Dim A, B As Short
        ' Int rounds down, so for 0 to 255 B and A are each 0 to 15 and B * 16 + A = D.
        B = Int(D / 16)
        ' A is D minus the largest multiple of 16 not above it. Int rounds negatives down too, so
        ' A is 0 to 15 for every D and the second Select always appends a digit. For -1, B =
        ' Int(-0.0625) = -1 and A = -1 + 16 = 15, giving "F". For 300, B = 18 and A = 12, giving
        ' "C".
        A = D - B * 16

        ' This Select assigns the first character rather than appending to it. When B is outside 0
        ' to 15 no case runs and the result stays Nothing, and appending a digit to Nothing gives
        ' that digit alone.
        Select Case B
            Case 0
                DectoHex = "0"
            Case 1
                DectoHex = "1"
            Case 2
                DectoHex = "2"
            Case 3
                DectoHex = "3"
            Case 4
                DectoHex = "4"
            Case 5
                DectoHex = "5"
            Case 6
                DectoHex = "6"
            Case 7
                DectoHex = "7"
            Case 8
                DectoHex = "8"
            Case 9
                DectoHex = "9"
            Case 10
                ' From 10 up the digits are the capital letters A to F, the only letter forms that
                ' valhex, valhex2 and hextobin accept. DectoHex(200) = "C8" therefore reads back
                ' through valhex2 as 12 * 16 + 8 = 200.
                DectoHex = "A"
            Case 11
                DectoHex = "B"
            Case 12
                DectoHex = "C"
            Case 13
                DectoHex = "D"
            Case 14
                DectoHex = "E"
            Case 15
                DectoHex = "F"
        End Select

        ' The low digit always follows the high one, so 0 to 255 always gives two characters, with
        ' a leading zero where needed: 10 gives "0A".
        Select Case A
            Case 0
                DectoHex = DectoHex + "0"
            Case 1
                DectoHex = DectoHex + "1"
            Case 2
                DectoHex = DectoHex + "2"
            Case 3
                DectoHex = DectoHex + "3"
            Case 4
                DectoHex = DectoHex + "4"
            Case 5
                DectoHex = DectoHex + "5"
            Case 6
                DectoHex = DectoHex + "6"
            Case 7
                DectoHex = DectoHex + "7"
            Case 8
                DectoHex = DectoHex + "8"
            Case 9
                DectoHex = DectoHex + "9"
            Case 10
                DectoHex = DectoHex + "A"
            Case 11
                DectoHex = DectoHex + "B"
            Case 12
                DectoHex = DectoHex + "C"
            Case 13
                DectoHex = DectoHex + "D"
            Case 14
                DectoHex = DectoHex + "E"
            Case 15
                DectoHex = DectoHex + "F"
        End Select
    End Function

    ''' <summary>
    ''' Converts a thermistor resistance in ohms to Celsius and Fahrenheit and returns both through
    ''' the ByRef parameters. Only elements 1 to 34 of the tables are filled and read.
    ''' </summary>
    Public Sub TempConvert(ByVal Ohm As Single, ByRef TempF As Single, ByRef TempC As Single)
        ' Index over table entries 2 to 33. The loop body also writes it, to end the search at the
        ' first match.
        Dim I As Short
        ' Both tables are local and rebuilt on each call. TabR(n) and TabT(n) form one pair, so an
        ' entry that is added or changed must use the same index in both.
        Dim TabR(40), TabT(40) As Single

        ' The pairs must stay in 5 degree steps with resistance falling as temperature rises. The
        ' search stops at the first lower resistance, and the interpolation assumes the
        ' neighbouring entry lies on the other side of Ohm.
        TabR(1) = 195652
        ' The temperatures follow TabT(n) = 5 * n - 45, so entry 1 is -40 and entry 34 is 125.
        ' This keeps the 5 degree step that the interpolation relies on.
        TabT(1) = -40

        ' Entries 1 and 2 are also the pair used for resistances above entry 1. For 243133 ohms
        ' the loop matches at I = 2 and gives -35 + 5 * 94962 / -47481 = -35 - 10 = -45 C.
        TabR(2) = 148171
        TabT(2) = -35

        TabR(3) = 113347
        TabT(3) = -30

        TabR(4) = 87559
        TabT(4) = -25

        TabR(5) = 68237
        TabT(5) = -20

        TabR(6) = 53649
        TabT(6) = -15

        TabR(7) = 42506
        TabT(7) = -10

        TabR(8) = 33892
        TabT(8) = -5

        TabR(9) = 27218
        TabT(9) = 0

        TabR(10) = 22021
        TabT(10) = 5

        TabR(11) = 17925
        TabT(11) = 10

        TabR(12) = 14673
        TabT(12) = 15

        TabR(13) = 12080
        TabT(13) = 20

        TabR(14) = 10000
        ' Ohm values between 12080 and 10000 match at I = 14 and interpolate toward this pair.
        ' Values between 10000 and 8314 match at I = 15 and use it as the cooler neighbour.
        TabT(14) = 25

        TabR(15) = 8314
        TabT(15) = 30

        TabR(16) = 6947
        TabT(16) = 35

        TabR(17) = 5833
        TabT(17) = 40

        TabR(18) = 4916
        TabT(18) = 45

        TabR(19) = 4160
        TabT(19) = 50

        TabR(20) = 3535
        TabT(20) = 55

        TabR(21) = 3014
        TabT(21) = 60

        TabR(22) = 2586
        TabT(22) = 65

        TabR(23) = 2227
        TabT(23) = 70

        TabR(24) = 1924
        TabT(24) = 75

        TabR(25) = 1668
        TabT(25) = 80

        TabR(26) = 1452
        TabT(26) = 85

        TabR(27) = 1268
        TabT(27) = 90

        TabR(28) = 1109
        TabT(28) = 95

        TabR(29) = 973
        TabT(29) = 100

        TabR(30) = 858
        TabT(30) = 105

        TabR(31) = 758
        TabT(31) = 110

        TabR(32) = 671
        TabT(32) = 115

        TabR(33) = 596
        ' Entry 33 is the last one the loop compares. The last interpolated interval therefore
        ' runs from 671 ohms at 115 C down to 596 ohms at 120 C, and anything lower takes the
        ' default set after the table.
        TabT(33) = 120

        TabR(34) = 531
        TabT(34) = 125

        ' Default when no entry matches. Any Ohm of 596 or less, including zero and negative
        ' values, gives 125 C, so readings between 531 and 596 also show 125.
        TempC = TabT(34)
        ' Finds the first entry whose resistance is below Ohm. Above 195652 the match is entry 2
        ' and the line through the first two entries is extended, so the result goes below -40.
        For I = 2 To 33
            ' An exact table resistance is not greater than itself, so the next entry handles it
            ' and still lands on the table temperature. For example, 10000 gives 30 - 5 * 1686 /
            ' 1686 = 25.
            If Ohm > TabR(I) Then
                ' Linear interpolation between entries I-1 and I. Resistance falls as temperature
                ' rises, so the divisor is negative and a larger Ohm pulls the result below
                ' TabT(I). Example: 11040 ohms lies between 12080 (20) and 10000 (25), giving 25 +
                ' 5 * 1040 / -2080 = 22.5 C.
                TempC = TabT(I) + (TabT(I) - TabT(I - 1)) * (Ohm - TabR(I)) / (TabR(I) - TabR(I - 1))
                ' Setting the counter past the upper bound makes Next end the loop, so the first
                ' match is kept.
                I = 34
            End If
        Next

        ' Example: 22.5 C gives 22.5 * 9 / 5 + 32 = 72.5 F.
        TempF = TempC * 9 / 5 + 32
    End Sub

    ''' <summary>
    ''' Val reads the leading number and stops at the first character it cannot use, always with a
    ''' period as the decimal separator. "12.5 Ah" gives 12.5, and text with no leading number gives
    ''' 0. Any exception from Val also yields 0.
    ''' </summary>
    Public Function ComboVal(ByVal Str As String) As Single
        ' The Try covers only the Val call, so the result is either the parsed number or 0.
        Try
            ' Val returns a Double, which is narrowed to Single here and keeps about seven
            ' significant digits. Val also skips blanks between digits, so "1 2" gives 12. It
            ' reads a leading &H as hex, so "&HFF" gives 255.
            ComboVal = Val(Str)
        Catch ex As Exception
            ' Callers cannot tell this failure result from valid text that reads as 0, such as "0"
            ' or "none".
            ComboVal = 0
        End Try
    End Function

    ''' <summary>
    ''' Gives the bar length in percent, 0 to 100, from the cube of Ahrs / MaxAhrs. The bar
    ''' therefore stays short until Ahrs nears MaxAhrs: 60 of 100 gives 21.6, which is returned as
    ''' 22.
    ''' </summary>
    Function ExpoBar(ByVal Ahrs As Single, ByVal MaxAhrs As Single) As Short
        ' Temp1 and Temp2 hold the cubes of Ahrs and MaxAhrs, and Temp3 holds the percentage that
        ' is clamped and returned.
        Dim Temp1, Temp2, Temp3 As Single

        ' The ^ operator works in Double, and the result is narrowed to Single on assignment. A
        ' negative Ahrs keeps its sign when cubed, so -2 gives -8.
        Temp1 = Ahrs ^ 3
        ' Cubing runs before MaxAhrs is checked, so a zero or negative MaxAhrs is cubed as well
        ' and its cube is simply not used.
        Temp2 = MaxAhrs ^ 3

        ' Only a positive MaxAhrs reaches the division, which keeps the sign of the ratio tied to
        ' Ahrs alone.
        If MaxAhrs > 0 Then
            ' The cube of a very small positive MaxAhrs can underflow to zero in a Single. In that
            ' case the bar is shown full rather than dividing by zero.
            If Temp2 <> 0 Then
                ' Dividing the cubes equals (Ahrs / MaxAhrs) ^ 3 * 100. For 90 of 100 that is
                ' 0.729 * 100 = 72.9, returned as 73.
                Temp3 = Temp1 / Temp2 * 100
            Else
                Temp3 = 100
            End If

            ' Any Ahrs above 0.1 shows at least 7. For example, 30 of 100 gives 2.7, which is
            ' raised to 7.
            If Ahrs > 0.1 And Temp3 < 7 Then
                ' The floor lifts tiny ratios as well: 1 of 1000 gives about 0.0000001 and is
                ' raised to 7. At Ahrs 0.05 no floor applies, so 0.05 of 1 gives 0.0125, which
                ' rounds to 0.
                Temp3 = 7
            End If
        Else
            ' A zero or negative MaxAhrs always gives an empty bar.
            Temp3 = 0
        End If

        ' Ahrs above MaxAhrs would exceed 100, and a negative Ahrs cubes below zero; both are
        ' clamped.
        If Temp3 > 100 Then Temp3 = 100
        ' After both clamps Temp3 is 0 to 100, so the conversion to Short on return cannot
        ' overflow.
        If Temp3 < 0 Then Temp3 = 0
        ' The implicit conversion to Short rounds halves to even. 50 of 100 gives 12.5 and returns
        ' 12.
        Return Temp3
    End Function

    ''' <summary>
    ''' Returns field number pos, counted from 0, of semicolon-separated text as a number. Example:
    ''' for "12.6;ON; Fast " pos 0 gives 12.6. A pos past the last semicolon, or a negative pos,
    ''' leaves the result at 0.
    ''' </summary>
    Public Function ConfigSingle(ByVal InStr As String, ByVal pos As Short) As Single
        Dim I, I3 As Short
        ' S1 ends as the first position of the field, or stays 0 when field pos is never reached.
        ' S2 counts the semicolons passed.
        Dim S1, S2 As Short
        ' All three start at 0, so the checks after the loop can use 0 to mean the position was
        ' not found.
        S2 = 0 : S1 = 0 : I3 = 0
        ' Field 0 has no semicolon in front of it, so it starts at the first character.
        If pos = 0 Then S1 = 1

        ' Text of 5 characters or fewer is treated as holding no fields at all.
        If Len(InStr) > 5 Then
            ' With "12.6;ON; Fast " and pos 0, S1 is already 1. The semicolon at position 5 makes
            ' S2 = 1, which is not pos, so I3 = 4 and the field is "12.6". A text of exactly five
            ' characters, such as "1;2;3", yields 0 for every pos.
            For I = 1 To Len(InStr)
                ' S2 counts the semicolons seen so far. The one whose count equals pos opens the
                ' field, and the next one after it closes the field.
                If Mid(InStr, I, 1) = ";" Then
                    ' S2 rises at every semicolon, whether or not the field has already been
                    ' found.
                    S2 = S2 + 1
                    ' For pos above 0 this holds at most once, at semicolon number pos. S2 is
                    ' never 0 after the increment, so field 0 never takes this branch.
                    If S2 = pos Then
                        ' The field starts just after its opening semicolon. In "12.6;ON; Fast "
                        ' the first semicolon is at 5, so field 1 starts at 6.
                        If S1 = 0 Then S1 = I + 1
                    ElseIf S1 > 0 Then
                        ' Assigning the loop bound makes Next end the loop once the closing
                        ' semicolon is found.
                        I3 = I - 1 : I = Len(InStr)
                    End If
                End If

            Next

            ' I3 = 0 means no closing semicolon was seen, so the field runs to the end of the
            ' text. CDec reads with the current culture's decimal separator and raises an
            ' exception for empty or non-numeric text; nothing here catches it.
            If S1 > 0 And I3 = 0 Then ConfigSingle = CDec(Mid(InStr, S1, Len(InStr) - S1 + 1))
            ' The field length is I3 - S1 + 1. For "12.6;ON; Fast " with pos 1, S1 = 6 and I3 = 7,
            ' which gives "ON".
            If S1 > 0 And I3 > 0 Then ConfigSingle = CDec(Mid(InStr, S1, I3 - S1 + 1))
        End If
    End Function

    ''' <summary>
    ''' Uses the same field search as ConfigSingle and returns the field trimmed and in upper case,
    ''' e.g. " fast " becomes "FAST". Returns "" when the field is missing or the text has 5
    ''' characters or fewer.
    ''' </summary>
    Public Function ConfigUcaseText(ByVal InStr As String, ByVal pos As Short) As String
        Dim I, I3 As Short
        Dim St1 As String
        Dim S1, S2 As Short
        S2 = 0 : S1 = 0 : I3 = 0
        ' St1 starts as "", which is what gets trimmed and returned when no field is found.
        St1 = ""
        ' Field 0 starts at the first character. Every other field gets its start from the
        ' matching semicolon inside the loop.
        If pos = 0 Then S1 = 1

        ' Nothing here converts the field, so an empty or non-numeric field raises no exception.
        ' "a;;bcd" with pos 1 gives S1 = 3 and I3 = 2, a length of 0, and so "".
        If Len(InStr) > 5 Then
            For I = 1 To Len(InStr)
                If Mid(InStr, I, 1) = ";" Then
                    S2 = S2 + 1
                    If S2 = pos Then
                        ' S2 equals pos only once, so the start is set at most once in this
                        ' branch.
                        If S1 = 0 Then S1 = I + 1
                    ElseIf S1 > 0 Then
                        ' I3 is the position just before the closing semicolon. Ending the loop
                        ' here keeps later semicolons from moving it.
                        I3 = I - 1 : I = Len(InStr)
                    End If
                End If
            Next

            ' The last field has no closing semicolon, so it runs to the end of the text. Pos 2 of
            ' "12.6;ON; Fast " has S1 = 9 and a length of 14 - 9 + 1 = 6, giving " Fast ", which
            ' becomes "FAST".
            If S1 > 0 And I3 = 0 Then St1 = Mid(InStr, S1, Len(InStr) - S1 + 1)
            ' The length I3 - S1 + 1 is 0 for an empty field between two semicolons, and Mid then
            ' gives "".
            If S1 > 0 And I3 > 0 Then St1 = Mid(InStr, S1, I3 - S1 + 1)
        End If

        ' Trim runs before UCase and removes only the ends, so inner spaces stay: " fast mode "
        ' gives "FAST MODE".
        Return UCase(Trim(St1))
    End Function

    ''' <summary>
    ''' Uses the same field search as ConfigSingle and returns the field trimmed, with its case
    ''' kept. Example: pos 2 of "12.6;ON; Fast " gives "Fast". Returns "" when the field is missing
    ''' or the text has 5 characters or fewer.
    ''' </summary>
    Public Function ConfigText(ByVal InStr As String, ByVal pos As Short) As String
        ' The search below matches the one in ConfigSingle and ConfigUcaseText. The three differ
        ' only in what they do with the field, so a change to the search has to be made in all
        ' three.
        Dim I, I3 As Short
        Dim St1 As String
        Dim S1, S2 As Short
        S2 = 0 : S1 = 0 : I3 = 0
        St1 = ""
        ' With pos 0 the field ends at the first semicolon: "12.6;ON; Fast " gives "12.6".
        If pos = 0 Then S1 = 1

        ' Text of 5 characters or fewer skips the search and returns "". This holds even for
        ' "ab;cd" with pos 0.
        If Len(InStr) > 5 Then
            For I = 1 To Len(InStr)
                If Mid(InStr, I, 1) = ";" Then
                    S2 = S2 + 1
                    If S2 = pos Then
                        If S1 = 0 Then S1 = I + 1
                    ElseIf S1 > 0 Then
                        I3 = I - 1 : I = Len(InStr)
                    End If
                End If
            Next

            ' I3 = 0 selects this branch for the last field, so a pos equal to the number of
            ' semicolons lands here.
            If S1 > 0 And I3 = 0 Then St1 = Mid(InStr, S1, Len(InStr) - S1 + 1)
            ' For "a;bc;d e" with pos 1, the semicolon at 2 gives S1 = 3 and the one at 5 gives I3
            ' = 4, so Mid takes 2 characters and returns "bc".
            If S1 > 0 And I3 > 0 Then St1 = Mid(InStr, S1, I3 - S1 + 1)
        End If

        ' Case is kept here, so "Fast" stays "Fast" where ConfigUcaseText gives "FAST".
        Return Trim(St1)
    End Function

    ''' <summary>
    ''' Trims the text, then turns every semicolon into a space, so the result can sit in one field
    ''' of the semicolon-separated text without adding a field. The trimmed length is kept, e.g.
    ''' "a;b" becomes "a b". Empty or all-blank input gives "".
    ''' </summary>
    Public Function NoSemi(ByVal InStr As String) As String
        Dim I As Short
        Dim C As Char
        ' Trimming happens before the replacement, so a semicolon at either end turns into a space
        ' that stays: " a; " becomes "a ".
        InStr = Trim(InStr)

        ' The result is built by appending one character per pass, starting from "".
        NoSemi = ""
        If Len(InStr) > 0 Then
            For I = 1 To Len(InStr)
                ' Mid gives a one-character string, which is stored as a Char for the comparison.
                C = Mid(InStr, I, 1)

                ' Only the semicolon is replaced. Every other character, inner spaces included, is
                ' copied unchanged.
                If C = ";" Then
                    ' A field written from NoSemi("x;y") reads back through ConfigText as "x y"
                    ' and does not split into two fields.
                    NoSemi = NoSemi + " "
                Else
                    NoSemi = NoSemi + C
                End If
            Next
        End If
    End Function


    ''' <summary>
    ''' Returns the value of a single uppercase hex digit. Lowercase letters, "0", longer strings
    ''' and any other text all return 0.
    ''' </summary>
    Public Function valhex(ByVal str2 As String) As Integer
        Dim Tmp As String
        ' The default 0 is also the right value for "0", so the chain needs no test for it.
        valhex = 0
        Tmp = str2
        ' The whole string must equal a single digit. "1 " and "12" fall through every test and
        ' give 0.
        If Tmp = "1" Then
            valhex = 1
        ElseIf Tmp = "2" Then
            valhex = 2
        ElseIf Tmp = "3" Then
            valhex = 3
        ElseIf Tmp = "4" Then
            valhex = 4
        ElseIf Tmp = "5" Then
            valhex = 5
        ElseIf Tmp = "6" Then
            valhex = 6
        ElseIf Tmp = "7" Then
            valhex = 7
        ElseIf Tmp = "8" Then
            valhex = 8
        ElseIf Tmp = "9" Then
            valhex = 9
        ElseIf Tmp = "A" Then
            ' The letters map to 10 to 15, matching what DectoHex writes. valhex("C") * 16 +
            ' valhex("8") = 200 rebuilds the value that DectoHex(200) split.
            valhex = 10
        ElseIf Tmp = "B" Then
            valhex = 11
        ElseIf Tmp = "C" Then
            valhex = 12
        ElseIf Tmp = "D" Then
            valhex = 13
        ElseIf Tmp = "E" Then
            valhex = 14
        ElseIf Tmp = "F" Then
            valhex = 15
        End If
    End Function

    ''' <summary>
    ''' Returns the value of the first two characters read as uppercase hex, e.g. "C8" gives 192 + 8
    ''' = 200. Any character other than 1 to 9 or A to F counts as 0, so lowercase letters read as
    ''' 0. GetChar raises an exception when the text is shorter than two characters.
    ''' </summary>
    Public Function valhex2(ByVal str2 As String) As Integer
        ' Starting at 0 means "0" and unrecognised characters both add nothing, so neither Select
        ' needs a Case "0".
        valhex2 = 0

        ' The first character is the high digit, so each case holds the digit times 16: "C" is 12
        ' * 16 = 192.
        Select Case GetChar(str2, 1)
            Case "1"
                valhex2 = 16
            Case "2"
                valhex2 = 32
            Case "3"
                valhex2 = 48
            Case "4"
                valhex2 = 64
            Case "5"
                valhex2 = 80
            Case "6"
                valhex2 = 96
            Case "7"
                valhex2 = 112
            Case "8"
                valhex2 = 128
            Case "9"
                valhex2 = 144
            Case "A"
                valhex2 = 160
            Case "B"
                valhex2 = 176
            Case "C"
                valhex2 = 192
            Case "D"
                valhex2 = 208
            Case "E"
                valhex2 = 224
            Case "F"
                valhex2 = 240
        End Select

        ' The second character adds its digit value directly. "0F" gives 0 + 15 = 15, and "FF"
        ' gives 240 + 15 = 255.
        Select Case GetChar(str2, 2)
            Case "1"
                valhex2 = valhex2 + 1
            Case "2"
                valhex2 = valhex2 + 2
            Case "3"
                valhex2 = valhex2 + 3
            Case "4"
                valhex2 = valhex2 + 4
            Case "5"
                valhex2 = valhex2 + 5
            Case "6"
                valhex2 = valhex2 + 6
            Case "7"
                valhex2 = valhex2 + 7
            Case "8"
                valhex2 = valhex2 + 8
            Case "9"
                valhex2 = valhex2 + 9
            Case "A"
                valhex2 = valhex2 + 10
            Case "B"
                valhex2 = valhex2 + 11
            Case "C"
                valhex2 = valhex2 + 12
            Case "D"
                valhex2 = valhex2 + 13
            Case "E"
                valhex2 = valhex2 + 14
            Case "F"
                valhex2 = valhex2 + 15
        End Select
    End Function

    ''' <summary>
    ''' Splits two hex characters into eight bits, with field(0) lowest and field(7) highest. "C8"
    ''' sets field(7), field(6) and field(3). A character outside 0 to 9 and A to F leaves its four
    ''' bits False. Needs at least two characters.
    ''' </summary>
    Public Function hextobin(ByVal str2 As String) As Boolean()
        ' The declaration makes eight elements, 0 to 7, all starting False. A new array is made on
        ' each call, so changing a returned array does not affect later calls.
        Dim field(7) As Boolean

        ' The first character sets the high four bits, from field(7) for its 8s place down to
        ' field(4) for its 1s place.
        Select Case GetChar(str2, 1)
            ' This case writes False to bits that are already False, so "0" gives the same result
            ' as an unrecognised character.
            Case "0"
                field(7) = False
                field(6) = False
                field(5) = False
                field(4) = False
            Case "1"
                field(7) = False
                field(6) = False
                field(5) = False
                field(4) = True
            Case "2"
                field(7) = False
                field(6) = False
                field(5) = True
                field(4) = False
            Case "3"
                field(7) = False
                field(6) = False
                field(5) = True
                field(4) = True
            Case "4"
                field(7) = False
                field(6) = True
                field(5) = False
                field(4) = False
            Case "5"
                field(7) = False
                field(6) = True
                field(5) = False
                field(4) = True
            Case "6"
                field(7) = False
                field(6) = True
                field(5) = True
                field(4) = False
            Case "7"
                field(7) = False
                field(6) = True
                field(5) = True
                field(4) = True
            Case "8"
                field(7) = True
                field(6) = False
                field(5) = False
                field(4) = False
            Case "9"
                field(7) = True
                field(6) = False
                field(5) = False
                field(4) = True
            ' "A" is 1010 in binary, so field(7) and field(5) are True.
            Case "A"
                field(7) = True
                field(6) = False
                field(5) = True
                field(4) = False
            Case "B"
                field(7) = True
                field(6) = False
                field(5) = True
                field(4) = True
            Case "C"
                field(7) = True
                field(6) = True
                field(5) = False
                field(4) = False
            Case "D"
                field(7) = True
                field(6) = True
                field(5) = False
                field(4) = True
            Case "E"
                field(7) = True
                field(6) = True
                field(5) = True
                field(4) = False
            Case "F"
                field(7) = True
                field(6) = True
                field(5) = True
                field(4) = True
        End Select

        ' The second character sets field(3) down to field(0) the same way. "3F" leaves field(7)
        ' and field(6) False and sets field(5) through field(0).
        Select Case GetChar(str2, 2)
            Case "0"
                field(3) = False
                field(2) = False
                field(1) = False
                field(0) = False
            Case "1"
                field(3) = False
                field(2) = False
                field(1) = False
                field(0) = True
            Case "2"
                field(3) = False
                field(2) = False
                field(1) = True
                field(0) = False
            Case "3"
                field(3) = False
                field(2) = False
                field(1) = True
                field(0) = True
            Case "4"
                field(3) = False
                field(2) = True
                field(1) = False
                field(0) = False
            Case "5"
                field(3) = False
                field(2) = True
                field(1) = False
                field(0) = True
            Case "6"
                field(3) = False
                field(2) = True
                field(1) = True
                field(0) = False
            Case "7"
                field(3) = False
                field(2) = True
                field(1) = True
                field(0) = True
            Case "8"
                field(3) = True
                field(2) = False
                field(1) = False
                field(0) = False
            Case "9"
                field(3) = True
                field(2) = False
                field(1) = False
                field(0) = True
            Case "A"
                field(3) = True
                field(2) = False
                field(1) = True
                field(0) = False
            Case "B"
                field(3) = True
                field(2) = False
                field(1) = True
                field(0) = True
            Case "C"
                field(3) = True
                field(2) = True
                field(1) = False
                field(0) = False
            Case "D"
                field(3) = True
                field(2) = True
                field(1) = False
                field(0) = True
            Case "E"
                field(3) = True
                field(2) = True
                field(1) = True
                field(0) = False
            Case "F"
                field(3) = True
                field(2) = True
                field(1) = True
                field(0) = True
        End Select

        ' Each element stands for 2 to the power of its index. Adding those values for the True
        ' elements gives valhex2 of the same text.
        hextobin = field

    End Function

    ''' <summary>
    ''' Uses the same eight-bit layout as hextobin, built from a number 0 to 255; 200 sets field(7),
    ''' field(6) and field(3). Outside that range B matches no case and the high four bits stay
    ''' False.
    ''' </summary>
    Public Function Dectobin(ByVal D As Short) As Boolean()
        ' A fresh eight-element array, laid out as in hextobin, with every element starting False.
        Dim field(7) As Boolean
        Dim A, B As Short
        ' For 0 to 255, B is 0 to 15 and selects the high four bits.
        B = Int(D / 16)
        ' Int rounds down, so A is 0 to 15 for any D and the low four bits are always set from D.
        ' For -1, A = 15 and field(3) through field(0) are True. For 256, B = 16 and A = 0, so the
        ' array is all False.
        A = D - B * 16

        ' The cases follow the binary form of B: 12 is 1100, so field(7) and field(6) are True.
        Select Case B
            Case 0
                field(7) = False
                field(6) = False
                field(5) = False
                field(4) = False
            Case 1
                field(7) = False
                field(6) = False
                field(5) = False
                field(4) = True
            Case 2
                field(7) = False
                field(6) = False
                field(5) = True
                field(4) = False
            Case 3
                field(7) = False
                field(6) = False
                field(5) = True
                field(4) = True
            Case 4
                field(7) = False
                field(6) = True
                field(5) = False
                field(4) = False
            Case 5
                field(7) = False
                field(6) = True
                field(5) = False
                field(4) = True
            Case 6
                field(7) = False
                field(6) = True
                field(5) = True
                field(4) = False
            Case 7
                field(7) = False
                field(6) = True
                field(5) = True
                field(4) = True
            Case 8
                field(7) = True
                field(6) = False
                field(5) = False
                field(4) = False
            Case 9
                field(7) = True
                field(6) = False
                field(5) = False
                field(4) = True
            Case 10
                field(7) = True
                field(6) = False
                field(5) = True
                field(4) = False
            Case 11
                field(7) = True
                field(6) = False
                field(5) = True
                field(4) = True
            Case 12
                field(7) = True
                field(6) = True
                field(5) = False
                field(4) = False
            Case 13
                field(7) = True
                field(6) = True
                field(5) = False
                field(4) = True
            Case 14
                field(7) = True
                field(6) = True
                field(5) = True
                field(4) = False
            Case 15
                field(7) = True
                field(6) = True
                field(5) = True
                field(4) = True
        End Select

        ' For two uppercase hex digits s, Dectobin(valhex2(s)) gives the same array as
        ' hextobin(s). Both give field(7), field(6) and field(3) for "C8".
        Select Case A
            Case 0
                field(3) = False
                field(2) = False
                field(1) = False
                field(0) = False
            Case 1
                field(3) = False
                field(2) = False
                field(1) = False
                field(0) = True
            Case 2
                field(3) = False
                field(2) = False
                field(1) = True
                field(0) = False
            Case 3
                field(3) = False
                field(2) = False
                field(1) = True
                field(0) = True
            Case 4
                field(3) = False
                field(2) = True
                field(1) = False
                field(0) = False
            Case 5
                field(3) = False
                field(2) = True
                field(1) = False
                field(0) = True
            Case 6
                field(3) = False
                field(2) = True
                field(1) = True
                field(0) = False
            Case 7
                field(3) = False
                field(2) = True
                field(1) = True
                field(0) = True
            Case 8
                field(3) = True
                field(2) = False
                field(1) = False
                field(0) = False
            Case 9
                field(3) = True
                field(2) = False
                field(1) = False
                field(0) = True
            Case 10
                field(3) = True
                field(2) = False
                field(1) = True
                field(0) = False
            Case 11
                field(3) = True
                field(2) = False
                field(1) = True
                field(0) = True
            Case 12
                field(3) = True
                field(2) = True
                field(1) = False
                field(0) = False
            Case 13
                field(3) = True
                field(2) = True
                field(1) = False
                field(0) = True
            Case 14
                field(3) = True
                field(2) = True
                field(1) = True
                field(0) = False
            Case 15
                field(3) = True
                field(2) = True
                field(1) = True
                field(0) = True
        End Select

        Dectobin = field

    End Function

    ''' <summary>
    ''' Returns the unsigned value, 0 to 65535, of four hex characters, e.g. "FF38" gives 65336.
    ''' Uses the same digit rules as valhex2 and needs at least four characters.
    ''' </summary>
    Public Function valhex4(ByVal str4 As String) As Integer
        ' Unrecognised characters and "0" add nothing, as in valhex2.
        valhex4 = 0

        ' The first character weighs 4096, which is 16 ^ 3, so "F" adds 15 * 4096 = 61440. Only
        ' the first four characters are read, so "FF38AB" also gives 65336.
        Select Case GetChar(str4, 1)
            Case "1"
                valhex4 = 4096
            Case "2"
                valhex4 = 8192
            Case "3"
                valhex4 = 12288
            Case "4"
                valhex4 = 16384
            Case "5"
                valhex4 = 20480
            Case "6"
                valhex4 = 24576
            Case "7"
                valhex4 = 28672
            Case "8"
                valhex4 = 32768
            Case "9"
                valhex4 = 36864
            Case "A"
                valhex4 = 40960
            Case "B"
                valhex4 = 45056
            Case "C"
                valhex4 = 49152
            Case "D"
                valhex4 = 53248
            Case "E"
                valhex4 = 57344
            Case "F"
                valhex4 = 61440
        End Select

        ' The second character weighs 256, so "F" adds 3840.
        Select Case GetChar(str4, 2)
            Case "1"
                valhex4 = valhex4 + 256
            Case "2"
                valhex4 = valhex4 + 512
            Case "3"
                valhex4 = valhex4 + 768
            Case "4"
                valhex4 = valhex4 + 1024
            Case "5"
                valhex4 = valhex4 + 1280
            Case "6"
                valhex4 = valhex4 + 1536
            Case "7"
                valhex4 = valhex4 + 1792
            Case "8"
                valhex4 = valhex4 + 2048
            Case "9"
                valhex4 = valhex4 + 2304
            Case "A"
                valhex4 = valhex4 + 2560
            Case "B"
                valhex4 = valhex4 + 2816
            Case "C"
                valhex4 = valhex4 + 3072
            Case "D"
                valhex4 = valhex4 + 3328
            Case "E"
                valhex4 = valhex4 + 3584
            Case "F"
                valhex4 = valhex4 + 3840
        End Select

        ' The third character weighs 16, so "3" adds 48.
        Select Case GetChar(str4, 3)
            Case "1"
                valhex4 = valhex4 + 16
            Case "2"
                valhex4 = valhex4 + 32
            Case "3"
                valhex4 = valhex4 + 48
            Case "4"
                valhex4 = valhex4 + 64
            Case "5"
                valhex4 = valhex4 + 80
            Case "6"
                valhex4 = valhex4 + 96
            Case "7"
                valhex4 = valhex4 + 112
            Case "8"
                valhex4 = valhex4 + 128
            Case "9"
                valhex4 = valhex4 + 144
            Case "A"
                valhex4 = valhex4 + 160
            Case "B"
                valhex4 = valhex4 + 176
            Case "C"
                valhex4 = valhex4 + 192
            Case "D"
                valhex4 = valhex4 + 208
            Case "E"
                valhex4 = valhex4 + 224
            Case "F"
                valhex4 = valhex4 + 240
        End Select

        ' The fourth character adds its own value. "1234" gives 4096 + 512 + 48 + 4 = 4660.
        Select Case GetChar(str4, 4)
            Case "1"
                valhex4 = valhex4 + 1
            Case "2"
                valhex4 = valhex4 + 2
            Case "3"
                valhex4 = valhex4 + 3
            Case "4"
                valhex4 = valhex4 + 4
            Case "5"
                valhex4 = valhex4 + 5
            Case "6"
                valhex4 = valhex4 + 6
            Case "7"
                valhex4 = valhex4 + 7
            Case "8"
                valhex4 = valhex4 + 8
            Case "9"
                valhex4 = valhex4 + 9
            Case "A"
                valhex4 = valhex4 + 10
            Case "B"
                valhex4 = valhex4 + 11
            Case "C"
                valhex4 = valhex4 + 12
            Case "D"
                valhex4 = valhex4 + 13
            Case "E"
                valhex4 = valhex4 + 14
            Case "F"
                valhex4 = valhex4 + 15
        End Select
    End Function

    ''' <summary>
    ''' Does the same as valhex4, then reinterprets the result as a signed 16-bit value.
    ''' </summary>
    Public Function valhex4S(ByVal str4 As String) As Integer
        ' The sum is built exactly as in valhex4, and only the final step differs.
        valhex4S = 0

        ' A first digit from 8 to F puts the sum at 32768 or more, the range the final step turns
        ' negative. A first digit from 0 to 7 keeps the result at 0 or above.
        Select Case GetChar(str4, 1)
            Case "1"
                valhex4S = 4096
            Case "2"
                valhex4S = 8192
            Case "3"
                valhex4S = 12288
            Case "4"
                valhex4S = 16384
            Case "5"
                valhex4S = 20480
            Case "6"
                valhex4S = 24576
            Case "7"
                valhex4S = 28672
            Case "8"
                valhex4S = 32768
            Case "9"
                valhex4S = 36864
            Case "A"
                valhex4S = 40960
            Case "B"
                valhex4S = 45056
            Case "C"
                valhex4S = 49152
            Case "D"
                valhex4S = 53248
            Case "E"
                valhex4S = 57344
            Case "F"
                valhex4S = 61440
        End Select

        Select Case GetChar(str4, 2)
            Case "1"
                valhex4S = valhex4S + 256
            Case "2"
                valhex4S = valhex4S + 512
            Case "3"
                valhex4S = valhex4S + 768
            Case "4"
                valhex4S = valhex4S + 1024
            Case "5"
                valhex4S = valhex4S + 1280
            Case "6"
                valhex4S = valhex4S + 1536
            Case "7"
                valhex4S = valhex4S + 1792
            Case "8"
                valhex4S = valhex4S + 2048
            Case "9"
                valhex4S = valhex4S + 2304
            Case "A"
                valhex4S = valhex4S + 2560
            Case "B"
                valhex4S = valhex4S + 2816
            Case "C"
                valhex4S = valhex4S + 3072
            Case "D"
                valhex4S = valhex4S + 3328
            Case "E"
                valhex4S = valhex4S + 3584
            Case "F"
                valhex4S = valhex4S + 3840
        End Select

        Select Case GetChar(str4, 3)
            Case "1"
                valhex4S = valhex4S + 16
            Case "2"
                valhex4S = valhex4S + 32
            Case "3"
                valhex4S = valhex4S + 48
            Case "4"
                valhex4S = valhex4S + 64
            Case "5"
                valhex4S = valhex4S + 80
            Case "6"
                valhex4S = valhex4S + 96
            Case "7"
                valhex4S = valhex4S + 112
            Case "8"
                valhex4S = valhex4S + 128
            Case "9"
                valhex4S = valhex4S + 144
            Case "A"
                valhex4S = valhex4S + 160
            Case "B"
                valhex4S = valhex4S + 176
            Case "C"
                valhex4S = valhex4S + 192
            Case "D"
                valhex4S = valhex4S + 208
            Case "E"
                valhex4S = valhex4S + 224
            Case "F"
                valhex4S = valhex4S + 240
        End Select

        ' "FFFF" sums to 65535 and becomes -1.
        Select Case GetChar(str4, 4)
            Case "1"
                valhex4S = valhex4S + 1
            Case "2"
                valhex4S = valhex4S + 2
            Case "3"
                valhex4S = valhex4S + 3
            Case "4"
                valhex4S = valhex4S + 4
            Case "5"
                valhex4S = valhex4S + 5
            Case "6"
                valhex4S = valhex4S + 6
            Case "7"
                valhex4S = valhex4S + 7
            Case "8"
                valhex4S = valhex4S + 8
            Case "9"
                valhex4S = valhex4S + 9
            Case "A"
                valhex4S = valhex4S + 10
            Case "B"
                valhex4S = valhex4S + 11
            Case "C"
                valhex4S = valhex4S + 12
            Case "D"
                valhex4S = valhex4S + 13
            Case "E"
                valhex4S = valhex4S + 14
            Case "F"
                valhex4S = valhex4S + 15
        End Select

        ' Reads the 16-bit value as two's complement. Example: "FF38" gives 65336 - 65536 = -200,
        ' "8000" gives -32768 and "7FFF" stays 32767.
        If valhex4S > 32767 Then valhex4S = valhex4S - 65536
    End Function

    ''' <summary>
    ''' Sums eight hex characters, each multiplied by 16 to the power of its distance from the right
    ''' end, e.g. "0000012C" gives 300. Needs at least eight characters; lowercase letters and other
    ''' characters count as 0.
    ''' </summary>
    Public Function valhex8(ByVal str8 As String) As Long
        ' The result is a Long because sums from "80000000" upward exceed the Integer range.
        valhex8 = 0

        ' The first character weighs 16 ^ 7 = 268435456. Only the first eight characters are read.
        Select Case GetChar(str8, 1)

            Case "1"
                valhex8 = 268435456
            Case "2"
                valhex8 = 536870912
            Case "3"
                valhex8 = 805306368
            Case "4"
                valhex8 = 1073741824
            Case "5"
                valhex8 = 1342177280
            Case "6"
                valhex8 = 1610612736
            Case "7"
                valhex8 = 1879048192
            Case "8"
                ' 2147483648 is one more than the Integer maximum, so this case alone already
                ' needs the Long result.
                valhex8 = 2147483648
            Case "9"
                valhex8 = 2415919104
            Case "A"
                valhex8 = 2684354560
            Case "B"
                valhex8 = 2952790016
            Case "C"
                valhex8 = 3221225472
            Case "D"
                valhex8 = 3489660928
            Case "E"
                valhex8 = 3758096384
            Case "F"
                valhex8 = 4026531840


        End Select

        ' The second character weighs 16 ^ 6 = 16777216.
        Select Case GetChar(str8, 2)

            Case "1"
                valhex8 = valhex8 + 16777216
            Case "2"
                valhex8 = valhex8 + 33554432
            Case "3"
                valhex8 = valhex8 + 50331648
            Case "4"
                valhex8 = valhex8 + 67108864
            Case "5"
                valhex8 = valhex8 + 83886080
            Case "6"
                valhex8 = valhex8 + 100663296
            Case "7"
                valhex8 = valhex8 + 117440512
            Case "8"
                valhex8 = valhex8 + 134217728
            Case "9"
                valhex8 = valhex8 + 150994944
            Case "A"
                valhex8 = valhex8 + 167772160
            Case "B"
                valhex8 = valhex8 + 184549376
            Case "C"
                valhex8 = valhex8 + 201326592
            Case "D"
                valhex8 = valhex8 + 218103808
            Case "E"
                valhex8 = valhex8 + 234881024
            Case "F"
                valhex8 = valhex8 + 251658240
        End Select

        ' The third character weighs 16 ^ 5 = 1048576.
        Select Case GetChar(str8, 3)

            Case "1"
                valhex8 = valhex8 + 1048576
            Case "2"
                valhex8 = valhex8 + 2097152
            Case "3"
                valhex8 = valhex8 + 3145728
            Case "4"
                valhex8 = valhex8 + 4194304
            Case "5"
                valhex8 = valhex8 + 5242880
            Case "6"
                valhex8 = valhex8 + 6291456
            Case "7"
                valhex8 = valhex8 + 7340032
            Case "8"
                valhex8 = valhex8 + 8388608
            Case "9"
                valhex8 = valhex8 + 9437184
            Case "A"
                valhex8 = valhex8 + 10485760
            Case "B"
                valhex8 = valhex8 + 11534336
            Case "C"
                valhex8 = valhex8 + 12582912
            Case "D"
                valhex8 = valhex8 + 13631488
            Case "E"
                valhex8 = valhex8 + 14680064
            Case "F"
                valhex8 = valhex8 + 15728640
        End Select
        ' The fourth character weighs 16 ^ 4 = 65536.
        Select Case GetChar(str8, 4)

            Case "1"
                valhex8 = valhex8 + 65536
            Case "2"
                valhex8 = valhex8 + 131072
            Case "3"
                valhex8 = valhex8 + 196608
            Case "4"
                valhex8 = valhex8 + 262144
            Case "5"
                valhex8 = valhex8 + 327680
            Case "6"
                valhex8 = valhex8 + 393216
            Case "7"
                valhex8 = valhex8 + 458752
            Case "8"
                valhex8 = valhex8 + 524288
            Case "9"
                valhex8 = valhex8 + 589824
            Case "A"
                valhex8 = valhex8 + 655360
            Case "B"
                valhex8 = valhex8 + 720896
            Case "C"
                valhex8 = valhex8 + 786432
            Case "D"
                valhex8 = valhex8 + 851968
            Case "E"
                valhex8 = valhex8 + 917504
            Case "F"
                valhex8 = valhex8 + 983040


        End Select

        ' The fifth character weighs 4096, the same place value as the first digit in valhex4.
        Select Case GetChar(str8, 5)

            Case "1"
                valhex8 = valhex8 + 4096
            Case "2"
                valhex8 = valhex8 + 8192
            Case "3"
                valhex8 = valhex8 + 12288
            Case "4"
                valhex8 = valhex8 + 16384
            Case "5"
                valhex8 = valhex8 + 20480
            Case "6"
                valhex8 = valhex8 + 24576
            Case "7"
                valhex8 = valhex8 + 28672
            Case "8"
                valhex8 = valhex8 + 32768
            Case "9"
                valhex8 = valhex8 + 36864
            Case "A"
                valhex8 = valhex8 + 40960
            Case "B"
                valhex8 = valhex8 + 45056
            Case "C"
                valhex8 = valhex8 + 49152
            Case "D"
                valhex8 = valhex8 + 53248
            Case "E"
                valhex8 = valhex8 + 57344
            Case "F"
                valhex8 = valhex8 + 61440

        End Select

        Select Case GetChar(str8, 6)

            Case "1"
                valhex8 = valhex8 + 256
            Case "2"
                valhex8 = valhex8 + 512
            Case "3"
                valhex8 = valhex8 + 768
            Case "4"
                valhex8 = valhex8 + 1024
            Case "5"
                valhex8 = valhex8 + 1280
            Case "6"
                valhex8 = valhex8 + 1536
            Case "7"
                valhex8 = valhex8 + 1792
            Case "8"
                valhex8 = valhex8 + 2048
            Case "9"
                valhex8 = valhex8 + 2304
            Case "A"
                valhex8 = valhex8 + 2560
            Case "B"
                valhex8 = valhex8 + 2816
            Case "C"
                valhex8 = valhex8 + 3072
            Case "D"
                valhex8 = valhex8 + 3328
            Case "E"
                valhex8 = valhex8 + 3584
            Case "F"
                valhex8 = valhex8 + 3840

        End Select

        Select Case GetChar(str8, 7)

            Case "1"
                valhex8 = valhex8 + 16
            Case "2"
                valhex8 = valhex8 + 32
            Case "3"
                valhex8 = valhex8 + 48
            Case "4"
                valhex8 = valhex8 + 64
            Case "5"
                valhex8 = valhex8 + 80
            Case "6"
                valhex8 = valhex8 + 96
            Case "7"
                valhex8 = valhex8 + 112
            Case "8"
                valhex8 = valhex8 + 128
            Case "9"
                valhex8 = valhex8 + 144
            Case "A"
                valhex8 = valhex8 + 160
            Case "B"
                valhex8 = valhex8 + 176
            Case "C"
                valhex8 = valhex8 + 192
            Case "D"
                valhex8 = valhex8 + 208
            Case "E"
                valhex8 = valhex8 + 224
            Case "F"
                valhex8 = valhex8 + 240

        End Select

        ' The eighth character adds its own value. The largest sum, for "FFFFFFFF", is 4294967295,
        ' and unlike valhex4S no step turns high values negative.
        Select Case GetChar(str8, 8)

            Case "1"
                valhex8 = valhex8 + 1
            Case "2"
                valhex8 = valhex8 + 2
            Case "3"
                valhex8 = valhex8 + 3
            Case "4"
                valhex8 = valhex8 + 4
            Case "5"
                valhex8 = valhex8 + 5
            Case "6"
                valhex8 = valhex8 + 6
            Case "7"
                valhex8 = valhex8 + 7
            Case "8"
                valhex8 = valhex8 + 8
            Case "9"
                valhex8 = valhex8 + 9
            Case "A"
                valhex8 = valhex8 + 10
            Case "B"
                valhex8 = valhex8 + 11
            Case "C"
                valhex8 = valhex8 + 12
            Case "D"
                valhex8 = valhex8 + 13
            Case "E"
                valhex8 = valhex8 + 14
            Case "F"
                valhex8 = valhex8 + 15

        End Select

    End Function

    ''' <summary>
    ''' Maps a reading of 0 to 255 to decibels by table, and the result rises as the reading falls.
    ''' 253 gives -75, 48 gives 0, and every reading from 37 down to 0 gives 12.
    ''' </summary>
    Public Function dbconv(ByVal adc As Short) As Short
        ' Readings outside 0 to 255 match no case and return 0, the same as a reading of 48.
        Select Case adc
            ' 255 and 254 both give -99, far below the -75 of 253.
            Case 255
                ' Each reading has its own case, with no ranges or formula, so changing the curve
                ' means editing the individual cases.
                dbconv = -99
            Case 254
                dbconv = -99
            Case 253
                dbconv = -75
            Case 252
                dbconv = -73
            Case 251
                dbconv = -72
            Case 250
                dbconv = -71
            Case 249
                dbconv = -71
            Case 248
                dbconv = -70
            Case 247
                dbconv = -69
            Case 246
                dbconv = -69
            Case 245
                ' Between 245 and 147, each decibel value repeats for three to six consecutive
                ' readings.
                dbconv = -68
            Case 244
                dbconv = -68
            Case 243
                dbconv = -68
            Case 242
                dbconv = -67
            Case 241
                dbconv = -67
            Case 240
                dbconv = -67
            Case 239
                dbconv = -66
            Case 238
                dbconv = -66
            Case 237
                dbconv = -66
            Case 236
                dbconv = -65
            Case 235
                dbconv = -65
            Case 234
                dbconv = -65
            Case 233
                dbconv = -65
            Case 232
                dbconv = -64
            Case 231
                dbconv = -64
            Case 230
                dbconv = -64
            Case 229
                dbconv = -64
            Case 228
                dbconv = -63
            Case 227
                dbconv = -63
            Case 226
                dbconv = -63
            Case 225
                dbconv = -63
            Case 224
                dbconv = -62
            Case 223
                dbconv = -62
            Case 222
                dbconv = -62
            Case 221
                dbconv = -62
            Case 220
                dbconv = -61
            Case 219
                dbconv = -61
            Case 218
                dbconv = -61
            Case 217
                dbconv = -61
            Case 216
                dbconv = -61
            Case 215
                dbconv = -60
            Case 214
                dbconv = -60
            Case 213
                dbconv = -60
            Case 212
                dbconv = -60
            Case 211
                dbconv = -60
            Case 210
                dbconv = -59
            Case 209
                dbconv = -59
            Case 208
                dbconv = -59
            Case 207
                dbconv = -59
            Case 206
                dbconv = -58
            Case 205
                dbconv = -58
            Case 204
                dbconv = -58
            Case 203
                dbconv = -58
            Case 202
                dbconv = -58
            Case 201
                dbconv = -58
            Case 200
                ' 200 gives -57, one of five readings from 200 to 196 that share that value.
                dbconv = -57
            Case 199
                dbconv = -57
            Case 198
                dbconv = -57
            Case 197
                dbconv = -57
            Case 196
                dbconv = -57
            Case 195
                dbconv = -56
            Case 194
                dbconv = -56
            Case 193
                dbconv = -56
            Case 192
                dbconv = -56
            Case 191
                dbconv = -56
            Case 190
                dbconv = -55
            Case 189
                dbconv = -55
            Case 188
                dbconv = -55
            Case 187
                dbconv = -55
            Case 186
                dbconv = -55
            Case 185
                dbconv = -54
            Case 184
                dbconv = -54
            Case 183
                dbconv = -54
            Case 182
                dbconv = -54
            Case 181
                dbconv = -54
            Case 180
                dbconv = -53
            Case 179
                dbconv = -53
            Case 178
                dbconv = -53
            Case 177
                dbconv = -53
            Case 176
                dbconv = -53
            Case 175
                dbconv = -52
            Case 174
                dbconv = -52
            Case 173
                dbconv = -52
            Case 172
                dbconv = -52
            Case 171
                dbconv = -52
            Case 170
                dbconv = -51
            Case 169
                dbconv = -51
            Case 168
                dbconv = -51
            Case 167
                dbconv = -51
            Case 166
                dbconv = -51
            Case 165
                dbconv = -50
            Case 164
                dbconv = -50
            Case 163
                dbconv = -50
            Case 162
                dbconv = -50
            Case 161
                dbconv = -50
            Case 160
                dbconv = -49
            Case 159
                dbconv = -49
            Case 158
                dbconv = -49
            Case 157
                dbconv = -49
            Case 156
                dbconv = -49
            Case 155
                dbconv = -48
            Case 154
                dbconv = -48
            Case 153
                dbconv = -48
            Case 152
                dbconv = -48
            Case 151
                dbconv = -48
            Case 150
                dbconv = -47
            Case 149
                dbconv = -47
            Case 148
                dbconv = -47
            Case 147
                dbconv = -47
            Case 146
                dbconv = -46
            Case 145
                dbconv = -46
            Case 144
                dbconv = -46
            Case 143
                dbconv = -46
            Case 142
                dbconv = -46
            Case 141
                dbconv = -45
            Case 140
                dbconv = -45
            Case 139
                dbconv = -45
            Case 138
                dbconv = -45
            Case 137
                dbconv = -44
            Case 136
                dbconv = -44
            Case 135
                dbconv = -44
            Case 134
                dbconv = -44
            Case 133
                dbconv = -43
            Case 132
                dbconv = -43
            Case 131
                dbconv = -43
            Case 130
                dbconv = -43
            Case 129
                dbconv = -43
            Case 128
                dbconv = -42
            Case 127
                dbconv = -42
            Case 126
                dbconv = -42
            Case 125
                dbconv = -41
            Case 124
                dbconv = -41
            Case 123
                dbconv = -41
            Case 122
                dbconv = -41
            Case 121
                dbconv = -41
            Case 120
                dbconv = -40
            Case 119
                dbconv = -40
            Case 118
                dbconv = -40
            Case 117
                dbconv = -39
            Case 116
                dbconv = -39
            Case 115
                dbconv = -39
            Case 114
                dbconv = -39
            Case 113
                dbconv = -38
            Case 112
                dbconv = -38
            Case 111
                dbconv = -38
            Case 110
                dbconv = -38
            Case 109
                dbconv = -37
            Case 108
                dbconv = -37
            Case 107
                dbconv = -37
            Case 106
                dbconv = -36
            Case 105
                dbconv = -36
            Case 104
                dbconv = -36
            Case 103
                dbconv = -35
            Case 102
                dbconv = -35
            Case 101
                dbconv = -35
            Case 100
                ' 100 gives -34. Below this the groups shrink to two or three readings per
                ' decibel.
                dbconv = -34
            Case 99
                dbconv = -34
            Case 98
                dbconv = -34
            Case 97
                dbconv = -33
            Case 96
                dbconv = -33
            Case 95
                dbconv = -33
            Case 94
                dbconv = -32
            Case 93
                dbconv = -32
            Case 92
                dbconv = -32
            Case 91
                dbconv = -31
            Case 90
                dbconv = -31
            Case 89
                dbconv = -30
            Case 88
                dbconv = -30
            Case 87
                dbconv = -30
            Case 86
                dbconv = -29
            Case 85
                dbconv = -29
            Case 84
                dbconv = -29
            Case 83
                dbconv = -28
            Case 82
                dbconv = -28
            Case 81
                dbconv = -27
            Case 80
                dbconv = -27
            Case 79
                dbconv = -26
            Case 78
                dbconv = -26
            Case 77
                dbconv = -25
            Case 76
                dbconv = -25
            Case 75
                dbconv = -24
            Case 74
                dbconv = -24
            Case 73
                dbconv = -23
            Case 72
                dbconv = -23
            Case 71
                dbconv = -22
            Case 70
                dbconv = -22
            Case 69
                dbconv = -21
            Case 68
                dbconv = -21
            Case 67
                ' From 67 to 48 nearly every count changes the result, by one or two decibels: 53
                ' gives -8 and 52 gives -6.
                dbconv = -20
            Case 66
                dbconv = -19
            Case 65
                dbconv = -19
            Case 64
                dbconv = -18
            Case 63
                dbconv = -18
            Case 62
                dbconv = -17
            Case 61
                dbconv = -16
            Case 60
                dbconv = -15
            Case 59
                dbconv = -14
            Case 58
                dbconv = -13
            Case 57
                dbconv = -12
            Case 56
                dbconv = -11
            Case 55
                dbconv = -10
            Case 54
                dbconv = -9
            Case 53
                dbconv = -8
            Case 52
                dbconv = -6
            Case 51
                dbconv = -5
            Case 50
                dbconv = -4
            Case 49
                dbconv = -2
            Case 48
                ' 48 is the zero point, and readings below it give positive values up to 12.
                dbconv = 0
            Case 47
                dbconv = 2
            Case 46
                dbconv = 3
            Case 45
                dbconv = 5
            Case 44
                dbconv = 6
            Case 43
                dbconv = 7
            Case 42
                dbconv = 8
            Case 41
                dbconv = 9
            Case 40
                dbconv = 10
            Case 39
                dbconv = 11
            Case 38
                dbconv = 11
            Case 37
                dbconv = 12
            Case 36
                dbconv = 12
            Case 35
                dbconv = 12
            Case 34
                dbconv = 12
            Case 33
                dbconv = 12
            Case 32
                dbconv = 12
            Case 31
                dbconv = 12
            Case 30
                dbconv = 12
            Case 29
                dbconv = 12
            Case 28
                dbconv = 12
            Case 27
                dbconv = 12
            Case 26
                dbconv = 12
            Case 25
                dbconv = 12
            Case 24
                dbconv = 12
            Case 23
                dbconv = 12
            Case 22
                dbconv = 12
            Case 21
                dbconv = 12
            Case 20
                dbconv = 12
            Case 19
                dbconv = 12
            Case 18
                dbconv = 12
            Case 17
                dbconv = 12
            Case 16
                dbconv = 12
            Case 15
                dbconv = 12
            Case 14
                dbconv = 12
            Case 13
                dbconv = 12
            Case 12
                dbconv = 12
            Case 11
                dbconv = 12
            Case 10
                dbconv = 12
            Case 9
                dbconv = 12
            Case 8
                dbconv = 12
            Case 7
                dbconv = 12
            Case 6
                dbconv = 12
            Case 5
                dbconv = 12
            Case 4
                dbconv = 12
            Case 3
                dbconv = 12
            Case 2
                dbconv = 12
            Case 1
                dbconv = 12
            Case 0
                dbconv = 12
        End Select
    End Function

End Module
