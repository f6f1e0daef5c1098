''' <summary>Register's OK path through Form1.VerifySerialNumber.</summary>
Public Class RegisterTests

    ''' <summary>
    ''' Opens Register from the main window, enters a company name and serial number and presses OK.
    ''' Returns whether the user was told and whether Register then stayed open.
    ''' </summary>
    Private Shared Function TryRegister(ByVal company As String, ByVal groups As String()) As String
        Dim stage As Integer = 0
        Dim told As Boolean = False
        Dim stayedOpen As Boolean = False
        Form1.Show()
        ClickAndAnswer(Form1.btnRegister,
            Function()
                If stage = 0 AndAlso Register.Visible Then
                    Register.txtCompanyName.Text = company
                    Register.txtSerialNo3.Text = groups(0)
                    Register.txtSerialNo2.Text = groups(1)
                    Register.txtSerialNo1.Text = groups(2)
                    Register.txtSerialNo0.Text = groups(3)
                    stage = 1
                    Register.OK_Button.PerformClick()
                    stage = 2
                ElseIf stage = 1 AndAlso MessageBoxShown() IsNot Nothing Then
                    told = True
                    MessageBoxShown().Close()
                ElseIf stage = 2 Then
                    stayedOpen = Register.Visible
                    Register.Cancel_Button.PerformClick()
                    Return True
                End If
                Return False
            End Function)
        Return told & " " & stayedOpen
    End Function

    <Fact>
    Public Sub AWrongSerialNumberIsRefused()
        Assert.Equal("True True", TryRegister("Acme Solar", {"0001", "0002", "0003", "0004"}))
    End Sub

    <Fact>
    Public Sub AnEmptyCompanyNameIsRefused()
        Assert.Equal("True True", TryRegister("", {"FFFF", "FFFF", "FFFF", "FFFF"}))
    End Sub

End Class
