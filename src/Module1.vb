''' <summary>
''' Shared helpers: a timestamp string used as a per-attempt session key, a lowercase hex MD5 digest
''' of a string, and a debug writer that hands a DoLib.Text to the thread pool.
''' </summary>
Module Module1

    Public Function NowToStr()

        ' Gives 18 digits: a four-digit year, then two digits each for month, day, hour, minute
        ' and second, then four fractional-second digits.
        NowToStr = Format(Now(), "yyyyMMddHHmmssffff")
    End Function
    '哈希加密算法  哈希加密算法是一单向算法，加密后的数据无法被解密，只能查找到和给定哈希值相同的哈希值。
    Public Function MD5Y(ByVal strSource As String, ByVal Code As Int16) As String

        Dim byteSource() As Byte = System.Text.Encoding.ASCII.GetBytes(strSource)
        Dim byteEncode() As Byte = System.Security.Cryptography.CryptoConfig.CreateFromName("MD5").ComputeHash(byteSource)
        MD5Y = ""
        Dim i As Integer
        Select Case Code
            Case 16
                For i = 4 To 11 '采用索引4到11的8个字节，即16个字符
                    ' Hex drops leading zeros, so PadLeft restores two digits per byte; byte 10
                    ' gives A, then 0a.
                    MD5Y += Hex(byteEncode(i)).PadLeft(2, "0").ToLower
                Next
            Case 32
                For i = 0 To 15 '采用完整的MD5值，即32个字符
                    MD5Y += Hex(byteEncode(i)).PadLeft(2, "0").ToLower
                Next
            Case Else '其它长度的处理方案
                For i = 0 To 15 '采用完整的MD5值，即32个字符
                    MD5Y += Hex(byteEncode(i)).PadLeft(2, "0").ToLower
                Next

        End Select

    End Function
    Public Sub MyDebug(ByVal file As String, ByVal str As String)
        Dim mytext As New DoLib.Text(file, str)
        Threading.ThreadPool.QueueUserWorkItem(New System.Threading.WaitCallback(AddressOf mytext.WriteFile))
    End Sub

End Module
