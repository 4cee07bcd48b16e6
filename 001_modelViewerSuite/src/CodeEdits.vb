''' <summary>
''' Rewrites the code slots of a cogo point and keeps any point parameter that was attached to the
''' old code, then rebuilds the point's combined code text from its four slots. Each public method
''' follows the same sequence. It reads the parameter of each slot it will touch, then assigns the
''' new slot text, re-appending Symbol and the parameter name when the parameter is not standard. It
''' then joins the slots into pointDetails.code, mirrors that into codeString, and lets codeFormat
''' re-derive its properties from the new text. The parameter must be read before the slot is
''' overwritten, because the old text is the only place it is stored.
''' </summary>
Public Class CodeEdits

    Public Shared Sub replaceFirstCode(ByRef curPoint As BELVETECCogoPoint, newCode As String)
        ' The parameter is read from the old first code; a code with no parameter yields standard,
        ' so the plain branch below is taken.
        Dim curParam As BELVETECEnums.cogoPointParameter = BELVETECCogoPointManager.pointParameters.returnPointParameterFromCode(curPoint.firstCode)
        If curParam = BELVETECEnums.cogoPointParameter.standard Then
            curPoint.firstCode = newCode
        Else
            ' Re-attaches the old parameter to the new code, e.g. with Symbol S and parameter text
            ' P, an old first code "A" & S & P replaced by "B" becomes "B" & S & P; a newCode that
            ' already holds a suffix keeps it and gets this one appended after it.
            curPoint.firstCode = newCode & BELVETECCogoPointManager.pointParameters.Symbol & BELVETECCogoPointManager.pointParameters.returnParameterAsString(curParam)
        End If

        ' The combined code always starts with the first slot, even when it is empty; later slots
        ' are added only when non-empty, each after one space, so slots "A", "", "C", "" join to
        ' "A C".
        curPoint.pointDetails.code = curPoint.firstCode
        If curPoint.secondCode <> "" Then
            curPoint.pointDetails.code = curPoint.pointDetails.code & " " & curPoint.secondCode
        End If
        If curPoint.thirdCode <> "" Then
            curPoint.pointDetails.code = curPoint.pointDetails.code & " " & curPoint.thirdCode
        End If
        If curPoint.fourthCode <> "" Then
            curPoint.pointDetails.code = curPoint.pointDetails.code & " " & curPoint.fourthCode
        End If
        ' codeString and pointDetails.code hold the same text after every method in this class.
        curPoint.codeString = curPoint.pointDetails.code
        ' codeFormat may be Nothing; when present it re-reads the rebuilt text, so this has to run
        ' after the join above.
        If Not IsNothing(curPoint.codeFormat) Then
            curPoint.codeFormat.setPropertyValuesFromCode(curPoint.pointDetails.code, curPoint)
        End If

    End Sub
    Public Shared Sub replaceSecondCode(ByRef curPoint As BELVETECCogoPoint, newCode As String)
        ' Only the second slot's parameter is consulted; the other three slots keep their current
        ' text.
        Dim curParam As BELVETECEnums.cogoPointParameter = BELVETECCogoPointManager.pointParameters.returnPointParameterFromCode(curPoint.secondCode)

        If curParam = BELVETECEnums.cogoPointParameter.standard Then
            curPoint.secondCode = newCode
        Else
            curPoint.secondCode = newCode & BELVETECCogoPointManager.pointParameters.Symbol & BELVETECCogoPointManager.pointParameters.returnParameterAsString(curParam)
        End If
        ' Here the first two slots are joined without the emptiness check, so an empty second code
        ' still contributes its separating space, e.g. "A" and "" give "A ".
        curPoint.pointDetails.code = curPoint.firstCode & " " & curPoint.secondCode
        If curPoint.thirdCode <> "" Then
            curPoint.pointDetails.code = curPoint.pointDetails.code & " " & curPoint.thirdCode
        End If
        If curPoint.fourthCode <> "" Then
            curPoint.pointDetails.code = curPoint.pointDetails.code & " " & curPoint.fourthCode
        End If
        curPoint.codeString = curPoint.pointDetails.code
        If Not IsNothing(curPoint.codeFormat) Then
            curPoint.codeFormat.setPropertyValuesFromCode(curPoint.pointDetails.code, curPoint)
        End If

    End Sub
    ''' <summary>
    ''' Replaces every slot whose code, with its parameter removed, equals curCode, so a point
    ''' holding the same code in several slots has all of them changed, and a point with no match
    ''' keeps its slots as they were.
    ''' </summary>
    Public Shared Sub replaceCode(ByRef curPoint As BELVETECCogoPoint, curCode As String, newCode As String)

        ' All four parameters and stripped codes are taken before any slot is written, so each
        ' slot is tested against its original code and not against newCode.
        Dim firstCodeParam As BELVETECEnums.cogoPointParameter = BELVETECCogoPointManager.pointParameters.returnPointParameterFromCode(curPoint.firstCode)
        Dim firstCodeStripped As String = BELVETECCogoPointManager.pointParameters.returnRemovedPointParameterFromCode(curPoint.firstCode)

        Dim secondCodeParam As BELVETECEnums.cogoPointParameter = BELVETECCogoPointManager.pointParameters.returnPointParameterFromCode(curPoint.secondCode)
        Dim secondCodeStripped As String = BELVETECCogoPointManager.pointParameters.returnRemovedPointParameterFromCode(curPoint.secondCode)

        Dim thirdCodeParam As BELVETECEnums.cogoPointParameter = BELVETECCogoPointManager.pointParameters.returnPointParameterFromCode(curPoint.thirdCode)
        Dim thirdCodeStripped As String = BELVETECCogoPointManager.pointParameters.returnRemovedPointParameterFromCode(curPoint.thirdCode)

        Dim fourthCodeParam As BELVETECEnums.cogoPointParameter = BELVETECCogoPointManager.pointParameters.returnPointParameterFromCode(curPoint.fourthCode)
        Dim fourthCodeStripped As String = BELVETECCogoPointManager.pointParameters.returnRemovedPointParameterFromCode(curPoint.fourthCode)

        ' The test uses the stripped code, so curCode matches only when given without Symbol or
        ' parameter; the comparison is ordinary VB string equality, case-sensitive under the
        ' default Option Compare Binary.
        If firstCodeStripped = curCode Then
            If firstCodeParam = BELVETECEnums.cogoPointParameter.standard Then
                curPoint.firstCode = newCode
            Else
                curPoint.firstCode = newCode & BELVETECCogoPointManager.pointParameters.Symbol & BELVETECCogoPointManager.pointParameters.returnParameterAsString(firstCodeParam)
            End If
        End If

        If secondCodeStripped = curCode Then
            If secondCodeParam = BELVETECEnums.cogoPointParameter.standard Then
                curPoint.secondCode = newCode
            Else
                curPoint.secondCode = newCode & BELVETECCogoPointManager.pointParameters.Symbol & BELVETECCogoPointManager.pointParameters.returnParameterAsString(secondCodeParam)
            End If
        End If

        If thirdCodeStripped = curCode Then
            If thirdCodeParam = BELVETECEnums.cogoPointParameter.standard Then
                curPoint.thirdCode = newCode
            Else
                curPoint.thirdCode = newCode & BELVETECCogoPointManager.pointParameters.Symbol & BELVETECCogoPointManager.pointParameters.returnParameterAsString(thirdCodeParam)
            End If
        End If

        If fourthCodeStripped = curCode Then
            If fourthCodeParam = BELVETECEnums.cogoPointParameter.standard Then
                curPoint.fourthCode = newCode
            Else
                curPoint.fourthCode = newCode & BELVETECCogoPointManager.pointParameters.Symbol & BELVETECCogoPointManager.pointParameters.returnParameterAsString(fourthCodeParam)
            End If
        End If

        ' The combined text and codeFormat are refreshed even when no slot matched.
        curPoint.pointDetails.code = curPoint.firstCode
        If curPoint.secondCode <> "" Then
            curPoint.pointDetails.code = curPoint.pointDetails.code & " " & curPoint.secondCode
        End If
        If curPoint.thirdCode <> "" Then
            curPoint.pointDetails.code = curPoint.pointDetails.code & " " & curPoint.thirdCode
        End If
        If curPoint.fourthCode <> "" Then
            curPoint.pointDetails.code = curPoint.pointDetails.code & " " & curPoint.fourthCode
        End If
        curPoint.codeString = curPoint.pointDetails.code

        If Not IsNothing(curPoint.codeFormat) Then
            curPoint.codeFormat.setPropertyValuesFromCode(curPoint.pointDetails.code, curPoint)
        End If

    End Sub

    ''' <summary>
    ''' Overwrites all four slots at once; with keepCurrentParameters left at True each slot keeps
    ''' the parameter found on its old code, while False stores the four arguments exactly as given
    ''' and discards every old parameter.
    ''' </summary>
    Public Shared Sub replaceCodes(ByRef curPoint As BELVETECCogoPoint, firstCode As String, secondCode As String, thirdCode As String, fourthCode As String, Optional ByVal keepCurrentParameters As Boolean = True)
        Dim firstParam As BELVETECEnums.cogoPointParameter = BELVETECCogoPointManager.pointParameters.returnPointParameterFromCode(curPoint.firstCode)
        Dim secondParam As BELVETECEnums.cogoPointParameter = BELVETECCogoPointManager.pointParameters.returnPointParameterFromCode(curPoint.secondCode)
        Dim thirdParam As BELVETECEnums.cogoPointParameter = BELVETECCogoPointManager.pointParameters.returnPointParameterFromCode(curPoint.thirdCode)
        Dim fourthParam As BELVETECEnums.cogoPointParameter = BELVETECCogoPointManager.pointParameters.returnPointParameterFromCode(curPoint.fourthCode)

        ' Or evaluates both operands, which has no side effect here; the parameter always comes
        ' from the old slot, never from the new argument.
        If firstParam = BELVETECEnums.cogoPointParameter.standard Or keepCurrentParameters = False Then
            curPoint.firstCode = firstCode
        Else
            curPoint.firstCode = firstCode & BELVETECCogoPointManager.pointParameters.Symbol & BELVETECCogoPointManager.pointParameters.returnParameterAsString(firstParam)
        End If
        If secondParam = BELVETECEnums.cogoPointParameter.standard Or keepCurrentParameters = False Then
            curPoint.secondCode = secondCode
        Else
            curPoint.secondCode = secondCode & BELVETECCogoPointManager.pointParameters.Symbol & BELVETECCogoPointManager.pointParameters.returnParameterAsString(secondParam)
        End If
        If thirdParam = BELVETECEnums.cogoPointParameter.standard Or keepCurrentParameters = False Then
            curPoint.thirdCode = thirdCode
        Else
            curPoint.thirdCode = thirdCode & BELVETECCogoPointManager.pointParameters.Symbol & BELVETECCogoPointManager.pointParameters.returnParameterAsString(thirdParam)
        End If
        If fourthParam = BELVETECEnums.cogoPointParameter.standard Or keepCurrentParameters = False Then
            curPoint.fourthCode = fourthCode
        Else
            curPoint.fourthCode = fourthCode & BELVETECCogoPointManager.pointParameters.Symbol & BELVETECCogoPointManager.pointParameters.returnParameterAsString(fourthParam)
        End If
        ' Same join as replaceFirstCode: empty second, third or fourth codes are skipped, so
        ' passing "" for a slot drops it from the combined text.
        curPoint.pointDetails.code = curPoint.firstCode
        If curPoint.secondCode <> "" Then
            curPoint.pointDetails.code = curPoint.pointDetails.code & " " & curPoint.secondCode
        End If
        If curPoint.thirdCode <> "" Then
            curPoint.pointDetails.code = curPoint.pointDetails.code & " " & curPoint.thirdCode
        End If
        If curPoint.fourthCode <> "" Then
            curPoint.pointDetails.code = curPoint.pointDetails.code & " " & curPoint.fourthCode
        End If
        curPoint.codeString = curPoint.pointDetails.code
        If Not IsNothing(curPoint.codeFormat) Then
            curPoint.codeFormat.setPropertyValuesFromCode(curPoint.pointDetails.code, curPoint)
        End If

    End Sub

End Class
