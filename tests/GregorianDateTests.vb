''' <summary>
''' Converts a solar date to Gregorian and back on the date form, then checks that an impossible
''' month raises only alert boxes and leaves the Gregorian box unchanged.
''' </summary>
Public Class GregorianDateTests

    <Fact>
    Public Sub ConvertsBothWaysAndRefusesABadDate()
        Using f As New ElmeLin.Frm_GregorianDate
            f.Show()
            f.TxtShamsi.Text = "1403/01/01"
            f.Btn_ConvertToMiladi.PerformClick()
            Assert.Equal("2024/03/20", f.TxtMiladi.Text)

            f.TxtMiladi.Text = "2024/03/20"
            f.Btn_ConvertToShamsi.PerformClick()
            Assert.Equal("1403/01/01", f.TxtShamsi.Text)

            f.TxtShamsi.Text = "1403/13/01"
            Using d As New Dialogs(DialogResult.OK)
                f.Btn_ConvertToMiladi.PerformClick()
                Assert.NotEmpty(d.Texts)
                ' Each recorded text is the caption, a colon, then the message.
                Assert.All(d.Texts, Sub(t) Assert.StartsWith("Alert: خطا در تاريخ وارد شده", t))
            End Using
            Assert.Equal("2024/03/20", f.TxtMiladi.Text)
        End Using
    End Sub

End Class
