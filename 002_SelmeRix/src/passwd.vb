''' <summary>
''' Builds a 32-character code from three integers and cryptographically random digits. Fact3 from 1
''' to 31 and Fact2 from 1 to 12 each pick one letter from a fixed table. The first four characters
''' of Fact1 and 25 random digits fill numbered slots of CngPass, and some of the random slots are
''' then turned into letters through further tables. The slots are joined in a fixed scrambled
''' order, a random number from 1 to 1000 is appended, and the first 32 characters are kept;
''' SecureRnd supplies each random value as a Double in [0, 1).
''' </summary>
Module passwd

   Public Function MakePass(ByVal Fact1 As Integer, ByVal Fact2 As Integer, ByVal Fact3 As Integer) As String

      Dim CngPass(31) As String
      Dim i As Integer
      Dim PassLen As Integer
      Dim TempPass As String
      Dim Ctr As Integer
      Dim NoX, NoY As Double
      Dim TmpPass As String
      Dim s19, s3, s2 As String

      ' A Fact3 outside 1 to 31 matches no Case and leaves slot 4 as Nothing, which adds no
      ' character when the slots are joined; a Fact2 outside 1 to 12 does the same to slot 11.
      Select Case Fact3
         Case 1
            CngPass(4) = "Q"
         Case 2
            CngPass(4) = "K"
         Case 3
            CngPass(4) = "L"
         Case 4
            CngPass(4) = "L"
         Case 5
            CngPass(4) = "J"
         Case 6
            CngPass(4) = "Y"
         Case 7
            CngPass(4) = "U"
         Case 8
            CngPass(4) = "A"
         Case 9
            CngPass(4) = "S"
         Case 10
            CngPass(4) = "D"
         Case 11
            CngPass(4) = "F"
         Case 12
            CngPass(4) = "B"
         Case 13
            CngPass(4) = "W"
         Case 14
            CngPass(4) = "I"
         Case 15
            CngPass(4) = "O"
         Case 16
            CngPass(4) = "F"
         Case 17
            CngPass(4) = "E"
         Case 18
            CngPass(4) = "P"
         Case 19
            CngPass(4) = "R"
         Case 20
            CngPass(4) = "Z"
         Case 21
            CngPass(4) = "X"
         Case 22
            CngPass(4) = "C"
         Case 23
            CngPass(4) = "H"
         Case 24
            CngPass(4) = "B"
         Case 25
            CngPass(4) = "N"
         Case 26
            CngPass(4) = "M"
         Case 27
            CngPass(4) = "R"
         Case 28
            CngPass(4) = "T"
         Case 29
            CngPass(4) = "G"
         Case 30
            CngPass(4) = "Y"
         Case 31
            CngPass(4) = "W"
      End Select

      Select Case Fact2
         Case 1
            CngPass(11) = "g"
         Case 2
            CngPass(11) = "v"
         Case 3
            CngPass(11) = "k"
         Case 4
            CngPass(11) = "r"
         Case 5
            CngPass(11) = "x"
         Case 6
            CngPass(11) = "h"
         Case 7
            CngPass(11) = "f"
         Case 8
            CngPass(11) = "e"
         Case 9
            CngPass(11) = "n"
         Case 10
            CngPass(11) = "u"
         Case 11
            CngPass(11) = "s"
         Case 12
            CngPass(11) = "o"
      End Select

      Randomize()
      ' Int of 1e13 times a value below 1, plus 1, gives a whole number from 1 to 10000000000000.
      ' Each of NoX and NoY therefore prints as 1 to 14 digits, and their concatenation is 2 to 28
      ' digits long.
      NoX = Int(10000000000000.0# * SecureRnd() + 1.0#)
      Randomize()
      NoY = Int(10000000000000.0# * SecureRnd() + 1.0#)
      TempPass = NoX.ToString & NoY.ToString
      PassLen = Len(Format(TempPass, ""))
      TmpPass = ""
      ' Left-pads the digits with zeros to 25 characters: for NoX=42 and NoY=7, the text 427 gets
      ' 22 zeros. When there are already 25 or more digits the loop does not run, and only the
      ' first 25 are used below.
      For i = 1 To 25 - PassLen Step 1
         TmpPass = TmpPass & "0"
      Next i

      TmpPass = TmpPass & TempPass

      ' Mid returns an empty string past the end of the text, so a Fact1 shorter than four
      ' characters leaves its later slots empty.
      CngPass(13) = Mid(Format(Fact1, ""), 1, 1)
      CngPass(15) = Mid(Format(Fact1, ""), 2, 1)
      CngPass(7) = Mid(Format(Fact1, ""), 3, 1)
      CngPass(1) = Mid(Format(Fact1, ""), 4, 1)
      CngPass(8) = Mid(TmpPass, 1, 1)
      CngPass(16) = Mid(TmpPass, 2, 1)
      CngPass(3) = Mid(TmpPass, 3, 1)
      CngPass(5) = Mid(TmpPass, 4, 1)
      CngPass(10) = Mid(TmpPass, 5, 1)
      CngPass(12) = Mid(TmpPass, 6, 1)
      CngPass(17) = Mid(TmpPass, 7, 1)
      CngPass(14) = Mid(TmpPass, 8, 1)
      CngPass(6) = Mid(TmpPass, 9, 1)
      CngPass(18) = Mid(TmpPass, 10, 1)
      CngPass(2) = Mid(TmpPass, 11, 1)
      CngPass(9) = Mid(TmpPass, 12, 1)
      CngPass(19) = Mid(TmpPass, 13, 1)
      CngPass(20) = Mid(TmpPass, 14, 1)
      CngPass(21) = Mid(TmpPass, 15, 1)
      CngPass(22) = Mid(TmpPass, 16, 1)
      CngPass(23) = Mid(TmpPass, 17, 1)
      CngPass(24) = Mid(TmpPass, 18, 1)
      CngPass(25) = Mid(TmpPass, 19, 1)
      CngPass(26) = Mid(TmpPass, 20, 1)
      CngPass(27) = Mid(TmpPass, 21, 1)
      CngPass(28) = Mid(TmpPass, 22, 1)
      CngPass(29) = Mid(TmpPass, 23, 1)
      CngPass(30) = Mid(TmpPass, 24, 1)
      CngPass(31) = Mid(TmpPass, 25, 1)

      ' Slots 8 to 10 become uppercase letters, and slots 5, 6 and 19 to 31 become lowercase
      ' letters. The random digits in slots 2, 3, 12, 14, 16, 17 and 18, and the Fact1 characters
      ' in slots 1, 7, 13 and 15, stay as they are.
      For Ctr = 8 To 10
         s3 = CngPass(Ctr)
         If s3 = "1" Then
            CngPass(Ctr) = "W"
         ElseIf s3 = "2" Then
            CngPass(Ctr) = "H"
         ElseIf s3 = "3" Then
            CngPass(Ctr) = "D"
         ElseIf s3 = "4" Then
            CngPass(Ctr) = "R"
         ElseIf s3 = "5" Then
            CngPass(Ctr) = "F"
         ElseIf s3 = "6" Then
            CngPass(Ctr) = "E"
         ElseIf s3 = "7" Then
            CngPass(Ctr) = "H"
         ElseIf s3 = "8" Then
            CngPass(Ctr) = "I"
         ElseIf s3 = "9" Then
            CngPass(Ctr) = "O"
         ElseIf s3 = "0" Then
            CngPass(Ctr) = "S"
         End If
      Next Ctr

      For Ctr = 5 To 6
         s2 = CngPass(Ctr)
         If s2 = "1" Then
            CngPass(Ctr) = "d"
         ElseIf s2 = "2" Then
            CngPass(Ctr) = "c"
         ElseIf s2 = "3" Then
            CngPass(Ctr) = "u"
         ElseIf s2 = "4" Then
            CngPass(Ctr) = "l"
         ElseIf s2 = "5" Then
            CngPass(Ctr) = "f"
         ElseIf s2 = "6" Then
            CngPass(Ctr) = "w"
         ElseIf s2 = "7" Then
            CngPass(Ctr) = "q"
         ElseIf s2 = "8" Then
            CngPass(Ctr) = "i"
         ElseIf s2 = "9" Then
            CngPass(Ctr) = "f"
         ElseIf s2 = "0" Then
            CngPass(Ctr) = "x"
         End If
      Next Ctr

      For Ctr = 19 To 31
         s19 = CngPass(Ctr)
         If s19 = "1" Then
            CngPass(Ctr) = "d"
         ElseIf s19 = "2" Then
            CngPass(Ctr) = "c"
         ElseIf s19 = "3" Then
            CngPass(Ctr) = "u"
         ElseIf s19 = "4" Then
            CngPass(Ctr) = "l"
         ElseIf s19 = "5" Then
            CngPass(Ctr) = "g"
         ElseIf s19 = "6" Then
            CngPass(Ctr) = "w"
         ElseIf s19 = "7" Then
            CngPass(Ctr) = "q"
         ElseIf s19 = "8" Then
            CngPass(Ctr) = "i"
         ElseIf s19 = "9" Then
            CngPass(Ctr) = "f"
         ElseIf s19 = "0" Then
            CngPass(Ctr) = "x"
         End If
      Next Ctr

      ' Eighteen slots in scrambled order, followed by slots 19 to 31, give at most 31 characters.
      ' With every slot filled, only the first digit of the number appended below survives the cut
      ' to 32.
      TempPass = CngPass(8) & CngPass(1) & CngPass(2) & CngPass(3) & CngPass(4) & CngPass(11) & _
                 CngPass(9) & CngPass(12) & CngPass(7) & CngPass(13) & CngPass(14) & CngPass(10) & _
                 CngPass(15) & CngPass(5) & CngPass(16) & CngPass(17) & CngPass(18) & CngPass(6)

      For Ctr = 19 To 31
         TempPass = TempPass & CngPass(Ctr)
      Next Ctr
      Randomize()
      NoX = Int(1000.0# * SecureRnd() + 1.0#)
      TempPass = TempPass & Format(NoX, "")

      ' Empty slots let more of the appended digits in. A three-digit Fact1 leaves 30 slot
      ' characters, and a final number from 1 to 9 then makes the result only 31 characters long.
      Return Mid(TempPass, 1, 32)

   End Function

   Private Function SecureRnd() As Double
      Dim bytRandom(7) As Byte
      Using objRng As New System.Security.Cryptography.RNGCryptoServiceProvider()
         objRng.GetBytes(bytRandom)
      End Using
      ' Shifting the 64 random bits right by 11 keeps 53, the width of a Double significand, and
      ' dividing by 2^53 spreads them evenly over [0, 1). With every bit set the result is (2^53 -
      ' 1) / 2^53, just below 1, so 1 itself is never returned.
      Return (BitConverter.ToUInt64(bytRandom, 0) >> 11) / 9007199254740992.0
   End Function

End Module
