''' <summary>
''' Wraps a native hardware-key library. Ini or Ini_2 locates the key and stores its device path in
''' KeyPath. Every later memory, string, arithmetic or check call passes that path back to the
''' library, so one of them must run first. Memory methods check address ranges, call the library,
''' and report failure through a message box and the shared LastError field, which YGetLastError
''' returns. The string, arithmetic, comparison and logic methods split operands into bytes and send
''' four of them through Cal_2, each with its own start value (32 to 208 in steps of 16, length 16,
''' cycle 2000). They mix the returned bytes with fixed XORs and 8-bit rotations, then rebuild a
''' result from those bytes plus any high part kept locally; many take ByRef parameters and
''' overwrite the caller's variables.
''' </summary>
Class SoftKey '加密程序类
    ''' <summary>
    ''' The native entry points return a status code, where 0 is success in most callers. ByVal
    ''' String parameters named OutPath or OutString act as buffers the library fills, so callers
    ''' pre-size them with Space, as Ini and the read methods do.
    ''' </summary>
    Private Declare Function ConnectServer Lib "ClientKeyDll" (ByVal servername As String, ByVal port As Short) As Short
    Private Declare Function DisconnectServer Lib "ClientKeyDll" () As Short
    Private Declare Function FindPort_3 Lib "ClientKeyDll" (ByVal filename As String, ByVal pos As Integer, ByVal OutPath As String) As Short
    Private Declare Function FindPort_4 Lib "ClientKeyDll" (ByVal filename As String, ByVal pos As Integer, ByVal HKey As String, ByVal LKey As String, ByVal OutPath As String) As Short
    ''' <summary>
    ''' The four ByRef Short arguments carry bytes in both directions: each calling method loads
    ''' them with operand or random bytes, and afterwards reads the library's replacements from the
    ''' same variables.
    ''' </summary>
    Private Declare Function Cal_2 Lib "ClientKeyDll" (ByVal filename As String, ByVal start As Integer, ByVal vlen As Short, ByRef ele1 As Short, ByRef ele2 As Short, ByRef ele3 As Short, ByRef ele4 As Short, ByVal InPath As String, ByVal cycle As Short) As Short
    Private Declare Function GetIDVersionEx Lib "ClientKeyDll" (ByRef ID As Integer, ByRef version As Short, ByVal InPath As String) As Short
    Private Declare Function GetVersion_2 Lib "ClientKeyDll" (ByRef VersionEx As Short, ByVal InPath As String) As Short
    Private Declare Function F_YReadEx Lib "ClientKeyDll" Alias "YReadEx" (ByVal Address As Short, ByRef OutData As Short, ByVal InPath As String) As Short
    Private Declare Function F_YWriteEx Lib "ClientKeyDll" Alias "YWriteEx" (ByVal InData As Short, ByVal Address As Short, ByVal InPath As String) As Short
    Private Declare Function F_ReadString Lib "ClientKeyDll" Alias "ReadString" (ByVal OutString As String, ByVal Address As Integer, ByVal vlen As Integer, ByVal Path As String) As Short
    Private Declare Function F_WriteString Lib "ClientKeyDll" Alias "WriteString" (ByVal InString As String, ByVal Address As Integer, ByVal Path As String) As Short
    Private Declare Function F_NT_YReadEx Lib "ClientKeyDll" Alias "NT_YReadEx" (ByVal OutData As Integer, ByVal Address As Short, ByVal mylen As Short, ByVal HKey As String, ByVal LKey As String, ByVal InPath As String) As Short
    Private Declare Function F_NT_YWriteEx Lib "ClientKeyDll" Alias "NT_YWriteEx" (ByVal InData As Integer, ByVal Address As Short, ByVal mylen As Short, ByVal HKey As String, ByVal LKey As String, ByVal InPath As String) As Short
    Private Declare Function F_NT_ReadString Lib "ClientKeyDll" Alias "NT_ReadString" (ByVal OutString As String, ByVal Address As Short, ByVal mylen As Integer, ByVal HKey As String, ByVal LKey As String, ByVal InPath As String) As Short
    Private Declare Function F_NT_WriteString Lib "ClientKeyDll" Alias "NT_WriteString" (ByVal InString As String, ByVal Address As Short, ByVal HKey As String, ByVal LKey As String, ByVal InPath As String) As Short
    Private Declare Function FindPort Lib "ClientKeyDll" (ByVal pos As Integer, ByVal OutPath As String) As Short
    ''' <summary>
    ''' Cuts a buffer filled by native code at its first null character, then trims surrounding
    ''' spaces. For example, "ABC" followed by a null and padding spaces yields "ABC", and a buffer
    ''' with no null is only trimmed.
    ''' </summary>
    Function StripTerminator(ByVal strString As String) As String
        Dim intZeroPos As Short
        intZeroPos = InStr(strString, vbNullChar)
        If intZeroPos > 0 Then
            StripTerminator = Left(strString, intZeroPos - 1)
        Else
            StripTerminator = strString
        End If
        StripTerminator = Trim(StripTerminator)
    End Function
    ''' <summary>
    ''' Device path filled by Ini or Ini_2 and passed to every native call, so it must be set before
    ''' any other method is used.
    ''' </summary>
    Public KeyPath As String '系统字符串
    ''' <summary>
    ''' Holds the status of the most recent call; methods set it to the native result, to -8001 or
    ''' -8002 for a rejected address, or to -3 for an unknown comparison operator.
    ''' </summary>
    Public LastError As Integer '错误变量，每个函数调用完毕后，都会给出所返回的错误号
    ''' <summary>
    ''' The ID and the version come from the same native query, so YGetID and YGetVersion each ask
    ''' the device separately and keep only one of the two outputs.
    ''' </summary>
    Function YGetID() As Integer
        '功能说明：读取金锁标识ID,该ID是唯一的三字节的ID,相同ID间可互称加密关系　
        Dim ID As Integer, Version As Short
        LastError = GetIDVersionEx(ID, Version, KeyPath)
        YGetID = ID
    End Function
    Function YGetVersion() As Short
        '功能说明：读取金锁版本号 
        Dim ID As Integer, Version As Short
        LastError = GetIDVersionEx(ID, Version, KeyPath)
        YGetVersion = Version
    End Function
    Function YGetVersionEx() As Short
        Dim VersionEX As Short
        LastError = GetVersion_2(VersionEX, KeyPath)
        YGetVersionEx = VersionEX
    End Function
    ''' <summary>
    ''' Addresses outside 0..511 are rejected before the library is called. The function then
    ''' returns 0, which a caller can only tell apart from a stored 0 by checking LastError.
    ''' </summary>
    Function YReadEx(ByRef Address As Short) As Short
        '功能说明：读金锁芯片内的EEPRom储存器。内部EEPRom为512字节，每个地址的数据长度为1字节，取值为0--255之间。地址的取值为1--511，其中0地址为写保护，需要根据开发商向SEED公司申请得到密码后才能打开。
        '用法说明：Address　为要读取的储存器地址(0-511)
        '返回值说明：返回对应地址里的值，如果有错误发生，错误码保存在YGetLastError中
        Dim MyData As Short
        If Address < 0 Or Address > 511 Then
            MsgBox("储存器地址超出读取的范围", MsgBoxStyle.OkOnly, "错误")
            LastError = -8001
            Return 0
        End If
        LastError = F_YReadEx(Address, MyData, KeyPath)
        If LastError <> 0 Then
            MsgBox("读储存器失败", MsgBoxStyle.OkOnly, "错误")
        End If
        YReadEx = MyData
    End Function
    ''' <summary>
    ''' Accepted addresses are 31 through 479, since 2047 - 1568 = 479. A rejected address returns
    ''' 0, the same value as a successful write, so only LastError = -8001 marks the rejection.
    ''' </summary>
    Function YWriteEx(ByRef InData As Short, ByRef Address As Short) As Short
        '功能说明：向硬件加密锁内的EEProm写入一个字节。注意放在EEProm为1到2047个位置。
        '用法：  具体的用法说明请查看示范程序。
        '返回值为错误号，如果返回0，则表示写入正常，否则表示写入失败
        If Address < 31 Or Address > 2047 - 1568 Then
            MsgBox("储存器地址超出建议写的范围（31-479），因为这些地址可能会被使用到，如果确实要写入这些范围，请修改相应的该处代码", MsgBoxStyle.OkOnly, "错误")
            LastError = -8001
            Return 0
        End If
        LastError = F_YWriteEx(InData, Address, KeyPath)
        YWriteEx = LastError
        If LastError <> 0 Then
            MsgBox("写储存器失败", MsgBoxStyle.OkOnly, "错误")
        End If
    End Function
    Function YReadString(ByRef Address As Short, ByRef ReadLen As Short) As String
        '功能说明：从用户的加密锁中读入指定长度的字符串。内部每个地址只有1字节，所以如果该字符串要占用3个字节，
        '          那么程序中放字符串的时候，要注意给该字符串留有足够的空间。
        '用法说明：address为字符串在储存器中的地址
        '          ReadLen为要读出的字符串的长度
        '注意以下程序保留字符的使用
        '程序所使用的保留字符为$2A和$FF在开发人员所放的数据中不能出现这两个字符
        '以及程序所保留的前31个地址内，也不能对这些地址进行写操作，因为如果有其他数扰的话，可能会引发这些地址内的一些数值发生变化，会影响到程序的完整性，
        '这31个地址，主要方便给那些不熟悉钥匙盘特点的软件的自身判断，从而由软件自行锁死软件，在软件中，应该充分使用这些信息。
        '不这样使用的话，SEED公司将将无法确保其兼容性和只能按保修期内处理。
        '对于字符串函数，必须满足在保存字符串的地址内所放的长度再加1，必须大于实际字符串的长度，并且有多余的储存空间，比如，某软件要放一个16个字符的串
        '则该程序就必须保证它所申请的地址长度为19或以上，不同型号的钥匙盘，允许的最大长度不同，如果开发者使用标量定义串的长度的方法是不可靠的在不同的型号的钥匙盘中，长度是有差别的。
        '该申请的地址长度，可以根据FindPort函数所返回的全局变量IniAPIMaxStringLen得到。因为当时诊断的时候，该变量是根据不同的软件来判断并且C里面的字符串要求多增加一个字符串结尾的标志，所以在该代码段中有事先加1的操作，这个请在调用
        '时再减去1，而在java中，则不存在这个问题
        Dim MyData As String
        ' Allocates ReadLen + 1 spaces so the library has room for the characters plus a
        ' terminator. StripTerminator later removes the terminator and padding.
        MyData = Space(ReadLen + 1)
        ' Checks the whole span, not just the start address. For example, Address 500 with ReadLen
        ' 12 ends at 511 and is accepted, while ReadLen 13 ends at 512 and is rejected. On
        ' rejection the raw space-filled buffer is returned unstripped.
        If Address < 0 Or Address + ReadLen - 1 > 511 Then
            MsgBox("储存器地址超出读取的范围", MsgBoxStyle.OkOnly, "错误")
            LastError = -8001
            Return MyData
        End If
        LastError = F_ReadString(MyData, Address, ReadLen, KeyPath)
        If LastError <> 0 Then
            MsgBox("从储存器中读字符串失败", MsgBoxStyle.OkOnly, "错误")
        End If
        Return StripTerminator(MyData)
    End Function
    Function YWriteString(ByRef InString As String, ByRef Address As Short) As Short
        '向硬件加密锁内的EEProm写入一个字符串。注意放在EEProm为1到2047个位置。
        '返回值为错误码，如果返回值为0，则表示写入正常，否则表示写入失败。
        '注意以下程序保留字符的使用
        '程序所使用的保留字符为$2A和$FF在开发人员所放的数据中不能出现这两个字符
        '以及程序所保留的前31个地址内，也不能对这些地址进行写操作，因为如果有其他数扰的话，可能会引发这些地址内的一些数值发生变化，会影响到程序的完整性，
        '这31个地址，主要方便给那些不熟悉钥匙盘特点的软件的自身判断，从而由软件自行锁死软件，在软件中，应该充分使用这些信息。
        '不这样使用的话，SEED公司将将无法确保其兼容性和只能按保修期内处理。
        If Address < 31 Or Address + Len(InString) - 1 > 2047 - 1568 Then
            MsgBox("储存器地址超出建议写的范围（31-479），因为这些地址可能会被使用到，如果确实要写入这些范围，请修改相应的该处代码", MsgBoxStyle.OkOnly, "错误")
            LastError = -8001
            Return 0
        End If
        ' The native return value is passed straight back to the caller. Only values below 1 count
        ' as failure and are copied into LastError; on success LastError keeps whatever it held
        ' before.
        YWriteString = F_WriteString(InString, Address, KeyPath)
        If YWriteString < 1 Then
            LastError = YWriteString
            MsgBox("写字符串到储存器失败", MsgBoxStyle.OkOnly, "错误")
        End If
    End Function
    Function YReadString_2(ByRef Address As Short) As String
        '功能说明：从用户的加密锁中读入指定长度的字符串。内部每个地址只有1字节，第一个字节为字符串的长度，该长度包括字符串结尾符的长度。
        '用法说明：Address为字符串在储存器中的地址
        '注意事项：和YReadString类似
        Dim Lenth As Short
        ' The byte at Address is taken as the length, and the characters are read from the
        ' following address onward. A failed length read still goes on to read with whatever value
        ' came back.
        Lenth = YReadEx(Address)
        Return (YReadString(Address + 1, Lenth))
    End Function
    Function YWriteString_2(ByRef InString As String, ByRef Address As Short) As Short
        '功能说明：向硬件加密锁内的EEProm写入一个字符串。
        '用法：用法和YWriteString相同，只是第一个字节用于记录字符串长度
        '注意事项：和YWriteString相同
        Dim TaheLen As Short
        ' Writes the characters at Address + 1 first. Whatever YWriteString returns is then stored
        ' at Address as the prefix byte that YReadString_2 later reads back as the length. Because
        ' YWriteEx rejects addresses below 31, the prefix itself needs Address of at least 31.
        TaheLen = YWriteString(InString, CShort(Address + 1))
        LastError = YWriteEx(TaheLen, Address)
        Return TaheLen
    End Function
    Function NT_YReadEx(ByRef Address As Short, ByRef HKey As String, ByRef LKey As String) As Short
        '用法说明：Address　为要读取的储存器地址(0-27)
        '返回值说明：返回对应地址里的值，如果有错误发生，错误码保存在YGetLastError中
        Dim MyData As Byte()
        ' The NT variants only accept addresses 0..27, and their range errors use -8002.
        If Address < 0 Or Address > 27 Then
            MsgBox("储存器地址超出读取的范围", MsgBoxStyle.OkOnly, "错误")
            LastError = -8002
            Return 0
        End If
        ReDim MyData(1)
        If LastError <> 0 Then
            MsgBox("读储存器失败，请检查是否为时钟锁，只有时钟锁才具有内部储存器", MsgBoxStyle.OkOnly, "错误")
        End If
        NT_YReadEx = MyData(0)
    End Function
    Function NT_YWriteEx(ByRef InData As Short, ByRef Address As Short, ByRef HKey As String, ByRef LKey As String) As Short
        Dim MyData As Byte()
        If Address < 0 Or Address > 27 Then
            MsgBox("储存器地址超出范围", MsgBoxStyle.OkOnly, "错误")
            LastError = -8002
            Return 0
        End If
        ReDim MyData(0)
        MyData(0) = InData
        NT_YWriteEx = LastError
        If LastError <> 0 Then
            MsgBox("写储存器失败，请检查是否为时钟锁，只有时钟锁才具有内部储存器", MsgBoxStyle.OkOnly, "错误")
        End If
    End Function
    Function NT_YReadString(ByRef Address As Short, ByRef ReadLen As Integer, ByRef HKey As String, ByRef LKey As String) As String
        Dim MyData As String
        MyData = Space(ReadLen + 1)
        ' The span check uses 0..27. For example, Address 20 with ReadLen 8 ends at 27 and passes,
        ' while ReadLen 9 is rejected and the unstripped buffer of spaces is returned.
        If Address < 0 Or Address + ReadLen - 1 > 27 Then
            MsgBox("储存器地址超出读取的范围", MsgBoxStyle.OkOnly, "错误")
            LastError = -8001
            Return MyData
        End If
        ' HKey and LKey are passed through unchanged to the native call alongside KeyPath.
        LastError = F_NT_ReadString(MyData, Address, ReadLen, HKey, LKey, KeyPath)
        If LastError <> 0 Then
            MsgBox("从储存器中读字符串失败，请检查是否为时钟锁，只有时钟锁才具有内部储存器", MsgBoxStyle.OkOnly, "错误")
        End If
        Return StripTerminator(MyData)
    End Function
    Function NT_YWriteString(ByRef InString As String, ByRef Address As Short, ByRef HKey As String, ByRef LKey As String) As Short
        '返回值为0表示正确，不为0表示错误码
        If Address < 0 Or Address + Len(InString) - 1 > 27 Then
            MsgBox("储存器地址超出范围", MsgBoxStyle.OkOnly, "错误")
            LastError = -8002
            Return 0
        End If
        ' The native result becomes both the return value and LastError, even when it is positive.
        ' Values below 1 are treated as failure.
        NT_YWriteString = F_NT_WriteString(InString, Address, HKey, LKey, KeyPath)
        LastError = NT_YWriteString
        If NT_YWriteString < 1 Then
            MsgBox("写字符串到储存器失败，请检查是否为时钟锁，只有时钟锁才具有内部储存器", MsgBoxStyle.OkOnly, "错误")
        End If
    End Function
    Function NT_YReadString_2(ByRef Address As Short, ByRef HKey As String, ByRef LKey As String) As String
        Dim Lenth As Integer
        ' The length prefix is read from Address, and the text is read starting at Address + 1.
        ' This mirrors YReadString_2 but uses the 0..27 area.
        Lenth = NT_YReadEx(Address, HKey, LKey)
        Return (NT_YReadString(CShort(Address + 1), Lenth, HKey, LKey))
    End Function
    Function NT_YWriteString_2(ByRef InString As String, ByRef Address As Short, ByRef HKey As String, ByRef LKey As String) As Short
        Dim TaheLen As Short
        ' Writes the string one address past the prefix, then stores the returned value as the
        ' prefix byte at Address. LastError ends up holding the result of that prefix write.
        TaheLen = NT_YWriteString(InString, CShort(Address + 1), HKey, LKey)
        LastError = NT_YWriteEx(TaheLen, Address, HKey, LKey)
        Return TaheLen
    End Function
    Function YGetLastError() As Integer
        '功能见：返回上次发生的错误
        YGetLastError = LastError
    End Function
    ''' <summary>
    ''' A nonzero result from ConnectServer is treated as failure and shown with its code. The code
    ''' is returned either way.
    ''' </summary>
    Function ServerConnect(ByRef servername As String, ByRef port As Short) As Short
        Dim ServerHandle As Short
        ServerHandle = ConnectServer(servername, port)
        If ServerHandle <> 0 Then
            MsgBox("不能连接服务器程序，错误码为：" & Str(ServerHandle))
        End If
        ServerConnect = ServerHandle
    End Function
    ''' <summary>
    ''' The native result is stored in a local and then dropped. The function has no declared type,
    ''' so it returns an Object left as Nothing.
    ''' </summary>
    Function ServerDisConnect()
        Dim Ret As Short
        Ret = DisconnectServer()
    End Function
    Sub Ini()
        Dim pos As Integer, ret_code As Short
        ' Pre-sizes KeyPath to 260 characters so the library has a buffer to write the device path
        ' into; the text after the first null is cut off below.
        KeyPath = Space(260)
        LastError = 0 '初始化加密类时候不记录错误
        ret_code = FindPort_3("dec.Exp", 0, KeyPath)
        pos = InStr(KeyPath, vbNullChar)
        If pos > 0 Then
            KeyPath = Left(KeyPath, pos - 1)
        End If
        ' Only -201 produces a message, and every nonzero code ends the routine silently
        ' otherwise. Callers learn of failure only when later calls using KeyPath report errors.
        If ret_code <> 0 Then
            If ret_code = -201 Then
                MsgBox("找不到指定的加密文件，请检查加密文件是否在程序的目录下。如果是开发模式下，请检查加密文件是否在VB所在的目录下。")
                Exit Sub
            End If
            Exit Sub
        End If

    End Sub
    Sub Ini_2(ByRef HKey As String, ByRef LKey As String)
        Dim pos As Integer, ret_code As Short
        KeyPath = Space(260)
        LastError = 0 '初始化加密类时候不记录错误

        ' Same steps as Ini, but uses FindPort_4 with position 16 and the caller's HKey and LKey.
        ret_code = FindPort_4("dec.Exp", 16, HKey, LKey, KeyPath)
        pos = InStr(KeyPath, vbNullChar)
        If pos > 0 Then
            KeyPath = Left(KeyPath, pos - 1)
        End If
        If ret_code <> 0 Then
            If ret_code = -201 Then
                MsgBox("找不到指定的加密文件，请检查加密文件是否在程序的目录下。如果是开发模式下，请检查加密文件是否在VB所在的目录下。")
                Exit Sub
            End If
            Exit Sub
        End If

    End Sub
    Function Ystrcat(ByRef s1 As String, ByRef s2 As String) As String
        Dim ret_code As Short, key_2_32 As Integer
        Dim tmp_h1 As Short, tmp_l1 As Short, tmp_h2 As Short, tmp_l2 As Short
        Dim tmp_ss1 As String, tmp_ss2 As String, tmp_exp As String
        ' If either string is empty, the strings are joined without calling the key. Otherwise
        ' only the first character of each is transformed, and the rest (tmp_ss1, tmp_ss2) is kept
        ' as is.
        If Len(s1) > 0 And Len(s2) > 0 Then
            LastError = 0
            tmp_ss1 = Mid(s1, 2)
            tmp_ss2 = Mid(s2, 2)
            ' Splits the first character's code into its low and high bytes. For example, Asc 65
            ' gives low 65 and high 0, while &HB0A1 gives low &HA1 and high &HB0.
            tmp_l1 = Asc(s1) And &HFF 'lo(word)单字节
            tmp_h1 = (Asc(s1) And &HFF00) / &H100 'hi（word）单字节
            tmp_l2 = Asc(s2) And &HFF
            tmp_h2 = (Asc(s2) And &HFF00) / &H100
            tmp_exp = "dec.Exp"
            ' Start value 32 is this method's slot. The four bytes go in and come back replaced,
            ' then the fixed XOR chain below reshuffles them before they are reassembled.
            ret_code = Cal_2(tmp_exp, 32, 16, tmp_l1, tmp_h1, tmp_l2, tmp_h2, KeyPath, 2000)
            tmp_h1 = tmp_h1 Xor tmp_l1
            tmp_l2 = tmp_l2 Xor tmp_l1
            tmp_l1 = tmp_l1 Xor tmp_l2
            tmp_h2 = tmp_h2 Xor tmp_h1
            tmp_l1 = tmp_l1 Xor tmp_l2
            tmp_l1 = tmp_l1 Xor tmp_h1
            tmp_h1 = tmp_h1 Xor tmp_h2
            tmp_l2 = tmp_l2 Xor tmp_h2
            ' On a key error the function exits before s1 and s2 are rebuilt. The unassigned
            ' result is returned as Nothing, and both ByRef strings keep their original values.
            If ret_code <> 0 Then
                LastError = ret_code
                Exit Function
            End If
            ' Rebuilds each first character as high * 256 Or low and puts back the untouched tail.
            ' Because s1 and s2 are ByRef, the caller's strings are replaced too.
            key_2_32 = tmp_h1
            key_2_32 = key_2_32 * &H100
            s1 = Chr(tmp_l1 Or key_2_32) + tmp_ss1
            key_2_32 = tmp_h2
            key_2_32 = key_2_32 * &H100
            s2 = Chr(tmp_l2 Or key_2_32) + tmp_ss2
        End If
        Ystrcat = s1 + s2
    End Function
    Function YCompareString(ByRef s1 As String, ByRef s2 As String, ByRef exp As String) As Boolean
        Dim ret_code As Short, key_2_32 As Integer
        Dim tmp_h1 As Short, tmp_l1 As Short, tmp_h2 As Short, tmp_l2 As Short
        Dim tmp_ss1 As String, tmp_ss2 As String, tmp_exp As String
        LastError = 0
        ' Uses the same byte split as Ystrcat with start value 48. Empty strings skip the key and
        ' are compared as given.
        If Len(s1) > 0 And Len(s2) > 0 Then
            tmp_ss1 = Mid(s1, 2)
            tmp_ss2 = Mid(s2, 2)
            tmp_l1 = Asc(s1) And &HFF
            tmp_h1 = (Asc(s1) And &HFF00) / &H100
            tmp_l2 = Asc(s2) And &HFF
            tmp_h2 = (Asc(s2) And &HFF00) / &H100
            tmp_exp = "dec.Exp"
            ret_code = Cal_2(tmp_exp, 48, 16, tmp_l1, tmp_h1, tmp_l2, tmp_h2, KeyPath, 2000)
            '输出如下：31-32 局部和 p3,p4 输入 p1,p2输出
            tmp_h2 = tmp_h2 Xor tmp_l2
            ' (x * &H80 Or x \ 2) Mod &H100 rotates an 8-bit value right by one bit. For example,
            ' 3 (00000011) becomes 129 (10000001). The later (x * 2 Or x \ &H80) Mod &H100 form
            ' rotates left.
            tmp_l1 = ((tmp_l1 * &H80 Or (tmp_l1 \ &H2)) Mod &H100)
            tmp_h2 = tmp_h2 Xor &H80
            tmp_h2 = ((tmp_h2 * &H80 Or (tmp_h2 \ &H2)) Mod &H100)
            tmp_l2 = ((tmp_l2 * &H80 Or (tmp_l2 \ &H2)) Mod &H100)

            tmp_h2 = tmp_h2 Xor &H37
            tmp_l2 = ((tmp_l2 * &H80 Or (tmp_l2 \ &H2)) Mod &H100)
            tmp_h2 = tmp_h2 Xor tmp_l1
            ' A key error leaves the function early with its Boolean result unassigned (False) and
            ' LastError holding the code.
            If ret_code <> 0 Then
                LastError = ret_code
                Exit Function
            End If
            key_2_32 = tmp_h1
            key_2_32 = key_2_32 * &H100
            s1 = Chr(tmp_l1 Or key_2_32) + tmp_ss1
            key_2_32 = tmp_h2
            key_2_32 = key_2_32 * &H100
            s2 = Chr(tmp_l2 Or key_2_32) + tmp_ss2
        End If
        ' -3 stays in LastError unless exp is exactly ">", "<" or "=". In that case the result is
        ' False, because no branch assigns it.
        LastError = -3
        If exp = ">" Then
            YCompareString = (s1 > s2)
            LastError = 0
        End If
        If exp = "<" Then
            YCompareString = s1 < s2
            LastError = 0
        End If
        If exp = "=" Then
            YCompareString = s1 = s2
            LastError = 0
        End If
    End Function
    Function Ystrcpy(ByRef s1 As String) As String
        '功能说明：拷贝字符串
        Dim ret_code As Short, key_2_32 As Integer
        Dim tmp_h1 As Short, tmp_l1 As Short, tmp_h2 As Short, tmp_l2 As Short
        Dim tmp_ss1 As String, tmp_exp As String
        If Len(s1) > 0 Then
            LastError = 0
            tmp_ss1 = Mid(s1, 2)
            tmp_l1 = Asc(s1) And &HFF
            tmp_h1 = (Asc(s1) And &HFF00) / &H100
            tmp_exp = "dec.Exp"
            ' Only s1's first character is sent, with start value 64. tmp_l2 and tmp_h2 go in as 0
            ' and come back filled by the key.
            ret_code = Cal_2(tmp_exp, 64, 16, tmp_l1, tmp_h1, tmp_l2, tmp_h2, KeyPath, 2000)
            tmp_l2 = tmp_l2 Xor tmp_h2
            tmp_h2 = tmp_h2 Xor &H4E
            tmp_l1 = tmp_l1 Xor tmp_h1
            tmp_h1 = tmp_h1 Xor tmp_l1
            tmp_h2 = tmp_h2 Xor tmp_h1
            tmp_l2 = tmp_l2 Xor tmp_l1
            tmp_l1 = tmp_l1 Xor tmp_h1
            tmp_l2 = ((tmp_l2 * 2 Or tmp_l2 \ &H80) Mod &H100)
            ' On a key error s1 is left unchanged and the function returns Nothing. On success the
            ' rebuilt s1 is also written back to the caller's variable.
            If ret_code <> 0 Then
                LastError = ret_code
                Exit Function
            End If
            key_2_32 = tmp_h1
            key_2_32 = key_2_32 * &H100
            s1 = Chr(tmp_l1 Or key_2_32) + tmp_ss1
        End If
        Ystrcpy = s1
    End Function

    Function YAdd(ByRef a As Integer, ByRef b As Integer) As Integer
        Dim tmp_a As Short, tmp_b As Short, tmp_randa As Short, tmp_randb As Short
        Dim neg As Boolean, ret_code As Short
        LastError = 0
        neg = False
        ' Only operands with the same nonzero sign go through the key. Mixed signs or a zero
        ' operand fall through to a plain a + b.
        If (a > 0 And b > 0) Or (a < 0 And b < 0) Then
            ' Two negatives are negated here, and the sign is reapplied to the final sum. The
            ' caller's a and b are changed because they are ByRef.
            If a < 0 And b < 0 Then
                a = -a
                b = -b
                neg = True
            End If
            ' Keeps each operand's remainder modulo 120 for the key and strips it from the rest.
            ' For example, a = 250 gives tmp_a = 10 and leaves a = 240.
            tmp_a = a - (a \ 120) * 120
            tmp_b = b - (b \ 120) * 120
            a = a - tmp_a
            b = b - tmp_b
            tmp_randa = CShort(Int(Rnd() * 256))
            tmp_randb = CShort(Int(Rnd() * 256))
            tmp_a = tmp_a Xor tmp_randb
            tmp_a = tmp_a Xor tmp_b
            tmp_a = ((tmp_a * &H80 Or (tmp_a \ &H2)) Mod &H100)
            tmp_a = tmp_a Xor &HDE
            tmp_a = ((tmp_a * &H2 Or tmp_a \ &H80) Mod &H100)
            tmp_a = ((tmp_a * &H2 Or tmp_a \ &H80) Mod &H100)

            ' Start value 80. After the key returns, tmp_a is XORed with tmp_randb and added to
            ' the stripped parts a and b, so the key supplies the low part of the sum.
            ret_code = Cal_2("dec.Exp", 80, 16, tmp_a, tmp_b, tmp_randa, tmp_randb, KeyPath, 2000)
            tmp_a = tmp_a Xor tmp_randb

            If ret_code <> 0 Then
                LastError = ret_code
            End If
            If neg Then
                YAdd = -(tmp_a + a + b)
            Else
                YAdd = (tmp_a + a + b)
            End If
        Else
            YAdd = a + b
        End If
    End Function
    Function YSetValue(ByRef a As Integer) As Integer
        Dim tmp_a As Short, tmp_b As Short, tmp_randa As Short, tmp_randb As Short
        Dim neg As Boolean, ret_code As Short
        LastError = 0
        neg = False
        ' The sign is removed up front and reapplied at the end. Only the low byte goes through
        ' the key: a = 1000 gives tmp_a = 232 and leaves a = 768.
        If a < 0 Then
            a = -a
            neg = True
        End If
        tmp_a = a - (a \ &H100) * &H100
        a = a - tmp_a
        tmp_b = Int(Rnd() * 256)
        tmp_randa = Int(Rnd() * 256)
        tmp_randb = Int(Rnd() * 256)
        ret_code = Cal_2("dec.Exp", 96, &H10, tmp_a, tmp_b, tmp_randa, tmp_randb, KeyPath, 2000)
        tmp_randa = ((tmp_randa * &H2 Or tmp_randa \ &H80) Mod &H100)
        tmp_a = ((tmp_a * &H80 Or (tmp_a \ &H2)) Mod &H100)
        tmp_randa = ((tmp_randa * &H2 Or tmp_randa \ &H80) Mod &H100)

        tmp_b = tmp_b Xor tmp_a
        tmp_b = ((tmp_b * &H2 Or tmp_b \ &H80) Mod &H100)
        tmp_randb = tmp_randb Xor tmp_b
        tmp_randa = tmp_randa Xor tmp_b
        tmp_a = tmp_a Xor tmp_randa
        ' On a key error the function returns 0 rather than a partial value, unlike YAdd, which
        ' still returns its sum.
        If ret_code <> 0 Then
            LastError = ret_code
            Return 0
        End If
        If neg Then
            YSetValue = -(tmp_a + a)
        Else
            YSetValue = tmp_a + a
        End If
    End Function

    Function YDivide(ByRef a As Integer, ByRef b As Integer) As Integer
        Dim neg As Boolean
        LastError = 0
        If (a > 0 And b > 0) Or (a < 0 And b < 0) Then
            Dim tmp_a As Short, tmp_b As Short, tmp_c As Short, tmp_randa As Short, tmp_randb As Short, ret_code As Short
            a = System.Math.Abs(a)
            b = System.Math.Abs(b)
            ' Replaces the operands with a = (a + b) \ b and b = 1. For example, 10 and 3 become 4
            ' and 1. The low byte of that quotient is then sent to the key with start value 112.
            a = (a + b) \ b
            b = 1
            tmp_a = a - (a \ &H100) * &H100
            a = a - tmp_a
            tmp_randa = Int(Rnd() * 256)
            tmp_randb = Int(Rnd() * 256)

            ' A low byte above 1 takes the first path, and its transformed value is added to the
            ' high part (neg = True). A low byte of 0 or 1 swaps it into b, and the transformed
            ' value is subtracted. A negative total in either case is clamped to 0.
            If tmp_a > b Then
                tmp_b = CShort(b)
                tmp_a = ((tmp_a * &H80 Or (tmp_a \ &H2)) Mod &H100)
                ret_code = Cal_2("dec.Exp", 112, &H10, tmp_a, tmp_b, tmp_randa, tmp_randb, KeyPath, 2000)
                tmp_a = ((tmp_a * &H2 Or tmp_a \ &H80) Mod &H100)
                tmp_a = tmp_a Xor &H85
                tmp_a = tmp_a Xor tmp_randa
                tmp_a = ((tmp_a * &H2 Or tmp_a \ &H80) Mod &H100)
                tmp_a = tmp_a Xor b
                tmp_a = ((tmp_a * &H80 Or (tmp_a \ &H2)) Mod &H100)
                neg = True
            Else
                tmp_c = CShort(b)
                b = tmp_a
                tmp_a = tmp_c
                tmp_a = ((tmp_a * &H80 Or (tmp_a \ &H2)) Mod &H100)
                ret_code = Cal_2("dec.Exp", 112, &H10, tmp_a, tmp_b, tmp_randa, tmp_randb, KeyPath, 2000)
                tmp_a = ((tmp_a * &H2 Or tmp_a \ &H80) Mod &H100)
                tmp_a = tmp_a Xor &H85
                tmp_a = tmp_a Xor tmp_randa
                tmp_a = ((tmp_a * &H2 Or tmp_a \ &H80) Mod &H100)
                tmp_a = tmp_a Xor b
                tmp_a = ((tmp_a * &H80 Or (tmp_a \ &H2)) Mod &H100)
                neg = False
            End If
            If ret_code <> 0 Then
                LastError = ret_code
            End If
            If neg Then
                If (a + tmp_a) < 0 Then
                    YDivide = 0
                Else
                    YDivide = a + tmp_a
                End If
            Else
                If (a - tmp_a) < 0 Then
                    YDivide = 0
                Else
                    YDivide = a - tmp_a
                End If
            End If
        Else
            ' Mixed signs or a zero operand use plain integer division. A zero b raises
            ' DivideByZeroException here.
            YDivide = a \ b
        End If
    End Function
    Function YMultiply(ByRef a As Integer, ByRef b As Integer) As Integer
        Dim tmp_a As Short, tmp_b As Short, tmp_randa As Short, tmp_randb As Short, tmp_c As Integer
        Dim ret_code As Short
        LastError = 0
        If (a > 0 And b > 0) Or (a < 0 And b < 0) Then
            a = System.Math.Abs(a)
            b = System.Math.Abs(b)
            ' Rewrites the operands as a * (b - 1) and the original a. For example, 7 and 5 become
            ' 28 and 7, whose sum is 35. Large products can overflow the Integer multiplication
            ' and throw.
            tmp_c = a
            a = a * (b - 1)
            b = tmp_c
            ' Each part keeps its remainder modulo 120, which is processed by the key with start
            ' value 128. The result adds the transformed remainder to the stripped high parts of
            ' both.
            tmp_a = a - (a \ 120) * 120

            tmp_b = b - (b \ 120) * 120
            a = a - tmp_a
            b = b - tmp_b
            tmp_randa = CShort(Int(Rnd() * 256))
            tmp_randb = CShort(Int(Rnd() * 256))

            tmp_a = ((tmp_a * &H80 Or (tmp_a \ &H2)) Mod &H100)

            ret_code = Cal_2("dec.Exp", 128, &H10, tmp_a, tmp_b, tmp_randa, tmp_randb, KeyPath, 2000)

            tmp_a = tmp_a Xor &HE8
            tmp_a = ((tmp_a * &H2 Or tmp_a \ &H80) Mod &H100)
            tmp_a = tmp_a Xor tmp_b
            tmp_a = tmp_a Xor &HDB
            tmp_a = tmp_a Xor tmp_randb
            tmp_a = ((tmp_a * &H80 Or (tmp_a \ &H2)) Mod &H100)

            If ret_code <> 0 Then
                LastError = ret_code
            End If
            YMultiply = tmp_a + a + b
        Else
            ' Mixed signs or a zero operand are multiplied directly without the key.
            YMultiply = a * b
        End If
    End Function
    Function YDecrease(ByRef a As Integer, ByRef b As Integer) As Integer
        Dim neg As Boolean
        Dim a_big As Boolean
        Dim tmp_a As Short, tmp_b As Short, tmp_randa As Short, tmp_randb As Short, ret_code As Short, tmp_c As Short
        neg = False
        LastError = 0
        If (a > 0 And b > 0) Or (a < 0 And b < 0) Then
            If a < 0 And b < 0 Then
                a = -a
                b = -b
                neg = True
            End If
            ' Splits both operands at 256. For example, a = 300 and b = 20 give tmp_a = 44 and
            ' tmp_b = 20, leaving a = 256 and b = 0.
            tmp_a = a - (a \ &H100) * &H100
            tmp_b = b - (b \ &H100) * &H100
            a = a - tmp_a
            b = b - tmp_b
            tmp_randa = CShort(Int(Rnd() * 256))
            tmp_randb = CShort(Int(Rnd() * 256))

            ' When a's low byte is larger, the key result is added to a - b. Otherwise the bytes
            ' are swapped before the key call with start value 144, and the result is subtracted.
            ' Two negative inputs have the sign reapplied at the end.
            If tmp_a > tmp_b Then
                tmp_a = ((tmp_a * &H80 Or (tmp_a \ &H2)) Mod &H100)
                ret_code = Cal_2("dec.Exp", 144, &H10, tmp_a, tmp_b, tmp_randa, tmp_randb, KeyPath, 2000)
                tmp_a = tmp_a Xor &H71
                tmp_a = tmp_a Xor &H37
                tmp_a = ((tmp_a * &H80 Or (tmp_a \ &H2)) Mod &H100)
                tmp_a = tmp_a Xor &H85
                tmp_a = tmp_a Xor &HDA
                tmp_a = tmp_a Xor tmp_b
                a_big = True
            Else
                tmp_c = tmp_b
                tmp_b = tmp_a
                tmp_a = tmp_c
                tmp_a = ((tmp_a * &H80 Or (tmp_a \ &H2)) Mod &H100)
                ret_code = Cal_2("dec.Exp", 144, &H10, tmp_a, tmp_b, tmp_randa, tmp_randb, KeyPath, 2000)
                tmp_a = tmp_a Xor &H71

                tmp_a = tmp_a Xor &H37

                tmp_a = ((tmp_a * &H80 Or (tmp_a \ &H2)) Mod &H100)

                tmp_a = tmp_a Xor &H85
                tmp_a = tmp_a Xor &HDA
                tmp_a = tmp_a Xor tmp_b
                a_big = False

            End If


            If ret_code <> 0 Then
                LastError = ret_code
            End If
            If a_big Then
                If neg Then
                    YDecrease = -(a - b + tmp_a)
                Else
                    YDecrease = a - b + tmp_a
                End If
            Else
                If neg Then
                    YDecrease = -(a - b - tmp_a)
                Else
                    YDecrease = a - b - tmp_a
                End If
            End If
        Else
            ' Mixed signs or a zero operand subtract directly.
            YDecrease = a - b
        End If
    End Function
    Function Ycompare(ByRef p1 As Integer, ByRef p2 As Integer, ByRef exp As String) As Boolean
        Dim tmp_a As Short, tmp_b As Short, tmp_c As Short, tmp_d As Short
        Dim ret_code As Short
        ' Splits p1 into four bytes, lowest first, and sends all four to the key with start value
        ' 160.
        tmp_a = p1 Mod &H100
        tmp_b = (p1 \ &H100) Mod &H100
        tmp_c = (p1 \ &H10000) Mod &H100
        tmp_d = (p1 \ &H1000000) Mod &H100
        ret_code = Cal_2("dec.Exp", 160, &H10, tmp_a, tmp_b, tmp_c, tmp_d, KeyPath, 2000)
        tmp_a = tmp_a Xor &HB9
        tmp_c = tmp_c Xor tmp_d
        tmp_b = ((tmp_b * &H2 Or tmp_b \ &H80) Mod &H100)

        tmp_c = ((tmp_c * &H2 Or tmp_c \ &H80) Mod &H100)
        tmp_c = tmp_c Xor tmp_a
        tmp_d = tmp_d Xor &HDA
        tmp_b = tmp_b Xor tmp_a

        tmp_d = tmp_d Xor tmp_b
        If ret_code <> 0 Then
            LastError = ret_code
        End If
        ' Reassembles the transformed bytes into p1, overwriting the caller's variable, before
        ' comparing against p2. For example, bytes &H12, &H34, &H56 and &H78 rebuild &H78563412.
        p1 = tmp_a Or tmp_b * &H100 Or tmp_c * &H10000 Or tmp_d * &H1000000

        LastError = -3
        If exp = ">" Then
            Ycompare = (p1 > p2)
            LastError = 0
        End If
        If exp = "<" Then
            Ycompare = p1 < p2
            LastError = 0
        End If
        If exp = "=" Then
            Ycompare = p1 = p2
            LastError = 0
        End If
    End Function
    Function CheckKey() As Boolean
        Dim tmp_a1 As Short, tmp_a2 As Short, tmp_b1 As Short, tmp_b2 As Short, ret_code As Short
        ' Four random bytes are sent, and copies are kept in tmp1..tmp4. Rnd is not reseeded here,
        ' so the sequence depends on any Randomize done elsewhere.
        tmp_a1 = Int(Rnd() * 256)
        tmp_a2 = Int(Rnd() * 256)
        tmp_b1 = Int(Rnd() * 256)
        tmp_b2 = Int(Rnd() * 256)
        Dim tmp1 As Short, tmp2 As Short, tmp3 As Short, tmp4 As Short
        tmp1 = tmp_a1
        tmp2 = tmp_a2
        tmp3 = tmp_b1
        tmp4 = tmp_b2
        ret_code = Cal_2("dec.Exp", 176, &H10, tmp_a1, tmp_a2, tmp_b1, tmp_b2, KeyPath, 2000)
        ' A key error returns False without touching LastError.
        If ret_code <> 0 Then
            Return False
        End If
        ' The copies go through a fixed XOR and rotation chain, and all four key outputs must
        ' match it. tmp4 is never transformed, so the key's fourth output must equal the byte
        ' originally sent.
        tmp2 = tmp2 Xor tmp4
        tmp1 = tmp1 Xor &H68
        tmp1 = ((tmp1 * &H2 Or tmp1 \ &H80) Mod &H100)
        tmp2 = tmp2 Xor tmp3
        tmp3 = tmp3 Xor tmp1
        tmp2 = ((tmp2 * &H2 Or tmp2 \ &H80) Mod &H100)
        tmp3 = tmp3 Xor tmp2
        tmp1 = ((tmp1 * &H2 Or tmp1 \ &H80) Mod &H100)

        If tmp_a1 = tmp1 And tmp_a2 = tmp2 And tmp_b1 = tmp3 And tmp_b2 = tmp4 Then
            CheckKey = True
        Else
            CheckKey = False
        End If
    End Function
    Function YAnd(ByRef a As Boolean, ByRef b As Boolean) As Integer
        Dim tmp_a1 As Short, tmp_b2 As Short, ret_code As Short
        Dim tmp_a As Short, tmp_b As Short
        LastError = 0
        tmp_a = 0
        ' Booleans are mapped to 0 and 1 before being sent, together with two random bytes,
        ' through start value 192. The function returns the transformed byte as an Integer, not a
        ' Boolean.
        If a = True Then
            tmp_a = 1
        End If
        tmp_b = 0
        If b = True Then
            tmp_b = 1
        End If
        tmp_a1 = Int(Rnd() * 256)
        tmp_b2 = Int(Rnd() * 256)
        ret_code = Cal_2("dec.Exp", 192, &H10, tmp_a, tmp_b, tmp_a1, tmp_b2, KeyPath, 2000)


        tmp_a = tmp_a Xor tmp_b
        tmp_a = tmp_a Xor tmp_b2
        tmp_a = ((tmp_a * &H80 Or (tmp_a \ &H2)) Mod &H100)
        tmp_a = tmp_a Xor &H80
        tmp_a = ((tmp_a * &H2 Or tmp_a \ &H80) Mod &H100)
        tmp_a = ((tmp_a * &H2 Or tmp_a \ &H80) Mod &H100)
        tmp_a = tmp_a Xor tmp_b2
        If ret_code <> 0 Then
            LastError = ret_code
        End If
        YAnd = tmp_a
    End Function
    Function Yor(ByRef a As Boolean, ByRef b As Boolean) As Integer
        Dim tmp_a1 As Short, tmp_b2 As Short, ret_code As Short
        Dim tmp_a As Short, tmp_b As Short
        LastError = 0
        tmp_a = 0
        ' Same input mapping as YAnd, with start value 208. The returned Integer is the
        ' transformed byte after three left rotations, an XOR with tmp_b2, one more left rotation,
        ' and an XOR with &HF0.
        If a = True Then
            tmp_a = 1
        End If
        tmp_b = 0
        If b = True Then
            tmp_b = 1
        End If
        tmp_a1 = Int(Rnd() * 256)
        tmp_b2 = Int(Rnd() * 256)
        ret_code = Cal_2("dec.Exp", 208, &H10, tmp_a, tmp_b, tmp_a1, tmp_b2, KeyPath, 2000)

        tmp_a = tmp_a Xor 0
        tmp_a = ((tmp_a * &H2 Or tmp_a \ &H80) Mod &H100)
        tmp_a = ((tmp_a * &H2 Or tmp_a \ &H80) Mod &H100)
        tmp_a = ((tmp_a * &H2 Or tmp_a \ &H80) Mod &H100)
        tmp_a = tmp_a Xor tmp_b2
        tmp_a = ((tmp_a * &H2 Or tmp_a \ &H80) Mod &H100)
        tmp_a = tmp_a Xor &HF0
        If ret_code <> 0 Then
            LastError = ret_code
        End If
        Yor = tmp_a
    End Function
End Class
