' Stand-in for Excel's WorksheetFunction (Microsoft.Office.Interop.Excel), which is not to be had here:
' the functions the add-in calls, computed on the stand-in's ranges and arrays; the distributions and
' the matrix inverse hand on to MathNet.Numerics.
Imports System.Runtime.InteropServices
Imports MathNet.Numerics.Distributions
Imports MathNet.Numerics.LinearAlgebra

Namespace Microsoft.Office.Interop.Excel

    Public Class WorksheetFunction

        ''' <summary>The numbers among the arguments: of a range its numeric cells, of an array its numeric items, a scalar as a number.</summary>
        Private Shared Function Sayilar(args As Object(), Optional sadeceGorunen As Boolean = False) As List(Of Double)
            Dim liste As New List(Of Double)
            For Each a In args
                If TypeOf a Is Range Then
                    Dim alan As Range = CType(a, Range)
                    For Each t In alan.Dolular()
                        If IsNumeric(t.Item3.Value) AndAlso Not TypeOf t.Item3.Value Is String AndAlso Not (sadeceGorunen AndAlso alan.Sayfa.Gizli(t.Item1)) Then liste.Add(CDbl(t.Item3.Value))
                    Next
                ElseIf TypeOf a Is Array Then
                    For Each d In CType(a, Array)
                        If d IsNot Nothing AndAlso IsNumeric(d) AndAlso Not TypeOf d Is String Then liste.Add(CDbl(d))
                    Next
                ElseIf a IsNot Nothing Then
                    liste.Add(CDbl(a))
                End If
            Next
            Return liste
        End Function

        Private Shared Function Hata() As COMException
            Return New COMException("Unable to get the property of the WorksheetFunction class", &H800A03EC)
        End Function

        Public Function Sum(ParamArray Args As Object()) As Double
            Return Sayilar(Args).Sum()
        End Function

        Public Function Average(ParamArray Args As Object()) As Double
            Dim l = Sayilar(Args)
            If l.Count = 0 Then Throw Hata()
            Return l.Average()
        End Function

        Public Function Max(ParamArray Args As Object()) As Double
            Return Sayilar(Args).DefaultIfEmpty(0).Max()
        End Function

        Public Function Min(ParamArray Args As Object()) As Double
            Return Sayilar(Args).DefaultIfEmpty(0).Min()
        End Function

        Public Function StDev(ParamArray Args As Object()) As Double
            Dim l = Sayilar(Args)
            If l.Count < 2 Then Throw Hata()
            Dim ort As Double = l.Average()
            Return Math.Sqrt(l.Sum(Function(x) (x - ort) ^ 2) / (l.Count - 1))
        End Function

        ''' <summary>SUBTOTAL: 9/109 sum, 2/102 count of numbers, 3/103 count of non-empty cells; rows the filter hides are left out.</summary>
        Public Function Subtotal(Arg1 As Object, Arg2 As Range) As Double
            ' Only function numbers 2, 3 and 9 and their 1xx forms are handled in this stub, and
            ' any other code throws, unlike Excel, which also accepts 1 to 11 and 101 to 111, such
            ' as AVERAGE, MAX and MIN.
            Select Case CInt(Arg1) Mod 100
                Case 9 : Return Sayilar({Arg2}, True).Sum()
                Case 2 : Return Sayilar({Arg2}, True).Count
                Case 3 : Return Arg2.Dolular().Where(Function(t) Not Arg2.Sayfa.Gizli(t.Item1)).Count()
                Case Else : Throw Hata()
            End Select
        End Function

        ''' <summary>Right-tail F probability.</summary>
        Public Function FDist(Arg1 As Double, Arg2 As Double, Arg3 As Double) As Double
            Return 1 - FisherSnedecor.CDF(Arg2, Arg3, Arg1)
        End Function

        ''' <summary>Two-tailed inverse of Student's t.</summary>
        Public Function T_Inv_2T(Arg1 As Double, Arg2 As Double) As Double
            Return StudentT.InvCDF(0, 1, Arg2, 1 - Arg1 / 2)
        End Function

        ''' <summary>A range, array or scalar as a matrix.</summary>
        Private Shared Function Matris(a As Object) As Matrix(Of Double)
            If TypeOf a Is Range Then a = CType(a, Range).Value
            If TypeOf a Is Array Then
                Dim dizi As Array = CType(a, Array)
                If dizi.Rank = 1 Then Return Matrix(Of Double).Build.Dense(1, dizi.Length, Function(i, j) Sayi(dizi.GetValue(dizi.GetLowerBound(0) + j)))
                Return Matrix(Of Double).Build.Dense(dizi.GetLength(0), dizi.GetLength(1), Function(i, j) Sayi(dizi.GetValue(dizi.GetLowerBound(0) + i, dizi.GetLowerBound(1) + j)))
            End If
            Return Matrix(Of Double).Build.Dense(1, 1, Sayi(a))
        End Function

        Private Shared Function Sayi(d As Object) As Double
            If d Is Nothing OrElse Not IsNumeric(d) Then Throw Hata()
            Return CDbl(d)
        End Function

        Private Shared Function Dizi(m As Matrix(Of Double)) As Object(,)
            Dim sonuc As Object(,) = CType(Array.CreateInstance(GetType(Object), {m.RowCount, m.ColumnCount}, {1, 1}), Object(,))
            For i As Integer = 0 To m.RowCount - 1
                For j As Integer = 0 To m.ColumnCount - 1
                    sonuc(i + 1, j + 1) = m(i, j)
                Next
            Next
            Return sonuc
        End Function

        Public Function MMult(Arg1 As Object, Arg2 As Object) As Object
            Dim a = Matris(Arg1), b = Matris(Arg2)
            If a.ColumnCount <> b.RowCount Then Throw Hata()
            Return Dizi(a * b)
        End Function

        ''' <summary>Inverse of a square matrix; a singular one throws, as in Excel.</summary>
        Public Function MInverse(Arg1 As Object) As Object
            Dim a = Matris(Arg1)
            If a.RowCount <> a.ColumnCount OrElse a.Rank() < a.RowCount Then Throw Hata()
            Return Dizi(a.Inverse())
        End Function

        Public Function Transpose(Arg1 As Object) As Object
            Return Dizi(Matris(Arg1).Transpose())
        End Function
    End Class
End Namespace
