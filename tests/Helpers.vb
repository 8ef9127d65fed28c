Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Answers the modal dialogs that an action opens, in the order they open, as a user would: a
''' DialogResult closes a message box with that button, a String is typed into an
''' InputBox and confirmed, a Sub(dlg As Form) works one of the program's own dialogs and closes it.
''' </summary>
Friend Class Dialogs
    Private ReadOnly m_answers As Queue(Of Object)
    Private ReadOnly m_seen As New HashSet(Of Form)
    Private m_failure As Exception
    ''' <summary>The texts of the message boxes shown.</summary>
    Friend ReadOnly Messages As New List(Of String)

    Private Sub New(answers As Object())
        m_answers = New Queue(Of Object)(answers)
    End Sub

    Friend Shared Function Answer(action As Action, ParamArray answers As Object()) As List(Of String)
        Dim d As New Dialogs(answers)
        Using t As New Timer With {.Interval = 50}
            AddHandler t.Tick, AddressOf d.Tick
            t.Start()
            action()
        End Using
        If d.m_failure IsNot Nothing Then Throw New Exception("A dialog's answer failed.", d.m_failure)
        Assert.Empty(d.m_answers)
        Return d.Messages
    End Function

    Private Sub Tick(sender As Object, e As EventArgs)
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If Not f.Modal OrElse Not f.Visible OrElse Not m_seen.Add(f) Then Continue For
            Dim given As Object = If(m_answers.Count > 0, m_answers.Dequeue(), Nothing)
            If f.GetType().Name = "MessageBoxForm" Then
                Messages.Add(CStr(f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)))
                f.DialogResult = CType(given, DialogResult)
            ElseIf TypeOf given Is [Delegate] Then
                f.BeginInvoke(New Action(Sub() Work(f, DirectCast(given, [Delegate]))))
            Else
                f.Controls.OfType(Of TextBox)().First().Text = CStr(given)
                CType(f.AcceptButton, Button).PerformClick()
            End If
        Next
    End Sub

    Private Sub Work(f As Form, given As [Delegate])
        Try
            given.DynamicInvoke(f)
        Catch ex As Exception
            m_failure = ex
        End Try
        f.Close()
    End Sub
End Class

''' <summary>The main window as the program opens it, shown for one test and closed after it.</summary>
Public MustInherit Class MainFormTest
    Implements IDisposable
    Protected ReadOnly frm As New frmMain()

    Protected Sub New()
        frm.Show()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If Not frm.IsDisposed Then frm.Close()
    End Sub
End Class
