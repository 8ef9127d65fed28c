' STAND-IN, not the controller maker's library: a small in-memory replacement for the ORiN2 CAO
' interop and an RC8 controller, with only the members NPManager calls. No network traffic: a
' controller is "reached" only at an address of this machine (localhost or 127.x.x.x).
Imports System.Globalization
Imports System.Net

Namespace ORiN2.interop.CAO

    ''' <summary>Objects held by index, as the CAO collections hold them; Remove takes the Index an object got.</summary>
    Public Class CaoCollection(Of T)
        Private ReadOnly m_items As New Dictionary(Of Integer, T)
        Private m_next As Integer

        Friend Function Add(item As T) As Integer
            m_items.Add(m_next, item)
            m_next += 1
            Return m_next - 1
        End Function

        Public Function Item(index As Object) As T
            Dim found As T = Nothing
            If Not m_items.TryGetValue(Convert.ToInt32(index), found) Then Throw New ArgumentOutOfRangeException(NameOf(index), "No object at index " & index.ToString())
            Return found
        End Function

        Public Sub Remove(index As Object)
            If Not m_items.Remove(Convert.ToInt32(index)) Then Throw New ArgumentOutOfRangeException(NameOf(index), "No object at index " & index.ToString())
        End Sub
    End Class

    Public Class CaoEngine
        Public ReadOnly Property Workspaces As New CaoCollection(Of CaoWorkspace)

        Public Sub New()
            Workspaces.Add(New CaoWorkspace())
        End Sub
    End Class

    Public Class CaoEngineClass
        Inherits CaoEngine
    End Class

    Public Class CaoWorkspace
        Public ReadOnly Property Controllers As New CaoCollection(Of CaoController)

        ''' <summary>Connects only to "Server=address" where the address is this machine; any other raises, as an unreachable controller would.</summary>
        Public Function AddController(name As String, provider As String, machine As String, [option] As String) As CaoController
            Dim address As String = Nothing
            For Each part As String In [option].Split(","c)
                Dim pair As String() = part.Split("="c)
                If pair.Length = 2 AndAlso pair(0).Trim().Equals("Server", StringComparison.OrdinalIgnoreCase) Then address = pair(1).Trim()
            Next
            Dim ip As IPAddress = Nothing
            Dim local As Boolean = address IsNot Nothing AndAlso (address.Equals("localhost", StringComparison.OrdinalIgnoreCase) OrElse
                (IPAddress.TryParse(address, ip) AndAlso ip.GetAddressBytes().Length = 4 AndAlso ip.GetAddressBytes()(0) = 127))
            If Not local Then Throw New InvalidOperationException("Cannot connect to the controller at '" & address & "'.")
            Dim ctrl As New CaoController()
            ctrl.Index = Controllers.Add(ctrl)
            Return ctrl
        End Function
    End Class

    Public Class CaoVariable
        Private ReadOnly m_get As Func(Of Integer, Object)
        Private ReadOnly m_set As Action(Of Integer, Object)

        Public Property Index As Integer
        Public Property ID As Integer

        Friend Sub New(getter As Func(Of Integer, Object), Optional setter As Action(Of Integer, Object) = Nothing)
            m_get = getter
            m_set = setter
        End Sub

        Public Property Value As Object
            Get
                Return m_get(ID)
            End Get
            Set(value As Object)
                If m_set Is Nothing Then Throw New InvalidOperationException("The variable is read-only.")
                m_set(ID, value)
            End Set
        End Property
    End Class

    ''' <summary>Numbers out of "P(1, 2, 3)"-like text or "1,2,3" settings, in the invariant culture.</summary>
    Friend Module CaoText
        Friend Function ParseNumbers(text As String) As Double()
            Dim inner As String = text.Trim()
            If inner.EndsWith(")") Then inner = inner.Substring(inner.IndexOf("("c) + 1).TrimEnd(")"c)
            If inner.Trim() = "" Then Return New Double() {}
            Return Array.ConvertAll(inner.Split(","c), Function(s) Double.Parse(s, NumberStyles.Float, CultureInfo.InvariantCulture))
        End Function
    End Module

End Namespace
