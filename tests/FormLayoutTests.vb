''' <summary>The three forms that read their layout from resources open usable.</summary>
Public Class FormLayoutTests
    Inherits DbTest

    Public Sub New(ByVal aDb As StandIn)
        MyBase.New(aDb)
    End Sub

    ''' <summary>Every shown control lies inside its parent, clear of its undocked siblings.</summary>
    Private Shared Sub AssertLaidOut(ByVal aParent As Control)
        Dim aShown As List(Of Control) = aParent.Controls.Cast(Of Control).Where(Function(c) c.Visible).ToList()
        For Each c As Control In aShown
            Assert.True(aParent.ClientRectangle.Contains(c.Bounds), c.Name & " lies outside " & aParent.Name)
            Assert.True(c.Width > 0 AndAlso c.Height > 0, c.Name)
            For Each o As Control In aShown
                If o IsNot c AndAlso c.Dock = DockStyle.None AndAlso o.Dock = DockStyle.None Then Assert.False(c.Bounds.IntersectsWith(o.Bounds), c.Name & " overlaps " & o.Name)
            Next
            If TypeOf c Is Panel OrElse TypeOf c Is GroupBox Then AssertLaidOut(c)
        Next
    End Sub

    <Fact>
    Public Sub ManagementShowsEveryControlOnItsTab()
        ' With the "1" and "programmer" arguments, the form must open on its second tab, TabPage3.
        Using d As New Dialogs(DialogResult.OK), f As ElmeLin.frmManagement = ElmeLin.OpenForm({"frmManagement", "1", "programmer"})
            f.Show()
            Application.DoEvents()
            Assert.Equal(1, f.TabControl1.SelectedIndex)
            Assert.Equal(f.TabPage3, f.TabControl1.SelectedTab)
            For Each aPage As TabPage In f.TabControl1.TabPages
                f.TabControl1.SelectedTab = aPage
                Application.DoEvents()
                Assert.NotEmpty(aPage.Text)
                ' Controls of pnlRunScript are added to each page's controls, but the filter keeps
                ' them only for TabPage1; on the other pages only controls whose parent is the
                ' page itself are checked.
                For Each c As Control In aPage.Controls.Cast(Of Control).Concat(f.pnlRunScript.Controls.Cast(Of Control)).Where(Function(x) x.Parent Is aPage OrElse aPage Is f.TabPage1)
                    Assert.True(c.Visible AndAlso c.Enabled, c.Name)
                Next
                AssertLaidOut(aPage)
            Next
            Assert.True(f.lblConnectionString.Visible AndAlso f.lnkReset.Visible)
            Assert.Equal("*"c, f.txtPassword.PasswordChar)
            Assert.Empty(d.Texts)
        End Using
    End Sub

    <Fact>
    Public Sub AlertFormsShowTheirGrids()
        ' Both alert views get one alert row and one detail row for user 4, the id each form is
        ' opened with below.
        pDb.Execute("INSERT INTO ___vwAlerts_New ([عنوان هشدار], DetailCount, TimeDate, AlertSN, UserID, CompanySystemID, Color, Caption1, Width1) VALUES (@p0, 1, @p1, 1, 4, 5, @p2, @p3, -1); INSERT INTO ___vwAlertDetails (AlertID, UserID, Field1) VALUES (1, 4, @p4)", "هشدار", "1405/09/24", "Red", "كالا", "شير")
        pDb.Execute("INSERT INTO ___vwAlerts_New_k ([نام شرکت], [عنوان هشدار], DetailCount, TimeDate, AlertSN, UserID, CompanySystemID, OrderNo, Color, Caption1, Width1) VALUES (@p0, @p1, 1, @p2, 1, 4, 5, 1, @p3, @p4, -1); INSERT INTO ___vwAlertDetails_k (AlertID, UserID, Field1) VALUES (1, 4, @p5)", "شركت", "هشدار", "1405/09/24", "Red", "كالا", "شير")
        For Each aName As String In {"frmAlerts", "frmAlertsPos"}
            Using d As New Dialogs(DialogResult.OK), f As Form = ElmeLin.OpenForm({aName, "4"})
                f.Show()
                Application.DoEvents()
                AssertLaidOut(f)
                For Each aName2 As String In {"pnlMaster", "pnlDetail", "grdAlerts", "grdAlertDetails"}
                    ' Find searches nested controls, and Single fails unless exactly one control
                    ' has that name.
                    Dim c As Control = f.Controls.Find(aName2, True).Single()
                    Assert.True(c.Visible AndAlso c.Enabled AndAlso c.Height > 50, aName2)
                Next
                Assert.Empty(d.Texts)
            End Using
        Next
    End Sub

End Class
