Imports Microsoft.Win32

''' <summary>
''' Opens the program's forms, works their controls and menu items as a user would, and checks the
''' SettingValues fields and the files the forms write.
''' </summary>
Public Class ScreenTests

    Private Shared Function Descs(ByVal grid As DataGrid) As String()
        ' Each row in the grid's DataSource array is read late-bound through its Desc property.
        Return Array.ConvertAll(CType(grid.DataSource, Object()), Function(row) CStr(CallByName(row, "Desc", CallType.Get)))
    End Function

    <Fact>
    Public Sub CategoriesListsSortsAndSavesTicks()
        ' The categories across these items are Work, SP Silent and Home, plus one item with none.
        ' The lists show each of these once, sorted, with "No Categories" standing for the empty
        ' one.
        Dim root As String = NewPhone(Appt(Date.Now, Date.Now.AddHours(1), "Work, SP Silent"),
                                      Appt(Date.Now, Date.Now.AddHours(1), "Home"),
                                      Appt(Date.Now, Date.Now.AddHours(1), "Work"),
                                      Appt(Date.Now, Date.Now.AddHours(1)))
        Dim selCats As String = root & "/My Documents/SelCats.txt"
        Dim form As SmartProfile.Categories = OpenForm(Of SmartProfile.Categories)()
        Assert.Equal({"Home", "No Categories", "SP Silent", "Work"}, Descs(form.grdInclude))
        Assert.Equal({"Home", "No Categories", "SP Silent", "Work"}, Descs(form.grdExclude))
        ' Row 3, column 0 is the tick cell for Work, the fourth row in the sorted list; Cancel
        ' must then leave no SelCats.txt behind.
        form.grdInclude.Item(3, 0) = "X"
        form.MenuCancel.PerformClick()
        Assert.False(File.Exists(selCats))

        form = OpenForm(Of SmartProfile.Categories)()
        form.grdInclude.Item(3, 0) = "X"
        form.grdExclude.Item(0, 0) = "X"
        form.MenuDone.PerformClick()
        ' Done writes include lines before exclude lines, one category per line.
        Assert.Equal({"I=Work", "E=Home"}, File.ReadAllLines(selCats))

        form = OpenForm(Of SmartProfile.Categories)()
        Assert.Equal("X", form.grdInclude.Item(3, 0))
        ' An unticked cell reads back as a single space, not an empty string.
        Assert.Equal(" ", form.grdInclude.Item(0, 0))
        Assert.Equal("X", form.grdExclude.Item(0, 0))
        form.Dispose()
    End Sub

    ''' <summary>
    ''' The Override menu opens the day form itself, so the test finds it among the open forms; this
    ''' returns Nothing when none is open.
    ''' </summary>
    Private Shared Function FindOpen(Of T As Form)() As T
        For Each open As Form In Application.OpenForms
            If TypeOf open Is T Then Return CType(open, T)
        Next
        Return Nothing
    End Function

    <Fact>
    Public Sub OverrideDayMenuSavesThisDayAndDoneKeepsTheNext()
        NewPhone()
        Dim setup As SmartProfile.Setup = OpenSetup()
        setup.MenuOverride.PerformClick()
        Application.DoEvents()
        Dim sunday As SmartProfile.Sunday = FindOpen(Of SmartProfile.Sunday)()
        ' Before Override is ticked the period controls stay disabled, and the menu item for the
        ' day already shown is disabled too.
        Assert.False(sunday.MenuSunday.Enabled)
        Assert.False(sunday.ckbPeriod1.Enabled)
        sunday.ckbOverride.Checked = True
        sunday.ckbPeriod1.Checked = True
        Assert.True(sunday.cmbProfile1.Enabled)
        Assert.False(sunday.cmbProfile2.Enabled)
        ' 7.5 hours past midnight is the 07:30 expected in BegTime1.
        sunday.dtpBeg1.Value = Date.Today.AddHours(7.5)
        sunday.cmbProfile1.SelectedIndex = 1
        ' Moving to another day through its menu item saves the day being left into
        ' SettingValues.Day(0) and opens Monday.
        sunday.MenuMonday.PerformClick()
        Application.DoEvents()
        Assert.Equal("Y", SettingValues.Day(0).UseDay)
        Assert.Equal("Y", SettingValues.Day(0).Period1)
        Assert.Equal("07:30", SettingValues.Day(0).BegTime1)
        Assert.Equal(1, SettingValues.Day(0).Profile1)

        Dim monday As SmartProfile.Monday = FindOpen(Of SmartProfile.Monday)()
        ' Monday starts unticked because nothing was saved for Day(1).
        Assert.False(monday.ckbOverride.Checked)
        monday.ckbOverride.Checked = True
        monday.ckbPeriod3.Checked = True
        monday.dtpEnd3.Value = Date.Today.AddHours(22)
        monday.MenuDone.PerformClick()
        Assert.Equal("Y", SettingValues.Day(1).UseDay)
        Assert.Equal("22:00", SettingValues.Day(1).EndTime3)
        setup.Dispose()
    End Sub

    <Fact>
    Public Sub OverrideShowsTheSavedDay()
        NewPhone()
        Dim setup As SmartProfile.Setup = OpenSetup()
        With SettingValues.Day(4)
            ' Day index 4 is Thursday, and Profile2 index 3 is shown as Outdoor in the profile
            ' list.
            .UseDay = "Y" : .Period2 = "Y" : .BegTime2 = "06:45" : .Profile2 = 3
        End With
        Dim thursday As SmartProfile.Thursday = OpenForm(Of SmartProfile.Thursday)()
        Assert.True(thursday.ckbOverride.Checked)
        Assert.True(thursday.cmbProfile2.Enabled)
        Assert.False(thursday.cmbProfile1.Enabled)
        Assert.Equal("Outdoor", thursday.cmbProfile2.Text)
        ' The saved "06:45" comes back as today plus 405 minutes.
        Assert.Equal(Date.Today.AddMinutes(6 * 60 + 45), thursday.dtpBeg2.Value)
        thursday.ckbPeriod2.Checked = False
        thursday.ckbPeriod1.Checked = True
        thursday.ckbOverride.Checked = False
        ' Turning Override off and back on re-enables only the periods ticked at that moment, here
        ' Period1.
        thursday.ckbOverride.Checked = True
        Assert.False(thursday.cmbProfile2.Enabled)
        Assert.True(thursday.cmbProfile1.Enabled)
        thursday.MenuCancel.PerformClick()
        ' Cancel keeps the stored "N" for Period1 even though its box was ticked.
        Assert.Equal("N", SettingValues.Day(4).Period1)
        setup.Dispose()
    End Sub

    <Fact>
    Public Sub OptionsDoneKeepsUnlockAndCancelDoesNot()
        NewPhone()
        SettingValues.Unlock = True
        SettingValues.Code = "1234"
        Dim form As SmartProfile.Options = OpenForm(Of SmartProfile.Options)()
        Assert.True(form.txtCode.Enabled)
        Assert.Equal("1234", form.txtCode.Text)
        form.ckbUnlock.Checked = False
        Assert.False(form.txtCode.Enabled)
        form.MenuCancel.PerformClick()
        ' Cancel left the stored Unlock alone even though the box was cleared.
        Assert.True(SettingValues.Unlock)

        form = OpenForm(Of SmartProfile.Options)()
        form.ckbUnlock.Checked = False
        form.txtCode.Text = "99"
        ' Done stores the code typed even while the box for it is disabled.
        form.MenuDone.PerformClick()
        Assert.False(SettingValues.Unlock)
        Assert.Equal("99", SettingValues.Code)
    End Sub

    <Fact>
    Public Sub RegistrationKeepsAWrongCodeOut()
        NewPhone()
        Dim form As SmartProfile.Registration = OpenForm(Of SmartProfile.Registration)()
        Assert.Equal("SmartProfile v1.00", form.lblProdName.Text)
        Assert.Equal(Environment.UserName, form.txtOwner.Text)
        form.txtCode.Text = "1"
        form.MenuRegister.PerformClick()
        ' A rejected code leaves the menu item and the field enabled, and nothing is saved.
        Assert.True(form.MenuRegister.Enabled)
        Assert.True(form.txtCode.Enabled)
        Assert.Null(SmartProfile.Main.LoadRegCode())
        form.Dispose()
    End Sub

    <Fact>
    Public Sub AboutShowsVersionAndBuildDate()
        Dim root As String = NewPhone()
        ' The build date is taken from the executable's last write time; only the date part is
        ' shown, as midnight of that day in the current culture's format.
        File.SetLastWriteTime(root & "/Program Files/SmartProfile/SmartProfile.exe", New Date(2026, 3, 4, 15, 20, 0))
        Dim form As SmartProfile.About = OpenForm(Of SmartProfile.About)()
        Assert.Equal("SmartProfile v1.00", form.lblProdName.Text)
        Assert.Equal("Build Date: " & New Date(2026, 3, 4).ToString(), form.lblBuild.Text)
        Assert.NotNull(form.imgLogo.Image)
        form.Dispose()
    End Sub

    <Fact>
    Public Sub HelpOpensTheInstalledPage()
        Dim root As String = NewPhone()
        Dim log As String = root & "/browser.log"
        Environment.SetEnvironmentVariable("IEXPLORE_LOG", log)
        Dim form As SmartProfile.Setup = OpenSetup()
        form.MenuHelp.PerformClick()
        WaitForStandIn(Function() File.Exists(log))
        Assert.Equal({"iexplore: open " & root & "\program files\smartprofile\smartprofile.htm", "iexplore: local file found"}, File.ReadAllLines(log))
        form.Dispose()
    End Sub

End Class
