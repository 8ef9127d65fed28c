' STAND-IN, not the controller maker's library: an RC8 controller's global variables I, F, P and
' S, kept in memory for the life of the program across connections (see CaoEngine.vb).
Namespace ORiN2.interop.CAO

    Public Class CaoController
        Public Const VAR_COUNT As Integer = 20000
        Private Shared ReadOnly s_I(VAR_COUNT - 1) As Integer
        Private Shared ReadOnly s_F(VAR_COUNT - 1) As Single
        Private Shared ReadOnly s_P(VAR_COUNT - 1)() As Double
        Private Shared ReadOnly s_S(VAR_COUNT - 1) As String

        Public Property Index As Integer
        Public ReadOnly Property Robots As New CaoCollection(Of CaoRobot)
        Public ReadOnly Property Variables As New CaoCollection(Of CaoVariable)

        Public Function AddRobot(name As String, Optional [option] As String = "") As CaoRobot
            Dim rob As New CaoRobot()
            rob.Index = Robots.Add(rob)
            Return rob
        End Function

        ''' <summary>"I*", "F*", "P*" and "S*" take the variable number as ID; "@VAR_x_LEN" answers how many there are.</summary>
        Public Function AddVariable(name As String, Optional [option] As String = "") As CaoVariable
            Dim var As CaoVariable
            Select Case name
                Case "I*"
                    var = New CaoVariable(Function(id) s_I(Slot(id)), Sub(id, value) s_I(Slot(id)) = Convert.ToInt32(value))
                Case "F*"
                    var = New CaoVariable(Function(id) s_F(Slot(id)), Sub(id, value) s_F(Slot(id)) = Convert.ToSingle(value))
                Case "P*"
                    var = New CaoVariable(Function(id) If(s_P(Slot(id)), New Double(6) {}).Clone(), Sub(id, value) s_P(Slot(id)) = ToPosition(value))
                Case "S*"
                    var = New CaoVariable(Function(id) If(s_S(Slot(id)), ""), Sub(id, value) s_S(Slot(id)) = Convert.ToString(value))
                Case "@VAR_I_LEN", "@VAR_F_LEN", "@VAR_P_LEN", "@VAR_S_LEN"
                    var = New CaoVariable(Function(id) VAR_COUNT)
                Case Else
                    Throw New ArgumentException("Unknown variable '" & name & "'.", NameOf(name))
            End Select
            var.Index = Variables.Add(var)
            Return var
        End Function

        Private Shared Function Slot(id As Integer) As Integer
            If id < 0 OrElse id >= VAR_COUNT Then Throw New ArgumentOutOfRangeException(NameOf(id), "Variable number " & id & " is out of range.")
            Return id
        End Function

        ''' <summary>A position is 7 numbers: X, Y, Z, RX, RY, RZ, FIG.</summary>
        Friend Shared Function ToPosition(value As Object) As Double()
            Dim values As Array = DirectCast(value, Array)
            If values.Length <> 7 Then Throw New ArgumentException("A position has 7 values.")
            Dim pos(6) As Double
            For i As Integer = 0 To 6
                pos(i) = Convert.ToDouble(values.GetValue(i))
            Next
            Return pos
        End Function
    End Class

End Namespace
