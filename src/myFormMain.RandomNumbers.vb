' Lazily yields distinct random integers from an inclusive range, removing each pick from a pool
' so that no value repeats.
Option Explicit On

Imports System.Windows.Forms

Partial Public Class myFormMain

    Private Iterator Function GetRandomNumbers(ByVal minValue As Integer, ByVal maxValue As Integer, ByVal count As Integer) As IEnumerable(Of Integer)
        Dim numbers As List(Of Integer) = Enumerable.Range(minValue, maxValue - minValue + 1).ToList()
        Dim rnd As New Random()
        For i As Integer = 0 To count - 1
            ' Once count exceeds the size of the range, the pool is empty, Next returns zero, and
            ' indexing the empty list throws.
            Dim index As Integer = rnd.Next(0, numbers.Count)
            Dim value As Integer = numbers(index)
            numbers.RemoveAt(index)
            Yield value
        Next
    End Function

End Class
