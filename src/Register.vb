''' <summary>
''' Collects a four-part hexadecimal serial number and a company name into shared fields, and closes
''' with OK only when the serial passes verification.
''' </summary>
Public Class Register
    Public Shared SN As ULong
    Public Shared CompanyName_R As String

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' The boxes are joined most significant first in 16-bit steps, so boxes 3, 2, 1, 0 holding
        ' "1", "2", "3", "4" give 0x0001000200030004.
        SN = Convert.ToUInt64(txtSerialNo3.Text, 16)
        SN = (SN << 16) + Convert.ToUInt64(txtSerialNo2.Text, 16)
        SN = (SN << 16) + Convert.ToUInt64(txtSerialNo1.Text, 16)
        SN = (SN << 16) + Convert.ToUInt64(txtSerialNo0.Text, 16)
        CompanyName_R = txtCompanyName.Text
        ' On failure the dialog stays open for another try.
        If (Form1.VerifySerialNumber(SN) = True) Then
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

End Class
