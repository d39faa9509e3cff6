''' <summary>
''' Encrypts and decrypts text with the IDEA block cipher, using 16-bit words, 8-byte blocks and a
''' 16-byte key. getKey must run first: it reduces the text key to 16 characters and stores its
''' bytes in byteKey, which getEncString and getDesString both read. Encryption pads the plaintext,
''' sends each 8-byte block through IdeaEncrypt and the block routine, and hex-encodes the result.
''' Decryption hex-decodes, runs the same block routine with the inverted subkey schedule, and
''' strips the padding. The helper functions use BitArray and 64-bit fallbacks to get wrapping
''' 32-bit arithmetic and logical shifts, because VB raises an exception on integer overflow.
''' </summary>
Public Class Idea
    ''' <summary>
    ''' Set only by getKey. getEncString and getDesString use it as the cipher key.
    ''' </summary>
    Dim byteKey() As Byte
    Public Function getKey(ByVal key As String) As Byte()
        ' The trimmed key is cut to, or right-padded with '0' characters to, exactly 16
        ' characters. For example, "abc" becomes "abc" followed by thirteen zeros.
        key = key.Trim()
        Dim len As Int32
        len = key.Length
        If len >= 16 Then
            key = key.Substring(0, 16)
        Else
            For i As Int32 = 0 To 16 - len - 1
                key = key + "0"
            Next
        End If
        ' With a single-byte default code page this gives 16 bytes. IdeaEncrypt uses only the
        ' first 16 bytes in any case.
        byteKey = System.Text.Encoding.Default.GetBytes(key)
        Return byteKey
    End Function

    Public Function getEncString(ByVal strMing As String) As String
        Dim str As String = ""
        Try
            ' The result is uppercase hex, two characters per byte, so its length is a multiple of
            ' 16.
            str = byte2hex(IdeaEncrypt(byteKey, System.Text.Encoding.Default.GetBytes(strMing), True))
        Catch ex As Exception
            MsgBox("dddd")
        End Try
        Return str
    End Function

    Public Function getDesString(ByVal strMi As String) As String
        Dim str As String = ""
        Dim strByte() As Byte
        Dim enByte() As Byte
        Try
            ' The hex text is turned into its character bytes, and hex2byte then parses those
            ' bytes in pairs.
            strByte = hex2byte(System.Text.Encoding.Default.GetBytes(strMi))
            ' No padding is added here, because the ciphertext is already a whole number of 8-byte
            ' blocks.
            enByte = IdeaEncrypt(byteKey, strByte, False)
            ' The last byte is the pad count that ByteDataFormat wrote. For example, a 5-byte text
            ' padded with three 3s decodes 8 - 3 = 5 bytes. Any failure falls to the catch and
            ' gives an empty string.
            str = System.Text.Encoding.Default.GetString(enByte, 0, enByte.Length - enByte(enByte.Length - 1))
        Catch ex As Exception
            Return ""
        End Try
        Return str
    End Function

    Public Function uncrypt_subkey(ByVal key() As Integer) As Integer()
        Dim x, k As integer
        Dim num1, num2, num3, num4 As Integer
        ' k starts one past the end and is decremented before each store. The output therefore
        ' fills from index 51 down to 0 while the encryption keys are read from index 0 upward.
        k = 52
        x = 0
        Dim uncrypt_key(51) As Integer

        'A1
        num1 = mulInverse(key(x))
        x += 1
        'B2
        num2 = addInverse(key(x))
        x += 1
        'B3
        num3 = addInverse(key(x))
        x += 1
        'A4
        num4 = mulInverse(key(x))
        x += 1
        ' Encryption keys 0 to 3 become output keys 48 to 51, in the same order: inverses of the
        ' multiply keys and negations of the add keys.
        k -= 1
        uncrypt_key(k) = num4
        k -= 1
        uncrypt_key(k) = num3
        k -= 1
        uncrypt_key(k) = num2
        k -= 1
        uncrypt_key(k) = num1

        ' Each of the seven middle rounds first moves the previous round's two MA keys unchanged
        ' to the mirrored position. Its four key-step values are then stored in forward order
        ' num1, num3, num2, num4, so the two negated add keys swap places.
        For i As Integer = 1 To 7
            num1 = key(x)
            x += 1
            num2 = key(x)
            x += 1
            k -= 1
            uncrypt_key(k) = num2
            k -= 1
            uncrypt_key(k) = num1

            num1 = mulInverse(key(x))
            x += 1
            num2 = addInverse(key(x))
            x += 1
            num3 = addInverse(key(x))
            x += 1
            num4 = mulInverse(key(x))
            x += 1
            k -= 1
            uncrypt_key(k) = num4
            k -= 1
            uncrypt_key(k) = num2
            k -= 1
            uncrypt_key(k) = num3
            k -= 1
            uncrypt_key(k) = num1
        Next

        ' The last round's MA keys, encryption indexes 46 and 47, land at output positions 4 and
        ' 5.
        num1 = key(x)
        x += 1
        num2 = key(x)
        x += 1
        k -= 1
        uncrypt_key(k) = num2
        k -= 1
        uncrypt_key(k) = num1

        ' The output-transform keys 48 to 51 become decryption keys 0 to 3 without the swap.
        num1 = mulInverse(key(x))
        x += 1
        num2 = addInverse(key(x))
        x += 1
        num3 = addInverse(key(x))
        x += 1
        num4 = mulInverse(key(x))
        k -= 1
        uncrypt_key(k) = num4
        k -= 1
        uncrypt_key(k) = num3
        k -= 1
        uncrypt_key(k) = num2
        k -= 1
        uncrypt_key(k) = num1
        Return uncrypt_key
    End Function

    ''' <summary>
    ''' Negation mod 65536. For example, 1 gives 65535 and 0 gives 0.
    ''' </summary>
    Public Function addInverse(ByVal b As Integer) As Integer
        'ffff 1111 1111 1111 1111
        Return (0 - Convert.ToInt64(b)) And Convert.ToInt32("ffff", 16)
    End Function
    ''' <summary>
    ''' If the 32-bit product overflows and throws, it is redone in 64 bits and cut to 32 bits by
    ''' intTurnTruncateInt, which gives the wrapped product.
    ''' </summary>
    Public Function integerMuli(ByVal a As Int32, ByVal b As Int32) As Int32
        Try
            Dim m As Int32 = a * b
            Return m
        Catch ex As Exception
            Dim c As Int64 = (Convert.ToInt64(a)) * Convert.ToInt64(b)
            Return Me.intTurnTruncateInt(c, 32)
        End Try
    End Function

    Public Function integerAdd(ByVal a As Int32, ByVal b As Int32) As Int32
        Try
            Dim m As Int32 = a + b
            Return m
        Catch ex As Exception
            Dim c As Int64 = Convert.ToInt64(a) + Convert.ToInt64(b)
            Return Me.intTurnTruncateInt(c, 32)
        End Try
    End Function

    Public Function integerXor(ByVal a As Int32, ByVal b As Int32) As Int32
        ' Bitwise exclusive-or built from And, Or and Not. It gives the same result as a Xor b.
        Return (Not a) And b Or (a And Not b)
    End Function

    ''' <summary>
    ''' Values below Int32.MaxValue come back unchanged: negative ones are inverted, their low 31
    ''' bits are summed, and the sum is negated again. Larger values keep their low 31 bits and get
    ''' the sign bit set. For example, 2147483648 gives -2147483648.
    ''' </summary>
    Public Function intTurnTruncateInt(ByVal a As Int64, ByVal bitLen As Int32) As Int32
        Dim isNegative As Boolean = False
        If (a < Int32.MaxValue) Then
            Dim intMAX() As Int32 = {CInt(a)}
            Dim bits As BitArray = New BitArray(intMAX)
            Dim mi As Int32 = 0
            If bitLen <= bits.Length And bits(bitLen - 1) Then
                isNegative = True
                bits.Not()
            End If
            For i As Int32 = 0 To bitLen - 2
                If bits(i) Then
                    mi += Math.Pow(2, i)
                End If
            Next
            If isNegative Then
                mi = 0 - mi - 1
            End If
            Return mi
        Else
            Dim intMAX() As Int32 = {CInt(a And Int32.MaxValue)}
            Dim bits As BitArray = New BitArray(intMAX)
            Dim mi As Int32 = 0
            isNegative = True
            bits.Not()
            For i As Int32 = 0 To bitLen - 2
                If bits(i) Then
                    mi += Math.Pow(2, i)
                End If
            Next
            mi = 0 - mi - 1
            Return mi
        End If

    End Function

    Public Function fuToZH(ByVal a As Int32) As Int32
        a = 0 - a
        Dim viewer() As Int32 = {a}
        Dim bitsaa As BitArray = New BitArray(viewer)
        bitsaa(bitsaa.Length - 1) = True
        Dim mi As Int32 = 0
        For c As Int32 = 0 To bitsaa.Length - 2
            If bitsaa(c) Then
                mi += Math.Pow(2, c)
            End If
        Next
        Return mi
    End Function

    ''' <summary>
    ''' Logical right shift of the 32-bit pattern. For positive a the top bit reads as 0, and for
    ''' negative a it reads as 1. For example, -1 shifted by 16 gives 65535. Callers shift by 8 or
    ''' 16, so the summed bits stay below bit 31.
    ''' </summary>
    Public Function logRightMove(ByVal a As Int32, ByVal count As Int32) As Int32
        Dim viewer() As Int32 = {a}
        Dim bitsaa As BitArray = New BitArray(viewer)
        Dim len As Int32 = bitsaa.Length

        Dim bitsl As BitArray = New BitArray(len - count)
        bitsaa(bitsaa.Length - 1) = True
        For i As Int32 = 0 To bitsl.Length - 1
            If (i + count = len - 1) And (a > 0) Then
                bitsl(i) = False
            Else
                bitsl(i) = bitsaa(i + count)
            End If
        Next
        Dim mi As Int32 = 0
        For i As Int32 = 0 To bitsl.Length - 1
            If bitsl(i) Then
                mi += Math.Pow(2, i)
            End If
        Next

        Return mi
    End Function

    ''' <summary>
    ''' Reads a binary string whose first character is the least significant bit. For example, "011"
    ''' gives 2 + 4 = 6. This is the reverse of the order BitArrayTostring writes.
    ''' </summary>
    Public Function fuToZH(ByVal a As String) As Int32
        a = a.Trim()
        Dim str As String = ""
        Dim mi As Int32 = 0
        For c As Int32 = 0 To a.Length - 1
            str = a.Substring(c, 1)
            If str = "1" Then
                mi += Math.Pow(2, c)
            End If
        Next
        Return mi
    End Function
    ''' <summary>
    ''' Writes the most significant bit first.
    ''' </summary>
    Public Function BitArrayTostring(ByVal bits As BitArray) As String
        Dim str As String = ""
        For i As Int32 = bits.Count - 1 To 0 Step -1
            If bits(i) Then
                str += "1"
            Else
                str += "0"
            End If
        Next
        Return str
    End Function

    ''' <summary>
    ''' Finds the inverse mod 65537 with the extended Euclidean algorithm. 0 and 1 are returned as
    ''' they are, since 0 stands for 65536, which is its own inverse. For example, a = 2 gives c =
    ''' 32768 and d = 1, so the loop is skipped and the result is (1 - 32768) And &amp;HFFFF =
    ''' 32769, because 2 × 32769 ≡ 1.
    ''' </summary>
    Public Function mulInverse(ByVal a As Integer) As Integer
        If a < 2 Then
            Return a
        End If
        Dim b As Int32 = 1
        Dim c As Int32 = Int(Convert.ToInt32("10001", 16) / a)
        Dim d As Int32 = Int(Convert.ToInt32("10001", 16) Mod a)
        While (d <> 1)
            Dim q As Integer = Int(a / d)
            a = Int(a Mod d)
            b = Me.integerAdd(b, Me.integerMuli(c, q)) And Convert.ToInt32("ffff", 16)
            If (a = 1) Then
                Return b
            End If
            q = Int(d / a)
            d = Int(d Mod a)
            c = Me.integerAdd(c, Me.integerMuli(b, q)) And Convert.ToInt32("ffff", 16)
        End While

        Return (1 - c) And Convert.ToInt32("ffff", 16)

    End Function

    Public Function encrypt_subkey(ByVal byteKey() As Byte) As Integer()
        Dim enckey(51) As Integer
        ' A key shorter than 16 bytes is copied to the end of a zeroed 16-byte array, so the zero
        ' padding goes on the left.
        If (byteKey.Length) < 16 Then
            Dim nbite(15) As Byte
            System.Array.Copy(byteKey, 0, nbite, nbite.Length - byteKey.Length, byteKey.Length)
            byteKey = nbite
        End If
        ' The first eight subkeys are the key's big-endian 16-bit words.
        For i As Integer = 0 To 7
            enckey(i) = Me.bytesToInt(byteKey, i * 2)
        Next

        ' Each later key joins the low 7 bits of one earlier key, shifted left by 9, with the top
        ' 9 bits of another. Together this rotates the 128-bit key left by 25 bits for every group
        ' of eight. The three branches choose which earlier keys to use depending on i mod 8.
        For i As Int32 = 8 To 51
            Dim kk1, kk2 As Int32
            If (i And Convert.ToInt32("7", 16)) < 6 Then
                kk1 = enckey(i - 7) And Convert.ToInt32("7f", 16)
                kk1 = ((Convert.ToInt64(kk1) << 9) And &H7FFFFFFF)
                kk2 = ((Convert.ToInt64(enckey(i - 6)) >> 7) And &H7FFFFFFF)

            ElseIf (i And Convert.ToInt32("7", 16)) = 6 Then
                kk1 = enckey(i - 7) And Convert.ToInt32("7f", 16)
                kk1 = ((Convert.ToInt64(kk1) << 9) And &H7FFFFFFF)
                kk2 = ((Convert.ToInt64(enckey(i - 14)) >> 7) And &H7FFFFFFF)
            Else
                kk1 = enckey(i - 15) And Convert.ToInt32("7f", 16)
                kk1 = ((Convert.ToInt64(kk1) << 9) And &H7FFFFFFF)
                kk2 = ((Convert.ToInt64(enckey(i - 14)) >> 7) And &H7FFFFFFF)
            End If
            enckey(i) = (kk1 Or kk2) And Convert.ToInt32("ffff", 16)
        Next
        Return enckey
    End Function

    ''' <summary>
    ''' Big-endian 16-bit read. For example, the bytes &amp;H12, &amp;H34 give &amp;H1234 = 4660.
    ''' startPos is a Byte, and callers pass at most 14.
    ''' </summary>
    Public Function bytesToInt(ByVal inBytes() As Byte, ByVal startPos As Byte) As Int32
        Dim num1 As Int32
        Dim num2 As Int32
        num1 = (Convert.ToInt64(inBytes(startPos)) << 8) And Convert.ToInt32("ff00", 16)
        num2 = (inBytes(startPos + 1)) And Convert.ToInt32("ff", 16)
        Return num1 + num2
    End Function

    ''' <summary>
    ''' Writes bits 8 to 15, then bits 0 to 7. Any carry above bit 15 is dropped, so &amp;H11234
    ''' writes &amp;H12 and &amp;H34.
    ''' </summary>
    Public Sub intToBytes(ByVal inputInt As Int32, ByVal outBytes() As Byte, ByVal startPos As Int32)
        Dim num As Int32
        num = Me.logRightMove(inputInt, 8) And &HFF
        outBytes(startPos) = Convert.ToByte(num)
        num = inputInt And &HFF
        outBytes(startPos + 1) = Convert.ToByte(num)
    End Sub
    ''' <summary>
    ''' 加密
    ''' (x * y) mod ( 2 ^ 16 + 1 )
    ''' </summary>
    Public Function x_multiply_y(ByVal x As Int32, ByVal y As Int32) As Int32
        ' 0 stands for 65536, and 65536·y ≡ -y, which gives 65537 - y. If both are 0, 65537 And
        ' &HFFFF gives 1, which is 2^32 mod 65537.
        If x = 0 Then
            x = Convert.ToInt32("10001", 16) - y
        ElseIf y = 0 Then
            x = Convert.ToInt32("10001", 16) - x
        Else
            ' The product can pass Int32.MaxValue and wrap negative. That is why the high half is
            ' taken with logRightMove rather than a signed shift.
            Dim p As Int32 = Me.integerMuli(x, y)
            y = p And Convert.ToInt32("ffff", 16)
            x = Me.logRightMove(p, 16)
            ' Since 2^16 ≡ -1, the product ≡ low - high. When that is negative, 65537 is added,
            ' which shows up as +1 after the 16-bit mask. For example, 256 × 256 = 65536 gives low
            ' 0 and high 1, so the result is 0, standing for 65536.
            If y < x Then
                x = y - x + 1
            Else
                x = y - x
            End If
        End If
        Return x And Convert.ToInt32("ffff", 16)
    End Function

    Private Sub encrypt(ByVal key() As Integer, ByVal inbytes() As Byte, ByVal outbytes() As Byte)
        Dim num1, num2, num3, num4, temps1 As Int32

        Dim x As Integer = 0
        num1 = bytesToInt(inbytes, 0)
        num2 = bytesToInt(inbytes, 2)
        num3 = bytesToInt(inbytes, 4)
        num4 = bytesToInt(inbytes, 6)
        ' Each of the 8 rounds uses 6 subkeys: four for the key step and two for the multiply-add
        ' stage. That leaves keys 48 to 51 for the output transform.
        For i As Integer = 0 To 7
            num1 = Me.x_multiply_y(num1, key(x))
            x += 1
            num2 = Me.integerAdd(num2, (key(x)))
            x += 1
            ' Addition mod 65536.
            num2 = num2 And Convert.ToInt32("ffff", 16)
            num3 = Me.integerAdd(num3, (key(x)))
            x += 1
            num3 = num3 And Convert.ToInt32("ffff", 16)
            num4 = Me.x_multiply_y(num4, key(x))
            x += 1

            ' These keep the key-step values of the two middle words for the final xors below.
            temps1 = num2
            Dim temps2 As Int32 = num3

            num3 = Me.integerXor(num3, num1)
            num2 = Me.integerXor(num2, num4)
            num3 = Me.x_multiply_y(num3, key(x))
            x += 1

            num2 = Me.integerAdd(num2, num3)
            num2 = num2 And Convert.ToInt32("ffff", 16)
            num2 = Me.x_multiply_y(num2, key(x))
            x += 1
            num3 = Me.integerAdd(num3, num2)
            num3 = num3 And Convert.ToInt32("ffff", 16)
            num1 = Me.integerXor(num1, num2)
            num4 = Me.integerXor(num4, num3)

            ' Xoring with the other word's saved value also swaps the two middle words in every
            ' round.
            num2 = Me.integerXor(num2, temps2)
            num3 = Me.integerXor(num3, temps1)
        Next
        ' num3 goes to offset 2 and num2 to offset 4, which undoes the swap made in the last
        ' round. The additions at 386 and 388 wrap mod 65536 inside intToBytes.
        Me.intToBytes(x_multiply_y(num1, key(x)), outbytes, 0)
        x += 1
        Me.intToBytes(num3 + key(x), outbytes, 2)
        x += 1
        Me.intToBytes(num2 + key(x), outbytes, 4)
        x += 1
        Me.intToBytes(Me.x_multiply_y(num4, key(x)), outbytes, 6)
    End Sub
    ''' <summary>
    ''' 加密bytekey 秘钥 inputBytes字符
    ''' </summary>
    Public Function encrypt(ByVal bytekey() As Byte, ByVal inputBytes() As Byte, ByVal flag As Boolean) As Byte()
        Dim enckey() As Integer
        Dim outbytes(7) As Byte
        enckey = Me.get_subkey(flag, bytekey)
        encrypt(enckey, inputBytes, outbytes)
        Return outbytes
    End Function

    ''' <summary>
    ''' True gives the encryption schedule. False inverts it, so the same block routine also
    ''' decrypts.
    ''' </summary>
    Public Function get_subkey(ByVal flag As Boolean, ByVal bytekey() As Byte) As Integer()
        If flag Then
            Return Me.encrypt_subkey(bytekey)
        Else
            Return Me.uncrypt_subkey(encrypt_subkey(bytekey))
        End If

    End Function

    ''' <summary>
    ''' Always adds between 1 and unit bytes, each holding the pad count. For example, 5 bytes with
    ''' unit 8 gets three 3s. An 8-byte input grows to 16 bytes, and an empty input becomes eight
    ''' 8s.
    ''' </summary>
    Public Function ByteDataFormat(ByVal data() As Byte, ByVal unit As Int32) As Byte()
        Dim length As Int32 = data.Length
        Dim temp As Int32 = unit - length Mod unit
        Dim fLen As Int32 = length + temp
        Dim arrs(fLen - 1) As Byte
        System.Array.Copy(data, 0, arrs, 0, length)
        For k As Int32 = length To fLen - 1
            arrs(k) = Convert.ToByte(temp And &H7F)
        Next
        Return arrs
    End Function
    ''' <summary>
    ''' 每8个字节为一个加密单元，不足8整数倍的补齐
    ''' </summary>
    ''' <param name="idea_key">密</param>
    ''' <param name="idea_data">明</param>
    ''' <param name="flag">加解密标志</param>
    Public Function IdeaEncrypt(ByVal idea_key() As Byte, ByVal idea_data() As Byte, ByVal flag As Boolean) As Byte()
        Dim Key() As Byte = Me.ByteDataFormat(idea_key, 16)
        ' Data is padded only when encrypting. When decrypting, the input is taken as whole 8-byte
        ' blocks.
        Dim bytes() As Byte = If(flag, Me.ByteDataFormat(idea_data, 8), idea_data)
        Dim len As Int32 = bytes.Length
        ' Only whole blocks are processed.
        Dim cnum As Int32 = Int(len / 8)

        Dim retBytes(len - 1) As Byte

        For i As Int32 = 0 To cnum - 1
            Dim skey(15) As Byte
            Dim sdata(7) As Byte
            System.Array.Copy(key, 0, skey, 0, 16)
            System.Array.Copy(bytes, i * 8, sdata, 0, 8)
            Dim temp As Byte() = Me.encrypt(skey, sdata, flag)
            System.Array.Copy(temp, 0, retBytes, i * 8, 8)
        Next
        Return retBytes
    End Function

    ''' <summary>
    ''' Byte数组转换为16进制string
    ''' </summary>
    ''' <param name="b">Byte数组</param>
    ''' <returns>16进制string</returns>
    Public Shared Function byte2hex(ByVal b As Byte()) As String
        Dim temp As String = ""
        Dim mi As String = ""
        For n As Integer = 0 To b.Length - 1

            temp = Hex(b(n) And Convert.ToInt32("ff", 16))

            If temp.Length = 1 Then
                mi = mi & "0" & temp
            Else
                mi = mi + temp
            End If
        Next
        Return (mi.ToUpper())
    End Function

    ''' <summary>
    ''' 16进制字符串转换为字节数组
    ''' </summary>
    Public Shared Function hex2byte(ByVal b() As Byte) As Byte()
        ' An odd length shows a message and returns Nothing. In getDesString this ends in the
        ' catch and returns an empty string.
        If ((b.Length Mod 2) <> 0) Then
            MsgBox("16进制字符串转成字节出错")
            Return Nothing
        End If

        Dim b2((b.Length / 2) - 1) As Byte
        Dim str As String

        For n As Int32 = 0 To (b.Length - 1) Step 2
            str = System.Text.Encoding.Default.GetString(b, n, 2)
            ' Each two-character pair is parsed in base 16. For example, "0A" gives 10. n is even,
            ' so n / 2 is exact.
            b2(n / 2) = Convert.ToInt32(str, 16) And Convert.ToInt32("ff", 16)
        Next
        Return b2
    End Function
End Class
