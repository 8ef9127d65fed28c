''' <summary>
''' Pairs a product name with its own list of teaching points, and keeps products in an ordered,
''' 1-based list. clsProduct creates its clsPoints in the constructor and exposes it read-only, so
''' callers edit the points in place but cannot replace the list. clsProducts keeps the same rules
''' as clsPoints: Add refuses a product whose name is already present, inserts by position and
''' returns Nothing on failure. Names are found by scanning, since the underlying Collection has no
''' keys. Disposing either class only drops its stored reference.
''' </summary>
Public Class clsProduct
    Implements IDisposable

    Dim m_objPoints As clsPoints

    Public Property Name As String

    Public ReadOnly Property Points As clsPoints
        Get
            Return m_objPoints
        End Get
    End Property

    Public Sub New()
        m_objPoints = New clsPoints()
    End Sub

#Region "IDisposable Support"
    Dim disposedValue As Boolean = False        ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then

            End If
            ' Only the reference is dropped and the clsPoints object is not disposed here; Points
            ' returns Nothing afterwards.
            m_objPoints = Nothing
        End If
        Me.disposedValue = True
    End Sub

#Region " IDisposable Support "
    ' Do not change or add Overridable/MustOverride to the code below.
    ' Add cleanup code to Dispose(ByVal disposing As Boolean) above.
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region
#End Region


End Class

Public Class clsProducts
    Implements IDisposable

    Dim m_colProducts As New Collection

    ''' <summary>
    ''' Slots follow clsPoints.Add: 0 or 1 goes first, n &gt;= 2 lands at position n, negative
    ''' values append, and an empty list always appends. A position above Count ends at ErrorExit
    ''' with nothing added.
    ''' </summary>
    Public Function Add(Optional ByVal objAddProduct As clsProduct = Nothing, Optional ByVal nextIndex As Long = -1) As clsProduct
        On Error GoTo ErrorExit

        Dim p As clsProduct
        If objAddProduct Is Nothing Then
            p = New clsProduct
        Else
            ' Only a supplied product is name-checked; one created above is added as is.
            If findIndex(objAddProduct.Name) <> 0 Then
                Return Nothing
            Else
                p = objAddProduct
            End If
        End If

        If m_colProducts.Count > 0 Then
            Select Case nextIndex
                Case 0
                    m_colProducts.Add(p, Before:=1)
                Case Is >= 1
                    m_colProducts.Add(p, Before:=nextIndex)
                Case Else
                    m_colProducts.Add(p)
            End Select
        Else
            m_colProducts.Add(p)
        End If

        Return p

ErrorExit:

        Return Nothing
    End Function
    ''' <summary>
    ''' Whole numbers remove by 1-based position and strings by exact name; any other type, and
    ''' a name no product has, is ignored.
    ''' </summary>
    Public Sub Remove(ByVal varIndex As Object)
        Select Case VarType(varIndex)
            Case VariantType.Integer, VariantType.Long
                m_colProducts.Remove(CInt(varIndex))
            Case VariantType.String
                Dim nIndex As Integer = findIndex(CStr(varIndex))
                If nIndex <> 0 Then m_colProducts.Remove(nIndex)
        End Select
    End Sub
    Public Sub Clear()
        m_colProducts = New Collection
    End Sub

    Public Function Item(ByVal varIndex As Object) As clsProduct
        Item = Nothing
        ' Any lookup error, such as a position outside 1..Count, leaves the result Nothing.
        On Error Resume Next
        Item = CType(m_colProducts.Item(varIndex), clsProduct)
        On Error GoTo 0
    End Function

    Public ReadOnly Property Count() As Long
        Get
            Return m_colProducts.Count
        End Get
    End Property

    ''' <summary>
    ''' Zero-based array of names in list order, or vbEmpty when there are no products; the property
    ''' is untyped, so callers must test what it returns.
    ''' </summary>
    Friend ReadOnly Property ProductNames()
        Get
            If Me.m_colProducts.Count > 0 Then
                Dim nCnt As Long
                Dim strResults(Me.m_colProducts.Count - 1) As String
                For nCnt = 1 To Me.m_colProducts.Count
                    If Not m_colProducts Is Nothing Then
                        strResults(nCnt - 1) = m_colProducts.Item(nCnt).Name
                    End If
                Next
                Return strResults
            End If
            Return vbEmpty
        End Get
    End Property

    ''' <summary>
    ''' Returns on the first exact, case-sensitive match; products A, B searched for B give 2, and 0
    ''' means not found.
    ''' </summary>
    Private Function findIndex(ByVal strName As String) As Integer
        Dim pdx As Integer = 1
        For Each p As clsProduct In m_colProducts
            If p Is Nothing Then Continue For
            If StrComp(strName, p.Name) = 0 Then Return pdx
            pdx += 1
        Next
        Return 0
    End Function

    Public Sub New()
    End Sub

#Region "IDisposable Support"
    Dim disposedValue As Boolean = False        ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
            End If
            m_colProducts = Nothing
        End If
        Me.disposedValue = True
    End Sub

#Region " IDisposable Support "
    ' Do not change or add Overridable/MustOverride to the code below.
    ' Add cleanup code to Dispose(ByVal disposing As Boolean) above.
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region
#End Region
End Class
