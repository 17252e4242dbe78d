' Lets the user mark calendar categories to include and to exclude, and keeps those marks in
' SelCats.txt under Main.Path\My Documents. On load it reads every Pocket Outlook appointment and
' builds two parallel arrays with one row per distinct category plus "No Categories". It sorts
' each array, marks the rows named in the saved file, and binds each array to its grid. The arrays
' are shared by every handler, and binding happens after sorting so each grid shows the sorted
' order. Enter toggles a row's "X", Left/Right switch grids, Done writes the marked rows and
' closes, and Cancel closes without writing.
Option Strict Off
Option Explicit On
Imports Microsoft.WindowsMobile.PocketOutlook
Imports System.Drawing
Imports System.Windows.Forms
Imports System.ComponentModel

Partial Public Class Categories
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' One grid row. Selected holds "X" when marked and " " otherwise, and Desc holds the category
    ''' name. Through binding, Selected appears as grid column 0, which the key handlers toggle.
    ''' </summary>
    Public Class IncludeClass
        Private mySelected As String
        Private myDesc As String
        Public Property Selected() As String
            Get
                Return mySelected
            End Get
            Set(ByVal Value As String)
                mySelected = Value
            End Set
        End Property
        Public Property Desc() As String
            Get
                Return myDesc
            End Get
            Set(ByVal Value As String)
                myDesc = Value
            End Set
        End Property
    End Class
    ''' <summary>
    ''' Same shape as IncludeClass but bound to the exclude grid, so each list keeps its own marks.
    ''' </summary>
    Public Class ExcludeClass
        Private mySelected As String
        Private myDesc As String
        Public Property Selected() As String
            Get
                Return mySelected
            End Get
            Set(ByVal Value As String)
                mySelected = Value
            End Set
        End Property
        Public Property Desc() As String
            Get
                Return myDesc
            End Get
            Set(ByVal Value As String)
                myDesc = Value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Both arrays are rebuilt in lockstep by LoadCategories, so before sorting the same index
    ''' holds the same category in each. The two arrays are then sorted separately.
    ''' </summary>
    Dim Exclude() As ExcludeClass
    Dim Include() As IncludeClass

    ''' <summary>
    ''' The order matters. Categories must exist before sorting, and marks are matched by Desc, so
    ''' merging after the sort still finds them. Binding comes last so the grids show the final,
    ''' marked rows.
    ''' </summary>
    Private Sub Categories_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        FormatGrids()
        LoadCategories()
        If Not (Include Is Nothing) Then
            QuickSortInclude()
        End If
        If Not (Exclude Is Nothing) Then
            QuickSortExclude()
        End If
        MergeSavedCats()
        BindGrids()
        Setstartingpoint()

    End Sub

    ''' <summary>
    ''' Moves each grid's cursor to column 1 of its current row, so the cursor does not rest on the
    ''' marker column.
    ''' </summary>
    Private Sub Setstartingpoint()
        Dim myRow As Integer
        If Not (Include Is Nothing) Then
            myRow = grdInclude.CurrentCell.RowNumber
            grdInclude.CurrentCell = New DataGridCell(myRow, 1)
        End If
        If Not (Exclude Is Nothing) Then
            myRow = grdExclude.CurrentCell.RowNumber
            grdExclude.CurrentCell = New DataGridCell(myRow, 1)
        End If

    End Sub

    Private Sub FormatGrids()
        grdInclude.Font = New System.Drawing.Font("Nina", 8.0!, System.Drawing.FontStyle.Regular)
        grdInclude.ColumnHeadersVisible = False
        grdInclude.RowHeadersVisible = False
        grdExclude.Font = New System.Drawing.Font("Nina", 8.0!, System.Drawing.FontStyle.Regular)
        grdExclude.ColumnHeadersVisible = False
        grdExclude.RowHeadersVisible = False
        ' On screens wider than 240 pixels, each grid is widened by 6 pixels.
        If Me.ClientSize.Width > 240 Then
            grdInclude.Size = New Drawing.Size(grdInclude.Size.Width + 6, grdInclude.Size.Height)
            grdExclude.Size = New Drawing.Size(grdExclude.Size.Width + 6, grdExclude.Size.Height)
        End If
    End Sub

    Private Sub BindGrids()
        grdInclude.DataSource = Include
        grdExclude.DataSource = Exclude
    End Sub

    ''' <summary>
    ''' Each line of the file is read as a one-letter list code, a separator character and a
    ''' category name. Mid(myString, 3) skips those two leading characters.
    ''' </summary>
    Private Sub MergeSavedCats()
        Dim myFileName, myString As String
        Dim index As Integer
        ' then read in the include/exclude file and mark all those selected
        myFileName = Main.Path & "\My Documents\SelCats.txt"

        If System.IO.File.Exists(myFileName) Then
            Dim myReader As New System.IO.StreamReader(myFileName)
            myString = myReader.ReadLine
            While Not (myString Is Nothing)
                ' Only a leading "I" selects the include list. Any other first letter is treated
                ' as an exclude entry.
                If Mid(myString, 1, 1) = "I" Then
                    ' include list
                    For index = 0 To UBound(Include)
                        ' Exit For stops after the first row whose name matches. A saved name that
                        ' no longer matches any current category is silently ignored.
                        If Include(index).Desc = Mid(myString, 3) Then
                            Include(index).Selected = "X"
                            Exit For
                        End If
                    Next index
                Else
                    ' exclude list
                    For index = 0 To UBound(Exclude)
                        If Exclude(index).Desc = Mid(myString, 3) Then
                            Exclude(index).Selected = "X"
                            Exit For
                        End If
                    Next index
                End If
                myString = myReader.ReadLine
            End While
            myReader.Close()
        End If

    End Sub

    ''' <summary>
    ''' Overwrites SelCats.txt with one line per marked row. Include rows use the "I=" prefix and
    ''' exclude rows use "E=", the format MergeSavedCats reads back.
    ''' </summary>
    Private Sub SaveSelectedCats()
        Dim index As Short
        Dim myFileName, myString As String
        ' write the selected categories to a file
        myFileName = Main.Path & "\My Documents\SelCats.txt"
        Dim myWriter As New System.IO.StreamWriter(myFileName)
        If Not (Include Is Nothing) Then
            For index = 0 To UBound(Include)
                If Include(index).Selected = "X" Then
                    myString = "I=" & Include(index).Desc
                    myWriter.WriteLine(myString)
                End If

            Next index
        End If
        If Not (Exclude Is Nothing) Then
            For index = 0 To UBound(Exclude)
                If Exclude(index).Selected = "X" Then
                    myString = "E=" & Include(index).Desc
                    myWriter.WriteLine(myString)
                End If

            Next index

        End If
        myWriter.Close()
    End Sub

    ''' <summary>
    ''' Builds the category lists from scratch, showing a wait cursor during the scan. For example,
    ''' appointments tagged "Work,Home" and then "Work" yield Work, Home and No Categories, with
    ''' CatCount ending at 3.
    ''' </summary>
    Private Sub LoadCategories()
        Dim index, CatCount As Short
        Dim IncInd As Short
        Dim CatArray() As String = Nothing
        Dim NewApp As Appointment = Nothing
        Dim found As Boolean
        Dim acIndex As Integer
        Dim mySession As OutlookSession
        Dim myAppointments As AppointmentCollection
        Dim myNewInclude As IncludeClass
        Dim myNewExclude As ExcludeClass

        ' Read in the calendar items to create the lists of categories
        CatCount = 0
        Cursor.Current = Cursors.WaitCursor
        Include = Nothing
        Exclude = Nothing
        mySession = New OutlookSession
        myAppointments = mySession.Appointments.Items
        For acIndex = 0 To myAppointments.Count - 1
            NewApp = myAppointments(acIndex)
            ' CatArray is passed to Main.BuildCatArray and then read as the list of this
            ' appointment's categories. When it comes back Nothing, the appointment adds no rows.
            Main.BuildCatArray(NewApp.Categories, CatArray)
            If Not (CatArray Is Nothing) Then
                For index = 0 To UBound(CatArray)
                    found = False
                    ' Only Include is searched for duplicates. Exclude grows at the same index at
                    ' the same moment, so a category found in one list is in the other.
                    If Not (Include Is Nothing) Then
                        For IncInd = 0 To UBound(Include)
                            If CatArray(index) = Include(IncInd).Desc Then
                                found = True
                                Exit For
                            End If
                        Next IncInd
                    End If
                    ' ReDim Preserve grows each array by exactly one slot, at index CatCount,
                    ' keeping the earlier rows.
                    If Not (found) Then
                        ' expand the arrays to allow in the categories element
                        ReDim Preserve Include(CatCount)
                        ReDim Preserve Exclude(CatCount)
                        myNewInclude = New IncludeClass()
                        myNewInclude.Desc = CatArray(index)
                        myNewInclude.Selected = " "
                        Include(CatCount) = myNewInclude
                        myNewExclude = New ExcludeClass()
                        myNewExclude.Desc = CatArray(index)
                        myNewExclude.Selected = " "
                        Exclude(CatCount) = myNewExclude
                        CatCount = CatCount + 1
                    End If
                Next index
            End If
        Next
        ' add in entries for no categories
        ReDim Preserve Include(CatCount)
        ReDim Preserve Exclude(CatCount)
        ' "No Categories" is always appended, so both arrays end with at least one row even when
        ' no appointment carries a category.
        myNewInclude = New IncludeClass()
        myNewInclude.Desc = ("No Categories")
        myNewInclude.Selected = " "
        Include(CatCount) = myNewInclude
        myNewExclude = New ExcludeClass()
        myNewExclude.Desc = "No Categories"
        myNewExclude.Selected = " "
        Exclude(CatCount) = myNewExclude
        CatCount = CatCount + 1

        ' The collection and the session are disposed once the arrays hold their own strings.
        myAppointments.Dispose()
        mySession.Dispose()
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub MenuCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuCancel.Click
        Close()
    End Sub


    Private Sub MenuDone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuDone.Click
        SaveSelectedCats()
        Close()

    End Sub

    ''' <summary>
    ''' Enter flips column 0 of the current row between "X" and " ". Writing through the grid
    ''' updates the bound IncludeClass object.
    ''' </summary>
    Private Sub grdInclude_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grdInclude.KeyDown
        Dim myRow As Integer
        myRow = grdInclude.CurrentCell.RowNumber
        If e.KeyCode = Keys.Enter Then
            If grdInclude.Item(myRow, 0) = "X" Then
                grdInclude.Item(myRow, 0) = " "
            Else
                grdInclude.Item(myRow, 0) = "X"
            End If
        End If
        ' Left or Right sends focus to the exclude grid. With Right, the cursor first steps back
        ' one row when it is not on row 0.
        If e.KeyCode = Keys.Left Or e.KeyCode = Keys.Right Then
            If e.KeyCode = Keys.Right Then
                If myRow > 0 Then
                    grdInclude.CurrentCell = New DataGridCell(myRow - 1, 1)
                End If
            End If
            grdExclude.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Mirrors grdInclude_KeyDown for the exclude grid, sending focus back to the include grid.
    ''' </summary>
    Private Sub grdExclude_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grdExclude.KeyDown
        Dim myRow As Integer
        myRow = grdExclude.CurrentCell.RowNumber
        If e.KeyCode = Keys.Enter Then
            If grdExclude.Item(myRow, 0) = "X" Then
                grdExclude.Item(myRow, 0) = " "
            Else
                grdExclude.Item(myRow, 0) = "X"
            End If
        End If
        If e.KeyCode = Keys.Left Or e.KeyCode = Keys.Right Then
            If e.KeyCode = Keys.Right Then
                If myRow > 0 Then
                    grdExclude.CurrentCell = New DataGridCell(myRow - 1, 1)
                End If
            End If
            grdInclude.Focus()
        End If

    End Sub

    ''' <summary>
    ''' On focus, the cursor is moved to column 1 of the current row, as Setstartingpoint does at
    ''' load.
    ''' </summary>
    Private Sub grdInclude_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdInclude.GotFocus
        Dim myRow As Integer
        If Not (Include Is Nothing) Then
            myRow = grdInclude.CurrentCell.RowNumber
            grdInclude.CurrentCell = New DataGridCell(myRow, 1)
        End If

    End Sub

    Private Sub grdExclude_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdExclude.GotFocus
        Dim myRow As Integer
        If Not (Exclude Is Nothing) Then
            myRow = grdExclude.CurrentCell.RowNumber
            grdExclude.CurrentCell = New DataGridCell(myRow, 1)
        End If

    End Sub


    ''' <summary>
    ''' The grids are unbound before the form closes.
    ''' </summary>
    Private Sub Categories_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        grdInclude.DataSource = Nothing
        grdExclude.DataSource = Nothing

    End Sub
    ''' <summary>
    ''' Sorts Include by Desc in place, using an iterative quicksort with an explicit stack of
    ''' (start, end) pairs. Trace for "b","a","c": the middle item is "a", so the first pass swaps
    ''' "b" and "a", then pushes (1,2) and ends at iEnd=0. The pop of (1,2) pivots on "b" with no
    ''' swap, and the stack is then empty.
    ''' </summary>
    Private Sub QuickSortInclude()
        Dim iStart, iEnd As Integer
        ' The stack is sized at one fifth of the row count plus ten integers. Each pushed range
        ' takes two slots.
        Dim myStack((UBound(Include) + 1) \ 5 + 10) As Integer
        Dim iSptr As Integer
        iStart = 0
        iEnd = UBound(Include)
        iSptr = 0
        Do
            Dim L As Integer = iStart
            Dim R As Integer = iEnd
            Dim Middle As IncludeClass = Include((iEnd + iStart) \ 2)
            Do
                Do While Include(L).Desc < Middle.Desc
                    L = L + 1
                Loop
                Do While Include(R).Desc > Middle.Desc
                    R = R - 1
                Loop
                ' The scans have crossed, so this partition pass is complete.
                If L > R Then Exit Do
                If L < R Then
                    Dim Temp As IncludeClass = Include(L)
                    Include(L) = Include(R)
                    Include(R) = Temp
                End If
                L = L + 1
                R = R - 1
            Loop While L <= R
            ' The right part, from L to iEnd, is saved for later. The loop continues on the left
            ' part by setting iEnd to R.
            If L < iEnd Then
                myStack(iSptr) = L
                myStack(iSptr + 1) = iEnd
                iSptr = iSptr + 2
            End If
            iEnd = R
            ' A range of one row or none needs no sorting. The next saved range is popped, and the
            ' sort ends when the stack is empty.
            If iStart >= iEnd Then
                If iSptr = 0 Then Exit Do
                iSptr = iSptr - 2
                iStart = myStack(iSptr)
                iEnd = myStack(iSptr + 1)
            End If
        Loop
        myStack = Nothing
    End Sub

    ''' <summary>
    ''' The same algorithm as QuickSortInclude, applied to Exclude. The two sorts are independent,
    ''' so both lists end up in the same order by Desc.
    ''' </summary>
    Private Sub QuickSortExclude()
        Dim iStart, iEnd As Integer
        Dim myStack((UBound(Exclude) + 1) \ 5 + 10) As Integer
        Dim iSptr As Integer
        iStart = 0
        iEnd = UBound(Exclude)
        iSptr = 0
        Do
            Dim L As Integer = iStart
            Dim R As Integer = iEnd
            Dim Middle As ExcludeClass = Exclude((iEnd + iStart) \ 2)
            Do
                Do While Exclude(L).Desc < Middle.Desc
                    L = L + 1
                Loop
                Do While Exclude(R).Desc > Middle.Desc
                    R = R - 1
                Loop
                If L > R Then Exit Do
                If L < R Then
                    Dim Temp As ExcludeClass = Exclude(L)
                    Exclude(L) = Exclude(R)
                    Exclude(R) = Temp
                End If
                L = L + 1
                R = R - 1
            Loop While L <= R
            If L < iEnd Then
                myStack(iSptr) = L
                myStack(iSptr + 1) = iEnd
                iSptr = iSptr + 2
            End If
            iEnd = R
            If iStart >= iEnd Then
                If iSptr = 0 Then Exit Do
                iSptr = iSptr - 2
                iStart = myStack(iSptr)
                iEnd = myStack(iSptr + 1)
            End If
        Loop
        myStack = Nothing
    End Sub

End Class
