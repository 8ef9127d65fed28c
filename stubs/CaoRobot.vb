' STAND-IN, not the controller maker's library: the robot of the RC8 stand-in (see CaoEngine.vb).
' The arm's position and angles come from the environment variables RC8_CURRENT_POSITION
' (X, Y, Z, RX, RY, RZ, FIG) and RC8_CURRENT_ANGLE (J1 ... J8), zeros where unset. P2J is this
' stand-in's own simple model, not the arm's kinematics.
Namespace ORiN2.interop.CAO

    Public Class CaoRobot
        Public Property Index As Integer
        Public ReadOnly Property Variables As New CaoCollection(Of CaoVariable)

        Public Function AddVariable(name As String, Optional [option] As String = "") As CaoVariable
            Dim var As CaoVariable
            Select Case name
                Case "@CURRENT_POSITION"
                    var = New CaoVariable(Function(id) FromEnvironment("RC8_CURRENT_POSITION", 7))
                Case "@CURRENT_ANGLE"
                    var = New CaoVariable(Function(id) FromEnvironment("RC8_CURRENT_ANGLE", 8))
                Case Else
                    Throw New ArgumentException("Unknown robot variable '" & name & "'.", NameOf(name))
            End Select
            var.Index = Variables.Add(var)
            Return var
        End Function

        Private Shared Function FromEnvironment(name As String, count As Integer) As Double()
            Dim values(count - 1) As Double
            Dim given As Double() = ParseNumbers(If(Environment.GetEnvironmentVariable(name), ""))
            Array.Copy(given, values, Math.Min(given.Length, count))
            Return values
        End Function

        ''' <summary>
        ''' "P2T": P(x, y, z, rx, ry, rz, fig) to x, y, z, the O and A vectors of the rotation, fig.
        ''' "T2P": the inverse, with N = O x A. "GenerateNonStopPath": one pass position a point.
        ''' </summary>
        Public Function Execute(command As String, Optional param As Object = Nothing) As Object
            Select Case command
                Case "P2T"
                    Dim p As Double() = CaoController.ToPosition(ParseNumbers(CStr(param)))
                    Dim r As Double(,) = Rotation(p(3), p(4), p(5))
                    Return New Double() {p(0), p(1), p(2), r(0, 1), r(1, 1), r(2, 1), r(0, 2), r(1, 2), r(2, 2), p(6)}
                Case "T2P"
                    Dim t As Double() = ParseNumbers(CStr(param))
                    If t.Length <> 10 Then Throw New ArgumentException("A T value has 10 values.")
                    Dim n As Double() = {t(4) * t(8) - t(5) * t(7), t(5) * t(6) - t(3) * t(8), t(3) * t(7) - t(4) * t(6)}
                    Return New Double() {t(0), t(1), t(2), Degrees(Math.Atan2(t(5), t(8))),
                        Degrees(Math.Atan2(-n(2), Math.Sqrt(n(0) * n(0) + n(1) * n(1)))), Degrees(Math.Atan2(n(1), n(0))), t(9)}
                Case "GenerateNonStopPath"
                    Dim args As Object() = DirectCast(param, Object())
                    Return NonStopPath(DirectCast(args(0), Array), DirectCast(args(1), Array), Convert.ToInt32(args(2)), Convert.ToDouble(args(4)))
                Case Else
                    Throw New ArgumentException("Unknown command '" & command & "'.", NameOf(command))
            End Select
        End Function

        ''' <summary>J1 = atan2(y, x) in degrees; J4, J5, J6 = rx, ry, rz; the other joints 0.</summary>
        Public Function P2J(pose As Object) As Object
            Dim p As Double() = CaoController.ToPosition(ParseNumbers(CStr(pose)))
            Return New Double() {Degrees(Math.Atan2(p(1), p(0))), 0, 0, p(3), p(4), p(5), 0, 0}
        End Function

        ''' <summary>
        ''' First and last point as taught; each other one moves toward the midpoint of its taught
        ''' neighbours by coef, by no more than its AreaX, AreaY, AreaZ on each axis.
        ''' </summary>
        Private Shared Function NonStopPath(teach As Array, area As Array, count As Integer, coef As Double) As Object()
            If teach.Length < count OrElse area.Length < count Then Throw New ArgumentException("Fewer positions than the count.")
            Dim pass(count - 1) As Object
            For i As Integer = 0 To count - 1
                Dim p As Double() = CaoController.ToPosition(teach.GetValue(i))
                If i > 0 AndAlso i < count - 1 Then
                    Dim prev As Double() = CaoController.ToPosition(teach.GetValue(i - 1))
                    Dim nxt As Double() = CaoController.ToPosition(teach.GetValue(i + 1))
                    Dim limits As Double() = CaoController.ToPosition(area.GetValue(i))
                    For axis As Integer = 0 To 2
                        Dim shift As Double = coef * ((prev(axis) + nxt(axis)) / 2 - p(axis))
                        p(axis) += Math.Max(-limits(axis), Math.Min(limits(axis), shift))
                    Next
                End If
                pass(i) = p
            Next
            Return pass
        End Function

        ''' <summary>R = Rz * Ry * Rx, angles in degrees; its columns are the N, O and A vectors.</summary>
        Private Shared Function Rotation(rx As Double, ry As Double, rz As Double) As Double(,)
            Dim cx As Double = Math.Cos(rx * Math.PI / 180), sx As Double = Math.Sin(rx * Math.PI / 180)
            Dim cy As Double = Math.Cos(ry * Math.PI / 180), sy As Double = Math.Sin(ry * Math.PI / 180)
            Dim cz As Double = Math.Cos(rz * Math.PI / 180), sz As Double = Math.Sin(rz * Math.PI / 180)
            Return New Double(,) {{cz * cy, cz * sy * sx - sz * cx, cz * sy * cx + sz * sx},
                                  {sz * cy, sz * sy * sx + cz * cx, sz * sy * cx - cz * sx},
                                  {-sy, cy * sx, cy * cx}}
        End Function

        Private Shared Function Degrees(radians As Double) As Double
            Return radians * 180 / Math.PI
        End Function
    End Class

End Namespace
