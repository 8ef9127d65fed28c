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

End Class
