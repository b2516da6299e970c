Imports System.IO
Imports Xunit

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' These tests read and reset the module-level Prm, ErFlag and IsDemo and change the process's
''' current directory, so they cannot run in parallel.
''' </summary>
Public Class RulesTests
    Implements IDisposable
    ''' <summary>
    ''' A fresh temporary folder per test instance keeps the empty Book.xls files apart.
    ''' </summary>
    Private ReadOnly Dir As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))
    Private ReadOnly OldDir As String = Environment.CurrentDirectory

    Public Sub New()
        Directory.CreateDirectory(Dir)
        File.WriteAllText(Path.Combine(Dir, "Book.xls"), "")
        ' Makes the relative paths "./Book.xls" and "out.xml" resolve inside the temporary folder.
        Environment.CurrentDirectory = Dir
        Prm = New ParamClass
        ErFlag = False
        IsDemo = CurSession.IsDemo
    End Sub

    ''' <summary>
    ''' Restores the old directory before deleting, since the current directory cannot sit inside a
    ''' folder being removed.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Environment.CurrentDirectory = OldDir
        Directory.Delete(Dir, True)
    End Sub

    <Fact>
    Public Sub RegistrationRefusesBlankUserAndWrongCode()
        Assert.False(CurSession.TrySaveCode(" ", "not a code"))
        Assert.False(CurSession.TrySaveCode("Somebody", "not a code"))
        UserName = GetSetting("XMLConverterCmd", "Options", "UserName", "")
        RegCode = GetSetting("XMLConverterCmd", "Options", "RegCode", "")
        ' Refused registrations must leave both saved settings blank.
        Assert.Equal("", UserName & RegCode)
        Assert.False(CurSession.IsRegistered)
    End Sub

    <Fact>
    Public Sub SourceRules()
        ' A missing source file should raise ErFlag and leave the parameters empty.
        Prm.SourceFileName = Path.Combine(Dir, "Missing.xls")
        Assert.True(ErFlag)
        Assert.True(Prm.IsEmpty)
        ErFlag = False
        Prm.SourceFileName = "./Book.xls"
        Assert.Equal("XLS", Prm.SourceTypeName)
        Assert.Equal("Book", Prm.SourceFileNameTxt)
        Prm.SourceTblName_Num = "'[Sheet1]'"
        ' Quotes and brackets are stripped, the name is upper-cased and "$" is appended.
        Assert.Equal("SHEET1$", Prm.SourceTblName_Num)
        Assert.False(ErFlag)
    End Sub

    <Fact>
    Public Sub TargetRules()
        Prm.SourceFileName = "./Book.xls"
        Prm.TargetFileName = "out.xml"
        ' A bare target name gets a "./" prefix and is upper-cased.
        Assert.Equal("./OUT.XML", Prm.TargetFileName)
        Assert.False(ErFlag)
        Prm.TargetFileName = Path.Combine(Dir, "NoSuchFolder", "out.xml")
        Assert.True(ErFlag)
    End Sub

    <Theory>
    <InlineData("TargetTypeName", "pdf")>
    <InlineData("MappingMethod", "Z")>
    <InlineData("WritingMethod", "XX")>
    <InlineData("NeedXSLtemplate", "MAYBE")>
    Public Sub BadValueSetsErFlag(ByVal Name As String, ByVal Value As String)
        ' Sets the property by name, the same way Main applies an argument.
        CallByName(Prm, Name, CallType.Let, Value)
        Assert.True(ErFlag)
    End Sub
End Class
