''' <summary>
''' Reads the stored user name and registration code from the application's saved settings and takes
''' the registration and demo state from CurSession. It then turns each command-line argument of the
''' form Name=Value into a late-bound property assignment on Prm. A bad argument is printed and
''' raises the shared ErFlag, and the ParamClass setters can raise it too, as the tests check. Main
''' returns 1 with a usage text if ErFlag is set or Prm.IsEmpty is true. Otherwise it echoes eleven
''' parameter values and returns 0.
''' </summary>
Module MainModule
    Public CurSession As New WorkSession
    Public Prm As New ParamClass
    Public UserName As String = ""
    Public RegCode As String = ""
    Public Registered As Boolean = False
    Public IsDemo As Boolean = True
    Public ErFlag As Boolean = False
    Public bWarnings As Boolean = True

    Public Sub ShowRegForm()
        Dim F As New RegForm
        F.ShowDialog()
    End Sub

    Function Main(ByVal Args() As String) As Integer
        UserName = GetSetting("XMLConverterCmd", "Options", "UserName", "")
        RegCode = GetSetting("XMLConverterCmd", "Options", "RegCode", "")
        Registered = CurSession.IsRegistered
        IsDemo = CurSession.IsDemo
        For Each Arg As String In Args
            Try
                Dim I As Integer = InStr(Arg, "=")
                If I = 0 Then Throw New ArgumentException("Parameter without '=': " & Arg)
                ' An unknown property name or a value the setter rejects throws here, so it lands
                ' in the Catch.
                CallByName(Prm, Left(Arg, I - 1), CallType.Let, Mid(Arg, I + 1))
            Catch ex As Exception
                Console.WriteLine(ex.Message)
                ErFlag = True
            End Try
        Next
        ' Checking IsEmpty as well refuses a run with no arguments, which never sets ErFlag.
        If ErFlag Or Prm.IsEmpty Then
            Console.WriteLine("Wrong parameters!")
            Console.WriteLine("Usage: ConsoleApp SourceFileName=<file> SourceTblName_Num=<table or number> [TargetTypeName=XML|XSD|DTD] [TargetFileName=<file>] [MappingMethod=E|A|R|H] [WritingMethod=NS|WS|DG|WD] [NeedXSLtemplate=YES|NO] [NeedXLSheader=YES|NO] [NeedLogo=YES|NO] [FastXls=YES|NO] [WordWdth=<number>]")
            Return 1
        End If
        For Each Name As String In New String() {"SourceFileName", "SourceTblName_Num", "TargetTypeName", "TargetFileName", "MappingMethod", "WritingMethod", "NeedXSLtemplate", "NeedXLSheader", "NeedLogo", "FastXls", "WordWdth"}
            Console.WriteLine(Name & "=" & CallByName(Prm, Name, CallType.Get))
        Next
        Return 0
    End Function
End Module
