<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.lblAddress = New System.Windows.Forms.Label()
        Me.txtAddress = New System.Windows.Forms.TextBox()
        Me.btnConnect = New System.Windows.Forms.Button()
        Me.btnSetting = New System.Windows.Forms.Button()
        Me.btnNonStopSetting = New System.Windows.Forms.Button()
        Me.lblJobs = New System.Windows.Forms.Label()
        Me.lstJobs = New System.Windows.Forms.ListBox()
        Me.btnAddJob = New System.Windows.Forms.Button()
        Me.btnDeleteJob = New System.Windows.Forms.Button()
        Me.lblPoints = New System.Windows.Forms.Label()
        Me.lstPoints = New System.Windows.Forms.ListBox()
        Me.btnAddPoint = New System.Windows.Forms.Button()
        Me.btnDeletePoint = New System.Windows.Forms.Button()
        Me.pgPoint = New System.Windows.Forms.PropertyGrid()
        Me.btnTeach = New System.Windows.Forms.Button()
        Me.btnSend = New System.Windows.Forms.Button()
        Me.btnReceive = New System.Windows.Forms.Button()
        Me.btnGenerate = New System.Windows.Forms.Button()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'lblAddress
        '
        resources.ApplyResources(Me.lblAddress, "lblAddress")
        Me.lblAddress.Name = "lblAddress"
        '
        'txtAddress
        '
        resources.ApplyResources(Me.txtAddress, "txtAddress")
        Me.txtAddress.Name = "txtAddress"
        '
        'btnConnect
        '
        resources.ApplyResources(Me.btnConnect, "btnConnect")
        Me.btnConnect.Name = "btnConnect"
        Me.btnConnect.UseVisualStyleBackColor = True
        '
        'btnSetting
        '
        resources.ApplyResources(Me.btnSetting, "btnSetting")
        Me.btnSetting.Name = "btnSetting"
        Me.btnSetting.UseVisualStyleBackColor = True
        '
        'btnNonStopSetting
        '
        resources.ApplyResources(Me.btnNonStopSetting, "btnNonStopSetting")
        Me.btnNonStopSetting.Name = "btnNonStopSetting"
        Me.btnNonStopSetting.UseVisualStyleBackColor = True
        '
        'lblJobs
        '
        resources.ApplyResources(Me.lblJobs, "lblJobs")
        Me.lblJobs.Name = "lblJobs"
        '
        'lstJobs
        '
        resources.ApplyResources(Me.lstJobs, "lstJobs")
        Me.lstJobs.Name = "lstJobs"
        Me.lstJobs.IntegralHeight = False
        '
        'btnAddJob
        '
        resources.ApplyResources(Me.btnAddJob, "btnAddJob")
        Me.btnAddJob.Name = "btnAddJob"
        Me.btnAddJob.UseVisualStyleBackColor = True
        '
        'btnDeleteJob
        '
        resources.ApplyResources(Me.btnDeleteJob, "btnDeleteJob")
        Me.btnDeleteJob.Name = "btnDeleteJob"
        Me.btnDeleteJob.UseVisualStyleBackColor = True
        '
        'lblPoints
        '
        resources.ApplyResources(Me.lblPoints, "lblPoints")
        Me.lblPoints.Name = "lblPoints"
        '
        'lstPoints
        '
        resources.ApplyResources(Me.lstPoints, "lstPoints")
        Me.lstPoints.Name = "lstPoints"
        Me.lstPoints.IntegralHeight = False
        '
        'btnAddPoint
        '
        resources.ApplyResources(Me.btnAddPoint, "btnAddPoint")
        Me.btnAddPoint.Name = "btnAddPoint"
        Me.btnAddPoint.UseVisualStyleBackColor = True
        '
        'btnDeletePoint
        '
        resources.ApplyResources(Me.btnDeletePoint, "btnDeletePoint")
        Me.btnDeletePoint.Name = "btnDeletePoint"
        Me.btnDeletePoint.UseVisualStyleBackColor = True
        '
        'pgPoint
        '
        resources.ApplyResources(Me.pgPoint, "pgPoint")
        Me.pgPoint.Name = "pgPoint"
        '
        'btnTeach
        '
        resources.ApplyResources(Me.btnTeach, "btnTeach")
        Me.btnTeach.Name = "btnTeach"
        Me.btnTeach.UseVisualStyleBackColor = True
        '
        'btnSend
        '
        resources.ApplyResources(Me.btnSend, "btnSend")
        Me.btnSend.Name = "btnSend"
        Me.btnSend.UseVisualStyleBackColor = True
        '
        'btnReceive
        '
        resources.ApplyResources(Me.btnReceive, "btnReceive")
        Me.btnReceive.Name = "btnReceive"
        Me.btnReceive.UseVisualStyleBackColor = True
        '
        'btnGenerate
        '
        resources.ApplyResources(Me.btnGenerate, "btnGenerate")
        Me.btnGenerate.Name = "btnGenerate"
        Me.btnGenerate.UseVisualStyleBackColor = True
        '
        'lblStatus
        '
        resources.ApplyResources(Me.lblStatus, "lblStatus")
        Me.lblStatus.Name = "lblStatus"
        '
        'frmMain
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.lblStatus)
        Me.Controls.Add(Me.btnGenerate)
        Me.Controls.Add(Me.btnReceive)
        Me.Controls.Add(Me.btnSend)
        Me.Controls.Add(Me.btnTeach)
        Me.Controls.Add(Me.pgPoint)
        Me.Controls.Add(Me.btnDeletePoint)
        Me.Controls.Add(Me.btnAddPoint)
        Me.Controls.Add(Me.lstPoints)
        Me.Controls.Add(Me.lblPoints)
        Me.Controls.Add(Me.btnDeleteJob)
        Me.Controls.Add(Me.btnAddJob)
        Me.Controls.Add(Me.lstJobs)
        Me.Controls.Add(Me.lblJobs)
        Me.Controls.Add(Me.btnNonStopSetting)
        Me.Controls.Add(Me.btnSetting)
        Me.Controls.Add(Me.btnConnect)
        Me.Controls.Add(Me.txtAddress)
        Me.Controls.Add(Me.lblAddress)
        Me.Name = "frmMain"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblAddress As System.Windows.Forms.Label
    Friend WithEvents txtAddress As System.Windows.Forms.TextBox
    Friend WithEvents btnConnect As System.Windows.Forms.Button
    Friend WithEvents btnSetting As System.Windows.Forms.Button
    Friend WithEvents btnNonStopSetting As System.Windows.Forms.Button
    Friend WithEvents lblJobs As System.Windows.Forms.Label
    Friend WithEvents lstJobs As System.Windows.Forms.ListBox
    Friend WithEvents btnAddJob As System.Windows.Forms.Button
    Friend WithEvents btnDeleteJob As System.Windows.Forms.Button
    Friend WithEvents lblPoints As System.Windows.Forms.Label
    Friend WithEvents lstPoints As System.Windows.Forms.ListBox
    Friend WithEvents btnAddPoint As System.Windows.Forms.Button
    Friend WithEvents btnDeletePoint As System.Windows.Forms.Button
    Friend WithEvents pgPoint As System.Windows.Forms.PropertyGrid
    Friend WithEvents btnTeach As System.Windows.Forms.Button
    Friend WithEvents btnSend As System.Windows.Forms.Button
    Friend WithEvents btnReceive As System.Windows.Forms.Button
    Friend WithEvents btnGenerate As System.Windows.Forms.Button
    Friend WithEvents lblStatus As System.Windows.Forms.Label
End Class
