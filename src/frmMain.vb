Public Class frmMain

    Friend m_objRobot As clsRobot
    Friend m_objProducts As clsProducts

    ''' <summary>
    ''' Sets the default sizes and the CAO engine before the robot is created, as clsRobot needs it.
    ''' </summary>
    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SetDefaultVal()
        InitCaoEngine()
        m_objRobot = New clsRobot()
        m_objProducts = New clsProducts()
    End Sub

    Private Sub frmMain_FormClosed(ByVal sender As System.Object, ByVal e As FormClosedEventArgs) Handles MyBase.FormClosed
        If m_objRobot.IsConnected Then m_objRobot.DisconnectRobot()
    End Sub

    ''' <summary>
    ''' Connects to the controller at the address entered, or disconnects while connected; a failed
    ''' connection shows its message from ConnectRobot.
    ''' </summary>
    Private Sub btnConnect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConnect.Click
        If m_objRobot.IsConnected Then
            m_objRobot.DisconnectRobot()
        Else
            m_objRobot.ConnectRobot("Server=" & txtAddress.Text)
        End If
        btnConnect.Text = If(m_objRobot.IsConnected, "Disconnect", "Connect")
    End Sub

    Private Sub btnSetting_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSetting.Click
        Using frm As New frmSetting()
            frm.ShowDialog(Me)
        End Using
    End Sub

    Private Sub btnNonStopSetting_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNonStopSetting.Click
        Using frm As New frmNonStopSetting()
            frm.ShowDialog(Me)
        End Using
    End Sub

    Private Sub btnAddJob_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddJob.Click
        Dim strName As String = InputNewName(m_objProducts.Count, m_lProductCntMax, My.Resources.STR_UPPER_LIMITED_OF_JOBS, My.Resources.STR_INPUT_JOB_NAME)
        If strName = "" Then Exit Sub
        ' clsProducts.Add refuses a name that is already in the list.
        If m_objProducts.Add(New clsProduct With {.Name = strName}, NextIndex(lstJobs)) Is Nothing Then
            MsgBox(My.Resources.STR_FAILED_TO_SET_JOBS_OR_INSPECTION, MsgBoxStyle.Exclamation, "NPManager")
            Exit Sub
        End If
        ShowNames(lstJobs, m_objProducts.ProductNames, strName)
    End Sub

    Private Sub btnDeleteJob_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeleteJob.Click
        If Not ConfirmSelected(lstJobs, My.Resources.STR_SELECT_JOB, My.Resources.STR_WANT_TO_DELETE_JOB) Then Exit Sub
        m_objProducts.Remove(lstJobs.SelectedIndex + 1)
        ShowNames(lstJobs, m_objProducts.ProductNames, Nothing)
    End Sub

    Private Sub btnAddPoint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddPoint.Click
        Dim objProduct As clsProduct = SelectedProduct()
        If objProduct Is Nothing Then
            MsgBox(My.Resources.STR_SELECT_JOB, MsgBoxStyle.Exclamation, "NPManager")
            Exit Sub
        End If
        Dim strName As String = InputNewName(objProduct.Points.Count, m_lPointCntMax, My.Resources.STR_UPPER_LIMITED_INSPECTION_POINTS, My.Resources.STR_INPUT_INSPECTION_POINT_NAME)
        If strName = "" Then Exit Sub
        If objProduct.Points.Add(New clsPoint With {.Name = strName}, NextIndex(lstPoints)) Is Nothing Then
            MsgBox(My.Resources.STR_FAILED_TO_SET_JOBS_OR_INSPECTION, MsgBoxStyle.Exclamation, "NPManager")
            Exit Sub
        End If
        ShowNames(lstPoints, objProduct.Points.PointNames, strName)
    End Sub

    Private Sub btnDeletePoint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeletePoint.Click
        If Not ConfirmSelected(lstPoints, My.Resources.STR_SELECT_INSPECTION_POINT_NAME, My.Resources.STR_WANT_TO_DELETE_POINT) Then Exit Sub
        Dim objPoints As clsPoints = SelectedProduct().Points
        objPoints.Remove(lstPoints.SelectedIndex + 1)
        ShowNames(lstPoints, objPoints.PointNames, Nothing)
    End Sub

    ''' <summary>
    ''' Teaches the selected point the arm's current position: X, Y, Z, RX, RY, RZ, FIG, J7, J8.
    ''' </summary>
    Private Sub btnTeach_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTeach.Click
        If Not ConfirmSelected(lstPoints, My.Resources.STR_SELECT_INSPECTION_POINT_NAME, My.Resources.STR_WANT_TO_CHANGE_DATA) Then Exit Sub
        Dim vntPos As Object = Nothing
        If Not m_objRobot.GetCurrentPos(vntPos) Then
            MsgBox(My.Resources.STR_GETCURPOS_FAILED, MsgBoxStyle.Critical, "NPManager")
            Exit Sub
        End If
        With SelectedPoint()
            .X = vntPos(0) : .Y = vntPos(1) : .Z = vntPos(2)
            .RX = vntPos(3) : .RY = vntPos(4) : .RZ = vntPos(5)
            .FIG = CInt(vntPos(6)) : .J7 = vntPos(7) : .J8 = vntPos(8)
        End With
        pgPoint.Refresh()
    End Sub

    Private Sub lstJobs_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstJobs.SelectedIndexChanged
        Dim objProduct As clsProduct = SelectedProduct()
        ShowNames(lstPoints, If(objProduct Is Nothing, Nothing, objProduct.Points.PointNames), Nothing)
    End Sub

    Private Sub lstPoints_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstPoints.SelectedIndexChanged
        pgPoint.SelectedObject = SelectedPoint()
    End Sub

    Private Function SelectedProduct() As clsProduct
        If lstJobs.SelectedIndex < 0 Then Return Nothing
        Return m_objProducts.Item(lstJobs.SelectedIndex + 1)
    End Function

    Private Function SelectedPoint() As clsPoint
        If SelectedProduct() Is Nothing OrElse lstPoints.SelectedIndex < 0 Then Return Nothing
        Return SelectedProduct().Points.Item(lstPoints.SelectedIndex + 1)
    End Function

    ''' <summary>
    ''' Lists the names (an array, or Empty for none) and selects the one given.
    ''' </summary>
    Private Sub ShowNames(ByVal lst As ListBox, ByVal names As Object, ByVal strSelected As String)
        lst.Items.Clear()
        If IsArray(names) Then lst.Items.AddRange(names)
        lst.SelectedItem = strSelected
    End Sub

    ''' <summary>
    ''' A new item goes in before the selected one (Add's nextIndex), else at the end.
    ''' </summary>
    Private Function NextIndex(ByVal lst As ListBox) As Long
        Return If(lst.SelectedIndex < 0, -1, lst.SelectedIndex + 1)
    End Function

    ''' <summary>
    ''' Asks for the name of a new item while the list is below its maximum; "" when it is full
    ''' or no name is entered.
    ''' </summary>
    Private Function InputNewName(ByVal lCount As Long, ByVal lMax As Long, ByVal strLimited As String, ByVal strPrompt As String) As String
        If lCount >= lMax Then
            MsgBox(strLimited, MsgBoxStyle.Exclamation, "NPManager")
            Return ""
        End If
        Return InputBox(strPrompt, "NPManager")
    End Function

    ''' <summary>
    ''' True when an item of the list is selected and the user confirms the question.
    ''' </summary>
    Private Function ConfirmSelected(ByVal lst As ListBox, ByVal strSelect As String, ByVal strQuestion As String) As Boolean
        If lst.SelectedIndex < 0 Then
            MsgBox(strSelect, MsgBoxStyle.Exclamation, "NPManager")
            Return False
        End If
        Return MsgBox(strQuestion, MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "NPManager") = MsgBoxResult.Yes
    End Function

End Class
