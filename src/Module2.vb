Imports System.Text
Imports FlexCell
Imports System.Data
Imports System.Data.SqlClient
Imports System.Security.Cryptography
''' <summary>
''' Holds two independent pairs of helpers. GBKEncode and GBKDecode turn a string into
''' percent-prefixed hex bytes of the system default code page and back. PassEncode and PassUnCode
''' turn a string into text with two characters per byte and back. Both pass functions call TheKey
''' first to rebuild the module-level key array, so key is always filled before their byte loops use
''' it.
''' </summary>
Module Module2
#Region "用于GBK编码和解码"
    ''' <summary>
    ''' 进行GBK编码
    ''' </summary>
    ''' <param name="sInput">输入的字符串</param>
    ''' <returns>GBK编码后的结果</returns>
    ''' <remarks></remarks>
    Public Function GBKEncode(ByVal sInput As String) As String
        Dim sReturn As String = ""
        Dim btyImput As Byte() = Encoding.Default.GetBytes(sInput)
        Dim i As Integer = 0
        For i = 0 To btyImput.Length - 1
            ' Hex adds no leading zero, so byte 0x0A becomes "%A" while 0xB0 becomes "%B0".
            sReturn &= "%" & Hex(btyImput(i))
        Next
        Return sReturn
    End Function
    ''' <summary>
    ''' 进行GBK解码
    ''' </summary>
    ''' <param name="sInput">要解码的数据</param>
    ''' <returns>解码后的字符串</returns>
    ''' <remarks></remarks>
    Public Function GBKDecode(ByVal sInput As String) As String
        ' Strips every "%" and reads the rest as consecutive two-digit hex pairs, so "%C4%E3"
        ' gives bytes C4 and E3; an odd trailing digit is dropped by the integer division.
        sInput = sInput.Replace("%", "")
        Dim sReturn As String = ""
        Dim btyImput As Byte()
        Dim iLen As Integer = sInput.Length
        Dim iCount As Integer = iLen \ 2
        ' For empty input iCount is 0, so the array is empty and "" is returned.
        ReDim btyImput(iCount - 1)
        For i = 1 To iCount
            btyImput(i - 1) = CByte("&H" & sInput.Substring(2 * i - 2, 2))
        Next
        sReturn = Encoding.Default.GetString(btyImput)
        Return sReturn
    End Function
#End Region



#Region "密码体制,可用于各个地方获取ukey或本地保存密码"
    '定义加密密钥
    Dim key As Byte()
    Public Sub TheKey()
        ' The key has ten entries, indices 0 to 9, and the XOR loops cycle through them with i Mod
        ' 10.
        ReDim key(9)
        key(0) = &H0
        key(1) = &H0
        key(2) = &H0
        key(3) = &H0
        key(4) = &H0
        key(5) = &H0
        key(6) = &H0
        key(7) = &H0
        key(8) = &H0
        key(9) = &H0
    End Sub

    '加密过程
    Public Function PassEncode(ByVal s As String) As String
        ' Any runtime error in this function returns an empty string.
        On Error GoTo L0

        Call TheKey()

        Dim pstrMayByte() As Byte, i As Long, KeyIndex As Long, lngKeyLength As Long, s1
        Dim s2, MyChar As String
        Dim trimChar(0) As Char
        trimChar(0) = Chr(0)

        pstrMayByte = Encoding.Unicode.GetBytes(s)   '字符串转换为Unicode编码的字节
        KeyIndex = 0
        lngKeyLength = UBound(key) + 1
        ' Only byte indices 0 to UBound\2 are XOR-ed; for "ab" (4 bytes, UBound 3) that covers
        ' indices 0 and 1.
        For i = 0 To UBound(pstrMayByte) \ 2
            KeyIndex = i Mod lngKeyLength
            pstrMayByte(i) = pstrMayByte(i) Xor key(KeyIndex)
        Next
        MyChar = Encoding.Unicode.GetString(pstrMayByte).TrimEnd(trimChar)
        s1 = "abcdefghijklmnopqrstuvwxyz0123456789ABCDEFGHIJKLMNOPQRSTUVWXYZ"
        ' Each byte b becomes two characters of the 62-character s1: first s1 at position b Mod
        ' 62, then at b \ 62; b = 200 gives 14 ("o") and 3 ("d"), so the pair is "od".
        For i = 0 To UBound(pstrMayByte)
            lngKeyLength = pstrMayByte(i) \ Len(s1)
            KeyIndex = pstrMayByte(i) Mod Len(s1)
            s2 = Mid(s1, KeyIndex + 1, 1) & Mid(s1, lngKeyLength + 1, 1)
            PassEncode = PassEncode & s2
        Next
        Exit Function
L0:
        Return ""
    End Function

    '解密过程
    Public Function PassUnCode(ByVal s As String) As String
        Dim pstrMayByte() As Byte
        On Error GoTo L0

        Call TheKey()

        Dim i As Long, KeyIndex As Long, lngKeyLength As Long, s1 As String, s2 As String, i_value As Long, Mym As String, MyM2
        Dim trimChar(0) As Char
        trimChar(0) = Chr(0)
        Mym = "abcdefghijklmnopqrstuvwxyz0123456789ABCDEFGHIJKLMNOPQRSTUVWXYZ"
        ' Encoded text always has two characters per byte, so an odd length is rejected.
        If Len(s) Mod 2 = 1 Then Return ""
        i_value = 0
        For i = 1 To Len(s) Step 2
            s1 = Mid(s, i, 1)
            s2 = Mid(s, i + 1, 1)
            KeyIndex = InStr(1, Mym, s1)
            lngKeyLength = InStr(1, Mym, s2)
            ' Rebuilds each byte as (position of the first character - 1) + (position of the
            ' second character - 1) * 62; "od" gives 14 + 3 * 62 = 200.
            MyM2 = KeyIndex - 1 + (lngKeyLength - 1) * Len(Mym)
            ReDim Preserve pstrMayByte(i_value)
            pstrMayByte(i_value) = MyM2
            i_value = i_value + 1
        Next

        KeyIndex = 0
        lngKeyLength = UBound(key) + 1

        ' This applies the same half-range XOR as PassEncode, and because XOR undoes itself, it
        ' restores the original bytes; an empty input leaves the array unallocated, so UBound
        ' raises and the function returns "".
        For i = 0 To UBound(pstrMayByte) \ 2
            KeyIndex = i Mod lngKeyLength
            pstrMayByte(i) = pstrMayByte(i) Xor key(KeyIndex)
        Next
        PassUnCode = Encoding.Unicode.GetString(pstrMayByte).TrimEnd(trimChar)
        Exit Function
L0:
        Return ""

    End Function
#End Region
End Module
