''' <summary>
''' Return the larger or smaller of two comparable values; on a tie, both return the second
''' argument.
''' </summary>
Public Class Utils
    Public Shared Function Max(Of T As IComparable(Of T))(first As T, second As T) As T
        Return If(first.CompareTo(second) > 0, first, second)
    End Function

    Public Shared Function Min(Of T As IComparable(Of T))(first As T, second As T) As T
        Return If(first.CompareTo(second) < 0, first, second)
    End Function
End Class
