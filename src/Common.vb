''' <summary>
''' Gates the converter's features behind a registration code derived from the user name, and
''' collects and checks the conversion options given on the command line. WorkSession compares a
''' stored code with the one GenerateCode derives from the name. When no registration is found, it
''' counts runs in a file under the system directory and reports demo mode once more than 50 runs
''' are recorded. ParamClass setters report bad input by setting ErFlag rather than throwing, and
''' several getters return fixed values whenever IsDemo is true. SourceTblName_Num reads
''' SourceTypeName and FastXls through Prm, so those must already be set there for the table name to
''' be adjusted.
''' </summary>
Module Common
    Public Class WorkSession
        ''' <summary>
        ''' Accepts the pair only when the trimmed code equals GenerateCode of the name, and then
        ''' stores both with SaveSetting. A blank or whitespace-only name returns False without
        ''' generating anything. The name is stored untrimmed, but GenerateCode trims it itself, so
        ''' surrounding spaces do not change the match.
        ''' </summary>
        Public Function TrySaveCode(ByVal StrUser As String, ByVal RegCode As String) As Boolean
            Dim bAnswer As Boolean = False
            If Trim(StrUser) <> "" Then
                RegCode = Trim(RegCode)
                If RegCode = GenerateCode(StrUser) Then
                    SaveSetting("XMLConverterCmd", "Options", "UserName", StrUser)
                    SaveSetting("XMLConverterCmd", "Options", "RegCode", RegCode)
                    bAnswer = True
                End If
            End If
            Return bAnswer
        End Function
        Public ReadOnly Property IsRegistered() As Boolean
            Get
                ' Recomputes the code on every read, so nothing is cached between calls.
                Return (RegCode = GenerateCode(UserName))
            End Get
        End Property
        Public ReadOnly Property IsDemo() As Boolean
            Get
                ' Returns False at once when Registered is true. Otherwise rsxml.dll in the system
                ' directory serves as a run counter: the character at position 57, minus 111, is
                ' the count. A read that finds a count of 50 or less stores the count plus one and
                ' reports False. A larger count reports True and leaves the file unchanged. An
                ' empty system directory path returns True.
                If Registered = True Then Return False
                Dim strSysDir As String
                strSysDir = Environment.SystemDirectory
                If strSysDir <> "" Then
                    Dim AdvanceFileName As String = strSysDir + "\rsxml.dll"
                    Dim h1 As Integer
                    Try
                        h1 = FreeFile()
                        ' Opening for Input only tests whether the counter file exists and can be
                        ' opened; any failure leads to the registration form.
                        FileOpen(h1, AdvanceFileName, OpenMode.Input, OpenAccess.Default, OpenShare.Default)
                        FileClose(h1)
                    Catch ex As Exception
                        ShowRegForm()
                        ' If registering through the form succeeded, the property returns False
                        ' and no counter file is created.
                        If Registered = False Then
                            MsgBox("This software is not registered yet!" & vbLf _
                                   & "You can run it for evaluation 50 times only." & vbLf _
                                   & "Then it will become a Demo")
                            ' Mid from position 58 of a 56-character string is empty, so the
                            ' buffer becomes 56 spaces followed by "p". Asc("p") is 112, so the
                            ' first count read below is 112 - 111 = 1.
                            Dim strBuff As String = Space(56)
                            strBuff = Mid(strBuff, 1, 56) & "p" & Mid(strBuff, 58)
                            h1 = FreeFile()
                            FileOpen(h1, AdvanceFileName, OpenMode.Binary, OpenAccess.Default, OpenShare.Default)
                            FilePut(h1, strBuff)
                            FileClose(h1)
                        Else
                            Return False
                        End If
                    End Try
                    ' The buffer is sized by FileLen, so the file must hold at least 57 characters
                    ' for the counter position to exist.
                    Dim strBuffer As String = Space(CInt(FileLen(AdvanceFileName)))
                    h1 = FreeFile()
                    FileOpen(h1, AdvanceFileName, OpenMode.Binary, OpenAccess.Default, OpenShare.Default)
                    FileGet(h1, strBuffer)
                    ' Example: a stored "q" (113) gives 2 uses. The rewrite below then stores
                    ' Chr(112 + 2), which is "r", so the next read gives 3.
                    Dim iUseTimes As Integer = Asc(Mid(strBuffer, 57, 1)) - 111
                    If iUseTimes > 50 Then
                        IsDemo = True
                    Else
                        IsDemo = False
                        ' The read handle is closed first so that Kill can delete the file; the
                        ' file is then recreated with the updated character.
                        FileClose(h1)
                        Try
                            Kill(AdvanceFileName)
                            strBuffer = Mid(strBuffer, 1, 56) & Chr(112 + iUseTimes) & Mid(strBuffer, 58)
                            h1 = FreeFile()
                            FileOpen(h1, AdvanceFileName, OpenMode.Binary, OpenAccess.Default, OpenShare.Default)
                            FilePut(h1, strBuffer)
                        Catch exK As Exception
                            ' If deleting or rewriting the file fails, this read reports demo
                            ' mode.
                            IsDemo = True
                        End Try
                    End If
                    ' Closes whichever handle h1 now holds: the read handle on the demo path, or
                    ' the rewrite handle.
                    FileClose(h1)
                Else
                    Return True
                End If
            End Get
        End Property
        'Generating a Register Code
        '999999999 - for Demo
        Private Function GenerateCode(ByVal StrUser As String) As String
            ' Derives an eight-digit code from the trimmed name. The name is padded to 16
            ' characters and read from its last character backwards. Each character code has a
            ' rising offset of 10 through 25 subtracted, and only the last digit of the result is
            ' kept. Only rows 1 and 3 of the 4x4 grid reach the output. Any exception yields "".
            Dim ArrUserName(4, 4) As String
            Dim Z As Integer
            Dim K As Integer
            Dim StrCode As String
            Dim ct As Integer
            Dim i As Integer
            If StrUser = "" Then Return "999999999"
            Try
                StrUser = Trim(StrUser)
                ' Example: "Bob" grows from 3 to 6, 12 and 24 characters, and Left keeps
                ' "BobBobBobBobBobB".
                If Len(StrUser) < 16 Then
                    'We want to have a 16 character string, so duplicate it as many times as necessary.
                    Do While Len(StrUser) < 16
                        StrUser = StrUser & StrUser
                    Loop
                End If
                StrUser = Left(StrUser, 16)
                'Next, assign the characters to The Array.
                Z = 15
                K = 10
                ' The outer loop picks the column and the inner loop the row. Z counts down from
                ' index 15 while K counts up from 10. Example: cell (1,1) takes the last character
                ' with offset 10, so an "a" (97) gives 87 and keeps "7". A negative difference
                ' keeps its last digit, since Right drops the minus sign.
                For i = 1 To 4
                    For ct = 1 To 4
                        StrCode = Right(CStr(Asc(StrUser.Substring(Z, 1)) - K), 1)
                        ArrUserName(ct, i) = StrCode
                        Z = Z - 1
                        K = K + 1
                    Next ct
                Next
                'Finally, concatenate the "working" values together to get your code.
                Dim strSequence As String = ""
                ' Row 1 holds characters 16, 12, 8 and 4 (counting from 1), and row 3 holds
                ' characters 14, 10, 6 and 2; these eight digits are joined in that order.
                For i = 1 To 4
                    strSequence = strSequence & ArrUserName(1, i)
                Next
                For i = 1 To 4
                    strSequence = strSequence & ArrUserName(3, i)
                Next
                Return strSequence
            Catch exQ As Exception
                Return ""
            End Try
        End Function
    End Class

    ''' <summary>
    ''' Holds the conversion options. Invalid values set ErFlag and usually clear the stored value;
    ''' a setter throws only where the code shown lets it.
    ''' </summary>
    Public Class ParamClass
        Private m_SourceFileName As String = ""
        Property SourceFileName() As String
            Get
                Return m_SourceFileName
            End Get
            Set(ByVal Value As String)
                ' Keeps the path only if FileInfo reports an existing file; a missing file clears
                ' the field and sets ErFlag. A malformed path makes the FileInfo constructor
                ' throw; the message is written to the console and the previous value stays.
                Try
                    Dim S As New System.IO.FileInfo(Value)
                    If S.Exists = True Then
                        m_SourceFileName = Value
                    Else
                        m_SourceFileName = ""
                        ErFlag = True
                    End If
                Catch ex As Exception
                    ErFlag = True
                    Console.WriteLine(ex.Message)
                End Try
            End Set
        End Property
        Private m_SourceTblName_Num As String = "1"
        Property SourceTblName_Num() As String
            Get
                Return UCase(m_SourceTblName_Num)
            End Get
            Set(ByVal Value As String)
                ' Strips single quotes and surrounding brackets, so "[Sheet 1]" becomes "Sheet 1".
                ' For XLS sources, FastXls YES appends "$", giving "Sheet 1$"; otherwise spaces
                ' become underscores, giving "Sheet_1".
                Value = Replace(Trim(Value), "'", "")
                If Left(Value, 1) = "[" And Right(Value, 1) = "]" Then
                    Value = Value.Substring(1, Value.Length - 2)
                End If
                m_SourceTblName_Num = Value
                If Prm.SourceTypeName = "XLS" Then
                    If Prm.FastXls = "YES" Then
                        If Value <> "" And Right(Value, 1) <> "$" Then
                            m_SourceTblName_Num = Value & "$"
                        End If
                    Else
                        m_SourceTblName_Num = Replace(Value, " ", "_")
                    End If
                End If
            End Set
        End Property
        Private m_TargetTypeName As String = "xml"
        Property TargetTypeName() As String
            Get
                If IsDemo = True Then
                    Return "XML"
                Else
                    Return UCase(m_TargetTypeName)
                End If
            End Get
            Set(ByVal Value As String)
                ' Accepts only values of up to three characters that contain XML, XSD or DTD in
                ' any case, so "xsd" passes and "xmls" fails. On failure the stored type is
                ' emptied and ErFlag is set.
                If Not (InStr(UCase(Value), "XML") > 0 Or InStr(UCase(Value), "XSD") > 0 Or InStr(UCase(Value), "DTD") > 0) Or Value.Length > 3 Then
                    m_TargetTypeName = ""
                    ErFlag = True
                Else
                    m_TargetTypeName = Value
                End If
            End Set
        End Property
        Private m_TargetFileName As String = ""
        Property TargetFileName() As String
            Get
                Return UCase(Trim(m_TargetFileName))
            End Get
            Set(ByVal Value As String)
                Try
                    Dim I As Integer
                    ' Finds the last backslash, or failing that the last slash. With a folder
                    ' part, the value is kept only when that folder exists; otherwise ErFlag is
                    ' set and the old value stays. A bare name is placed in the source file's
                    ' folder: source "C:\in\a.xls" with "b.xml" gives "C:\in\b.xml". If the source
                    ' has no separator, Mid with length 0 is empty and the bare name is used as
                    ' given.
                    I = InStrRev(Value, "\")
                    If I <= 0 Then
                        I = InStrRev(Value, "/")
                    End If
                    If I > 0 Then
                        Dim D As New System.IO.DirectoryInfo(Mid(Value, 1, I))
                        If D.Exists() = False Then
                            ErFlag = True
                        Else
                            m_TargetFileName = Value
                        End If
                    Else
                        I = InStrRev(Prm.SourceFileName, "\")
                        If I <= 0 Then
                            I = InStrRev(Prm.SourceFileName, "/")
                        End If
                        m_TargetFileName = Mid(Prm.SourceFileName, 1, I) & Value
                    End If
                Catch ex As Exception
                    ErFlag = True
                    If bWarnings Then _
                    Console.WriteLine(ex.Message)
                End Try
            End Set
        End Property
        Private m_MappingMethod As String = "e"
        Property MappingMethod() As String
            Get
                If IsDemo = True Then
                    Return "E"
                Else
                    Return UCase(m_MappingMethod)
                End If
            End Get
            Set(ByVal Value As String)
                ' InStr("EARH", value) with the length check accepts a single letter E, A, R or H
                ' in any case. It also accepts an empty value, because InStr returns 1 for an
                ' empty search string.
                If InStr("EARH", UCase(Value)) = 0 Or Value.Length > 1 Then
                    m_MappingMethod = ""
                    ErFlag = True
                Else
                    m_MappingMethod = Trim(Value)
                End If
            End Set
        End Property
        Private m_WritingMethod As String = "ns"
        Property WritingMethod() As String
            Get
                If IsDemo = True Then
                    Return "NS"
                Else
                    Return UCase(m_WritingMethod)
                End If
            End Get
            Set(ByVal Value As String)
                ' The length limit of two means the value must be exactly one of NS, WS, DG or WD
                ' in any case. The length is checked before trimming.
                If Not (InStr(UCase(Value), "NS") > 0 _
                   Or InStr(UCase(Value), "WS") > 0 _
                   Or InStr(UCase(Value), "DG") > 0 _
                   Or InStr(UCase(Value), "WD") > 0) _
                   Or Value.Length > 2 Then
                    m_WritingMethod = ""
                    ErFlag = True
                Else
                    m_WritingMethod = Trim(Value)
                End If
            End Set
        End Property
        Private m_NeedXSLtemplate As String = "NO"
        Property NeedXSLtemplate() As String
            Get
                If IsDemo = True Then
                    ' In demo mode the field itself is overwritten with "NO", so that value
                    ' remains after IsDemo turns false.
                    m_NeedXSLtemplate = "NO"
                    Return m_NeedXSLtemplate
                Else
                    Return m_NeedXSLtemplate
                End If
            End Get
            Set(ByVal Value As String)
                ' Accepts values of up to three characters that contain YES or NO, stored
                ' upper-cased; anything else clears the field and sets ErFlag.
                If Not (InStr(UCase(Value), "YES") > 0 _
                   Or InStr(UCase(Value), "NO") > 0) _
                   Or Value.Length > 3 Then
                    m_NeedXSLtemplate = ""
                    ErFlag = True
                Else
                    m_NeedXSLtemplate = UCase(Trim(Value))
                End If
            End Set
        End Property
        Private m_NeedXLSheader As String = "YES"
        Property NeedXLSheader() As String
            Get
                If IsDemo = True Then
                    ' As with the template option, a demo read writes "NO" into the field,
                    ' replacing the default of YES.
                    m_NeedXLSheader = "NO"
                    Return m_NeedXLSheader
                Else
                    Return m_NeedXLSheader
                End If
            End Get
            Set(ByVal Value As String)
                If Not (InStr(UCase(Value), "YES") > 0 _
                   Or InStr(UCase(Value), "NO") > 0) _
                   Or Value.Length > 3 Then
                    m_NeedXLSheader = ""
                    ErFlag = True
                Else
                    m_NeedXLSheader = UCase(Trim(Value))
                End If
            End Set
        End Property
        Public ReadOnly Property IsEmpty() As Boolean
            Get
                ' A missing source file is stored as "", so a failed source assignment also makes
                ' the options count as empty.
                Return Trim(m_SourceFileName) = "" Or Trim(m_SourceTblName_Num) = ""
            End Get
        End Property
        Public ReadOnly Property SourceTypeName() As String
            Get
                ' Returns the upper-cased text after the last dot, so "C:\d\Book.xls" gives "XLS".
                ' With no dot, InStrRev returns 0 and the whole path is returned upper-cased.
                If m_SourceFileName = "" Then Return ""
                Dim I As Integer
                I = InStrRev(m_SourceFileName, ".")
                Return UCase(Mid(m_SourceFileName, I + 1))
            End Get
        End Property
        Public ReadOnly Property SourceFileNameTxt() As String
            Get
                Dim ST As String
                ST = m_SourceFileName
                Dim I As Integer
                ' Strips the extension and then the folder, so "C:\d\Book.xls" gives "Book". A
                ' name with no dot is returned unchanged, folder included.
                I = InStrRev(ST, ".")
                If I > 0 Then
                    ST = Left(ST, I - 1)
                    I = InStrRev(ST, "\")
                    If I > 0 Then
                        ST = Mid(ST, I + 1)
                    Else
                        I = InStrRev(ST, "/")
                        If I > 0 Then
                            ST = Mid(ST, I + 1)
                        End If
                    End If
                End If
                Return ST
            End Get
        End Property
        Private m_NeedLogo As String = "YES"
        Property NeedLogo() As String
            Get
                If IsDemo Then
                    Return "YES"
                Else
                    Return UCase(m_NeedLogo)
                End If
            End Get
            Set(ByVal value As String)
                value = UCase(Trim(value))
                ' Any value not containing YES or NO falls back to YES; demo reads always return
                ' YES.
                If InStr(value, "YES") = 0 And InStr(value, "NO") = 0 Then
                    m_NeedLogo = "YES"
                Else
                    m_NeedLogo = UCase(value)
                End If

            End Set
        End Property
        Private m_FastXls As String = "NO"
        Property FastXls() As String
            Get
                If IsDemo = True Then
                    Return "YES"
                Else
                    Return UCase(m_FastXls)
                End If

            End Get
            Set(ByVal value As String)
                value = UCase(Trim(value))
                ' Only an exact YES or NO is accepted, and anything else becomes YES. Demo reads
                ' return YES whatever is stored.
                If value = "YES" Or value = "NO" Then
                    m_FastXls = UCase(value)
                Else
                    m_FastXls = "YES"
                End If
            End Set
        End Property
        Private m_WordWdth As Integer = 80
        Property WordWdth() As Integer
            Get
                Return m_WordWdth
            End Get
            Set(ByVal value As Integer)
                ' The width is stored as given, with no range check; it defaults to 80.
                m_WordWdth = value
            End Set
        End Property
    End Class

End Module
