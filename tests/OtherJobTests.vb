''' <summary>The elliptical button, the script picker and the password encoding.</summary>
Public Class OtherJobTests

    Private Shared Function Colors(ByVal c As Control) As HashSet(Of Integer)
        Dim aColors As New HashSet(Of Integer)
        Using b As New Drawing.Bitmap(c.Width, c.Height)
            c.DrawToBitmap(b, New Drawing.Rectangle(0, 0, c.Width, c.Height))
            For x As Integer = 0 To b.Width - 1
                For y As Integer = 0 To b.Height - 1
                    aColors.Add(b.GetPixel(x, y).ToArgb())
                Next
            Next
        End Using
        Return aColors
    End Function

    <Fact>
    Public Sub EllipseButtonPaintsItsBorderAndFocus()
        ' The TextBox is there only to take focus away, so the first snapshot shows the button
        ' unfocused; each DoEvents lets the form create its handles and repaint before the next
        ' step.
        Using f As New Form, b As New ElmeLin.CEllipseButton, other As New TextBox
            b.SetBounds(10, 10, 120, 60)
            b.Text = "تاييد"
            b.ForeColor = Drawing.Color.Black
            other.Top = 100
            f.Controls.AddRange({b, other})
            f.Show()
            Application.DoEvents()
            other.Focus()
            Application.DoEvents()
            ' Unfocused, the painted pixels must include the RGB 188, 188, 196 border and the
            ' black ForeColor text but no cyan. A non-null Region shows the button clips itself to
            ' its own shape rather than a plain rectangle.
            Dim aBorder As Integer = Drawing.Color.FromArgb(188, 188, 196).ToArgb()
            Dim aPlain As HashSet(Of Integer) = Colors(b)
            Assert.Contains(aBorder, aPlain)
            Assert.Contains(Drawing.Color.Black.ToArgb(), aPlain)
            Assert.DoesNotContain(Drawing.Color.Cyan.ToArgb(), aPlain)
            Assert.NotNull(b.Region)

            b.Focus()
            Application.DoEvents()
            ' GetFocus compares native focus with the button's handle, so the cyan check below
            ' runs only once focus has really moved.
            Assert.Equal(b.Handle, ElmeLin.Kernel32.GetFocus())
            Assert.Contains(Drawing.Color.Cyan.ToArgb(), Colors(b))

            ' Once disabled, the text is painted gray and black no longer appears anywhere.
            b.Enabled = False
            Dim aDisabled As HashSet(Of Integer) = Colors(b)
            Assert.Contains(Drawing.Color.Gray.ToArgb(), aDisabled)
            Assert.DoesNotContain(Drawing.Color.Black.ToArgb(), aDisabled)
        End Using
    End Sub

    <Fact>
    Public Sub ScriptPickerJoinsThePickedFiles()
        Dim aFolder As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(aFolder)
        Dim a As String = Path.Combine(aFolder, "a.sql"), b As String = Path.Combine(aFolder, "b.sql")
        File.WriteAllText(a, "SELECT 1")
        File.WriteAllText(b, "SELECT 2")
        ' Dialogs answers OK with two quoted, space-separated paths. GetScriptContent must join
        ' the files in that order, wrapping each file's text between a header carrying its full
        ' path and an End line, with two CRLFs after each part.
        Using d As New Dialogs(DialogResult.OK, """" & a & """ """ & b & """")
            Dim aText As String = ElmeLin.ClsGetScripts.GetScriptContent()
            Assert.Equal("/*************" & a & "*******************/" & vbCrLf & vbCrLf & "SELECT 1" & vbCrLf & vbCrLf & "/*************End*******************/" & vbCrLf & vbCrLf &
                         "/*************" & b & "*******************/" & vbCrLf & vbCrLf & "SELECT 2" & vbCrLf & vbCrLf & "/*************End*******************/" & vbCrLf & vbCrLf, aText)
            ' With no files picked, the result is the empty string, not Nothing and not a bare
            ' header.
            d.Files = Nothing
            Assert.Equal("", ElmeLin.ClsGetScripts.GetScriptContent())
        End Using
    End Sub

    <Fact>
    Public Sub PasswordEncodingRoundTripsAndRefusesAChange()
        Dim aEncoded As String = ElmeLin.Security.EncodeStr("Pa55word!")
        Assert.NotEqual("Pa55word!", aEncoded)
        Assert.Equal("Pa55word!", ElmeLin.Security.DecodeStr(aEncoded))
        ' Flips the character at index 6 between "0" and "1" (any other character becomes "0"), so
        ' the encoded text differs in one place. DecodeStr must then give null or empty rather
        ' than a wrong password; this needs an encoding at least seven characters long.
        Dim aChanged As String = aEncoded.Substring(0, 6) & If(aEncoded(6) = "0"c, "1", "0") & aEncoded.Substring(7)
        Assert.True(String.IsNullOrEmpty(ElmeLin.Security.DecodeStr(aChanged)))
    End Sub

End Class
