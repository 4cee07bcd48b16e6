''' <summary>
''' Static helpers over lists of survey points. Every method copies or only reads the caller's point
''' list, except RandomizeList, which reorders the list it is given.
''' </summary>
Public Class CogoPointUtilities

    ''' <summary>
    ''' This is a plain count difference. It equals the number of points left only when every entry
    ''' of removePoints occurs once in pointList.
    ''' </summary>
    Public Shared Function remainingPoints(ByVal pointList As List(Of BELVETECCogoPoint), ByVal removePoints As List(Of BELVETECCogoPoint)) As Integer

        Return pointList.Count - removePoints.Count

    End Function

    ''' <summary>
    ''' Returns the first point left, in pointList order, after removing the excluded ones. It
    ''' throws when no point is left.
    ''' </summary>
    Public Shared Function returnRemainingPoint(ByVal pointList As List(Of BELVETECCogoPoint), ByVal removePoints As List(Of BELVETECCogoPoint)) As BELVETECCogoPoint

        Dim ewList As New List(Of BELVETECCogoPoint)
        ewList.AddRange(pointList)

        'now remove all items from list
        Try
            For Each _item In removePoints

                Try
                    ' List.Remove drops only the first equal entry, so a point listed twice in
                    ' pointList survives one removal.
                    ewList.Remove(_item)

                Catch ex As Exception

                End Try

            Next
        Catch ex As Exception

        End Try

        'now return first item
        Return ewList(0)

    End Function

    Public Shared Function returnRandomNumber(ByVal lowNumber As Integer, ByVal highNumber As Integer) As Integer

        Dim rndNumb As Integer
        ' Rnd lies in [0, 1) and Int floors it, so with lowNumber 0 the result runs from 0 to
        ' highNumber - 1. For example, 0 and 4 give 0 to 3.
        rndNumb = Int((highNumber * Rnd()) + lowNumber)
        Return rndNumb

    End Function

    Public Shared Function returnRandomPointNumber(ByVal pointList As List(Of BELVETECCogoPoint), ByVal removePoints As List(Of BELVETECCogoPoint)) As Long

        Dim ewList As New List(Of BELVETECCogoPoint)
        ewList.AddRange(pointList)

        'now remove all items from list
        Try
            For Each _item In removePoints

                Try
                    ewList.Remove(_item)

                Catch ex As Exception

                End Try

            Next
        Catch ex As Exception

        End Try

        'now get the random number
        Dim rndValue As Long = returnRandomNumber(0, ewList.Count - 1)

        Dim rPoint As BELVETECCogoPoint = ewList(rndValue)
        Return rPoint.pointNumber

    End Function

    ''' <summary>
    ''' Returns the smallest point number above pointNumber among the points not excluded, or -9999
    ''' when there is none, including for an empty list.
    ''' </summary>
    Public Shared Function returnNextPointNumber(ByVal pointNumber As Long, ByVal pointList As List(Of BELVETECCogoPoint), ByVal removePoints As List(Of BELVETECCogoPoint)) As Long

        Dim ewList As New List(Of BELVETECCogoPoint)
        ewList.AddRange(pointList)

        'next order the list
        ewList = ewList.OrderBy(Function(x) x.pointNumber).ToList

        'now remove all items from list
        Try
            For Each _item In removePoints

                Try
                    ewList.Remove(_item)

                Catch ex As Exception

                End Try

            Next
        Catch ex As Exception

        End Try

        For i As Long = 0 To ewList.Count - 1

            'find the first point with a larger point number
            Dim _point As BELVETECCogoPoint = ewList(i)
            If _point.pointNumber > pointNumber Then
                Return _point.pointNumber
            End If

        Next

        Return -9999

    End Function

    ''' <summary>
    ''' The test point is not excluded here, so if it is in pointList it is its own nearest point.
    ''' Any exception ends in the default return of 0.
    ''' </summary>
    Public Shared Function returnClosestPoint(ByVal pointList As List(Of BELVETECCogoPoint), ByVal testPoint As BELVETECCogoPoint, ByVal removePoints As List(Of BELVETECCogoPoint)) As Integer

        Dim ewList As New List(Of BELVETECCogoPoint)
        ewList.AddRange(pointList)

        Dim testArray(1) As Double
        testArray(0) = testPoint.pointDetails.X
        testArray(1) = testPoint.pointDetails.Y

        'Return crossing point
        'this function returns a single crossing point based on points ONLY
        'and not on the details of the lines crossing themselves rather the only thing
        'we are trying to do here is find the closest point to another point so we can snap
        'try to get the closest point
        Dim _list2 As New List(Of Double())

        Try

            'now remove all items from list
            Try
                For Each _item In removePoints

                    Try
                        ewList.Remove(_item)

                    Catch ex As Exception

                    End Try

                Next
            Catch ex As Exception

            End Try

            'process the example points
            For Each cgPoint In ewList
                _list2.Add(New Double() {cgPoint.pointDetails.X, cgPoint.pointDetails.Y})
            Next cgPoint

            'check for number of points
            If ewList.Count = 1 Then
                ' A single candidate needs no tree search.
                Return ewList(0).pointNumber
            End If

            ' convert the result to a jagged array
            Dim data = _list2.ToArray


            ' The tree holds only coordinates, so the result is mapped back to a point by exact X
            ' and Y match. When coordinates are duplicated, the earliest point in the list wins.
            Dim kdtree = Accord.Collections.KDTree.FromData(data)
            Dim _result = kdtree.Nearest(testArray)

            Return returnCogoPointNumberFromXY(ewList, _result.Position(0), _result.Position(1))

        Catch ex As Exception

        End Try

    End Function


    ''' <summary>
    ''' Like returnClosestPoint, but returns the point itself and never snaps to the test point. It
    ''' returns Nothing on any exception.
    ''' </summary>
    Public Shared Function returnClosestPointWithRemoveList(ByVal pointList As List(Of BELVETECCogoPoint), ByVal testPoint As BELVETECCogoPoint, Optional ByVal removePoints As List(Of BELVETECCogoPoint) = Nothing) As BELVETECCogoPoint

        Dim ewList As New List(Of BELVETECCogoPoint)
        ewList.AddRange(pointList)

        Dim testArray(1) As Double
        testArray(0) = testPoint.pointDetails.X
        testArray(1) = testPoint.pointDetails.Y

        'Return crossing point
        'this function returns a single crossing point based on points ONLY
        'and not on the details of the lines crossing themselves rather the only thing
        'we are trying to do here is find the closest point to another point so we can snap
        'try to get the closest point
        Dim _list2 As New List(Of Double())

        Try

            Try
                ' This removes the test point so the nearest match is a different point. Only the
                ' first equal entry is removed.
                ewList.Remove(testPoint)

            Catch ex As Exception

            End Try

            'now remove all items from list
            If removePoints IsNot Nothing Then
                For Each _item In removePoints

                    Try
                        ewList.Remove(_item)

                    Catch ex As Exception

                    End Try

                Next
            End If

            'process the example points
            For Each cgPoint In ewList
                _list2.Add(New Double() {cgPoint.pointDetails.X, cgPoint.pointDetails.Y})
            Next cgPoint

            'check for number of points
            If ewList.Count = 1 Then
                Return ewList(0)
            End If

            ' convert the result to a jagged array
            Dim data = _list2.ToArray


            Dim kdtree = Accord.Collections.KDTree.FromData(data)
            Dim _result = kdtree.Nearest(testArray)

            Return returnCogoPointFromXY(ewList, _result.Position(0), _result.Position(1))

        Catch ex As Exception

        End Try

    End Function

    ''' <summary>
    ''' Linear search that returns the first match, or Nothing.
    ''' </summary>
    Public Shared Function returnCogoPointFromNumber(ByVal pointList As List(Of BELVETECCogoPoint), ByVal pointNumber As Long) As BELVETECCogoPoint

        Dim _cgPoint As BELVETECCogoPoint = Nothing

        For Each _point In pointList

            If _point.pointNumber = pointNumber Then
                Return _point
            End If

        Next

        Return _cgPoint

    End Function

    Public Shared Function returnCogoPointFromXY(ByVal pointList As List(Of BELVETECCogoPoint), ByVal X As Double, ByVal Y As Double) As BELVETECCogoPoint

        Dim _cgPoint As BELVETECCogoPoint = Nothing

        For Each _point In pointList

            ' The exact comparison matches because the nearest-point lookups pass back the same
            ' Double values read from pointDetails.
            If _point.pointDetails.X = X And _point.pointDetails.Y = Y Then
                Return _point
            End If

        Next

        Return _cgPoint

    End Function

    ''' <summary>
    ''' Returns 0 when no point sits exactly at X and Y, so 0 also means no match.
    ''' </summary>
    Public Shared Function returnCogoPointNumberFromXY(ByVal pointList As List(Of BELVETECCogoPoint), ByVal X As Double, ByVal Y As Double) As Long

        Dim _pointNumber As Long = 0

        For Each _point In pointList

            If _point.pointDetails.X = X And _point.pointDetails.Y = Y Then
                Return _point.pointNumber
            End If

        Next

        Return _pointNumber

    End Function

    ''' <summary>
    ''' Shuffles the list in place and returns the same list with its original first element put
    ''' back at the front. It throws on an empty list.
    ''' </summary>
    Public Shared Function RandomizeList(Of T)(list As List(Of T)) As List(Of T)
        Dim firstValue As T = list.Item(0)
        Dim Random As New Random
        Dim J As Integer
        Dim Temp As T
        For I As Integer = 0 To list.Count - 1
            J = Random.Next(I, list.Count)
            Temp = list.Item(J)
            list.Item(J) = list.Item(I)
            list.Item(I) = Temp
        Next
        ' With duplicates of the first value, Remove takes the earliest equal entry after
        ' shuffling.
        list.Remove(firstValue)
        list.Insert(0, firstValue)
        Return list
    End Function

End Class
