Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Module modDecrypt

    '
    ' Decrypt.bas
    '
    ' Code to decrypt a string that has been encrypted.
    '

    Const OFFSET_4 As Double = 4294967296.0#
    Const MAXINT_4 As Double = 2147483647
    Const MININT_4 As Double = -2147483648.0#
    Const OFFSET_2 As Integer = 65536
    Const MAXINT_2 As Short = 32767

    Const ROTORSZ As Short = 256 'value of rotor size
    Const MASK As Short = 255 'mask for modulo of rotor size '(2**n - 1)

    Const EncryptionKey As Integer = 95695855

    Public Function Decrypt(ByVal HashedValue As String, ByRef RAWValue As String) As Integer
        Decrypt = sp_Decrypt(RAWValue, HashedValue, EncryptionKey)
    End Function

    Public Function sp_Decrypt(ByRef RAW As String, ByRef ENC As String, ByRef Key As Integer) As Integer

        ' Decrypt
        '
        ' Converts an encrypted string into normal text
        ' Theory: The encrypted string is in Hexadecimal, so we can decrypt one byte at a time
        On Error GoTo ERR_Handler
        Dim p As Integer
        Dim Rotor(0 To ROTORSZ) As String 'Wheel of key numbers
        Dim Primary() As String 'Primary wheel
        Dim i As Integer 'Generic counters
        Dim j As Double, k As Double 'Static variables to mimic the C code
        Dim SwapPos As Double
        Dim Seed As Double
        Dim ConvBuffer As Integer 'To store the hex
        Dim ConvBufferChar As Short
        Dim RetVal As String 'the return value

        Dim swaptemp As Double
        ReDim Primary(0 To 12)
        'key initial string to mess with


        '	The technique is essentially a somewhat weak XOR
        '	technique with a key stream of values.   
        '	It is moderately subject to "known plaintext" as well as 
        '	may others forms of attack.  On the plus side, it also is 
        '	relatively insensitve to "bit twaddling" attacks like 
        '	dropped bits and counter measures against analysis of the 
        '	lexographical correlations in the original data stream.

        Primary(0) = "P"
        Primary(1) = "L"
        Primary(2) = "A"
        Primary(3) = "C"
        Primary(4) = "E"
        Primary(5) = "H"
        Primary(6) = "O"
        Primary(7) = "L"
        Primary(8) = "D"
        Primary(9) = "E"
        Primary(10) = "R"
        Primary(11) = "!"
        Primary(12) = vbNullChar


        ' The Initialization of the encryption process...
        Seed = GetSeed(Key)
        For i = 0 To ROTORSZ - 1
            If i > 127 Then
                Rotor(i) = CStr(i - 128)
            Else
                Rotor(i) = CStr(i)
            End If
        Next i

        For i = 0 To ROTORSZ - 1
            'Key the pad with values from the sequence generated from the key
            Seed = RollNumber(Seed, 5) + Asc(Primary(i Mod 13))
            k = OFFSET_4 + (Seed Mod 65521)
            j = (ROTORSZ - 1) - i
            SwapPos = And64(k, 255) Mod (j + 1)
            swaptemp = Rotor(j) ' to mimic the "swap" in C
            Rotor(j) = Rotor(SwapPos)
            Rotor(SwapPos) = swaptemp
        Next i


        ' decryption starts here
        ConvBufferChar = CShort("&H" & VB.Left(ENC, 2)) 'get first byte to "seed" the chaining buffer
        p = 0
        RetVal = ""
        For i = 1 To (Len(ENC) / 2 - 1) ' read through encrypted string and decrypt
            ConvBuffer = CInt("&H" & Mid(ENC, (i * 2) + 1, 2)) 'decode a character
            ' using the prior encryption as a "chain" value
            RetVal = RetVal & Chr(ConvBuffer Xor CLng(Rotor(ConvBufferChar + p)))
            p = p + 1
        Next i

        RAW = RetVal ' assign buffer

        sp_Decrypt = 1

        Exit Function

ERR_Handler:
        On Error Resume Next
        ' some error has occured. Return an error value.
        sp_Decrypt = 0

    End Function

    Private Function GetSeed(ByRef Key As Integer) As Integer

        '**********************************
        '*  Get The Secret Start Seed     *
        '**********************************

        Dim i As Short
        Dim Temp As Double ' intermediate seed calc}
        Dim Primary As String

        Primary = "PLACEHOLDER!"
        Temp = Key + 123

        For i = 1 To 12
            Temp = RollNumber(Temp, Asc(Mid(Primary, i, 1))) + (i - 1) ' intermediate seed calc
        Next i

        GetSeed = Temp

    End Function

    Private Function RollNumber(ByRef vIn As Double, ByRef vTimes As Integer) As Double

        Dim Temp As Double ' intermediate seed calc}
        Dim Max_Num As Double ' the overflow check}
        Dim i As Short

        ' This routine has a flaw in that it can overflow more
        ' than once at a time.  AFAIK, this has never happened in
        ' practice.  However, it should be fixed up to try to match
        ' up with the C 100% bug compatible

        Max_Num = MAXINT_4 ' the overflow check}
        Temp = vIn
        For i = 1 To vTimes - 1
            Temp = Temp + vIn ' intermediate seed calc}
            If Temp > Max_Num Then
                Temp = Temp - 4294967296.0#
            End If

            If Temp < -2147483648.0# Then
                Temp = Temp + 4294967296.0#
            End If
        Next i

        RollNumber = Temp

    End Function

    Private Function GetChecksum(ByRef RAW As String) As Integer

        Dim i As Integer
        Dim Temp As Integer

        Temp = 0
        For i = 1 To Len(RAW)
            If Temp + Asc(Mid$(RAW, i, 1)) > 128 Then
                Temp = Temp + Asc(Mid$(RAW, i, 1)) - 256
            Else
                Temp = Temp + Asc(Mid$(RAW, i, 1))
            End If
        Next i
        If Temp > 128 Then ' bug compatible with DES
            Do While Temp < 256
                Temp = Temp + 31
            Loop
            Temp = Temp - 256
        End If

        Do While Temp < 0
            Temp = Temp + 31
        Loop

        GetChecksum = Temp

    End Function

    Private Function XOr64(ByRef x As Double, ByRef y As Double) As Double

        ' Routine to perform a 32-bit + number
        ' Since VB cannot handle unsigned numbers properly
        ' with its strange overflow handling and no unsigned
        ' variable types (or even unsigned constant types)
        ' We will use doubles to manipulate the recasted
        ' bits to avoid overflow and conversion errors
        ' The carries will be handled in the recast stage
        ' Slow, but easy to understand and maintain
        ' (hey....it works, thats all that matters)

        Dim temp1, Temp2 As Integer 'Temp calcs
        Dim x_1, x_2 As Integer 'bits to handle
        Dim y_1, y_2 As Integer '  "

        ' perform some tricky maths and recasting
        ' allowing 2-digits of the num to be done at a time
        x_1 = VB.Fix(x / (2 ^ 31))
        x_2 = x - ((2 ^ 31) * x_1)

        y_1 = VB.Fix(y / (2 ^ 31))
        y_2 = y - ((2 ^ 31) * y_1)

        '  Do the xor nonsense on the "low bits" (again)
        temp1 = x_1 Xor y_1
        Temp2 = x_2 Xor y_2

        ' Roll the bits back to the data type
        XOr64 = (((2 ^ 31) * temp1) + Temp2)

    End Function

    Private Function And64(ByRef x As Double, ByRef y As Double) As Double

        ' Routine to perform a 32-bit + number
        ' Since VB cannot handle unsigned numbers properly
        ' with its strange overflow handling and no unsigned
        ' variable types (or even unsigned constant types)
        ' We will use doubles to manipulate the recasted
        ' bits to avoid overflow and conversion errors
        ' The carries will be handled in the recast stage
        ' Slow, but easy to understand and maintain
        ' (hey....it works, thats all that matters)

        Dim temp1, Temp2 As Integer 'Temp calcs
        Dim x_1, x_2 As Integer 'bits to handle
        Dim y_1, y_2 As Integer '  "

        ' perform some tricky maths and recasting
        ' allowing 2-digits of the num to be done at a time
        x_1 = VB.Fix(x / (2 ^ 31))
        x_2 = x - ((2 ^ 31) * x_1)

        y_1 = VB.Fix(y / (2 ^ 31))
        y_2 = y - ((2 ^ 31) * y_1)

        '  Do the AND nonsense on the "low bits" (again)
        temp1 = x_1 And y_1
        Temp2 = x_2 And y_2

        ' Roll the bits back to the data type
        And64 = (((2 ^ 31) * temp1) + Temp2)

    End Function

End Module
