''' <summary>
''' Object for sorting drawing element to views
''' </summary>
''' <remarks></remarks>
Public Class ViewDrawingElementsCollection

    Private mTopCollection As New ArrayList
    Private mRightCollection As New ArrayList
    Private mBottomCollection As New ArrayList
    Private mLeftCollection As New ArrayList
    Private mCenterCollection As New ArrayList

    Private mView As Inventor.DrawingView

    Public Sub New()

    End Sub

    Public Sub New(ByVal View As Inventor.DrawingView)
        mView = View
    End Sub

    ''' <summary>
    ''' Drawing view related to drawing elements
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property View() As Inventor.DrawingView
        Get
            Return mView
        End Get
    End Property

    ''' <summary>
    ''' Drawing element for drawing right outside the view
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property RightCollection() As ArrayList
        Get
            Return mRightCollection
        End Get
    End Property

    ''' <summary>
    ''' Drawing element for drawing bottom outside the view
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property BottomCollection() As ArrayList
        Get
            Return mBottomCollection
        End Get
    End Property

    ''' <summary>
    ''' Drawing element for drawing left outside the view
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property LeftCollection() As ArrayList
        Get
            Return mLeftCollection
        End Get
    End Property

    ''' <summary>
    ''' Drawing element for drawing top outside the view
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property TopCollection() As ArrayList
        Get
            Return mTopCollection
        End Get
    End Property

    ''' <summary>
    ''' Drawing element for drawing inside the view
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property CenterCollection() As ArrayList
        Get
            Return mCenterCollection
        End Get
    End Property

    ''' <summary>
    ''' Adds a drawing element to the collection
    ''' </summary>
    ''' <param name="DrawingElement"></param>
    ''' <remarks>
    ''' Depending on the position of the drawing element in respect to the view, it is attached to the different arrays.
    ''' </remarks>
    Public Sub Add(ByVal DrawingElement As DrawingElement)
        If mView Is Nothing Then
            'without a view all elements go to the top collection
            mTopCollection.Add(DrawingElement)
        Else
            ' Checks run in order and the first match wins, so corner areas go to the earlier
            ' side. Y grows upward (the bottom edge is Top - Height). Example: Left 10, Top 20,
            ' Width 8, Height 6 puts (12,25) in top, (20,16) in right, (15,10) in bottom, (5,16)
            ' in left, (12,16) in center and the corner (20,25) in top.
            If DrawingElement.Position.X > mView.Left And DrawingElement.Position.Y > mView.Top Then
                mTopCollection.Add(DrawingElement)
            ElseIf DrawingElement.Position.X > (mView.Left + mView.Width) And DrawingElement.Position.Y < mView.Top Then
                mRightCollection.Add(DrawingElement)
            ElseIf DrawingElement.Position.X < (mView.Left + mView.Width) And DrawingElement.Position.Y < (mView.Top - mView.Height) Then
                mBottomCollection.Add(DrawingElement)
            ElseIf DrawingElement.Position.X < mView.Left And DrawingElement.Position.Y > (mView.Top - mView.Height) Then
                mLeftCollection.Add(DrawingElement)
            Else
                mCenterCollection.Add(DrawingElement)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Creates a list with sorted elements
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetList() As ArrayList

        ' Each side list is sorted in place, so calling this changes the member collections too.
        ' Empty sides add nothing.
        Dim mList As New ArrayList

        'sort in a clock-wise direction
        mTopCollection.Sort(New ViewDrawingElementSorter(EnumSortDirection.Top))
        mList.AddRange(mTopCollection)
        mRightCollection.Sort(New ViewDrawingElementSorter(EnumSortDirection.Right))
        mList.AddRange(mRightCollection)
        mBottomCollection.Sort(New ViewDrawingElementSorter(EnumSortDirection.Bottom))
        mList.AddRange(mBottomCollection)
        mLeftCollection.Sort(New ViewDrawingElementSorter(EnumSortDirection.Left))
        mList.AddRange(mLeftCollection)
        ' Elements inside the view reuse the top order: left to right.
        mCenterCollection.Sort(New ViewDrawingElementSorter(EnumSortDirection.Top))
        mList.AddRange(mCenterCollection)

        Return mList

    End Function

End Class

''' <summary>
''' Sorts drawing elements clock-wise
''' </summary>
''' <remarks></remarks>
Public Class ViewDrawingElementSorter
    Implements IComparer

    Private mDirection As EnumSortDirection

    Public Sub New(ByVal Direction As EnumSortDirection)
        mDirection = Direction
    End Sub

    ''' <summary>
    ''' Overriden function for sorting the elements
    ''' </summary>
    ''' <param name="x"></param>
    ''' <param name="y"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare

        Dim mResult As Integer
        ' Both items must be DrawingElement, otherwise the cast throws.
        Dim mElement1 As DrawingElement = CType(x, DrawingElement)
        Dim mElement2 As DrawingElement = CType(y, DrawingElement)

        Dim mX1 As Double = mElement1.Position.X
        Dim mY1 As Double = mElement1.Position.Y
        Dim mX2 As Double = mElement2.Position.X
        Dim mY2 As Double = mElement2.Position.Y

        ' Each side runs along the clockwise path. Top goes left to right, right goes top to
        ' bottom, bottom goes right to left, and left goes bottom to top. The second comparison
        ' only breaks ties. Any other direction leaves the result at 0.
        Select Case mDirection
            Case EnumSortDirection.Top
                mResult = mX1.CompareTo(mX2)
                If mResult = 0 Then mResult = mY1.CompareTo(mY2)
            Case EnumSortDirection.Right
                mResult = mY2.CompareTo(mY1)
                If mResult = 0 Then mResult = mX1.CompareTo(mX2)
            Case EnumSortDirection.Bottom
                mResult = mX2.CompareTo(mX1)
                If mResult = 0 Then mResult = mY2.CompareTo(mY1)
            Case EnumSortDirection.Left
                mResult = mY1.CompareTo(mY2)
                If mResult = 0 Then mResult = mX2.CompareTo(mX1)
        End Select

        Return mResult

    End Function

End Class

''' <summary>
''' Sorting objects for drawing elements
''' </summary>
''' <remarks></remarks>
Public Class ViewSorter
    Implements IComparer

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Sort drawing element collections by the section of their view on the sheet.
    ''' </summary>
    ''' <param name="x"></param>
    ''' <param name="y"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare

        Dim mResult As Integer
        Dim mElement1 As ViewDrawingElementsCollection = CType(x, ViewDrawingElementsCollection)
        Dim mElement2 As ViewDrawingElementsCollection = CType(y, ViewDrawingElementsCollection)

        Dim mView1 As Inventor.DrawingView = mElement1.View
        Dim mView2 As Inventor.DrawingView = mElement2.View

        ' Collections without a view sort after all collections with a view.
        If mView1 Is Nothing And mView2 Is Nothing Then
            mResult = 0
        ElseIf mView1 Is Nothing And mView2 IsNot Nothing Then
            mResult = 1
        ElseIf mView1 IsNot Nothing And mView2 Is Nothing Then
            mResult = -1
        Else
            Dim mSheet As Inventor.Sheet = mView1.Parent
            ' Views are ordered by the grid cell holding their top-left corner, not by their size
            ' or overlap.
            mResult = GetSection(mView1).CompareTo(GetSection(mView2))

        End If

        Return mResult

    End Function

    ''' <summary>
    ''' Get section in page of the view start fillin
    ''' </summary>
    ''' <param name="View"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetSection(ByVal View As Inventor.DrawingView) As Integer

        ' The sheet is split into a 4 x 4 grid and cells are numbered 1 to 16 in reading order
        ' from the top-left.
        Dim SectionCount As Integer = 4
        Dim mSheet As Inventor.Sheet = View.Parent
        Dim mWidth As Double = mSheet.Width / SectionCount
        Dim mHeight As Double = mSheet.Height / SectionCount

        For i As Integer = 1 To SectionCount
            For j As Integer = 1 To SectionCount
                Dim mX1 As Double = j * mWidth - mWidth
                Dim mX2 As Double = j * mWidth
                ' Rows count down from the top edge, because Sheet.Height - View.Top is the
                ' distance of the view top from the sheet top.
                Dim mY1 As Double = i * mHeight - mHeight
                Dim mY2 As Double = i * mHeight
                ' Cell edges are inclusive on both sides, so a corner lying on a border takes the
                ' lower number found first. Example: sheet 40 x 28 gives cells 10 x 7. Left 15,
                ' Top 20 gives distance 8 from the top, so row 2, column 2, section 6.
                If View.Left >= mX1 And View.Left <= mX2 And mSheet.Height - View.Top >= mY1 And mSheet.Height - View.Top <= mY2 Then
                    Return (i - 1) * SectionCount + j
                End If
            Next
        Next

        ' A corner outside the sheet gives 0, which sorts before section 1.
        Return 0

    End Function

End Class
