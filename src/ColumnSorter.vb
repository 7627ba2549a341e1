Imports System.Collections
Imports System.Windows.Forms

Public Class ColumnSorter
    Implements IComparer
    '// Specifies the order in which to sort (i.e. 'Ascending').
    Dim m_SortOrder As SortOrder

    '// Specifies the column to be sorted
    Dim m_CurrentColumn As Integer

#Region "Constructors"

    ''' <summary>
    ''' This constructor helps to sort the list views with columns containing the data as all data type
    ''' </summary>
    ''' <param name="p_SortOrder">Holds sorted order </param>
    ''' <param name="p_Column">Column number for sorting</param>
    Public Sub New(ByVal p_SortOrder As SortOrder, ByVal p_Column As Integer)
        m_SortOrder = p_SortOrder
        m_CurrentColumn = p_Column
    End Sub

#End Region

    ''' <summary>
    '''  Method for list view sorting
    ''' </summary>
    ''' <param name="p_First">Object variable</param>
    ''' <param name="p_Second">Object variable</param>
    ''' <returns>Integers</returns>
    Public Function Compare(ByVal p_First As Object, ByVal p_Second As Object) As Integer Implements IComparer.Compare

        Try
            ' Descending is done by swapping the arguments. Any order other than Ascending,
            ' including None, sorts descending.
            If m_SortOrder = SortOrder.Ascending Then
                ' If an item is not a ListViewItem or lacks the column, the function ends with the
                ' default 0, so the items count as equal.
                If TypeOf p_First Is ListViewItem Then
                    ' This is a culture-sensitive text comparison, so numbers sort as text: "10"
                    ' comes before "9".
                    Return String.Compare(CType(p_First, ListViewItem).SubItems(m_CurrentColumn).Text, CType(p_Second, ListViewItem).SubItems(m_CurrentColumn).Text)
                End If
            Else
                If TypeOf p_First Is ListViewItem Then
                    Return String.Compare(CType(p_Second, ListViewItem).SubItems(m_CurrentColumn).Text, CType(p_First, ListViewItem).SubItems(m_CurrentColumn).Text)
                End If
            End If
        Catch ex As Exception
        End Try

    End Function
End Class
