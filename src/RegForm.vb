''' <summary>
''' Registration dialog: on load it fills the boxes with the stored user name and code, and OK
''' passes both to CurSession.TrySaveCode, setting the shared Registered flag and closing only when
''' that call returns True.
''' </summary>
Public Class RegForm

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private Sub BtnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnOK.Click
        If CurSession.TrySaveCode(TBoxUser.Text, TBoxCode.Text) Then
            MsgBox("You are registered successfuly!")
            ' Registered is shared outside this form; RegForm_Load reads it the next time the
            ' dialog opens.
            Registered = True
            Me.Close()
        Else
            MsgBox("Sorry! Secure code is not correct." + vbLf + "Try again!")
            TBoxCode.Focus()
        End If

    End Sub

    Private Sub RegForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        TBoxUser.Text = UserName
        TBoxCode.Text = RegCode
        ' Only an already registered session gets a new title; otherwise the designer's title
        ' stays.
        If Registered Then
            Me.Text = "  Thank you for using DrareRen XML Converter!"
        End If

    End Sub

    Private Sub LinkLabelReadMore_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabelReadMore.LinkClicked
        Try
            ' Any exception from Process.Start gets the same message and leaves the form open.
            System.Diagnostics.Process.Start("http://www.converter-vendor.example/XMLConverterCmd.htm")
            Me.Close()
        Catch ex As Exception
            MsgBox("Internet connection problem!")
        End Try
    End Sub

    Private Sub LinkLabelMailUs_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabelMailUs.LinkClicked
        Try
            ' As with the read-more link, the form closes only if launching the mail handler
            ' succeeds.
            System.Diagnostics.Process.Start("mailto:support@converter-vendor.example?subject=XML Converter feedback&body=Hello Obdaren,")
            Me.Close()
        Catch ex As Exception
            MsgBox("Internet connection problem!")
        End Try
    End Sub

End Class
