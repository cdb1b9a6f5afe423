Imports System.Collections
Imports System.Windows.Forms
Imports System.Runtime.InteropServices

''' <summary>
''' Orders columns with shown ones first and hidden ones (VisibleIndex -1) after them, each group by
''' caption.
''' </summary>
Public Class TreeListColumnVisibleIndexComparer
    Implements System.Collections.IComparer

    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare

        ' Get the TreeListColumns
        Dim lhs As DevExpress.XtraTreeList.Columns.TreeListColumn = CType(x, DevExpress.XtraTreeList.Columns.TreeListColumn)
        Dim rhs As DevExpress.XtraTreeList.Columns.TreeListColumn = CType(y, DevExpress.XtraTreeList.Columns.TreeListColumn)

        ' First check for a null object
        If lhs Is Nothing And rhs Is Nothing Then
            Return 0
        ElseIf lhs Is Nothing And Not rhs Is Nothing Then
            Return -1
        ElseIf Not lhs Is Nothing And rhs Is Nothing Then
            Return 1
        End If

        ' Get the captions for each object do this so unnamed columns will
        ' appear sorted by the order they were added to the treelist
        ' rather than them all appearing the same
        Dim lhsCaption As String = If(lhs.Caption Is Nothing OrElse lhs.Caption.Length = 0, _
            CStr(lhs.Tag), lhs.Caption)
        Dim rhsCaption As String = If(rhs.Caption Is Nothing OrElse rhs.Caption.Length = 0, _
            CStr(rhs.Tag), rhs.Caption)

        ' If both VisibleIndex = -1 then sort by caption
        ' otherwise they appear in random orer. If VisibleIndex != -1
        ' for both then sort by caption

        If lhs.VisibleIndex = -1 AndAlso rhs.VisibleIndex = -1 Then
            Return (lhsCaption.CompareTo(rhsCaption))
        ElseIf lhs.VisibleIndex <> -1 AndAlso rhs.VisibleIndex <> -1 Then
            Return (lhsCaption.CompareTo(rhsCaption))
        Else
            ' Here exactly one index is -1, and the reversed comparison puts it last: -1 against 3
            ' gives 3.CompareTo(-1) = 1, so the hidden column follows.
            Return rhs.VisibleIndex.CompareTo(lhs.VisibleIndex)
        End If
    End Function

End Class
