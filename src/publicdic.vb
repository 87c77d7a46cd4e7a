Imports System.Text

Module publicdic

    Public Maintitletxt As String = "E173 برنامج نجم المبيعات - للشحن الالكترونى- اصدار 4.20  "
    Public Const MainDbPath = "\data\mainshahn.tornetra"

    Public Const maintitle = "نجم المبيعات"

    ''' <summary>
    ''' Filled from columns f1 to f11 at login.
    ''' </summary>
    Public bCK01 As Boolean
    Public bCK02 As Boolean
    Public bCK03 As Boolean
    Public bCK04 As Boolean
    Public bCK05 As Boolean
    Public bCK06 As Boolean
    Public bCK07 As Boolean
    Public bCK08 As Boolean
    Public bCK09 As Boolean
    Public bCK10 As Boolean
    Public bCK11 As Boolean

    Public Usrname As String
    ''' <summary>
    ''' Holds the decoded password text, not the stored hex.
    ''' </summary>
    Public UsrPass As String
    Public ErrorHappen As Boolean
    Public IMStand As String

    Public ChargePassM As String
    Public ChargePassV As String
    Public ChargePassE As String

    Public GainMonyLem As Double
    Public gainValue As Double
    Public CurrSheeft As Long
    Public CurrTimeVV As Integer
    Public ComAutoF As Integer
    Public ComMF As Integer
    Public ComVF As Integer
    Public comEF As Integer
    Public DefType As Integer

    Public OpenState As Integer

    ' What an SMS row records in ecomp: the values the literal branches beside these uses store.
    Public Enum TransType
        e0_NA = 0
        eCharge = 1
        eTransfare = 2
        eChargeRP = 11
    End Enum
    Public Const vbKeyReturn As Integer = 13
    Public DefTypeMony As Double
    Public CheckModemss As Boolean

    ''' <summary>
    ''' Each character becomes 7 bits that are prepended, so the first character sits in the lowest
    ''' bits. Example "AB": B 1000010 followed by A 1000001 gives 14 bits, which padding turns into
    ''' 0010000101000001. Bytes are then read from the right, giving "4121".
    ''' </summary>
    Public Function Encode7Bit(ByVal Content As String) As String
        Dim Chars() As Char = Content.ToCharArray
        Dim Bits7Text As String = ""
        Dim Bit7 As String
        Dim i As Integer

        For Each c As Char In Chars

            Bit7 = CharTo7Bits(c)
            Bits7Text = Bit7 & Bits7Text
        Next
        ' Zeros are added on the left, the high end, until the length is a multiple of 8, so the
        ' last byte is complete.
        If Bits7Text.Length Mod 8 <> 0 Then
            Dim add As Integer = 8 - (Bits7Text.Length Mod 8)
            For i = 1 To add
                Bits7Text = "0" & Bits7Text
            Next
        End If
        Dim ReturnValue As String
        For i = Bits7Text.Length - 8 To 0 Step -8
            ReturnValue = ReturnValue & BitsToHex(Mid(Bits7Text, i + 1, 8))
        Next
        Return ReturnValue
    End Function

    ''' <summary>
    ''' This reverses Encode7Bit. Byte pairs are reversed, so "4121" becomes "2141", then expanded
    ''' to 16 bits, and 7-bit groups are read from the right: 1000001 gives A and 1000010 gives B.
    ''' The loop runs TotalCharCount - 1 times, so for 16 bits ceil(16/7) = 3 gives two characters,
    ''' and the leftover high bits are ignored.
    ''' </summary>
    Public Function Decode7Bit(ByVal str7BitCode As String) As String
        Dim str7BitCodeInverted As String = InvertHexString(str7BitCode)

        If str7BitCode.Length = 0 Then Return ""

        Dim BinaryCode As String
        For i As Integer = 0 To str7BitCodeInverted.Length - 1 Step 2
            BinaryCode = BinaryCode & ByteToBinary(Val("&H" & str7BitCodeInverted.Substring(i, 2)))
        Next

        Dim TotalCharCount As Integer = CInt(Math.Ceiling(BinaryCode.Length / 7))
        Dim Chars7Bit As String
        For i As Integer = 1 To TotalCharCount - 1
            Dim CharCode As Integer = BinaryToInt(BinaryCode.Substring(BinaryCode.Length - i * 7, 7))
            ' This mirrors CharTo7Bits, which encodes '@' as 0.
            If CharCode = 0 Then CharCode = 64 '_NET doesn't recognize null char
            Chars7Bit = Chars7Bit & ChrW(CharCode)
        Next

        Return Chars7Bit
    End Function

    ''' <summary>
    ''' The first character is the most significant bit (weight 2^7), so "01000001" becomes 65 and
    ''' then "41".
    ''' </summary>
    Private Function BitsToHex(ByVal Bits As String) As String
        Dim i As Integer
        Dim ByteValue As Integer
        For i = 0 To Bits.Length - 1
            ByteValue = ByteValue + Val(Mid(Bits, i + 1, 1)) * (2 ^ (7 - i))
        Next

        Dim Result As String
        Result = Format(ByteValue, "X2")
        Return Result
    End Function

    ''' <summary>
    ''' Only bits 0 to 6 of the character code are kept, most significant first, so 'A' (65) gives
    ''' "1000001".
    ''' </summary>
    Private Function CharTo7Bits(ByVal c As Char) As String
        If c = "@" Then Return "0000000"

        Dim Result As String
        Dim i As Integer
        For i = 0 To 6
            If Asc(c) And 2 ^ i Then
                Result = "1" & Result
            Else
                Result = "0" & Result
            End If
        Next
        Return Result
    End Function

    ''' <summary>
    ''' This reverses the order of two-character pairs, not of characters. With an odd length, the
    ''' first character is dropped.
    ''' </summary>
    Public Function InvertHexString(ByVal HexString As String) As String
        Dim Result As New StringBuilder
        For i As Integer = HexString.Length - 2 To 0 Step -2
            Result.Append(HexString.Substring(i, 2))
        Next

        Return Result.ToString
    End Function

    ''' <summary>
    ''' ByRef lets each call remove the two hex digits it read, so repeated calls walk along the
    ''' string.
    ''' </summary>
    Private Function GetByte(ByRef PDUCode As String) As Byte
        Dim b As Byte = CByte(Val("&H" & Mid(PDUCode, 1, 2)))
        PDUCode = Mid(PDUCode, 3)

        Return b
    End Function

    ''' <summary>
    ''' Remainders are prepended until the value reaches 0 or 1, then padded to 8 digits, so 5 gives
    ''' "101" and then "00000101".
    ''' </summary>
    Private Function ByteToBinary(ByVal Dec As Byte) As String

        Dim Byte2 As String, b As Byte
        b = Dec
        Do
            Byte2 = b Mod 2 & Byte2
            If b = 1 Or b = 0 Then
                Exit Do
            End If
            b = b \ 2
        Loop

        Byte2 = Byte2.PadLeft(8, "0")
        Return Byte2
    End Function

    ''' <summary>
    ''' The rightmost digit has weight 1, so "1000001" gives 65.
    ''' </summary>
    Private Function BinaryToInt(ByVal Binary As String) As Integer
        Dim ReturnValue As Integer
        For i As Integer = 0 To Binary.Length - 1
            ReturnValue += Val(Binary.Substring(Binary.Length - i - 1, 1)) * (2 ^ i)
        Next

        Return ReturnValue
    End Function

    Public Function StrToByteArray(ByVal str As String) As Byte()
        Dim Bytes(10000) As Byte
        ' The array is sized to one byte per hex pair, so "0A1B" gives {10, 27}. Because i is
        ' even, i / 2 is exact.
        ReDim Bytes(((str.Length - 1) \ 2))
        For i As Integer = 0 To str.Length - 1 Step 2
            Bytes(i / 2) = Byte.Parse(str.Substring(i, 2), Globalization.NumberStyles.HexNumber)
        Next
        Return Bytes
    End Function


    ''' <summary>
    ''' This reverses single characters, unlike InvertHexString, which reverses pairs.
    ''' </summary>
    Public Function InvertHexString3(ByVal HexString As String) As String
        Dim Result As New StringBuilder
        For i As Integer = HexString.Length - 1 To 0 Step -1
            Result.Append(HexString.Substring(i, 1))
        Next
        Return Result.ToString
    End Function
    Public Function chkMsgCode(ByVal str As String) As Boolean

        For i = 0 To str.Length - 1
            ' It fails on the first character whose upper-cased code is above 70 ('F'), so hex
            ' digits pass, and so does an empty string.
            If Asc((str.Substring(i, 1)).ToUpper) > 70 Then Return False
        Next
        Return True
    End Function

    ''' <summary>
    ''' The result is the XOR of the character codes after any '$' and before the first '*'. Example
    ''' "$AB*": 0x41 XOR 0x42 = 0x03, giving "03".
    ''' </summary>
    Public Function GetChecksum(ByVal sentence As String) As String
        Dim checksum As Integer
        For Each c As Char In sentence
            If c = "$"c Then Continue For
            If c = "*"c Then Exit For
            If checksum = 0 Then
                checksum = Convert.ToByte(c)
            Else
                checksum = checksum Xor Convert.ToByte(c)
            End If
        Next
        'Prepad the checksum with a zero if necessary.
        Return checksum.ToString("X2")
    End Function

    ' True when a line of the AT+CIMI answer begins with the network code, e.g. 60201.
    Public Function ImsiStartsWith(ByVal Answer As String, ByVal Code As String) As Boolean
        ' The answer is split on CR and LF with empty pieces dropped, and each line is trimmed, so
        ' leading spaces or blank lines around the code do not stop a match.
        For Each L As String In Answer.Split(New Char() {Chr(13), Chr(10)}, StringSplitOptions.RemoveEmptyEntries)
            If L.Trim().StartsWith(Code) Then Return True
        Next
        Return False
    End Function

End Module
