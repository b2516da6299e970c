Imports Xunit

Public Class StartTests
    ''' <summary>
    ''' Resets the module state Main reuses and captures Console output; Finally restores the real
    ''' writer even if Main throws.
    ''' </summary>
    Private Function Run(ByVal ParamArray Args() As String) As Tuple(Of Integer, String)
        Prm = New ParamClass
        ErFlag = False
        Dim Out As New System.IO.StringWriter
        Dim OldOut As System.IO.TextWriter = Console.Out
        Console.SetOut(Out)
        Try
            Return Tuple.Create(MainModule.Main(Args), Out.ToString())
        Finally
            Console.SetOut(OldOut)
        End Try
    End Function

    <Fact>
    Public Sub MainListsParametersOrRefusesBadOnes()
        Dim Src As String = System.IO.Path.Combine(System.IO.Path.GetTempPath(), "Book" & Guid.NewGuid().ToString("N") & ".xls")
        System.IO.File.WriteAllText(Src, "")
        Try
            ' No TargetTypeName is given, so the echoed XML value is the default.
            Dim R = Run("SourceFileName=" & Src, "SourceTblName_Num=Sheet1", "TargetFileName=out.xml")
            Assert.Equal(0, R.Item1)
            Assert.Contains("TargetTypeName=XML", R.Item2)
            ' An invalid MappingMethod must make Main print the usage text and return 1.
            R = Run("SourceFileName=" & Src, "SourceTblName_Num=Sheet1", "MappingMethod=Z")
            Assert.Equal(1, R.Item1)
            Assert.Contains("Wrong parameters!", R.Item2)
        Finally
            System.IO.File.Delete(Src)
        End Try
    End Sub
End Class
