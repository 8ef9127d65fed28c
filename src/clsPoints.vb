' Holds teaching points and an ordered, 1-based list of them. clsPoint is a property bag whose
' attributes shape how a property grid shows it. Name is hidden, and the leading tab characters in
' the category names sort ahead of letters, so the groups appear as Coordinate, Area, Motion
' option, Others. clsPoints wraps a VB Collection that holds no keys, so names are matched by
' scanning with findIndex. Add uses that scan to refuse a second point with an existing name, and
' Remove uses it to turn a name into a position.
Imports System.ComponentModel

Public Class clsPoint
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Hidden from the grid, but it is the identity that clsPoints uses for duplicate checks and
    ''' name lookups.
    ''' </summary>
    <Browsable(False)>
    Public Property Name As String = ""

    <Category(vbTab & vbTab & vbTab & "Coordinate")>
    <Description("Input the X value of teaching point")>
    Public Property X As Double = 0.0

    <Category(vbTab & vbTab & vbTab & "Coordinate")>
    <Description("Input the Y value of teaching point")>
    Public Property Y As Double = 0.0

    <Category(vbTab & vbTab & vbTab & "Coordinate")>
    <Description("Input the Z value of teaching point")>
    Public Property Z As Double = 0.0

    <Category(vbTab & vbTab & vbTab & "Coordinate")>
    <Description("Input the RX value of teaching point")>
    Public Property RX As Double = 0.0

    <Category(vbTab & vbTab & vbTab & "Coordinate")>
    <Description("Input the RY value of teaching point")>
    Public Property RY As Double = 0.0

    <Category(vbTab & vbTab & vbTab & "Coordinate")>
    <Description("Input the RZ value of teaching point")>
    Public Property RZ As Double = 0.0

    <Category(vbTab & vbTab & vbTab & "Coordinate")>
    <Description("Input the FIG value of teaching point")>
    Public Property FIG As Integer = -1

    <Category(vbTab & vbTab & vbTab & "Coordinate")>
    <Description("Input the J7 value of teaching point")>
    Public Property J7 As Double = 0.0

    <Category(vbTab & vbTab & vbTab & "Coordinate")>
    <Description("Input the J8 value of teaching point")>
    Public Property J8 As Double = 0.0

    <Category(vbTab & vbTab & "Area")>
    <Description("Input the area size of X")>
    Public Property AreaX As Double = 4.0

    <Category(vbTab & vbTab & "Area")>
    <Description("Input the area size of Y")>
    Public Property AreaY As Double = 4.0

    <Category(vbTab & vbTab & "Area")>
    <Description("Input the area size of Z")>
    Public Property AreaZ As Double = 4.0

    <Category(vbTab & vbTab & "Area")>
    <Description("Input the area angle (degree) ")>
    Public Property AreaDeg As Double = 1.0

    <Category(vbTab & vbTab & "Area")>
    <Description("Input the area size of J7")>
    Public Property AreaJ7 As Double = 1.0

    <Category(vbTab & vbTab & "Area")>
    <Description("Input the area size of J8")>
    Public Property AreaJ8 As Double = 1.0

    <Category(vbTab & "Motion option")>
    <Description("Select @P:0 or @E:1")>
    Public Property Mode As Integer = 0

    <Category(vbTab & "Motion option")>
    <Description("Input internal speed")>
    Public Property SpeedRate As Double = 100

    <Category(vbTab & "Motion option")>
    <Description("Input Tool number")>
    Public Property ToolNo As Integer = 0

    <Category(vbTab & "Motion option")>
    <Description("Input IO number for signal output")>
    Public Property IO As Integer = 24

    <Category(vbTab & "Motion option")>
    <Description("Select enable or disable for area")>
    Public Property EnabledArea As Boolean = True

    <Category(vbTab & "Motion option")>
    <Description("Input delay time [msec]" & vbCrLf & "In the case of the motion option is @E:1")>
    Public Property Delay As Integer = 0

    <Category(vbTab & "Motion option")>
    <Description("Select enable or disable for Alignment correction")>
    Public Property EnabledAlignment As Boolean = False

    <Category("Others")>
    <Description("Input ID number that user can use it")>
    Public Property ID As Integer = 0

End Class

''' <summary>
''' Positions are 1-based, as in Collection, and stay contiguous: inserting or removing shifts the
''' later points by one.
''' </summary>
Public Class clsPoints
    Implements IDisposable

    ''' <summary>
    ''' Items are stored without keys, and Clear and Dispose replace this reference instead of
    ''' emptying it.
    ''' </summary>
    Dim m_colPoints As New Collection

    ''' <summary>
    ''' Returns the point that ended up in the list, or Nothing when a supplied point's name is
    ''' taken or the insert fails. nextIndex chooses the slot: 0 or 1 puts the point first, n &gt;=
    ''' 2 puts it at position n, and a negative value (the default) appends it. With points A, B, C,
    ''' nextIndex 2 gives A, new, B, C.
    ''' </summary>
    Public Function Add(Optional ByVal objAddPoint As clsPoint = Nothing, Optional ByVal nextIndex As Long = -1) As clsPoint
        On Error GoTo ErrorExit

        Dim p As clsPoint
        If objAddPoint Is Nothing Then
            p = New clsPoint
        Else
            ' Only a supplied point is checked here; a freshly created one is added without a name
            ' check.
            If findIndex(objAddPoint.Name) <> 0 Then
                Return Nothing
            Else
                p = objAddPoint
            End If
        End If

        ' Before needs an existing item, so the first point is always appended whatever nextIndex
        ' says.
        If m_colPoints.Count > 0 Then
            Select Case nextIndex
                Case 0
                    m_colPoints.Add(p, Before:=1)
                Case Is >= 1
                    ' A position above Count raises an error that jumps to ErrorExit, so nothing
                    ' is added and Nothing is returned.
                    m_colPoints.Add(p, Before:=nextIndex)
                Case Else
                    m_colPoints.Add(p)
            End Select
        Else
            m_colPoints.Add(p)
        End If

        Return p

ErrorExit:

        Return Nothing
    End Function
    ''' <summary>
    ''' Integer or Long removes by position and String by exact name; other types, and a name
    ''' no point has, do nothing.
    ''' </summary>
    Public Sub Remove(ByVal varIndex As Object)
        Select Case VarType(varIndex)
            Case VariantType.Integer, VariantType.Long
                m_colPoints.Remove(CInt(varIndex))
            Case VariantType.String
                Dim nIndex As Integer = findIndex(CStr(varIndex))
                If nIndex <> 0 Then m_colPoints.Remove(nIndex)
        End Select
    End Sub
    ''' <summary>
    ''' Swaps in a new empty collection, and the old point objects stay alive only through other
    ''' references.
    ''' </summary>
    Public Sub Clear()
        m_colPoints = New Collection
    End Sub

    ''' <summary>
    ''' varIndex goes straight to Collection.Item, so a number is a 1-based position. Any lookup
    ''' failure, such as a position outside 1..Count, is swallowed and Nothing is returned.
    ''' </summary>
    Public Function Item(ByVal varIndex As Object) As clsPoint
        Item = Nothing
        On Error Resume Next
        Item = CType(m_colPoints.Item(varIndex), clsPoint)
        On Error GoTo 0
    End Function

    Public ReadOnly Property Count() As Long
        Get
            Return m_colPoints.Count
        End Get
    End Property

    ''' <summary>
    ''' Returns the names as a zero-based String array in list order, with position n at element n -
    ''' 1, or the boxed value VariantType.Empty when there are no points. The property is untyped,
    ''' so callers must check which of the two they got, and Item(nCnt).Name is resolved late-bound.
    ''' </summary>
    Friend ReadOnly Property PointNames()
        Get
            If Me.m_colPoints.Count > 0 Then
                Dim nCnt As Long
                Dim strResults(Me.m_colPoints.Count - 1) As String
                For nCnt = 1 To Me.m_colPoints.Count
                    If Not m_colPoints Is Nothing Then
                        strResults(nCnt - 1) = m_colPoints.Item(nCnt).Name
                    End If
                Next
                Return strResults
            End If
            Return VariantType.Empty
        End Get
    End Property

    ''' <summary>
    ''' Returns the first point whose name matches exactly under StrComp's default case-sensitive
    ''' comparison, or Nothing.
    ''' </summary>
    Private Function FindItem(ByVal strName As String) As clsPoint
        For Each p As clsPoint In m_colPoints
            If p Is Nothing Then Continue For
            If StrComp(strName, p.Name) = 0 Then Return p
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Gives the 1-based position of the first exact, case-sensitive match, or 0 when none matches
    ''' or the list is empty; names A, B, C searched for B give 2. Add and Remove read 0 as not
    ''' found, which cannot clash with a real position.
    ''' </summary>
    Private Function findIndex(ByVal strName As String) As Integer
        Dim nResult As Integer = 0
        Dim nIndex As Integer = 1
        For Each p As clsPoint In m_colPoints
            If p Is Nothing Then Continue For
            If StrComp(strName, p.Name) = 0 Then
                nResult = nIndex
                Exit For
            End If
            nIndex += 1
        Next
        Return nResult
    End Function

#Region "IDisposable Support"
    Private disposedValue As Boolean ' 検出する冗長な呼び出し

    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then

            End If

            m_colPoints = Nothing
        End If
        Me.disposedValue = True
    End Sub

#Region " IDisposable Support "
    ' このコードは、破棄可能パターンを正しく実装できるように Visual Basic によって追加されました。
    Public Sub Dispose() Implements IDisposable.Dispose
        ' このコードを変更しないでください。クリーンアップ コードは上の Dispose(ByVal disposing As Boolean) に記述します。
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

#End Region
End Class
