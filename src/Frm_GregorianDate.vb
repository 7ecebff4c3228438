' Converts a date between the Gregorian box TxtMiladi and the Jalali box TxtShamsi with the Jalali
' helpers, stripping slashes before each conversion and formatting results with Jalali.FDate. On
' load the Jalali box gets today's date and is converted at once; leaving either box reformats it
' and fills the other. Conversion errors are shown in a right-to-left message box with the
' exception text.
Imports Tools

Public Class Frm_GregorianDate

    Private Sub Btn_ConvertToShamsi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_ConvertToShamsi.Click
        Try
            TxtShamsi.Text = Jalali.FDate(Jalali.JalaliDate(Replace(TxtMiladi.Text, "/", ""), "short"))
        Catch ex As Exception
            MsgBox("خطا در تاريخ وارد شده" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.MsgBoxRight Or MsgBoxStyle.MsgBoxRtlReading, "Alert")
        End Try
    End Sub

    Private Sub Btn_ConvertToMiladi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_ConvertToMiladi.Click
        Try
            TxtMiladi.Text = Jalali.FDate(Jalali.GregorianDate(Replace(TxtShamsi.Text, "/", ""), "long"))
        Catch ex As Exception
            MsgBox("خطا در تاريخ وارد شده" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.MsgBoxRight Or MsgBoxStyle.MsgBoxRtlReading, "Alert")
        End Try
    End Sub

    Private Sub Frm_GregorianDate_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        TxtShamsi.Text = Jalali.FDate(Jalali.JToday("SHORT"))
        ' The click handlers ignore e, so Nothing is harmless here, and setting the other box's
        ' Text does not raise its LostFocus, so the handlers do not loop.
        Btn_ConvertToMiladi_Click(sender, Nothing)
    End Sub

    Private Sub TxtShamsi_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtShamsi.LostFocus
        TxtShamsi.Text = Jalali.FDate(Replace(TxtShamsi.Text, "/", ""))
        Btn_ConvertToMiladi_Click(sender, Nothing)
    End Sub

    Private Sub TxtMiladi_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMiladi.LostFocus
        TxtMiladi.Text = Jalali.FDate(Replace(TxtMiladi.Text, "/", ""))
        Btn_ConvertToShamsi_Click(sender, Nothing)
    End Sub
End Class
