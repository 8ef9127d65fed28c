''' <summary>
''' Checks the connect button and three settings paths: the project size dialog, the non-stop speed
''' dialog, and setProjectInfo with SetDefaultVal called directly. Work inside a dialog happens in
''' the delegate given to Dialogs.Answer, and the message boxes that dialog opens are answered by
''' the OK values that follow in the same call. Results are read back from shared values such as
''' m_lProductCntMax, m_dblSpeed and IDX_I_START.
''' </summary>
Public Class SettingsTests
    Inherits MainFormTest

    <Fact>
    Public Sub ConnectsToThisMachineOnlyAndDisconnects()
        frm.txtAddress.Text = "localhost"
        frm.btnConnect.PerformClick()
        Assert.True(frm.m_objRobot.IsConnected)
        Assert.Equal("Disconnect", frm.btnConnect.Text)
        frm.btnConnect.PerformClick()
        Assert.False(frm.m_objRobot.IsConnected)

        ' A name under .invalid cannot resolve, so connecting fails with one message box, and the
        ' button goes back to Connect.
        frm.txtAddress.Text = "rc8.invalid"
        Dim shown = Dialogs.Answer(AddressOf frm.btnConnect.PerformClick, DialogResult.OK)
        Assert.StartsWith("RobotController Connect Failure.", shown.Single())
        Assert.False(frm.m_objRobot.IsConnected)
        Assert.Equal("Connect", frm.btnConnect.Text)

        frm.txtAddress.Text = "127.0.0.1"
        frm.btnConnect.PerformClick()
        ' Closing the main window disconnects the robot.
        frm.Close()
        Assert.False(frm.m_objRobot.IsConnected)
    End Sub

    <Fact>
    Public Sub ProjectSizeDialogListsTheFourSizes()
        Dim rows As New List(Of String)
        Dim shown = Dialogs.Answer(AddressOf frm.btnSetting.PerformClick,
            Sub(dlg As Form)
                Dim setting = DirectCast(dlg, frmSetting)
                ' The job count starts at 10.
                Assert.Equal("10", setting.txtJobCnt.Text)
                ' An empty count is refused; one too large for the controller still gets its sizes.
                setting.txtJobCnt.Text = ""
                setting.btnOK.PerformClick()
                setting.txtJobCnt.Text = "100000"
                setting.txtPointCnt.Text = "100000"
                setting.btnOK.PerformClick()
                Assert.Equal(10000100155L, setting.grdVarSize.Rows(0).Cells(1).Value)
                setting.txtJobCnt.Text = "5"
                setting.txtPointCnt.Text = "20"
                setting.btnOK.PerformClick()
                rows.AddRange(setting.grdVarSize.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells(0).Value & "=" & r.Cells(1).Value)))
            End Sub, DialogResult.OK, DialogResult.OK, DialogResult.OK)
        ' I: 155 + 5 jobs + 5 * 20 points; F: 150 + 4 a point; P: 150 + 6 a point; S: 150 + 5 + 100.
        Assert.Equal({"I=260", "F=550", "P=750", "S=255"}, rows)
        ' The empty count gives the failure message, and each accepted size gives
        ' STR_CHANGE_GVARS_SIZE.
        Assert.Equal({Strings.STR_FAILED_TO_SET_JOBS_OR_INSPECTION, Strings.STR_CHANGE_GVARS_SIZE, Strings.STR_CHANGE_GVARS_SIZE}, shown)
        ' The last accepted counts become the new job and point maximums.
        Assert.Equal(5, m_lProductCntMax)
        Assert.Equal(20, m_lPointCntMax)
    End Sub

    <Fact>
    Public Sub NonStopDialogStoresSpeedAndCoefficientOnlyInRange()
        ' Opens the non-stop dialog, enters both values, clicks OK and returns the message texts
        ' that were shown.
        Dim enter = Function(speed As String, coef As String) Dialogs.Answer(AddressOf frm.btnNonStopSetting.PerformClick,
            Sub(dlg As Form)
                Dim setting = DirectCast(dlg, frmNonStopSetting)
                setting.txtExtSpeed.Text = speed
                setting.txtCorrectCoef.Text = coef
                setting.btnOK.PerformClick()
            End Sub, DialogResult.OK)

        Assert.Equal({Strings.STR_CHANGED_SPEED_COEF}, enter("50", "0.5"))
        Assert.Equal({Strings.STR_INVALID_SPEED_DATA & vbCrLf & Strings.STR_TOTAL_SPEED}, enter("100.5", "0.2"))
        ' 1,000 is read as the number 1000, so it fails the range check rather than the
        ' is-a-number check.
        Assert.Equal({Strings.STR_INVALID_SPEED_DATA & vbCrLf & Strings.STR_TOTAL_SPEED}, enter("1,000", "0.2"))
        Assert.Equal({Strings.STR_INVALID_COEF_DATA & vbCrLf & Strings.STR_COEF_DATA}, enter("40", "1.2"))
        Assert.Equal({Strings.STR_INPUT_SPEED_NUM_DATA}, enter("fast", "0.2"))
        ' Only the first entry was stored; each refused entry left the speed and the coefficient
        ' unchanged.
        Assert.Equal(50.0, m_dblSpeed)
        Assert.Equal(0.5, m_dblCoef)
    End Sub

    <Fact>
    Public Sub ProjectInfoMovesTheStartOfThePointArea()
        Dim size As Object() = Nothing
        Assert.True(setProjectInfo(3, 7, size))
        Assert.Equal(IDX_I_PRODUCT_POINTS + 3, IDX_I_START)
        Assert.Equal(New Object() {CLng(IDX_I_START + 21), CLng(IDX_F_START + 84), CLng(IDX_P_START + 126), CLng(IDX_S_START + 24)}, size)
        SetDefaultVal()
        Assert.Equal(IDX_I_PRODUCT_POINTS + DEF_PRODUCTS_MAX, IDX_I_START)
    End Sub
End Class
